' Reads rows of the CookType table over a connection and transaction that the caller supplies.
' Results come back either as a typed clsDtCookType table or as the "CookType" table of a typed
' clsDsCookType dataset. Each reader builds one SELECT of the same three columns and may add a
' WHERE clause built from the names of the supplied parameters, an ORDER BY term, or both; a
' SqlDataAdapter then fills the result. Sort text is checked by CheckOrderByClause before it is
' joined into the SQL, while filter values always travel as SQL parameters. Every failure,
' including these checks, is rethrown as an ApplicationException, except a thread abort, which
' passes through unchanged.
#Region "Imports"

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

#End Region

Partial Friend NotInheritable Class clsDbCookType

    ''' <summary>
    ''' Allows only column names, each with an optional ASC or DESC. Sort text is appended to the
    ''' SQL as written because an ORDER BY column cannot be sent as a parameter.
    ''' </summary>
    Private Shared Sub CheckOrderByClause(ByVal strOrderBy As String)
        ' "[fldCookTypeDescription] DESC, fldCookTypeCode" passes. Text with quotes,
        ' parentheses, semicolons or "-" throws.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' Each caller runs this check inside its own Try, so this exception is wrapped again
            ' there. For example, "x;DROP" in GetDataSetSort reaches the caller as
            ' "clsDbCookType.GetDataSet: Error retrieving data from table "CookType": Invalid
            ' ORDER BY clause: x;DROP". A Nothing sort string is not tested here and goes on to
            ' OrderByTerm.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
    End Sub

    ''' <summary>
    ''' Returns every row of CookType with no filter. Without an ORDER BY, SQL Server makes no
    ''' promise about the row order.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtCookType

        Try
            ' Every reader in this class selects exactly these three columns, so the typed table
            ' or dataset being filled must have columns with these names.
            Dim strSql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"

            ' SqlClient refuses to run a command on a connection that has a pending local
            ' transaction unless the command is given that transaction, so stTransaction must be
            ' the transaction that is active on scConnection, or Nothing if there is none.
            Using sqlcmd As New SqlCommand(strSql, scConnection, stTransaction)
                ' Thirty seconds, counted separately for each command run.
                sqlcmd.CommandTimeout = 30
                Using sqlda As New SqlDataAdapter(sqlcmd)
                    Dim dt As New clsDtCookType
                    ' Fill opens a closed connection and closes it again afterwards. A connection
                    ' that carries a transaction is already open, so it stays open for the
                    ' caller's later statements.
                    sqlda.Fill(dt)
                    ' Returning inside the Using blocks disposes the adapter and the command, but
                    ' not the filled table, which the caller now owns.
                    Return dt
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so the handler below never wraps it in an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' Any other error, including a closed connection, a timeout or a wrong column name, is
            ' wrapped with a prefix that names the table. The original exception is kept as
            ' InnerException so the SQL Server error number can still be read.
            Throw New ApplicationException("clsDbCookType.GetDataTable: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same query as the unfiltered GetDataTable, with rows ordered by the caller's sort text.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction) As clsDtCookType

        Try
            ' The check runs before any SQL is built, so a rejected sort never reaches the server.
            CheckOrderByClause(strOrderBy)
            ' The sort is joined in as text because a column list cannot be passed as a parameter.
            Dim strSql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType] ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlcmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqlcmd.CommandTimeout = 30
                Using sqlda As New SqlDataAdapter(sqlcmd)
                    Dim dt As New clsDtCookType
                    sqlda.Fill(dt)
                    Return dt
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.GetDataTable: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try

    End Function

    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtCookType

        Try
            Dim lstWhereClauses As New List(Of String)
            Dim strSql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"

            For Each sp As SqlParameter In aspParams
                ' Each parameter name serves both as the placeholder and, without its "@", as the
                ' column name, so a name without "@" could not be bound. A Nothing name throws a
                ' NullReferenceException here, which the handler below wraps.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Trim removes "@" from both ends of the name. "@fldCookTypeCode" becomes
                ' "[fldCookTypeCode] = @fldCookTypeCode", so the text after "@" must match a
                ' CookType column exactly.
                lstWhereClauses.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next sp

            ' An empty parameter array adds no WHERE clause, and the query returns all rows.
            If lstWhereClauses.Count > 0 Then
                ' Conditions are joined with AND in the order the parameters were given. Two
                ' parameters, @fldCookTypeCode and @fldCookTypeActive, give "WHERE
                ' [fldCookTypeCode] = @fldCookTypeCode AND [fldCookTypeActive] =
                ' @fldCookTypeActive".
                strSql &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            Using sqlcmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqlcmd.CommandTimeout = 30
                ' The same parameter objects are added to this command. A SqlParameter that
                ' already belongs to another command's collection makes AddRange throw, so callers
                ' need fresh instances for each call.
                sqlcmd.Parameters.AddRange(aspParams)
                Using sqlda As New SqlDataAdapter(sqlcmd)
                    Dim dt As New clsDtCookType
                    sqlda.Fill(dt)
                    Return dt
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.GetDataTable: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Combines the equality filter built from the parameters with the checked sort text.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction, _
                                            ByVal ParamArray aspParams() As SqlParameter) As clsDtCookType

        Try
            ' The sort is checked before the parameter names, so a bad sort string is reported
            ' even when a parameter name is also wrong.
            CheckOrderByClause(strOrderBy)
            Dim lstWhereClauses As New List(Of String)
            Dim strSql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                lstWhereClauses.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next sp

            If lstWhereClauses.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If
            ' ORDER BY is appended only after the optional WHERE clause, because T-SQL requires
            ' that order. Appending it earlier would produce invalid SQL.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlcmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqlcmd.CommandTimeout = 30
                sqlcmd.Parameters.AddRange(aspParams)
                Using sqlda As New SqlDataAdapter(sqlcmd)
                    Dim dt As New clsDtCookType
                    sqlda.Fill(dt)
                    Return dt
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.GetDataTable: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try

    End Function


    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtCookType

        Try
            Dim lstWhereClauses As New List(Of String)
            Dim strSql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                ' The choice depends on the runtime type of Value. Strings get LIKE. Booleans,
                ' numbers, DBNull and Nothing all get "=". So @fldCookTypeActive = True with
                ' @fldCookTypeCode = "A%" gives "[fldCookTypeActive] = @fldCookTypeActive AND
                ' [fldCookTypeCode] LIKE @fldCookTypeCode".
                If TypeOf sp.Value Is String Then
                    lstWhereClauses.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    lstWhereClauses.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next sp

            If lstWhereClauses.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            Using sqlcmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqlcmd.CommandTimeout = 30
                ' The WHERE text above names each parameter, so every parameter in the array must
                ' be bound here or the query fails on the server.
                sqlcmd.Parameters.AddRange(aspParams)
                Using sqlda As New SqlDataAdapter(sqlcmd)
                    Dim dt As New clsDtCookType
                    sqlda.Fill(dt)
                    Return dt
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.GetDataTable: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Pattern filter plus sort: the same LIKE/"=" choice as GetDataTableLike, followed by the
    ''' checked ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction, _
                                            ByVal ParamArray aspParams() As SqlParameter) As clsDtCookType

        Try
            CheckOrderByClause(strOrderBy)
            Dim lstWhereClauses As New List(Of String)
            Dim strSql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                ' As in GetDataTableLike, only a String value turns the condition into LIKE.
                If TypeOf sp.Value Is String Then
                    lstWhereClauses.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    lstWhereClauses.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next sp

            If lstWhereClauses.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If
            ' This must come after the WHERE clause for the same reason as in GetDataTableSort.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlcmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqlcmd.CommandTimeout = 30
                sqlcmd.Parameters.AddRange(aspParams)
                Using sqlda As New SqlDataAdapter(sqlcmd)
                    Dim dt As New clsDtCookType
                    sqlda.Fill(dt)
                    Return dt
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.GetDataTable: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Looks up rows by one code value. The result is a table that holds however many rows match,
    ''' possibly none.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldCookTypeCode As String) As clsDtCookType

        Try
            Dim strSql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType] WHERE [fldCookTypeCode] = @fldCookTypeCode"
            Using sqlcmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqlcmd.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the String argument. A Nothing code leaves
                ' the parameter without a supplied value, so execution fails and the failure comes
                ' back wrapped by the handler below.
                sqlcmd.Parameters.AddWithValue("@fldCookTypeCode", strfldCookTypeCode)
                Using sqlda As New SqlDataAdapter(sqlcmd)
                    Dim dt As New clsDtCookType
                    sqlda.Fill(dt)
                    Return dt
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.GetDataTable: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Single-code lookup with a checked sort. The fixed WHERE clause comes before the appended
    ''' ORDER BY term.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldCookTypeCode As String) As clsDtCookType

        Try
            ' The check runs first so that a rejected sort string fails before the command is
            ' created.
            CheckOrderByClause(strOrderBy)
            Dim strSql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType] WHERE [fldCookTypeCode] = @fldCookTypeCode ORDER BY " & OrderByTerm(strOrderBy)
            Using sqlcmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqlcmd.CommandTimeout = 30
                sqlcmd.Parameters.AddWithValue("@fldCookTypeCode", strfldCookTypeCode)
                Using sqlda As New SqlDataAdapter(sqlcmd)
                    Dim dt As New clsDtCookType
                    sqlda.Fill(dt)
                    Return dt
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.GetDataTable: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Dataset counterpart of the unfiltered GetDataTable. Rows go into the dataset's "CookType"
    ''' table instead of a standalone typed table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction) _
                              As clsDsCookType

        Try
            Dim strSql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"
            Using sqlcmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqlcmd.CommandTimeout = 30
                Using sqlda As New SqlDataAdapter(sqlcmd)
                    Dim ds As New clsDsCookType
                    ' Fill puts the rows into the dataset table named "CookType", and creates that
                    ' table only if the typed dataset does not already define it. Callers should
                    ' read ds.Tables("CookType") or the typed member of that name.
                    sqlda.Fill(ds, "CookType")
                    Return ds
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The prefix names GetDataSet, which separates dataset failures from the table
            ' readers' errors in logs.
            Throw New ApplicationException("clsDbCookType.GetDataSet: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Dataset counterpart of GetDataTableSort, using the same checked sort text.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction) _
                                  As clsDsCookType

        Try
            ' The validation sits inside the Try, so a rejected sort reaches the caller wrapped
            ' under the GetDataSet prefix.
            CheckOrderByClause(strOrderBy)
            Dim strSql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType] ORDER BY " & OrderByTerm(strOrderBy)
            Using sqlcmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqlcmd.CommandTimeout = 30
                Using sqlda As New SqlDataAdapter(sqlcmd)
                    Dim ds As New clsDsCookType
                    sqlda.Fill(ds, "CookType")
                    Return ds
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.GetDataSet: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Dataset counterpart of the parameter-filtered GetDataTable: equality on each column named by
    ''' a parameter, joined with AND.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) _
                              As clsDsCookType

        Try
            Dim lstWhereClauses As New List(Of String)
            Dim strSql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"

            For Each sp As SqlParameter In aspParams
                ' The same "@" rule as the table readers applies, because the name doubles as the
                ' column name.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                lstWhereClauses.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next sp

            ' No parameters means no WHERE clause, so the dataset receives every row.
            If lstWhereClauses.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            Using sqlcmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqlcmd.CommandTimeout = 30
                ' These parameter objects are added to this command's collection, so they follow
                ' the same rule on reuse as in GetDataTable.
                sqlcmd.Parameters.AddRange(aspParams)
                Using sqlda As New SqlDataAdapter(sqlcmd)
                    Dim ds As New clsDsCookType
                    sqlda.Fill(ds, "CookType")
                    Return ds
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.GetDataSet: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Dataset counterpart of the filtered and sorted GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter) _
                              As clsDsCookType

        Try
            CheckOrderByClause(strOrderBy)
            Dim lstWhereClauses As New List(Of String)
            Dim strSql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                lstWhereClauses.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next sp

            If lstWhereClauses.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If
            ' The sort is appended after the optional WHERE clause. Moving it before the filter
            ' would produce invalid SQL.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlcmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqlcmd.CommandTimeout = 30
                sqlcmd.Parameters.AddRange(aspParams)
                Using sqlda As New SqlDataAdapter(sqlcmd)
                    Dim ds As New clsDsCookType
                    sqlda.Fill(ds, "CookType")
                    Return ds
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.GetDataSet: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Dataset counterpart of GetDataTableLike: string values use LIKE, and all other values use
    ''' equality.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter) _
                              As clsDsCookType

        Try
            Dim lstWhereClauses As New List(Of String)
            Dim strSql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                ' A DBNull or Nothing value is not a String, so it gets "=" rather than LIKE.
                If TypeOf sp.Value Is String Then
                    lstWhereClauses.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    lstWhereClauses.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next sp

            If lstWhereClauses.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            Using sqlcmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqlcmd.CommandTimeout = 30
                sqlcmd.Parameters.AddRange(aspParams)
                Using sqlda As New SqlDataAdapter(sqlcmd)
                    Dim ds As New clsDsCookType
                    sqlda.Fill(ds, "CookType")
                    Return ds
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.GetDataSet: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Dataset counterpart of GetDataTableLikeSort: a pattern filter, then the checked sort.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter) _
                              As clsDsCookType

        Try
            ' The sort check runs before any parameter is inspected.
            CheckOrderByClause(strOrderBy)
            Dim lstWhereClauses As New List(Of String)
            Dim strSql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                If TypeOf sp.Value Is String Then
                    lstWhereClauses.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    lstWhereClauses.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next sp

            If lstWhereClauses.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If
            ' The ORDER BY term is added last, after the pattern conditions.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlcmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqlcmd.CommandTimeout = 30
                sqlcmd.Parameters.AddRange(aspParams)
                Using sqlda As New SqlDataAdapter(sqlcmd)
                    Dim ds As New clsDsCookType
                    sqlda.Fill(ds, "CookType")
                    Return ds
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.GetDataSet: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Dataset lookup by one code value. No row check is made, so a missing code gives an empty
    ''' "CookType" table rather than an error.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal strfldCookTypeCode As String) _
                              As clsDsCookType

        Try
            Dim strSql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType] WHERE [fldCookTypeCode] = @fldCookTypeCode"
            Using sqlcmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqlcmd.CommandTimeout = 30
                ' As in the table version, a Nothing code makes execution fail instead of matching
                ' NULL codes.
                sqlcmd.Parameters.AddWithValue("@fldCookTypeCode", strfldCookTypeCode)
                Using sqlda As New SqlDataAdapter(sqlcmd)
                    Dim ds As New clsDsCookType
                    sqlda.Fill(ds, "CookType")
                    Return ds
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.GetDataSet: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Runs the same query as the single-code GetDataSet and returns a dataset. It does not check
    ''' how many rows matched, so callers must test the row count before reading a record.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal strfldCookTypeCode As String) _
                              As clsDsCookType

        Try
            Dim strSql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType] WHERE [fldCookTypeCode] = @fldCookTypeCode"
            Using sqlcmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqlcmd.CommandTimeout = 30
                sqlcmd.Parameters.AddWithValue("@fldCookTypeCode", strfldCookTypeCode)
                Using sqlda As New SqlDataAdapter(sqlcmd)
                    Dim ds As New clsDsCookType
                    sqlda.Fill(ds, "CookType")
                    Return ds
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The only difference from GetDataSet is that errors carry the GetRecord prefix.
            Throw New ApplicationException("clsDbCookType.GetRecord: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Equality-filtered lookup that returns a dataset. With no parameters it returns every row, so
    ''' a caller expecting one record must pass enough parameters to narrow the match.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal ParamArray aspParams() As SqlParameter) _
                              As clsDsCookType

        Try
            Dim lstWhereClauses As New List(Of String)
            Dim strSql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Same condition text as the other equality readers: "[column] = @column" for each
                ' parameter.
                lstWhereClauses.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next sp

            If lstWhereClauses.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            Using sqlcmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqlcmd.CommandTimeout = 30
                sqlcmd.Parameters.AddRange(aspParams)
                Using sqlda As New SqlDataAdapter(sqlcmd)
                    Dim ds As New clsDsCookType
                    sqlda.Fill(ds, "CookType")
                    ' The dataset can hold zero, one or many rows. Deciding which counts as a
                    ' valid single record is left to the caller.
                    Return ds
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.GetRecord: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try

    End Function

End Class
