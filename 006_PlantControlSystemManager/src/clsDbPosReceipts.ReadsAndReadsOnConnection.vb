' Reads rows of the PosReceipts table, with the columns ReceiptName, ReceiptSortOrder and
' ReceiptXslt, into the typed clsDsPosReceipts dataset, clsDtPosReceipts table or clsDrPosReceipts
' row. The dataset-returning methods open their own connection from Connection.PcsConnectionString
' and dispose it. The table and row methods run on a SqlConnection supplied by the caller and
' leave its lifetime to the caller. The ParamArray overloads build the WHERE clause from the
' parameter names. Their Like variants compare string values with LIKE, and the Sort variants
' append an ORDER BY built by OrderByTerm. Every failure except a thread abort reaches the caller
' as an ApplicationException that wraps the original.
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbPosReceipts

#Region "Methods - Friend"

    ''' <summary>
    ''' Combines GetRecordLike's filtering with sorting. A WHERE clause is built from the
    ''' parameters, ORDER BY is always appended, and the result is filled into a new dataset over a
    ''' connection this method owns. An empty parameter array yields every row, sorted.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                              ByVal ParamArray aspParams() As SqlParameter) As clsDsPosReceipts
        Try
            ' Holds one "[column] op @name" fragment per parameter, in parameter order. The
            ' fragments are later joined with AND.
            Dim asCriteria As New List(Of String)

            Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt]" _
                                 & " FROM [PosReceipts]"

            ' Create criteria from parameters
            For Each spParam As SqlParameter In aspParams
                ' Each name serves twice: trimmed, as the column name, and as written, as the SQL
                ' placeholder. Without a leading '@' the placeholder would not be a valid
                ' parameter reference. This exception is raised inside the Try, so the caller
                ' receives it wrapped by the Catch below.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The runtime type of the value picks the operator. A value of Nothing or DBNull
                ' is not a String, so it falls to the '=' branch.
                If TypeOf spParam.Value Is String Then
                    ' Trim removes '@' from both ends of the name. For example, "@ReceiptName"
                    ' with the value "Std%" gives "[ReceiptName] LIKE @ReceiptName", so '%' and
                    ' '_' in the value act as wildcards.
                    asCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, such as an Integer for "@ReceiptSortOrder", give an exact
                    ' match: "[ReceiptSortOrder] = @ReceiptSortOrder".
                    asCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add criteria to SQL statement
            If asCriteria.Count > 0 Then
                ' For example, two parameters produce " WHERE [ReceiptName] LIKE @ReceiptName AND
                ' [ReceiptSortOrder] = @ReceiptSortOrder". Without parameters no WHERE is added,
                ' and every row qualifies.
                strSql &= " WHERE " & Join(asCriteria.ToArray, " AND ")
            End If
            ' strOrderBy is placed into the SQL text as given, not passed as a parameter, so
            ' it must be a valid column list for PosReceipts.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' The connection is created and disposed here, so callers need no connection of their
            ' own. The Using block releases it even when Fill throws.
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmDb As New SqlCommand(strSql, cnDb)
                    ' A statement that runs longer than 30 seconds fails. The failure ends up in
                    ' the ApplicationException wrapper below.
                    cmDb.CommandTimeout = 30

                    ' Add parameters
                    cmDb.Parameters.AddRange(aspParams)

                    ' The adapter runs the select command. The same parameter objects that
                    ' produced the WHERE text supply the values.
                    Using daDb As New SqlDataAdapter(cmDb)
                        ' Execute SQL statement
                        GetDataSetLikeSort = New clsDsPosReceipts
                        ' Passing "PosReceipts" as the source table name makes Fill load the
                        ' dataset's table of that name, not a default "Table". The table is empty
                        ' when nothing matches.
                        daDb.Fill(GetDataSetLikeSort, "PosReceipts")
                    End Using
                End Using

                ' Closes the connection before End Using disposes it. The Using block alone would
                ' also close it.
                cnDb.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so it is never wrapped in the
            ' ApplicationException below.
            Throw
        Catch ex As Exception
            ' Any other error, including the '@' guard above, is rethrown as an
            ' ApplicationException with the original as InnerException.
            Throw New ApplicationException _
                ("clsDbPosReceipts.GetDataSet: Error retrieving data from table ""PosReceipts"": " _
                     & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Return a dataset of records from "PosReceipts" table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal strReceiptName As String) As clsDsPosReceipts
        ' The match on ReceiptName is exact, through a named parameter. When no row matches, the
        ' result is an empty dataset, not Nothing.
        Try
            Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]" _
                                 & " WHERE [ReceiptName] = @ReceiptName"
            ' Owns its connection, in the same way as the ParamArray dataset methods.
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmDb As New SqlCommand(strSql, cnDb)
                    ' Same 30-second limit as every other query here.
                    cmDb.CommandTimeout = 30

                    ' Add parameters
                    cmDb.Parameters.AddWithValue _
                        ("@ReceiptName", strReceiptName)

                    ' The single @ReceiptName parameter, added by AddWithValue, takes its SQL type
                    ' from the .NET String passed in.
                    Using daDb As New SqlDataAdapter(cmDb)
                        ' Execute SQL statement
                        GetDataSet = New clsDsPosReceipts
                        ' Fills the dataset's "PosReceipts" table with the matching rows.
                        daDb.Fill(GetDataSet, "PosReceipts")
                    End Using
                End Using

                cnDb.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
                ("clsDbPosReceipts.GetDataSet: Error retrieving data from table ""PosReceipts"": " _
                     & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same query as GetDataSet with an ORDER BY appended. SQL requires WHERE to come before ORDER
    ''' BY, which is why the clauses are concatenated in that order.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal strReceiptName As String) As clsDsPosReceipts
        Try
            Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]" _
                                 & " WHERE [ReceiptName] = @ReceiptName" _
                                 & " ORDER BY " & OrderByTerm(strOrderBy)
            ' Opens its own connection for this one query.
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmDb As New SqlCommand(strSql, cnDb)
                    cmDb.CommandTimeout = 30

                    ' Add parameters
                    cmDb.Parameters.AddWithValue _
                        ("@ReceiptName", strReceiptName)

                    Using daDb As New SqlDataAdapter(cmDb)
                        ' Execute SQL statement
                        GetDataSetSort = New clsDsPosReceipts
                        ' The rows arrive in the order given by the ORDER BY clause, and Fill
                        ' keeps that order in the table.
                        daDb.Fill(GetDataSetSort, "PosReceipts")
                    End Using
                End Using

                cnDb.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
                ("clsDbPosReceipts.GetDataSet: Error retrieving data from table ""PosReceipts"": " _
                     & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same exact-name query as GetDataSet and returns the same kind of dataset. Only the
    ''' method name in the error message differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal strReceiptName As String) As clsDsPosReceipts
        Try
            Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]" _
                                 & " WHERE [ReceiptName] = @ReceiptName"
            ' Opens its own connection, like the other dataset methods.
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmDb As New SqlCommand(strSql, cnDb)
                    cmDb.CommandTimeout = 30

                    ' Add parameters
                    cmDb.Parameters.AddWithValue _
                        ("@ReceiptName", strReceiptName)

                    Using daDb As New SqlDataAdapter(cmDb)
                        ' Execute SQL statement
                        GetRecord = New clsDsPosReceipts
                        ' The dataset's table is empty when no row has this name.
                        daDb.Fill(GetRecord, "PosReceipts")
                    End Using
                End Using

                cnDb.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
                ("clsDbPosReceipts.GetRecord: Error retrieving data from table ""PosReceipts"": " _
                     & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The exact-match counterpart of GetRecordLike. Every parameter becomes "=" whatever its value
    ''' type, so a string such as "Std%" is compared literally, not as a pattern.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsPosReceipts
        Try
            Dim asCriteria As New List(Of String)

            Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]"

            ' Create criteria from parameters
            For Each spParam As SqlParameter In aspParams
                ' Same '@' requirement as in the other criteria builders. The Catch below wraps
                ' the exception.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' For example, "@ReceiptName" gives "[ReceiptName] = @ReceiptName".
                asCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next

            ' Add criteria to SQL statement
            If asCriteria.Count > 0 Then _
                strSql &= " WHERE " & Join(asCriteria.ToArray, " AND ")

            ' This overload also owns its connection.
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmDb As New SqlCommand(strSql, cnDb)
                    cmDb.CommandTimeout = 30

                    ' Add parameters
                    cmDb.Parameters.AddRange(aspParams)

                    Using daDb As New SqlDataAdapter(cmDb)
                        ' Execute SQL statement
                        GetRecord = New clsDsPosReceipts
                        ' With an empty parameter array no WHERE is added, so the dataset receives
                        ' every row of the table.
                        daDb.Fill(GetRecord, "PosReceipts")
                    End Using
                End Using

                cnDb.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
                ("clsDbPosReceipts.GetRecord: Error retrieving data from table ""PosReceipts"": " _
                     & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Filters with LIKE for string values and "=" for other values, then fills a new dataset
    ''' without sorting.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsPosReceipts
        Try
            Dim asCriteria As New List(Of String)

            Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]"

            ' Create criteria from parameters
            For Each spParam As SqlParameter In aspParams
                ' Rejects names without '@', because the name must double as a valid placeholder.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A String value selects LIKE, so wildcards in the value take effect. Any other
                ' value selects "=".
                If TypeOf spParam.Value Is String Then
                    asCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    asCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add criteria to SQL statement
            If asCriteria.Count > 0 Then _
                strSql &= " WHERE " & Join(asCriteria.ToArray, " AND ")

            ' Opens its own connection, like the other dataset methods.
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmDb As New SqlCommand(strSql, cnDb)
                    cmDb.CommandTimeout = 30

                    ' Add parameters
                    cmDb.Parameters.AddRange(aspParams)

                    Using daDb As New SqlDataAdapter(cmDb)
                        ' Execute SQL statement
                        GetRecordLike = New clsDsPosReceipts
                        ' Rows come back in whatever order the server returns them, since no ORDER
                        ' BY is added.
                        daDb.Fill(GetRecordLike, "PosReceipts")
                    End Using
                End Using

                cnDb.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
                ("clsDbPosReceipts.GetRecord: Error retrieving data from table ""PosReceipts"": " _
                     & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the first row of the whole table, in whatever order the server returns rows. The
    ''' result is Nothing when the table is empty.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrPosReceipts
        ' Presetting the result to Nothing makes the fall-through path, when no row was read,
        ' return Nothing.
        GetDataRow = Nothing
        Try
            Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]"
            ' Runs on the caller's connection and never opens, closes or disposes it. Fill opens a
            ' closed connection for the query and closes it again, and leaves an open one open.
            Using cmDb As New SqlCommand(strSql, scConnection)
                cmDb.CommandTimeout = 30
                Using daDb As New SqlDataAdapter(cmDb)
                    Using dt As New clsDtPosReceipts
                        ' Loads every row into the typed table, even though only the first is
                        ' returned.
                        daDb.Fill(dt)
                        ' Return exits from inside the Using blocks. The first DataRow is cast to
                        ' the typed row class.
                        If dt.Rows.Count > 0 Then Return CType(dt.Rows(0), clsDrPosReceipts)
                    End Using
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
                ("clsDbPosReceipts.GetDataRow: Error retrieving data from table ""PosReceipts"": " _
                     & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Exact-match filter built from the parameters, as in GetRecord. Only the first matching row
    ''' is returned, or Nothing when none matches.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrPosReceipts
        GetDataRow = Nothing
        Try
            Dim asCriteria As New List(Of String)

            Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]"

            ' Create criteria from parameters
            For Each spParam As SqlParameter In aspParams
                ' Same '@' check as in the other builders. The Catch below wraps the exception.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Every parameter becomes "=", whatever the type of its value.
                asCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next

            ' Add criteria to SQL statement
            If asCriteria.Count > 0 Then _
                strSql &= " WHERE " & Join(asCriteria.ToArray, " AND ")

            ' Uses the caller's connection, whose lifetime the caller keeps.
            Using cmDb As New SqlCommand(strSql, scConnection)
                cmDb.CommandTimeout = 30
                ' Add parameters
                cmDb.Parameters.AddRange(aspParams)
                Using daDb As New SqlDataAdapter(cmDb)
                    Using dt As New clsDtPosReceipts
                        daDb.Fill(dt)
                        ' When several rows match, the rest are discarded.
                        If dt.Rows.Count > 0 Then Return CType(dt.Rows(0), clsDrPosReceipts)
                    End Using
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
                ("clsDbPosReceipts.GetDataRow: Error retrieving data from table ""PosReceipts"": " _
                     & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrPosReceipts
        GetDataRowLike = Nothing
        Try
            Dim asCriteria As New List(Of String)

            Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]"

            ' Create criteria from parameters
            For Each spParam As SqlParameter In aspParams
                ' Rejects names without '@' before any SQL text is built.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String values select LIKE, and all other values, including Nothing, select "=".
                If TypeOf spParam.Value Is String Then
                    asCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    asCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add criteria to SQL statement
            If asCriteria.Count > 0 Then _
                strSql &= " WHERE " & Join(asCriteria.ToArray, " AND ")

            ' Executes on the caller-supplied connection.
            Using cmDb As New SqlCommand(strSql, scConnection)
                cmDb.CommandTimeout = 30
                ' Add parameters
                cmDb.Parameters.AddRange(aspParams)
                Using daDb As New SqlDataAdapter(cmDb)
                    Using dt As New clsDtPosReceipts
                        daDb.Fill(dt)
                        ' Only the first matching row is returned. Which row comes first is not
                        ' fixed, because there is no ORDER BY.
                        If dt.Rows.Count > 0 Then Return CType(dt.Rows(0), clsDrPosReceipts)
                    End Using
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
                ("clsDbPosReceipts.GetDataRow: Error retrieving data from table ""PosReceipts"": " _
                     & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Looks up one row by exact ReceiptName on the caller's connection, and returns Nothing when
    ''' no row matches.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal strReceiptName As String) As clsDrPosReceipts
        GetDataRow = Nothing
        Try
            Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]" _
                                 & " WHERE [ReceiptName] = @ReceiptName"
            ' No Open or Close here: the state of the caller's connection is left as Fill found
            ' it.
            Using cmDb As New SqlCommand(strSql, scConnection)
                cmDb.CommandTimeout = 30

                ' Add parameters
                cmDb.Parameters.AddWithValue _
                    ("@ReceiptName", strReceiptName)

                Using daDb As New SqlDataAdapter(cmDb)
                    Using dt As New clsDtPosReceipts
                        daDb.Fill(dt)
                        ' Returns the first row that matches, cast to the typed row.
                        If dt.Rows.Count > 0 Then Return CType(dt.Rows(0), clsDrPosReceipts)
                    End Using
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
                ("clsDbPosReceipts.GetDataRow: Error retrieving data from table ""PosReceipts"": " _
                     & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row of the table on the caller's connection. When the table is empty, the
    ''' result is an empty table, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtPosReceipts
        Try
            Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]"
            Using cmDb As New SqlCommand(strSql, scConnection)
                cmDb.CommandTimeout = 30
                Using daDb As New SqlDataAdapter(cmDb)
                    GetDataTable = New clsDtPosReceipts
                    ' Fills the new typed table directly, without going through a dataset.
                    daDb.Fill(GetDataTable)
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
                ("clsDbPosReceipts.GetDataTable: Error retrieving data from table ""PosReceipts"": " _
                     & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' All rows, sorted by whatever OrderByTerm makes of strOrderBy. The parameter order here, sort
    ''' first and connection second, differs from GetDataTable's.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtPosReceipts
        Try
            Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]" _
                                 & " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmDb As New SqlCommand(strSql, scConnection)
                cmDb.CommandTimeout = 30
                Using daDb As New SqlDataAdapter(cmDb)
                    GetDataTableSort = New clsDtPosReceipts
                    ' Fill keeps the sorted order of the rows in the table.
                    daDb.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
                ("clsDbPosReceipts.GetDataTable: Error retrieving data from table ""PosReceipts"": " _
                     & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Exact-match filter on the caller's connection. An empty parameter array returns every row.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosReceipts
        Try
            Dim asCriteria As New List(Of String)

            Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]"

            ' Create criteria from parameters
            For Each spParam As SqlParameter In aspParams
                ' The '@' check runs before any SQL is built, so a bad name never reaches the
                ' server.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Each parameter adds an exact-match condition, and the conditions are combined
                ' with AND.
                asCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next

            ' Add criteria to SQL statement
            If asCriteria.Count > 0 Then _
                strSql &= " WHERE " & Join(asCriteria.ToArray, " AND ")

            Using cmDb As New SqlCommand(strSql, scConnection)
                cmDb.CommandTimeout = 30
                ' Add parameters
                cmDb.Parameters.AddRange(aspParams)
                Using daDb As New SqlDataAdapter(cmDb)
                    GetDataTable = New clsDtPosReceipts
                    ' The table is empty when no row matches, never Nothing.
                    daDb.Fill(GetDataTable)
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
                ("clsDbPosReceipts.GetDataTable: Error retrieving data from table ""PosReceipts"": " _
                     & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Exact-match criteria followed by ORDER BY. The ORDER BY is added even when there are no
    ''' criteria; an empty strOrderBy leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                         ByVal ParamArray aspParams() As SqlParameter) As clsDtPosReceipts
        Try
            Dim asCriteria As New List(Of String)

            Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]"

            ' Create criteria from parameters
            For Each spParam As SqlParameter In aspParams
                ' Rejects names without '@' in the same way as the other builders.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Strings are also matched exactly here. There is no LIKE branch.
                asCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next

            ' Add criteria to SQL statement
            If asCriteria.Count > 0 Then _
                strSql &= " WHERE " & Join(asCriteria.ToArray, " AND ")
            ' Appended after the optional WHERE, which keeps the clauses in the order SQL
            ' requires.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmDb As New SqlCommand(strSql, scConnection)
                cmDb.CommandTimeout = 30
                ' Add parameters
                cmDb.Parameters.AddRange(aspParams)
                Using daDb As New SqlDataAdapter(cmDb)
                    GetDataTableSort = New clsDtPosReceipts
                    ' Rows arrive already sorted into the returned table.
                    daDb.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
                ("clsDbPosReceipts.GetDataTable: Error retrieving data from table ""PosReceipts"": " _
                     & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' LIKE variant of GetDataTable on the caller's connection. It returns every matching row,
    ''' unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
                                         ByVal ParamArray aspParams() As SqlParameter) As clsDtPosReceipts
        Try
            Dim asCriteria As New List(Of String)

            Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]"

            ' Create criteria from parameters
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The operator depends on the value's type: LIKE for String, "=" for everything
                ' else.
                If TypeOf spParam.Value Is String Then
                    ' For example, "@ReceiptName" with the value "%Sales%" matches any name that
                    ' contains "Sales".
                    asCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    asCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add criteria to SQL statement
            If asCriteria.Count > 0 Then _
                strSql &= " WHERE " & Join(asCriteria.ToArray, " AND ")

            Using cmDb As New SqlCommand(strSql, scConnection)
                cmDb.CommandTimeout = 30
                ' Add parameters
                cmDb.Parameters.AddRange(aspParams)
                Using daDb As New SqlDataAdapter(cmDb)
                    GetDataTableLike = New clsDtPosReceipts
                    ' The table is empty when nothing matches, and all matching rows are kept.
                    daDb.Fill(GetDataTableLike)
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException _
                ("clsDbPosReceipts.GetDataTable: Error retrieving data from table ""PosReceipts"": " _
                     & ex.Message, ex)
        End Try
    End Function

#End Region

End Class
