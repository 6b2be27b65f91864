' Builds and runs parameterised SQL against the CompanyType table: UPDATE statements that change
' the row with a given CompanyTypeID, and SELECTs that return either the first matching row or a
' whole filled table. Updates run on a connection, and in most overloads a transaction, that the
' caller supplies and has already opened. Reads each open their own connection and release it
' before returning. Several overloads turn each SqlParameter's name into a column condition, so
' '@CompanyTypeDesc' becomes '[CompanyTypeDesc] = @CompanyTypeDesc', joined with commas for SET
' and with AND for WHERE. Sorted reads pass the caller's ORDER BY text through IsSafeOrderBy
' before it is appended, and all methods except IsSafeOrderBy wrap failures in an
' ApplicationException naming the method, while thread aborts pass through unchanged.
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCompanyType


#Region "Update: UPDATE record in table"

    ''' <summary>
    ''' Updates only the columns named by aspParams in the row whose CompanyTypeID equals
    ''' shtCompanyTypeID, using the caller's connection, which must already be open. No transaction
    ''' is attached to the command, so this overload suits a connection with no pending local
    ''' transaction; ADO.NET refuses to run a transactionless command on a connection that has one.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, shtCompanyTypeID As Int16, ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim alsSql As List(Of String) = New List(Of String)

            ' Each parameter name doubles as the column name: '@CompanyTypeDesc' yields
            ' '[CompanyTypeDesc] = @CompanyTypeDesc'. With aspParams empty, the SET list stays
            ' empty and the statement cannot run, and the server's error comes back wrapped by the
            ' Catch below.
            For Each spParam As SqlParameter In aspParams
                ' This ApplicationException is itself caught by the Catch Exception block below
                ' and wrapped again, so callers see it as the InnerException of a message prefixed
                ' with the method name.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' TrimStart removes only leading '@' characters, unlike the Trim used by the read
                ' methods, which also strips trailing ones.
                alsSql.Add("[" & spParam.ParameterName.TrimStart(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
            Next

            ' Two parameters give 'UPDATE [CompanyType] SET [CompanyTypeDesc] = @CompanyTypeDesc,
            ' [CompanyTypeInactive] = @CompanyTypeInactive WHERE [CompanyTypeID] =
            ' @CompanyTypeID'.
            strSql = "UPDATE [CompanyType] SET " & String.Join(", ", alsSql.ToArray()) & " WHERE [CompanyTypeID] = @CompanyTypeID"
            ' The command runs on the caller's connection as given; nothing here opens, closes or
            ' disposes it, so ownership stays with the caller.
            Using scmdSQL As SqlCommand = New SqlCommand(strSql, scConnection)
                ' Fifteen seconds, the same timeout every command in this class uses; a slower
                ' statement raises a timeout SqlException that is wrapped like any other failure.
                scmdSQL.CommandTimeout = 15
                ' The key is sent as SmallInt to match Int16, and it is added separately from the
                ' caller's parameters so @CompanyTypeID in the WHERE clause always has a value.
                scmdSQL.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = shtCompanyTypeID

                ' The caller's parameter objects themselves are attached to this command; ADO.NET
                ' lets a SqlParameter belong to only one parameter collection at a time, so each
                ' call needs fresh parameter objects.
                scmdSQL.Parameters.AddRange(aspParams)
                ' The affected-row count is discarded, so an ID that matches no row completes
                ' without error.
                scmdSQL.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Rethrown as is so a thread abort keeps its type instead of being wrapped by the
            ' general handler below.
            Throw

        Catch ex As Exception
            ' Every other failure, including the missing-'@' check above, is wrapped with the
            ' method name and table, keeping the original exception as InnerException.
            Throw New ApplicationException("clsRalbetoDbCompanyType.Update: Error updating record in table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites both data columns of the row with the given ID inside the caller's transaction;
    ''' stTransaction must belong to scConnection, and the connection must be open. Passing Nothing
    ''' for stTransaction runs the statement outside any transaction.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, shtCompanyTypeID As Int16, strCompanyTypeDesc As String, blnCompanyTypeInactive As Boolean)
        Try
            Dim strSql As String

            ' Both data columns are always written, so a caller changing only one must pass the
            ' current value of the other.
            strSql = "UPDATE [CompanyType] SET [CompanyTypeDesc] = @CompanyTypeDesc, [CompanyTypeInactive] = @CompanyTypeInactive WHERE [CompanyTypeID] = @CompanyTypeID"
            Using scmdSQL As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                scmdSQL.CommandTimeout = 15

                scmdSQL.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = shtCompanyTypeID
                ' VarChar is given no size, so ADO.NET sizes the parameter from the string's
                ' length. A Nothing description leaves the parameter without a value, so the
                ' server reports it as not supplied rather than storing NULL.
                scmdSQL.Parameters.Add("@CompanyTypeDesc", SqlDbType.VarChar).Value = strCompanyTypeDesc
                ' The Boolean maps to Bit, with True stored as 1 and False as 0.
                scmdSQL.Parameters.Add("@CompanyTypeInactive", SqlDbType.Bit).Value = blnCompanyTypeInactive
                scmdSQL.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.Update: Error updating record in table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Same statement as the overload above, but all three values are read from drRow through the
    ''' class's field-name constants; the value in the row's ID field selects which record is
    ''' overwritten.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsRalbetoDrCompanyType)
        Dim strSql As String


        Try


            strSql = "UPDATE [CompanyType] SET [CompanyTypeDesc] = @CompanyTypeDesc, [CompanyTypeInactive] = @CompanyTypeInactive WHERE [CompanyTypeID] = @CompanyTypeID"
            Using scmdSQL As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                scmdSQL.CommandTimeout = 15

                ' Values are passed as drRow returns them, and the declared SqlDbType governs
                ' conversion when the command runs, so a value that cannot convert to SmallInt
                ' fails at ExecuteNonQuery and is wrapped below.
                scmdSQL.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = drRow(FieldNameCompanyTypeID)
                scmdSQL.Parameters.Add("@CompanyTypeDesc", SqlDbType.VarChar).Value = drRow(FieldNameCompanyTypeDesc)
                scmdSQL.Parameters.Add("@CompanyTypeInactive", SqlDbType.Bit).Value = drRow(FieldNameCompanyTypeInactive)
                scmdSQL.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.Update: Error updating record in table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional form of the first overload: it builds the same name-to-column SET list, but
    ''' the command joins stTransaction, so the change commits or rolls back with the caller's other
    ''' work.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, shtCompanyTypeID As Int16, ParamArray aspParams() As SqlParameter)
        Dim strSql As String

        Try
            Dim alsSql As List(Of String) = New List(Of String)

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alsSql.Add("[" & spParam.ParameterName.TrimStart(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
            Next

            ' With one parameter '@CompanyTypeInactive' set to True and shtCompanyTypeID = 3, the
            ' statement is 'UPDATE [CompanyType] SET [CompanyTypeInactive] = @CompanyTypeInactive
            ' WHERE [CompanyTypeID] = @CompanyTypeID', and only row 3 changes.
            strSql = "UPDATE [CompanyType] SET " & String.Join(", ", alsSql.ToArray()) & " WHERE [CompanyTypeID] = @CompanyTypeID"
            Using scmdSQL As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                scmdSQL.CommandTimeout = 15
                scmdSQL.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = shtCompanyTypeID

                scmdSQL.Parameters.AddRange(aspParams)
                scmdSQL.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.Update: Error updating record in table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Sub

#End Region


#Region "GetDataRow: SELECT LIMIT 0,1 record from table"

    ''' <summary>
    ''' Returns the first row of an unfiltered SELECT with no ORDER BY, so SQL gives no guarantee
    ''' which record that is; it returns Nothing when the table is empty.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsRalbetoDrCompanyType
        Dim strSql As String
        ' Stays Nothing unless Fill produces at least one row, which is the not-found result
        ' callers must check for.
        Dim sdrCompanyType As clsRalbetoDrCompanyType = Nothing

        Try

            strSql = "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] FROM [CompanyType]"
            ' Each read opens its own connection from Connection.RalbetoConnectionString, so it runs
            ' outside any transaction the caller holds.
            Using scoConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
            scoConnection.Open()
            Using scmdSQL As SqlCommand = New SqlCommand(strSql, scoConnection)
                scmdSQL.CommandTimeout = 15
                Using sdaSQL As SqlDataAdapter = New SqlDataAdapter(scmdSQL)
                    ' Only Rows(0) is kept from this block; when several rows come back, the
                    ' others are discarded along with the table.
                    Using sdtCompanyType As clsRalbetoDtCompanyType = New clsRalbetoDtCompanyType()
                        sdaSQL.Fill(sdtCompanyType)
                        If sdtCompanyType.Rows.Count > 0 Then sdrCompanyType = sdtCompanyType.Rows(0)
                    End Using
                End Using
            End Using
            ' Close is skipped if Fill throws, but the enclosing Using still disposes, and so
            ' closes, the connection.
            scoConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataRow: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try

        Return sdrCompanyType
    End Function

    ''' <summary>
    ''' Filters by equality on each supplied parameter, joined with AND, and returns the first
    ''' matching row or Nothing; with no parameters it reads the same unfiltered SELECT as the
    ''' parameterless overload.
    ''' </summary>
    Friend Shared Function GetDataRow(ParamArray aspParams() As SqlParameter) As clsRalbetoDrCompanyType
        Dim strSql As String
        Dim sdrCompanyType As clsRalbetoDrCompanyType = Nothing

        Try
            Dim alsSql As List(Of String) = New List(Of String)

            strSql = "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] FROM [CompanyType]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips '@' from both ends, so '@CompanyTypeID' becomes the column
                ' [CompanyTypeID].
                alsSql.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
            Next

            ' Two parameters give 'WHERE [CompanyTypeDesc] = @CompanyTypeDesc AND
            ' [CompanyTypeInactive] = @CompanyTypeInactive'; with none, no WHERE clause is added
            ' and the whole table is read.
            If alsSql.Count > 0 Then strSql &= " WHERE " & Join(alsSql.ToArray, " AND ")
            Using scoConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
            scoConnection.Open()
            Using scmdSQL As SqlCommand = New SqlCommand(strSql, scoConnection)
                scmdSQL.CommandTimeout = 15
                scmdSQL.Parameters.AddRange(aspParams)
                Using sdaSQL As SqlDataAdapter = New SqlDataAdapter(scmdSQL)
                    Using sdtCompanyType As clsRalbetoDtCompanyType = New clsRalbetoDtCompanyType()
                        sdaSQL.Fill(sdtCompanyType)
                        If sdtCompanyType.Rows.Count > 0 Then sdrCompanyType = sdtCompanyType.Rows(0)
                    End Using
                End Using
            End Using
            scoConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataRow: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try

        Return sdrCompanyType
    End Function

    ''' <summary>
    ''' Like the filtered GetDataRow, except that string-valued parameters are compared with LIKE.
    ''' No wildcards are added here, so the caller puts any % or _ into the value itself.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ParamArray aspParams() As SqlParameter) As clsRalbetoDrCompanyType
        Dim strSql As String
        Dim sdrCompanyType As clsRalbetoDrCompanyType = Nothing

        Try
            Dim alsSql As List(Of String) = New List(Of String)

            strSql = "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] FROM [CompanyType]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The test looks at the runtime type of Value: '@CompanyTypeDesc' = 'Ser%' gives
                ' '[CompanyTypeDesc] LIKE @CompanyTypeDesc', while '@CompanyTypeInactive' = False
                ' gives '[CompanyTypeInactive] = @CompanyTypeInactive'. A Value of Nothing or
                ' DBNull is not a String, so it takes the '=' branch.
                If TypeOf spParam.Value Is String Then
                    alsSql.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
                Else
                    alsSql.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
                End If
            Next

            If alsSql.Count > 0 Then strSql &= " WHERE " & Join(alsSql.ToArray, " AND ")
            Using scoConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
            scoConnection.Open()
            Using scmdSQL As SqlCommand = New SqlCommand(strSql, scoConnection)
                scmdSQL.CommandTimeout = 15
                scmdSQL.Parameters.AddRange(aspParams)
                Using sdaSQL As SqlDataAdapter = New SqlDataAdapter(scmdSQL)
                    Using sdtCompanyType As clsRalbetoDtCompanyType = New clsRalbetoDtCompanyType()
                        sdaSQL.Fill(sdtCompanyType)
                        If sdtCompanyType.Rows.Count > 0 Then sdrCompanyType = sdtCompanyType.Rows(0)
                    End Using
                End Using
            End Using
                scoConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataRow: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try

        Return sdrCompanyType
    End Function

    ''' <summary>
    ''' Looks up one record by its key and returns it, or Nothing when no row has that ID.
    ''' </summary>
    Friend Shared Function GetDataRow(shtCompanyTypeID As Int16) As clsRalbetoDrCompanyType
        Dim strSql As String
        Dim sdrCompanyType As clsRalbetoDrCompanyType = Nothing

        Try

            strSql = "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] FROM [CompanyType] WHERE [CompanyTypeID] = @CompanyTypeID"
            Using scoConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
            scoConnection.Open()
            Using scmdSQL As SqlCommand = New SqlCommand(strSql, scoConnection)
                scmdSQL.CommandTimeout = 15
                ' AddWithValue infers SmallInt from the Int16 argument, matching the type the
                ' Update methods declare explicitly.
                scmdSQL.Parameters.AddWithValue("@CompanyTypeID", shtCompanyTypeID)
                Using sdaSQL As SqlDataAdapter = New SqlDataAdapter(scmdSQL)
                    Using sdtCompanyType As clsRalbetoDtCompanyType = New clsRalbetoDtCompanyType()
                        sdaSQL.Fill(sdtCompanyType)
                        If sdtCompanyType.Rows.Count > 0 Then sdrCompanyType = sdtCompanyType.Rows(0)
                    End Using
                End Using
            End Using
            scoConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataRow: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try

        Return sdrCompanyType
    End Function

#End Region


#Region "GetDataTable: array of dataRows from SELECT * FROM"


    ''' <summary>
    ''' Reads the whole table into a new typed table and returns it. The table is not disposed here,
    ''' so the caller owns it, and an empty table comes back with zero rows rather than as Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsRalbetoDtCompanyType
        Dim strSql As String
        ' Assigned only inside the Try; Return is reached only after Fill succeeded, because every
        ' failure path rethrows.
        Dim sdtCompanyType As clsRalbetoDtCompanyType

        Try

            strSql = "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] FROM [CompanyType]"
            Using scoConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
            scoConnection.Open()
            Using scmdSQL As SqlCommand = New SqlCommand(strSql, scoConnection)
                scmdSQL.CommandTimeout = 15
                Using sdaSQL As SqlDataAdapter = New SqlDataAdapter(scmdSQL)
                    sdtCompanyType = New clsRalbetoDtCompanyType()
                    sdaSQL.Fill(sdtCompanyType)
                End Using
            End Using
            scoConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataTable: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try

        Return sdtCompanyType
    End Function

    ''' <summary>
    ''' Returns every row ordered by strOrderBy, which IsSafeOrderBy checks and OrderByTerm then
    ''' processes before the result is concatenated into the SQL text, because ORDER BY cannot take
    ''' a parameter.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String) As clsRalbetoDtCompanyType
        Dim strSql As String
        Dim sdtCompanyType As clsRalbetoDtCompanyType

        Try

            ' A rejected sort expression throws before any connection is opened, and the general
            ' Catch then wraps it like any other failure.
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            strSql = "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] FROM [CompanyType] ORDER BY " & OrderByTerm(strOrderBy)
            Using scoConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
            scoConnection.Open()
            Using scmdSQL As SqlCommand = New SqlCommand(strSql, scoConnection)
                scmdSQL.CommandTimeout = 15
                Using sdaSQL As SqlDataAdapter = New SqlDataAdapter(scmdSQL)
                    sdtCompanyType = New clsRalbetoDtCompanyType()
                    sdaSQL.Fill(sdtCompanyType)
                End Using
            End Using
            scoConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataTable: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try

        Return sdtCompanyType
    End Function


    ''' <summary>
    ''' Table form of the equality-filtered read: every matching row is returned, in no guaranteed
    ''' order, and no parameters means the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ParamArray aspParams() As SqlParameter) As clsRalbetoDtCompanyType
        Dim strSql As String
        Dim sdtCompanyType As clsRalbetoDtCompanyType

        Try
            Dim alsSql As List(Of String) = New List(Of String)

            strSql = "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] FROM [CompanyType]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alsSql.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
            Next

            If alsSql.Count > 0 Then strSql &= " WHERE " & Join(alsSql.ToArray, " AND ")
            Using scoConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
            scoConnection.Open()
            Using scmdSQL As SqlCommand = New SqlCommand(strSql, scoConnection)
                scmdSQL.CommandTimeout = 15
                scmdSQL.Parameters.AddRange(aspParams)
                Using sdaSQL As SqlDataAdapter = New SqlDataAdapter(scmdSQL)
                    sdtCompanyType = New clsRalbetoDtCompanyType()
                    sdaSQL.Fill(sdtCompanyType)
                End Using
            End Using
            scoConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataTable: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try

        Return sdtCompanyType
    End Function

    ''' <summary>
    ''' Combines the equality filter with a validated sort; the WHERE clause is built first because
    ''' ORDER BY has to follow it in the statement.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsRalbetoDtCompanyType
        Dim strSql As String
        Dim sdtCompanyType As clsRalbetoDtCompanyType

        Try
            Dim alsSql As List(Of String) = New List(Of String)

            strSql = "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] FROM [CompanyType]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alsSql.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
            Next

            If alsSql.Count > 0 Then strSql &= " WHERE " & Join(alsSql.ToArray, " AND ")
            ' Checked after the filter is built but still before the connection opens, so neither
            ' an invalid sort nor a bad parameter name reaches the server.
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scoConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
            scoConnection.Open()
            Using scmdSQL As SqlCommand = New SqlCommand(strSql, scoConnection)
                scmdSQL.CommandTimeout = 15
                scmdSQL.Parameters.AddRange(aspParams)
                Using sdaSQL As SqlDataAdapter = New SqlDataAdapter(scmdSQL)
                    sdtCompanyType = New clsRalbetoDtCompanyType()
                    sdaSQL.Fill(sdtCompanyType)
                End Using
            End Using
            scoConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataTable: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try

        Return sdtCompanyType
    End Function

    ''' <summary>
    ''' Table form of GetDataRowLike: string values match with LIKE, all others with '=', and every
    ''' matching row is returned.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ParamArray aspParams() As SqlParameter) As clsRalbetoDtCompanyType
        Dim strSql As String
        Dim sdtCompanyType As clsRalbetoDtCompanyType

        Try
            Dim alsSql As List(Of String) = New List(Of String)

            strSql = "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] FROM [CompanyType]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    alsSql.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
                Else
                    alsSql.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
                End If
            Next

            If alsSql.Count > 0 Then strSql &= " WHERE " & Join(alsSql.ToArray, " AND ")
            Using scoConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
            scoConnection.Open()
            Using scmdSQL As SqlCommand = New SqlCommand(strSql, scoConnection)
                scmdSQL.CommandTimeout = 15
                scmdSQL.Parameters.AddRange(aspParams)
                Using sdaSQL As SqlDataAdapter = New SqlDataAdapter(scmdSQL)
                    sdtCompanyType = New clsRalbetoDtCompanyType()
                    sdaSQL.Fill(sdtCompanyType)
                End Using
            End Using
            scoConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataTable: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try

        Return sdtCompanyType
    End Function

    Friend Shared Function GetDataTableLikeSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsRalbetoDtCompanyType
        Dim strSql As String
        Dim sdtCompanyType As clsRalbetoDtCompanyType

        Try
            Dim alsSql As List(Of String) = New List(Of String)

            strSql = "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] FROM [CompanyType]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    alsSql.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
                Else
                    alsSql.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
                End If
            Next

            If alsSql.Count > 0 Then strSql &= " WHERE " & Join(alsSql.ToArray, " AND ")
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scoConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
            scoConnection.Open()
            Using scmdSQL As SqlCommand = New SqlCommand(strSql, scoConnection)
                scmdSQL.CommandTimeout = 15
                scmdSQL.Parameters.AddRange(aspParams)
                Using sdaSQL As SqlDataAdapter = New SqlDataAdapter(scmdSQL)
                    sdtCompanyType = New clsRalbetoDtCompanyType()
                    sdaSQL.Fill(sdtCompanyType)
                End Using
            End Using
            scoConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataTable: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try

        Return sdtCompanyType
    End Function

    ''' <summary>
    ''' Returns a table holding the record with the given ID, or an empty table when none exists;
    ''' unlike GetDataRow(Int16), it never returns Nothing when the read succeeds.
    ''' </summary>
    Friend Shared Function GetDataTable(shtCompanyTypeID As Int16) As clsRalbetoDtCompanyType
        Dim strSql As String
        Dim sdtCompanyType As clsRalbetoDtCompanyType

        Try

            strSql = "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] FROM [CompanyType] WHERE [CompanyTypeID] = @CompanyTypeID"
            Using scoConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
            scoConnection.Open()
            Using scmdSQL As SqlCommand = New SqlCommand(strSql, scoConnection)
                scmdSQL.CommandTimeout = 15
                scmdSQL.Parameters.AddWithValue("@CompanyTypeID", shtCompanyTypeID)
                Using sdaSQL As SqlDataAdapter = New SqlDataAdapter(scmdSQL)
                    sdtCompanyType = New clsRalbetoDtCompanyType()
                    sdaSQL.Fill(sdtCompanyType)
                End Using
            End Using
            scoConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataTable: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try

        Return sdtCompanyType
    End Function

    ' A sort expression may hold only column names, separators and ASC/DESC keywords
    Private Shared Function IsSafeOrderBy(strOrderBy As String) As Boolean
        ' Nothing is accepted at once, before either check runs. An empty string passes the
        ' character loop with no iterations and is left to the pattern match.
        If strOrderBy Is Nothing Then Return True
        For Each chrItem As Char In strOrderBy
            ' Allowed characters are letters, digits, whitespace, underscore, comma, square
            ' brackets and period, and Char.IsLetterOrDigit also accepts non-ASCII letters.
            ' 'CompanyTypeDesc DESC, [CompanyTypeID]' passes this loop, while 'CompanyTypeDesc;'
            ' fails on ';' and returns False at once.
            If Not (Char.IsLetterOrDigit(chrItem) OrElse Char.IsWhiteSpace(chrItem) OrElse "_,[].".IndexOf(chrItem) >= 0) Then Return False
        Next
        ' Each comma-separated item must be one column reference, optionally followed by ASC or DESC.
        Return Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern)
    End Function

#End Region

End Class
