' Reads rows of the SubOperation table from SQL Server into the typed clsDsSubOperation dataset,
' clsDtSubOperation table or clsDrSubOperation row, always selecting the same thirteen columns.
' The dataset methods (GetDataSet, GetDataSetSort, GetRecord, GetRecordLike) open and dispose
' their own connection from modGlobals.Connection.PcsConnectionString, while the row and table
' methods run on a connection the caller supplies and leave it to the caller. The parameter
' overloads build a WHERE clause from the parameter names, joined with AND, and the Like variants
' use LIKE for string values. Sort variants pass the caller's text through FormatOrderBy before it
' reaches the SQL. Each method catches failures and rethrows them as ApplicationException with the
' original kept as InnerException, except ThreadAbortException, which is rethrown unchanged.
Option Explicit On
Option Infer Off

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSubOperation

#Region "Table Adapter"

    'The following methods will return ADO.NET DataSets and are easy to use with
    'drag / drop controls.  

    Friend Shared Function GetDataSet(ByVal lngfldSubOperationID As Long) As clsDsSubOperation

        ' Everything inside this Try comes out wrapped: a bad connection string, a failed Open, a
        ' timeout or an SQL error becomes an ApplicationException that keeps the message and the
        ' original exception. ThreadAbortException is rethrown separately so that an abort keeps
        ' its own type instead of being hidden inside the wrapper.
        Try
            Const strSQL As String = "SELECT [fldSubOperationID], [fldSubOperationDate], " & _
                "[fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], " & _
                 "[fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], " & _
                "[fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName] FROM [SubOperation] WHERE [fldSubOperationID] = @fldSubOperationID"

            ' This method owns its connection: the Using block disposes it, and so closes it, even
            ' when Open or Fill throws, so no pooled connection is left checked out after a
            ' failure.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The ID travels as a parameter, not as SQL text. AddWithValue infers its type
                    ' from the Long argument, which maps to bigint.
                    scCommand.Parameters.AddWithValue("@fldSubOperationID", lngfldSubOperationID)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSet = New clsDsSubOperation()
                        ' Fill maps the result into the dataset's table named "SubOperation" and
                        ' adds that table if the dataset lacks one. When no row has this ID, the
                        ' caller gets a dataset whose table is empty, not Nothing.
                        sdaAdapter.Fill(GetDataSet, "SubOperation")
                    End Using
                End Using

                ' Close runs only on the success path; the End Using below disposes the connection
                ' whether or not this line is reached.
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            'Do nothing.  Let the thread abort.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSubOperation.GetDataSet: " & _
                "Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
        End Try

    End Function 'GetDataSet

    ''' <summary>
    ''' Works like GetDataSet but appends an ORDER BY built by FormatOrderBy. The WHERE clause still
    ''' filters on one ID, so the ordering only changes anything when several rows share that ID. An
    ''' invalid sort expression throws inside the Try before any connection opens, and reaches the
    ''' caller as an ApplicationException.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
      ByVal lngfldSubOperationID As Long) As clsDsSubOperation

        Try
            ' Form SQL string
            Dim strSQL As String = "SELECT [fldSubOperationID], [fldSubOperationDate], " & _
                "[fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], " & _
                 "[fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], " & _
                "[fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName] FROM [SubOperation] WHERE [fldSubOperationID] = @fldSubOperationID" & " ORDER BY " & FormatOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldSubOperationID", lngfldSubOperationID)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsDsSubOperation()
                        sdaAdapter.Fill(GetDataSetSort, "SubOperation")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            'Do nothing.  Let the thread abort.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSubOperation.GetDataSet: " & _
                "Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
        End Try

    End Function 'GetDataSetSort

    ''' <summary>
    ''' Turns a caller's sort text into an ORDER BY list using only known column names and the
    ''' keywords ASC or DESC, so no caller text is copied into the SQL. For example,
    ''' "fldSubOperationDate desc, [fldOperatorCode]" becomes "[fldSubOperationDate] DESC,
    ''' [fldOperatorCode]". Any term it cannot match throws ArgumentException.
    ''' </summary>
    Private Shared Function FormatOrderBy(ByVal strOrderBy As String) As String
        Dim astrColumns() As String = {"fldSubOperationID", "fldSubOperationDate", "fldSubOperationWeight", _
            "fldOperatorCode", "fldProductTypeID", "fldSubOperationTransactionID", "fldSubOperationKillNumber", _
            "fldSubOperationProductEAN", "fldSubOperationProcessed", "fldSubOperationCount", _
            "fldSubOperationExported", "fldSubOperationProductCode", "SubOperationMachineName"}
        Dim aliTerms As New List(Of String)()

        ' Each comma starts a new term. An empty string, a trailing comma or ",," yields an empty
        ' term with no parts, which is rejected below. A Nothing argument fails here with
        ' NullReferenceException.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Runs of spaces or tabs count as one separator, so "fldOperatorCode   asc" gives two
            ' parts. A term must be a column alone or a column plus a direction. "fldOperatorCode
            ' asc extra" gives three parts and is rejected.
            Dim astrParts() As String = strTerm.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            If (astrParts.Length < 1 OrElse astrParts.Length > 2) Then
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            End If

            ' Trim strips every leading and trailing bracket, so "[fldSubOperationDate]" and
            ' "fldSubOperationDate" both match the same entry.
            Dim strColumn As String = astrParts(0).Trim("["c, "]"c)
            ' The match ignores case and returns the spelling stored in astrColumns, so
            ' "FLDOPERATORCODE" is emitted as "[fldOperatorCode]".
            Dim strMatch As String = Array.Find(astrColumns, Function(s As String) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
            If (strMatch Is Nothing) Then
                Throw New ArgumentException("Invalid sort column: " & astrParts(0))
            End If

            ' Only the matched name from astrColumns goes into the SQL, re-bracketed here, never
            ' the caller's own text.
            Dim strTermSql As String = "[" & strMatch & "]"
            If (astrParts.Length = 2) Then
                If (astrParts(1).Equals("ASC", StringComparison.OrdinalIgnoreCase) OrElse _
                    astrParts(1).Equals("DESC", StringComparison.OrdinalIgnoreCase)) Then
                    ' The direction is normalised to upper case. A term with no direction gets
                    ' none, which leaves the server's default ascending order.
                    strTermSql &= " " & astrParts(1).ToUpperInvariant()
                Else
                    Throw New ArgumentException("Invalid sort direction: " & astrParts(1))
                End If
            End If
            aliTerms.Add(strTermSql)
        Next

        ' Join puts the validated terms back in the caller's order. The first term is the primary
        ' sort key and later terms break ties.
        Return Join(aliTerms.ToArray(), ", ")
    End Function 'FormatOrderBy

    ''' <summary>
    ''' Runs the same query with the same parameter and fills the same dataset shape as GetDataSet;
    ''' only the method name in the error message differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal lngfldSubOperationID As Long) As clsDsSubOperation

        Try
            Const strSQL As String = "SELECT [fldSubOperationID], [fldSubOperationDate], " & _
                "[fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], " & _
                "[fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], " & _
                "[fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName] FROM [SubOperation] WHERE [fldSubOperationID] = @fldSubOperationID"

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldSubOperationID", lngfldSubOperationID)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecord = New clsDsSubOperation()
                        sdaAdapter.Fill(GetRecord, "SubOperation")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            'Do nothing.  Let the thread abort.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSubOperation.GetRecord: " & _
                "Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
        End Try

    End Function 'GetRecord

    'Dynamic WHERE clause and parameters
    'This method can be used only if the WHERE clause is a series of parameterized column values that
    'are delimited by ANDs.
    'The return value is a strongly typed ADO.NET DataSet

    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSubOperation

        ' Filters on whatever columns the caller's parameters name. For example, @fldOperatorCode
        ' and @fldSubOperationProcessed give "WHERE [fldOperatorCode] = @fldOperatorCode AND
        ' [fldSubOperationProcessed] = @fldSubOperationProcessed". Conditions combine only with
        ' AND, and each is an equality test.
        Try
            Dim strSQL As String
            Dim aliParamNames As New List(Of String)()
            Dim spParam As SqlClient.SqlParameter

            strSQL = "SELECT [fldSubOperationID], [fldSubOperationDate], " & _
                "[fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], " & _
                 "[fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], " & _
                "[fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName] FROM [SubOperation]"

            ' Form SQL string
            For Each spParam In aspParams
                ' The name check runs for every parameter before any connection is opened, so a
                ' malformed name fails without touching the database.
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The column name is taken from the parameter name with '@' trimmed from both
                ' ends, so each parameter must be named exactly after a SubOperation column.
                aliParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters no WHERE is added, and the call returns every row of the table.
            If (aliParamNames.Count > 0) Then
                strSQL &= " WHERE " & Join(aliParamNames.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The caller's SqlParameter objects are added to this command directly. A
                    ' SqlParameter can belong to only one parameter collection, so callers should
                    ' pass new parameter objects on each call rather than reuse ones already given
                    ' to another command.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecord = New clsDsSubOperation
                        sdaAdapter.Fill(GetRecord, "SubOperation")
                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            'Do nothing.  Let the thread abort.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSubOperation.GetRecord: " & _
                "Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
        End Try
    End Function 'GetRecord

    ''' <summary>
    ''' Works like the parameter overload of GetRecord, except that a parameter whose value is a
    ''' String is compared with LIKE instead of "=".
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSubOperation

        Try
            Dim strSQL As String
            Dim aliParamNames As New List(Of String)()
            Dim spParam As SqlClient.SqlParameter

            strSQL = "SELECT [fldSubOperationID], [fldSubOperationDate], " & _
                "[fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], " & _
                 "[fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], " & _
                "[fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName] FROM [SubOperation]"

            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The test looks at the value's runtime type. A value of "12%" for
                ' @fldSubOperationProductCode gives "[fldSubOperationProductCode] LIKE
                ' @fldSubOperationProductCode", and the wildcards must come from the caller.
                ' Without them, LIKE matches only the exact text. A Long, a Date, Nothing or
                ' DBNull takes the "=" branch.
                If TypeOf spParam.Value Is String Then
                    aliParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aliParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If (aliParamNames.Count > 0) Then
                strSQL &= " WHERE " & Join(aliParamNames.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecordLike = New clsDsSubOperation
                        sdaAdapter.Fill(GetRecordLike, "SubOperation")
                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            'Do nothing.  Let the thread abort.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSubOperation.GetRecord: " & _
                "Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
        End Try

    End Function 'GetRecordLike

#End Region

#Region "Strongly typed Table methods"

    'These methods require that the database connection and transaction (if any) be explicitly created.
    'These methods return ADO.NET DataRows or DataTables.

    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrSubOperation

        ' Returns the first row of the whole table, or Nothing when it is empty. The query has no
        ' WHERE or ORDER BY, so which row comes first is not fixed by the query. The caller owns
        ' the connection: Fill opens it if it is closed and closes it again afterwards, and a
        ' connection that was already open is left open.
        Try
            Dim strSQL As String
            Dim drRow As clsDrSubOperation = Nothing

            strSQL = "SELECT [fldSubOperationID], [fldSubOperationDate], " & _
                "[fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], " & _
                "[fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], " & _
                "[fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName] FROM [SubOperation]"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtResult As New clsDtSubOperation
                        sdaAdapter.Fill(dtResult)
                        If (dtResult.Rows.Count > 0) Then
                            ' Only row 0 is kept. It is returned as a clsDrSubOperation that still
                            ' belongs to the temporary table created above.
                            drRow = dtResult.Rows(0)
                        End If
                    End Using
                End Using
            End Using

            ' Nothing here means no row was found, so callers must check for Nothing before
            ' reading columns.
            Return drRow

        Catch ex As Threading.ThreadAbortException
            'Do nothing.  Let the thread abort.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSubOperation.GetDataRow: " & _
                "Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
        End Try

    End Function 'GetDataRow

    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrSubOperation

        ' Builds the same AND-joined equality WHERE clause as the parameter overload of GetRecord,
        ' but on the caller's connection, and returns only the first matching row or Nothing. With
        ' no parameters it behaves like GetDataRow(scConnection).
        Try
            Dim strSQL As String
            Dim drRow As clsDrSubOperation = Nothing
            Dim spParam As SqlClient.SqlParameter
            Dim aliParamNames As New List(Of String)()

            strSQL = "SELECT [fldSubOperationID], [fldSubOperationDate], " & _
                "[fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], " & _
                "[fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], " & _
                "[fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName] FROM [SubOperation]"

            ' Form SQL string
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                aliParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If (aliParamNames.Count > 0) Then
                strSQL &= " WHERE " & Join(aliParamNames.ToArray(), " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtResult As New clsDtSubOperation
                        sdaAdapter.Fill(dtResult)
                        If (dtResult.Rows.Count > 0) Then
                            ' When several rows match, all but the first are dropped. No ORDER BY
                            ' is sent, so the query does not decide which row that is.
                            drRow = dtResult.Rows(0)
                        End If
                    End Using
                End Using
            End Using

            Return drRow

        Catch ex As Threading.ThreadAbortException
            'Do nothing.  Let the thread abort.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSubOperation.GetDataRow: " & _
                "Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
        End Try

    End Function 'GetDataRow

    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrSubOperation

        ' LIKE version of the parameter overload of GetDataRow. String values are matched with
        ' LIKE, other values with "=", and the first matching row or Nothing is returned.
        Try
            Dim strSQL As String
            Dim drRow As clsDrSubOperation = Nothing
            Dim spParam As SqlClient.SqlParameter
            Dim aliParamNames As New List(Of String)()

            strSQL = "SELECT [fldSubOperationID], [fldSubOperationDate], " & _
                "[fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], " & _
                "[fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], " & _
                "[fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName] FROM [SubOperation]"

            ' Form SQL string
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The same type test as in GetRecordLike: a String value produces a LIKE
                ' condition, so any wildcards must already be in the value.
                If TypeOf spParam.Value Is String Then
                    aliParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aliParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If (aliParamNames.Count > 0) Then
                strSQL &= " WHERE " & Join(aliParamNames.ToArray(), " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtResult As New clsDtSubOperation
                        sdaAdapter.Fill(dtResult)
                        If (dtResult.Rows.Count > 0) Then
                            drRow = dtResult.Rows(0)
                        End If
                    End Using
                End Using
            End Using

            Return drRow

        Catch ex As Threading.ThreadAbortException
            'Do nothing.  Let the thread abort.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSubOperation.GetDataRow: " & _
                "Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
        End Try

    End Function 'GetDataRowLike

    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
      ByVal lngfldSubOperationID As Long) As clsDrSubOperation

        ' Looks up a single ID on the caller's connection and returns the first matching row, or
        ' Nothing when no row has that ID.
        Try
            Dim strSQL As String
            Dim drRow As clsDrSubOperation = Nothing

            strSQL = "SELECT [fldSubOperationID], [fldSubOperationDate], " & _
                "[fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], " & _
                "[fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], " & _
                "[fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName] FROM [SubOperation] WHERE [fldSubOperationID] = @fldSubOperationID"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldSubOperationID", lngfldSubOperationID)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtResult As New clsDtSubOperation
                        sdaAdapter.Fill(dtResult)
                        If (dtResult.Rows.Count > 0) Then
                            drRow = dtResult.Rows(0)
                        End If
                    End Using
                End Using
            End Using

            Return drRow

        Catch ex As Threading.ThreadAbortException
            'Do nothing.  Let the thread abort.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSubOperation.GetDataRow: " & _
                "Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
        End Try

    End Function 'GetDataRow

    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtSubOperation

        ' Returns every row of SubOperation in no set order, on the caller's connection, which is
        ' not disposed here. An empty table yields an empty clsDtSubOperation, not Nothing.
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldSubOperationID], [fldSubOperationDate], " & _
                "[fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], " & _
                "[fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], " & _
                "[fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName] FROM [SubOperation]"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' The new table is assigned to the function's return value before Fill runs.
                    ' If Fill throws, the catch below replaces the result with an exception, so a
                    ' partly filled table never reaches the caller.
                    GetDataTable = New clsDtSubOperation()
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'Do nothing.  Let the thread abort.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSubOperation.GetDataTable: " & _
                "Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
        End Try

    End Function 'GetDataTable

    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) _
    As clsDtSubOperation

        ' Returns the whole table sorted by the caller's expression. FormatOrderBy runs while the
        ' SQL string is built, before any command is created, so an invalid sort fails without
        ' querying the server.
        Try
            Dim strSQL As String

            ' Form SQL string
            strSQL = "SELECT [fldSubOperationID], [fldSubOperationDate], " & _
             "[fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], " & _
              "[fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], " & _
             "[fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName] FROM [SubOperation]" & _
              " ORDER BY " & FormatOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtSubOperation()
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'Do nothing.  Let the thread abort.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSubOperation.GetDataTable: " & _
                "Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
        End Try

    End Function 'GetDataTableSort

    'Dynamic WHERE clause and parameters
    'This method can be used only if the WHERE clause is a series of parameterized column values that
    'are delimited by ANDs.

    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSubOperation
        ' Same AND-joined equality filter as the parameter overload of GetRecord, but it returns
        ' all matching rows as a table on the caller's connection. With no parameters it returns
        ' the whole table.
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim aliParamNames As New List(Of String)()

            ' Form SQL string
            strSQL = "SELECT [fldSubOperationID], [fldSubOperationDate], " & _
                "[fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], " & _
                "[fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], " & _
                "[fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName] FROM [SubOperation]"

            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                aliParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If (aliParamNames.Count > 0) Then
                strSQL &= " WHERE " & Join(aliParamNames.ToArray(), " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtSubOperation()
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'Do nothing.  Let the thread abort.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSubOperation.GetDataTable: " & _
                "Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSubOperation
        ' Combines the parameter filter with a validated sort. The WHERE clause is appended first
        ' and the ORDER BY last, because SQL requires that order. For example, @fldOperatorCode
        ' with "fldSubOperationDate DESC" gives "... WHERE [fldOperatorCode] = @fldOperatorCode
        ' ORDER BY [fldSubOperationDate] DESC".
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim aliParamNames As New List(Of String)()

            ' Form SQL string
            strSQL = "SELECT [fldSubOperationID], [fldSubOperationDate], " & _
               "[fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], " & _
                "[fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], " & _
               "[fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName] FROM [SubOperation]"

            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                aliParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If (aliParamNames.Count > 0) Then
                strSQL &= " WHERE " & Join(aliParamNames.ToArray(), " AND ")
            End If

            ' The sort text is checked only after every parameter name has passed its '@' test, so
            ' a bad parameter name is reported before a bad sort expression.
            strSQL &= " ORDER BY " & FormatOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtSubOperation()
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'Do nothing.  Let the thread abort.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSubOperation.GetDataTable: " & _
                "Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSubOperation
        ' Returns all rows matching the parameters on the caller's connection. String values are
        ' compared with LIKE and other values with "=", all joined with AND, in no set order.
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim aliParamNames As New List(Of String)()

            ' Form SQL string
            strSQL = "SELECT [fldSubOperationID], [fldSubOperationDate], " & _
                "[fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], " & _
                 "[fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], " & _
                "[fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName] FROM [SubOperation]"

            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aliParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aliParamNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If (aliParamNames.Count > 0) Then
                ' With no parameters no WHERE is added, so the whole table is returned, as in
                ' GetDataTable(scConnection).
                strSQL = strSQL & " WHERE " & Join(aliParamNames.ToArray(), " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableLike = New clsDtSubOperation()
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            'Do nothing.  Let the thread abort.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSubOperation.GetDataTable: " & _
                "Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
        End Try
    End Function

#End Region

End Class
