' Reads PalletLocation rows into typed ADO.NET containers: a clsDtPalletLocation table, a
' clsDsPalletLocation DataSet, or the first clsDrPalletLocation row. Every data method selects the
' same three columns. The DataTable and DataSet methods open and dispose their own connection,
' while the GetDataRow methods run on a connection the caller supplies. Filters come either as one
' Long key or as SqlParameter arrays; their names are checked by IsPalletLocationColumn and turned
' into equality or LIKE conditions joined with AND. Sort strings are vetted by SafeOrderBy and
' then pasted after ORDER BY. Failures other than a thread abort surface as an
' ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPalletLocation

#Region "Methods"

#Region "Data Retrieval"

    ''' <summary>
    ''' Checks that a name is one of the columns of the PalletLocation table
    ''' </summary>
    ''' <param name="strName">The column name to check</param>
    ''' <returns>True when the name is a column of the table</returns>
    Private Shared Function IsPalletLocationColumn(ByVal strName As String) As Boolean
        ' This fixed list of the three selected columns is the whitelist that SafeOrderBy and the
        ' parameter loops rely on, because column names from callers are spliced into the SQL text
        ' rather than bound as parameters. A new column must be added here before anyone can
        ' filter or sort on it.
        For Each strColumn As String In New String() {"fldPalletLocationID", "fldPalletLocationDescription", "fldPalletLocationActive"}
            ' The comparison ignores case, so "FLDPALLETLOCATIONID" passes; the caller's spelling,
            ' not the listed one, is what later appears in the SQL.
            If String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        ' Nothing, an empty string, or any name outside the three listed gives False, and so does
        ' a name still wrapped in brackets or carrying an alias.
        Return False
    End Function

    ''' <summary>
    ''' Checks that a sort order only lists columns of the PalletLocation table, each optionally followed by ASC or DESC
    ''' </summary>
    ''' <param name="strOrderBy">The sort order to check</param>
    ''' <returns>The unchanged sort order</returns>
    Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
        ' A Nothing order is treated as an empty string, which splits into one empty part and
        ' fails below, so every sort method needs a non-empty order. Each comma-separated part is
        ' checked on its own: "fldPalletLocationDescription DESC, [fldPalletLocationID]" passes,
        ' while a trailing comma leaves an empty part and throws.
        For Each strPart As String In If(strOrderBy, "").Split(","c)
            ' Splitting on spaces and tabs with empty entries removed tolerates extra whitespace,
            ' so "  fldPalletLocationID   ASC " yields exactly two words.
            Dim astrWords() As String = strPart.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' A part is accepted only as a column name, optionally in square brackets, followed by
            ' nothing or by ASC or DESC in any letter case. Three words such as
            ' "fldPalletLocationID ASC X" fail here, and so does an expression. So does a line
            ' break inside a part, because line breaks are not split on.
            If astrWords.Length = 0 OrElse astrWords.Length > 2 OrElse Not IsPalletLocationColumn(astrWords(0).Trim("["c, "]"c)) _
                OrElse (astrWords.Length = 2 AndAlso Not String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) _
                        AndAlso Not String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then
                ' This is raised while the calling method builds its SQL inside its own Try, so
                ' callers receive it wrapped in a second ApplicationException, and no connection
                ' has been opened yet.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next
        ' The original text is returned, not a rebuilt one, so the spacing, brackets and letter
        ' case that passed the checks go into the query exactly as typed.
        Return strOrderBy
    End Function


    ''' <summary>
    ''' Returns a DataTable object with a record from the table matching the record primary key
    ''' </summary>
    ''' <param name="strOrderBy">The column to order the records by.</param>
    ''' <param name="lngfldPalletLocationID">The primary key to match against</param>
    ''' <returns>clsDtPalletLocation</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldPalletLocationID As Long) As clsDtPalletLocation

        ' Fills a typed table directly, rather than a DataSet, with the rows whose
        ' fldPalletLocationID equals the given value, sorted in the vetted order.
        Try

            ' SafeOrderBy runs before the connection is created, so a bad sort order fails without
            ' a database round trip. Only the key travels as a bound parameter; the order text
            ' becomes part of the statement.
            Dim strSQL As String = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation] WHERE [fldPalletLocationID] = @fldPalletLocationID ORDER BY " & SafeOrderBy(strOrderBy)

            ' Each call opens its own connection from Connection.PcsConnectionString. The Using
            ' disposes the connection even when Fill throws, so a failure leaves no connection
            ' open.
            Using cnLocal As New SqlConnection(Connection.PcsConnectionString)

                cnLocal.Open()

                Using cmdLocal As New SqlCommand(strSQL, cnLocal)

                    ' CommandTimeout is in seconds. A query still running after 30 seconds fails
                    ' with a SqlException, which the Catch below wraps.
                    cmdLocal.CommandTimeout = 30

                    ' AddWithValue infers the SQL type from the .NET Long, giving a bigint
                    ' parameter whose name matches the @fldPalletLocationID placeholder in the
                    ' statement.
                    cmdLocal.Parameters.AddWithValue("@fldPalletLocationID", lngfldPalletLocationID)

                    Using dapLocal As New SqlDataAdapter(cmdLocal)

                        Dim dt As New clsDtPalletLocation
                        ' Filling the typed table directly needs no table name, unlike the DataSet
                        ' overloads; result columns are matched to the table's columns by name.
                        dapLocal.Fill(dt)
                        ' Returning from inside the nested Using blocks disposes the adapter, the
                        ' command and then the connection on the way out. That disposal is what
                        ' closes the connection on the successful path.
                        Return dt

                    End Using ' dapLocal

                End Using ' cmdLocal

                cnLocal.Close()

            End Using ' cnLocal

        Catch ex As System.Threading.ThreadAbortException

            ' A thread abort is rethrown as itself, keeping its type, instead of being buried
            ' inside the ApplicationException built below.
            Throw

        Catch ex As Exception

            ' Any other failure, including a rejection by SafeOrderBy, is wrapped with a method
            ' prefix and the table name. The original exception is kept as InnerException for the
            ' full detail.
            Throw New ApplicationException("clsDbPalletLocation.GetDataTable: " & _
                        "Error retrieving data from table ""PalletLocation"": " & _
                        ex.Message, ex)

        End Try

    End Function


    ''' <summary>
    ''' Returns a typed DataSet with all records in the PalletLocation table
    ''' </summary>
    ''' <returns>clsDsPalletLocation</returns>
    Friend Shared Function GetDataSet() As clsDsPalletLocation

        ' Loads the whole table with no filter and no ORDER BY, so the row order is whatever SQL
        ' Server returns and can differ between calls.
        Try

            Dim strSQL As String = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]"

            Using cnLocal As New SqlConnection(Connection.PcsConnectionString)

                cnLocal.Open()

                Using cmdLocal As New SqlCommand(strSQL, cnLocal)

                    cmdLocal.CommandTimeout = 30

                    Using dapLocal As New SqlDataAdapter(cmdLocal)

                        Dim ds As New clsDsPalletLocation

                        ' Passing the name "PalletLocation" makes the adapter fill the DataSet
                        ' table of that name, creating that table if the DataSet has none.
                        dapLocal.Fill(ds, "PalletLocation")
                        Return ds

                    End Using ' dapLocal

                End Using ' cmdLocal

                cnLocal.Close()

            End Using ' cnLocal

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPalletLocation.GetDataSet: " & _
                        "Error retrieving data from table ""PalletLocation"": " & _
                        ex.Message, ex)

        End Try

    End Function


    ''' <summary>
    ''' Returns a typed DataSet with all records in the PalletLocation table
    ''' </summary>
    ''' <param name="strOrderBy">The column to order the records by.</param>
    ''' <returns>clsDsPalletLocation</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsPalletLocation

        ' Same full-table read as GetDataSet, but sorted by the server in the vetted order. An
        ' empty or Nothing order throws instead of returning unsorted rows.
        Try

            Dim strSQL As String = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation] ORDER BY " & SafeOrderBy(strOrderBy)

            Using cnLocal As New SqlConnection(Connection.PcsConnectionString)

                cnLocal.Open()

                Using cmdLocal As New SqlCommand(strSQL, cnLocal)

                    cmdLocal.CommandTimeout = 30

                    Using dapLocal As New SqlDataAdapter(cmdLocal)

                        Dim ds As New clsDsPalletLocation

                        dapLocal.Fill(ds, "PalletLocation")
                        Return ds

                    End Using ' dapLocal

                End Using ' cmdLocal

                cnLocal.Close()

            End Using ' cnLocal

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPalletLocation.GetDataSet: " & _
                        "Error retrieving data from table ""PalletLocation"": " & _
                        ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns a typed DataSet with all records in the PalletLocation table matching params
    '''     you must prefix each column name with @ within the SQL string.
    ''' </summary>
    ''' <returns>clsDsPalletLocation</returns>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsPalletLocation

        ' Builds the WHERE clause from the parameters themselves, since each parameter name
        ' doubles as a column name. For example, "@fldPalletLocationActive" with value True
        ' becomes "[fldPalletLocationActive] = @fldPalletLocationActive".
        Try

            Dim strSQL As String
            ' Collects one condition per parameter, in the order the parameters were passed.
            Dim column_arguments As New System.Collections.Generic.List(Of String)
            Dim column_arguments_to_string As String

            strSQL = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]"

            ' Every parameter is validated before anything is sent, so one bad name rejects the
            ' whole call.
            For Each sp As SqlParameter In aspParams
                ' The leading "@" is required because the same name serves two roles: it is the
                ' bound parameter as written, and the column once the "@" is removed.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Only the column part, with "@" trimmed off, is checked against the whitelist,
                ' because that part is spliced into the SQL between brackets.
                If Not IsPalletLocationColumn(sp.ParameterName.Trim(CChar("@"))) Then
                    Throw New ApplicationException("Unknown column for parameter: " & sp.ParameterName)
                End If

                ' With two parameters, "@fldPalletLocationID" = 5 and "@fldPalletLocationActive" =
                ' True, the join below produces "[fldPalletLocationID] = @fldPalletLocationID AND
                ' [fldPalletLocationActive] = @fldPalletLocationActive".
                column_arguments.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] = " & sp.ParameterName)

            Next

            ' An empty parameter array leaves the list empty and adds no WHERE, so the call
            ' returns every row, the same as GetDataSet().
            If column_arguments.Count > 0 Then
                column_arguments_to_string = Join(column_arguments.ToArray(), " AND ")
                strSQL &= " WHERE " & column_arguments_to_string
            End If


            Using cnLocal As New SqlConnection(Connection.PcsConnectionString)

                cnLocal.Open()

                Using cmdLocal As New SqlCommand(strSQL, cnLocal)

                    cmdLocal.CommandTimeout = 30

                    ' The caller's SqlParameter objects are attached as they are and supply both
                    ' values and types. Their names match the placeholders written into the WHERE
                    ' clause because the clause was built from those same names.
                    cmdLocal.Parameters.AddRange(aspParams)

                    Using dapLocal As New SqlDataAdapter(cmdLocal)

                        Dim ds As New clsDsPalletLocation

                        dapLocal.Fill(ds, "PalletLocation")
                        Return ds

                    End Using ' dapLocal

                End Using ' cmdLocal

                cnLocal.Close()

            End Using ' cnLocal

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPalletLocation.GetDataSet: " & _
                        "Error retrieving data from table ""PalletLocation"": " & _
                        ex.Message, ex)

        End Try

    End Function
    ''' <summary>
    ''' Returns a typed DataSet with all records in the PalletLocation table matching params
    '''     you must prefix each column name with @ within the SQL string.
    ''' </summary>
    ''' <param name="strOrderBy">The column to order the records by.</param>
    ''' <returns>clsDsPalletLocation</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsPalletLocation

        ' Combines the parameter filter of GetDataSet(ParamArray) with SafeOrderBy. Because
        ' strOrderBy comes first, the filter parameters follow it in the call.
        Try

            Dim strSQL As String
            Dim column_arguments As New System.Collections.Generic.List(Of String)
            Dim column_arguments_to_string As String

            strSQL = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                If Not IsPalletLocationColumn(sp.ParameterName.Trim(CChar("@"))) Then
                    Throw New ApplicationException("Unknown column for parameter: " & sp.ParameterName)
                End If

                column_arguments.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] = " & sp.ParameterName)

            Next

            If column_arguments.Count > 0 Then
                column_arguments_to_string = Join(column_arguments.ToArray(), " AND ")
                strSQL &= " WHERE " & column_arguments_to_string
            End If

            ' ORDER BY is appended after the optional WHERE, as SQL requires. The order is checked
            ' even when there are no filter parameters.
            strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)


            Using cnLocal As New SqlConnection(Connection.PcsConnectionString)

                cnLocal.Open()

                Using cmdLocal As New SqlCommand(strSQL, cnLocal)

                    cmdLocal.CommandTimeout = 30

                    cmdLocal.Parameters.AddRange(aspParams)

                    Using dapLocal As New SqlDataAdapter(cmdLocal)

                        Dim ds As New clsDsPalletLocation

                        dapLocal.Fill(ds, "PalletLocation")
                        Return ds

                    End Using ' dapLocal

                End Using ' cmdLocal

                cnLocal.Close()

            End Using ' cnLocal

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPalletLocation.GetDataSet: " & _
                        "Error retrieving data from table ""PalletLocation"": " & _
                        ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns a typed DataSet with all records in the PalletLocation table matching params
    '''     you must prefix each column name with @ within the SQL string.
    '''     If value is string a LIKE argument is added for the column
    ''' </summary>
    ''' <returns>clsDsPalletLocation</returns>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsPalletLocation

        ' Works like GetDataSet(ParamArray), except that a parameter holding a String is matched
        ' with LIKE instead of equality.
        Try

            Dim strSQL As String
            Dim column_arguments As New System.Collections.Generic.List(Of String)
            Dim column_arguments_to_string As String

            strSQL = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                If Not IsPalletLocationColumn(sp.ParameterName.Trim(CChar("@"))) Then
                    Throw New ApplicationException("Unknown column for parameter: " & sp.ParameterName)
                End If

                ' The choice depends on the runtime type of Value: a String gets LIKE, and
                ' anything else gets "=", including Nothing, DBNull or a number. No wildcards are
                ' added, so the caller puts "%" or "_" into the value; for example, "Bay%" matches
                ' descriptions starting with "Bay".
                If TypeOf sp.Value Is String Then
                    column_arguments.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] LIKE " & sp.ParameterName)
                Else
                    column_arguments.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] = " & sp.ParameterName)

                End If
            Next

            If column_arguments.Count > 0 Then
                column_arguments_to_string = Join(column_arguments.ToArray(), " AND ")
                strSQL &= " WHERE " & column_arguments_to_string
            End If


            Using cnLocal As New SqlConnection(Connection.PcsConnectionString)

                cnLocal.Open()

                Using cmdLocal As New SqlCommand(strSQL, cnLocal)

                    cmdLocal.CommandTimeout = 30

                    cmdLocal.Parameters.AddRange(aspParams)

                    Using dapLocal As New SqlDataAdapter(cmdLocal)

                        Dim ds As New clsDsPalletLocation

                        dapLocal.Fill(ds, "PalletLocation")
                        Return ds

                    End Using ' dapLocal

                End Using ' cmdLocal

                cnLocal.Close()

            End Using ' cnLocal

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPalletLocation.GetDataSet: " & _
                        "Error retrieving data from table ""PalletLocation"": " & _
                        ex.Message, ex)

        End Try

    End Function
    ''' <summary>
    ''' Returns a typed DataSet with all records in the PalletLocation table matching params
    '''     you must prefix each column name with @ within the SQL string.
    '''     If value is string a LIKE argument is added for the column
    ''' </summary>
    ''' <param name="strOrderBy">The column to order the records by.</param>
    ''' <returns>clsDsPalletLocation</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsPalletLocation

        ' Applies the LIKE filter of GetDataSetLike and the ORDER BY of GetDataSetSort. Both the
        ' filter and the order must pass their checks before the connection is opened.
        Try

            Dim strSQL As String
            Dim column_arguments As New System.Collections.Generic.List(Of String)
            Dim column_arguments_to_string As String

            strSQL = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                If Not IsPalletLocationColumn(sp.ParameterName.Trim(CChar("@"))) Then
                    Throw New ApplicationException("Unknown column for parameter: " & sp.ParameterName)
                End If

                If TypeOf sp.Value Is String Then
                    column_arguments.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] LIKE " & sp.ParameterName)
                Else
                    column_arguments.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] = " & sp.ParameterName)

                End If
            Next

            If column_arguments.Count > 0 Then
                column_arguments_to_string = Join(column_arguments.ToArray(), " AND ")
                strSQL &= " WHERE " & column_arguments_to_string
            End If
            ' ORDER BY follows the WHERE. A Nothing or empty order throws here, so a caller who
            ' wants unsorted results uses GetDataSetLike.
            strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using cnLocal As New SqlConnection(Connection.PcsConnectionString)

                cnLocal.Open()

                Using cmdLocal As New SqlCommand(strSQL, cnLocal)

                    cmdLocal.CommandTimeout = 30

                    cmdLocal.Parameters.AddRange(aspParams)

                    Using dapLocal As New SqlDataAdapter(cmdLocal)

                        Dim ds As New clsDsPalletLocation

                        dapLocal.Fill(ds, "PalletLocation")
                        Return ds

                    End Using ' dapLocal

                End Using ' cmdLocal

                cnLocal.Close()

            End Using ' cnLocal

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPalletLocation.GetDataSet: " & _
                        "Error retrieving data from table ""PalletLocation"": " & _
                        ex.Message, ex)

        End Try

    End Function
    ''' <summary>
    ''' Returns a typed DataSet with a record from the table matching the record primary key
    ''' </summary>
    ''' <param name="lngfldPalletLocationID">The primary key to match against</param>
    ''' <returns>clsDsPalletLocation</returns>
    Friend Shared Function GetDataSet(ByVal lngfldPalletLocationID As Long) As clsDsPalletLocation

        ' Fetches the rows whose fldPalletLocationID equals the key into a DataSet. A key with no
        ' match yields a DataSet with no rows, not Nothing and not an error.
        Try

            Dim strSQL As String = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation] WHERE [fldPalletLocationID] = @fldPalletLocationID"

            Using cnLocal As New SqlConnection(Connection.PcsConnectionString)

                cnLocal.Open()

                Using cmdLocal As New SqlCommand(strSQL, cnLocal)

                    cmdLocal.CommandTimeout = 30

                    ' The key is bound as a parameter, so its value never becomes part of the SQL
                    ' text.
                    cmdLocal.Parameters.AddWithValue("@fldPalletLocationID", lngfldPalletLocationID)

                    Using dapLocal As New SqlDataAdapter(cmdLocal)

                        Dim ds As New clsDsPalletLocation

                        dapLocal.Fill(ds, "PalletLocation")
                        Return ds

                    End Using ' dapLocal

                End Using ' cmdLocal

                cnLocal.Close()

            End Using ' cnLocal

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPalletLocation.GetDataSet: " & _
                       "Error retrieving data from table ""PalletLocation"": " & _
                       ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns a typed DataSet with a record from the table matching the record primary key
    ''' </summary>
    ''' <param name="strOrderBy">The column to order the records by.</param>
    ''' <param name="lngfldPalletLocationID">The primary key to match against</param>
    ''' <returns>clsDsPalletLocation</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldPalletLocationID As Long) As clsDsPalletLocation

        ' Single-key read as in GetDataSet(Long), with the vetted order appended. An invalid order
        ' fails before the key is used.
        Try

            Dim strSQL As String = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation] WHERE [fldPalletLocationID] = @fldPalletLocationID ORDER BY " & SafeOrderBy(strOrderBy)

            Using cnLocal As New SqlConnection(Connection.PcsConnectionString)

                cnLocal.Open()

                Using cmdLocal As New SqlCommand(strSQL, cnLocal)

                    cmdLocal.CommandTimeout = 30

                    cmdLocal.Parameters.AddWithValue("@fldPalletLocationID", lngfldPalletLocationID)

                    Using dapLocal As New SqlDataAdapter(cmdLocal)

                        Dim ds As New clsDsPalletLocation

                        dapLocal.Fill(ds, "PalletLocation")
                        Return ds

                    End Using ' dapLocal

                End Using ' cmdLocal

                cnLocal.Close()

            End Using ' cnLocal

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPalletLocation.GetDataSet: " & _
                       "Error retrieving data from table ""PalletLocation"": " & _
                       ex.Message, ex)

        End Try

    End Function


    ''' <summary>
    ''' Returns a typed DataSet with a record from the table matching the record primary key
    ''' </summary>
    ''' <param name="lngfldPalletLocationID">The primary key to match against</param>
    ''' <returns>clsDsPalletLocation</returns>
    Friend Shared Function GetRecord(ByVal lngfldPalletLocationID As Long) As clsDsPalletLocation

        ' Runs the same query as GetDataSet(Long) and returns the same kind of DataSet. The two
        ' differ only in the method name shown in the wrapped error message.
        Try

            Dim strSQL As String = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation] WHERE [fldPalletLocationID] = @fldPalletLocationID"

            Using cnLocal As New SqlConnection(Connection.PcsConnectionString)

                cnLocal.Open()

                Using cmdLocal As New SqlCommand(strSQL, cnLocal)

                    cmdLocal.CommandTimeout = 30

                    cmdLocal.Parameters.AddWithValue("@fldPalletLocationID", lngfldPalletLocationID)

                    Using dapLocal As New SqlDataAdapter(cmdLocal)

                        Dim ds As New clsDsPalletLocation

                        dapLocal.Fill(ds, "PalletLocation")
                        Return ds

                    End Using ' dapLocal

                End Using ' cmdLocal

                cnLocal.Close()

            End Using ' cnLocal

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' The GetRecord prefix is what tells failures here apart from those of
            ' GetDataSet(Long).
            Throw New ApplicationException("clsDbPalletLocation.GetRecord: " & _
                       "Error retrieving data from table ""PalletLocation"": " & _
                       ex.Message, ex)

        End Try

    End Function
    ''' <summary>
    ''' Returns a typed DataSet with the records from the table matching params
    '''     you must prefix each column name with @ within the SQL string.
    ''' </summary>
    ''' <returns>clsDsPalletLocation</returns>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsPalletLocation

        ' Same statement building and binding as GetDataSet(ParamArray). Despite its name, it can
        ' return many rows, or every row when no parameters are given.
        Try

            Dim strSQL As String
            Dim column_arguments As New System.Collections.Generic.List(Of String)
            Dim column_arguments_to_string As String

            strSQL = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                If Not IsPalletLocationColumn(sp.ParameterName.Trim(CChar("@"))) Then
                    Throw New ApplicationException("Unknown column for parameter: " & sp.ParameterName)
                End If

                column_arguments.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] = " & sp.ParameterName)

            Next

            If column_arguments.Count > 0 Then
                column_arguments_to_string = Join(column_arguments.ToArray(), " AND ")
                strSQL &= " WHERE " & column_arguments_to_string
            End If


            Using cnLocal As New SqlConnection(Connection.PcsConnectionString)

                cnLocal.Open()

                Using cmdLocal As New SqlCommand(strSQL, cnLocal)

                    cmdLocal.CommandTimeout = 30

                    cmdLocal.Parameters.AddRange(aspParams)

                    Using dapLocal As New SqlDataAdapter(cmdLocal)

                        Dim ds As New clsDsPalletLocation

                        dapLocal.Fill(ds, "PalletLocation")
                        Return ds

                    End Using ' dapLocal

                End Using ' cmdLocal

                cnLocal.Close()

            End Using ' cnLocal

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPalletLocation.GetRecord: " & _
                        "Error retrieving data from table ""PalletLocation"": " & _
                        ex.Message, ex)

        End Try

    End Function
    ''' <summary>
    ''' Returns a typed DataSet with the records from the table matching params
    '''     you must prefix each column name with @ within the SQL string.
    '''     If value is string a LIKE argument is added for the column
    ''' </summary>
    ''' <returns>clsDsPalletLocation</returns>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsPalletLocation

        ' Same LIKE-or-equality filter as GetDataSetLike, reported under the GetRecord prefix when
        ' it fails.
        Try

            Dim strSQL As String
            Dim column_arguments As New System.Collections.Generic.List(Of String)
            Dim column_arguments_to_string As String

            strSQL = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                If Not IsPalletLocationColumn(sp.ParameterName.Trim(CChar("@"))) Then
                    Throw New ApplicationException("Unknown column for parameter: " & sp.ParameterName)
                End If

                If TypeOf sp.Value Is String Then
                    column_arguments.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] LIKE " & sp.ParameterName)
                Else
                    column_arguments.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] = " & sp.ParameterName)

                End If
            Next

            If column_arguments.Count > 0 Then
                column_arguments_to_string = Join(column_arguments.ToArray(), " AND ")
                strSQL &= " WHERE " & column_arguments_to_string
            End If


            Using cnLocal As New SqlConnection(Connection.PcsConnectionString)

                cnLocal.Open()

                Using cmdLocal As New SqlCommand(strSQL, cnLocal)

                    cmdLocal.CommandTimeout = 30

                    cmdLocal.Parameters.AddRange(aspParams)

                    Using dapLocal As New SqlDataAdapter(cmdLocal)

                        Dim ds As New clsDsPalletLocation

                        dapLocal.Fill(ds, "PalletLocation")
                        Return ds

                    End Using ' dapLocal

                End Using ' cmdLocal

                cnLocal.Close()

            End Using ' cnLocal

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPalletLocation.GetRecord: " & _
                        "Error retrieving data from table ""PalletLocation"": " & _
                        ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns the first mapped DataRow of the entire table
    ''' </summary>
    ''' <param name="scConnection">The data connection to use for the read</param>
    ''' <returns>clsDrPalletLocation</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrPalletLocation

        ' Stays Nothing unless a row is read. Both the empty case and the success case leave
        ' through the Return after the Try.
        Dim drLocal As clsDrPalletLocation = Nothing

        Try

            Dim strSQL As String = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]"

            ' The command runs on the caller's connection, which this method neither opens nor
            ' disposes. SqlDataAdapter.Fill opens a closed connection for the call and closes it
            ' again, and leaves an already open one open.
            Using cmdLocal As New SqlCommand(strSQL, scConnection)

                cmdLocal.CommandTimeout = 30

                Using dapLocal As New SqlDataAdapter(cmdLocal)

                    Using dtLocal As New clsDtPalletLocation
                        ' The whole table is read into memory even though only its first row is
                        ' kept.
                        dapLocal.Fill(dtLocal)

                        ' An empty table yields Nothing, which callers must test for. With no
                        ' ORDER BY, the server decides which row counts as first.
                        If dtLocal.Rows.Count > 0 Then
                            ' The cast requires clsDtPalletLocation to create its rows as
                            ' clsDrPalletLocation. Any other row type would raise an
                            ' InvalidCastException, which the Catch wraps.
                            drLocal = CType(dtLocal.Rows(0), clsDrPalletLocation)
                        End If

                    End Using ' dtLocal

                End Using ' dapLocal

            End Using ' cmdLocal

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPalletLocation.GetDataRow: " & _
                        "Error retrieving data from table ""PalletLocation"": " & _
                        ex.Message, ex)

        End Try

        Return drLocal

    End Function
    ''' <summary>
    ''' Returns the first mapped DataRow of the table matching params
    '''     you must prefix each column name with @ within the SQL string.
    ''' </summary>
    ''' <returns>clsDrPalletLocation</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrPalletLocation

        ' Returns one filtered row. The parameters form the same AND-joined equality conditions as
        ' in GetDataSet(ParamArray), but the query runs on the caller's connection and only the
        ' first match is kept.
        Dim drLocal As clsDrPalletLocation = Nothing

        Try

            Dim strSQL As String
            Dim column_arguments As New System.Collections.Generic.List(Of String)
            Dim column_arguments_to_string As String

            strSQL = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                If Not IsPalletLocationColumn(sp.ParameterName.Trim(CChar("@"))) Then
                    Throw New ApplicationException("Unknown column for parameter: " & sp.ParameterName)
                End If

                column_arguments.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] = " & sp.ParameterName)

            Next

            If column_arguments.Count > 0 Then
                column_arguments_to_string = Join(column_arguments.ToArray(), " AND ")
                strSQL &= " WHERE " & column_arguments_to_string
            End If


            ' As in the unfiltered overload, Fill changes the connection state only when the
            ' connection arrives closed.
            Using cmdLocal As New SqlCommand(strSQL, scConnection)

                cmdLocal.CommandTimeout = 30

                cmdLocal.Parameters.AddRange(aspParams)

                Using dapLocal As New SqlDataAdapter(cmdLocal)

                    Using dtLocal As New clsDtPalletLocation

                        dapLocal.Fill(dtLocal)

                        ' When several rows match, the first row the server returns is taken.
                        If dtLocal.Rows.Count > 0 Then
                            drLocal = CType(dtLocal.Rows(0), clsDrPalletLocation)
                        End If

                    End Using ' dtLocal

                End Using ' dapLocal

            End Using ' cmdLocal

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPalletLocation.GetDataRow: " & _
                      "Error retrieving data from table ""PalletLocation"": " & _
                      ex.Message, ex)

        End Try

        ' Nothing means no row matched the filter, or, when no parameters were passed, that the
        ' table is empty.
        Return drLocal

    End Function
    ''' <summary>
    ''' Returns the first mapped DataRow of the table matching params
    '''     you must prefix each column name with @ within the SQL string.
    '''     If value is string a LIKE argument is added for the column.
    ''' </summary>
    ''' <returns>clsDrPalletLocation</returns>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrPalletLocation

        ' Same as the filtered GetDataRow, but String values are matched with LIKE, so a pattern
        ' such as "A%" returns the first row whose column matches it.
        Dim drLocal As clsDrPalletLocation = Nothing

        Try

            Dim strSQL As String
            Dim column_arguments As New System.Collections.Generic.List(Of String)
            Dim column_arguments_to_string As String

            strSQL = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                If Not IsPalletLocationColumn(sp.ParameterName.Trim(CChar("@"))) Then
                    Throw New ApplicationException("Unknown column for parameter: " & sp.ParameterName)
                End If

                If TypeOf sp.Value Is String Then
                    column_arguments.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] LIKE " & sp.ParameterName)
                Else
                    column_arguments.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] = " & sp.ParameterName)
                End If
            Next

            If column_arguments.Count > 0 Then
                column_arguments_to_string = Join(column_arguments.ToArray(), " AND ")
                strSQL &= " WHERE " & column_arguments_to_string
            End If

            Using cmdLocal As New SqlCommand(strSQL, scConnection)

                cmdLocal.CommandTimeout = 30

                cmdLocal.Parameters.AddRange(aspParams)

                Using dapLocal As New SqlDataAdapter(cmdLocal)

                    Using dtLocal As New clsDtPalletLocation

                        dapLocal.Fill(dtLocal)

                        If dtLocal.Rows.Count > 0 Then
                            ' Only the first match is kept. The rest of the filled table is
                            ' discarded with dtLocal.
                            drLocal = CType(dtLocal.Rows(0), clsDrPalletLocation)
                        End If

                    End Using ' dtLocal

                End Using ' dapLocal

            End Using ' cmdLocal

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Errors here carry the GetDataRow prefix, so the message alone does not distinguish
            ' this method from the equality version.
            Throw New ApplicationException("clsDbPalletLocation.GetDataRow: " & _
                      "Error retrieving data from table ""PalletLocation"": " & _
                      ex.Message, ex)

        End Try

        ' The first matching row, or Nothing when nothing matched the filter.
        Return drLocal

    End Function
#End Region

#End Region

End Class
