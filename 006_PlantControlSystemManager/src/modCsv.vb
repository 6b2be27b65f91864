' Reads CSV text from a stream into a DataTable of string columns and writes a DataTable back out
' as CSV. Reading goes line by line through ParseCsvLine, which splits on commas outside double
' quotes and unquotes the fields. Writing builds each line with WriteCsvLine, which quotes fields
' through EscapeCsvEntry. Both directions wrap the stream in a reader or writer inside Using, so
' the caller's stream is closed when the call returns.
Option Strict On
Option Explicit On
Option Infer Off

Module modCsv
    Public Function ReadCsvToDataTable(sStream As System.IO.Stream, blnContainsHeader As Boolean) As DataTable
        Return ReadCsvToDataTable(sStream, "", blnContainsHeader)
    End Function

    ''' <summary>
    ''' Every column is String. With a header, the first line names the columns; without one,
    ''' columns are created as Field1, Field2 and so on as soon as a row is wider than the table.
    ''' </summary>
    Public Function ReadCsvToDataTable(sStream As System.IO.Stream, strTableName As String, blnContainsHeader As Boolean) As DataTable
        ' Create a table
        Dim dtTable As DataTable = New DataTable(strTableName)

        Using reader As System.IO.StreamReader = New System.IO.StreamReader(sStream)
            Dim fields As List(Of String)

            If blnContainsHeader Then
                ' Parse first line as header
                Dim strLine As String = reader.ReadLine()
                ' An empty stream yields no header columns instead of failing.
                fields = If(strLine Is Nothing, New List(Of String)(), ParseCsvLine(strLine))

                For Each field As String In fields
                    ' Add columns
                    dtTable.Columns.Add(New DataColumn(field, GetType(String)))
                Next

            Else
                fields = New List(Of String)()
            End If

            ' Parse remaining lines into rows
            While reader.EndOfStream = False
                Dim strLine As String = reader.ReadLine()

                ' Blank lines are skipped, so they create no empty rows.
                If strLine.Length > 0 Then
                    Dim rowFields As List(Of String) = ParseCsvLine(strLine)

                    ' For example, header a,b and row 1,2,3,4 add columns Field3 and Field4 before
                    ' the row goes in. A row shorter than the table leaves its trailing cells
                    ' null.
                    If rowFields.Count > fields.Count Then
                        ' More fields than columns - add new columns
                        For intIdx As Integer = fields.Count To rowFields.Count - 1
                            ' Note: no header fields found
                            ' Still create columns, but auto generate names
                            fields.Add("Field" & intIdx + 1)
                            ' fields mirrors the column count, so the two must grow together, or
                            ' later row widths would be compared against the wrong count.
                            dtTable.Columns.Add(New DataColumn("Field" & intIdx + 1))
                        Next
                    End If

                    ' Add row
                    dtTable.Rows.Add(rowFields.ToArray())
                End If
            End While
        End Using

        Return dtTable
    End Function

    Public Sub WriteDataTableToCsv(sStream As System.IO.Stream, dtData As DataTable, blnIncludeHeader As Boolean)
        Using writer As System.IO.StreamWriter = New System.IO.StreamWriter(sStream)
            Dim intFieldIdx As Integer
            Dim intRowIdx As Integer

            ' Write header line
            If blnIncludeHeader Then
                Dim lstFields As New List(Of String)

                For intFieldIdx = 0 To dtData.Columns.Count - 1
                    lstFields.Add(dtData.Columns(intFieldIdx).ColumnName)
                Next

                WriteCsvLine(writer, lstFields)
            End If

            ' Write each row
            For intRowIdx = 0 To dtData.Rows.Count - 1
                Dim lstFields As New List(Of String)
                Dim drCurrent As DataRow = dtData.Rows(intRowIdx)

                For intFieldIdx = 0 To dtData.Columns.Count - 1
                    ' Null cells are written as empty fields, so when the file is read back they
                    ' come in as empty strings rather than null.
                    If drCurrent.IsNull(intFieldIdx) Then
                        lstFields.Add("")
                    Else
                        lstFields.Add(CStr(drCurrent.Item(intFieldIdx)))
                    End If
                Next

                WriteCsvLine(writer, lstFields)
            Next

            writer.Flush()
        End Using
    End Sub

    Private Sub WriteCsvLine(ByRef swCsvOutput As System.IO.StreamWriter, lstFields As List(Of String))
        Dim strThisField As String
        Dim strOutput As String
        Dim blnIsFirstField As Boolean

        strOutput = ""
        blnIsFirstField = True

        For Each strThisField In lstFields
            strOutput = strOutput + If(blnIsFirstField, "", ",") + EscapeCsvEntry(strThisField)
            blnIsFirstField = False
        Next

        swCsvOutput.WriteLine(strOutput)
    End Sub

    ''' <summary>
    ''' A field is quoted when it holds a double quote or a comma, and its inner quotes are doubled:
    ''' a,b becomes "a,b" and say "hi" becomes "say ""hi""". Other fields pass through unchanged.
    ''' </summary>
    Private Function EscapeCsvEntry(strData As String) As String
        Dim blnEncloseWithQuotes As Boolean
        Dim strOutput As String

        blnEncloseWithQuotes = False
        strOutput = strData

        If strData.Contains("""") Then
            blnEncloseWithQuotes = True
            strOutput = strOutput.Replace("""", """""")
        End If

        If strData.Contains(",") Then
            blnEncloseWithQuotes = True
        End If

        If blnEncloseWithQuotes Then
            strOutput = """" + strOutput + """"
        End If

        Return strOutput
    End Function


    ''' <summary>
    ''' Splits a line on commas outside quotes. Each quote flips blnInQuotes and stays in the field
    ''' until the field ends. A field that starts and ends with a quote then loses those outer
    ''' quotes and has its doubled quotes collapsed. For example, "x""y",z gives x"y and z.
    ''' </summary>
    Private Function ParseCsvLine(strLine As String) As List(Of String)
        Dim lstOutput As List(Of String)
        Dim chrTest As Char
        Dim strField As String
        Dim blnInQuotes As Boolean

        strField = ""
        lstOutput = New List(Of String)

        For Each chrTest In strLine.ToCharArray()
            If (chrTest = ",") And blnInQuotes = False Then
                ' New field
                If strField.StartsWith("""") And strField.EndsWith("""") And strField.Length >= 2 Then
                    ' Unescape field
                    strField = strField.Substring(1, strField.Length - 2)
                    strField = strField.Replace("""""", """")
                End If

                lstOutput.Add(strField)
                strField = ""
            Else
                If chrTest = """"c Then
                    ' Start or end of escaped string
                    blnInQuotes = Not blnInQuotes
                End If

                strField = strField + chrTest
            End If
        Next

        ' Unescape final field
        If strField.StartsWith("""") And strField.EndsWith("""") And strField.Length >= 2 Then
            strField = strField.Substring(1, strField.Length - 2)
            strField = strField.Replace("""""", """")
        End If

        ' The last field is always added, so a trailing comma yields a final empty field: a,b,
        ' gives three fields.
        lstOutput.Add(strField)
        ' Return result
        Return lstOutput
    End Function
End Module
