' Reads rows of the PosReceipts table, always the columns ReceiptName, ReceiptSortOrder and
' ReceiptXslt, into typed containers: clsDtPosReceipts tables, clsDsPosReceipts sets, or a single
' clsDrPosReceipts row. Each method builds a SELECT, optionally adds a WHERE clause made from the
' caller's SqlParameter names and an ORDER BY clause checked by ValidateSortExpression, then fills
' the result through a SqlDataAdapter on the caller's connection. Filter methods turn each
' parameter name without its '@' into a bracketed column name, so parameter names must match
' column names. Any failure other than a thread abort is rethrown as an ApplicationException that
' carries the method label and the inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsDbPosReceipts

#Region " Methods "

#Region " Get "

#Region " DataTable "

    ''' <summary>
    ''' Get records by defined filter
    ''' </summary>
    ''' <param name="strOrderBy">Sort expression</param>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <param name="aspParams">List of filter parameters</param>
    ''' <returns>Filtered and sorted DataTable</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtPosReceipts
        Try

            ' The check runs inside the Try, so a rejected sort expression reaches the caller
            ' wrapped by the general catch below, with the table message prefixed to the
            ' validation message.
            ValidateSortExpression(strOrderBy)
            Dim strSql As String
            Dim aliWhere As New List(Of String)
            ' Column list is fixed, so the filled table always has these three columns whatever
            ' filter is applied.
            strSql = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]"

            For Each spParam As SqlParameter In aspParams
                ' The '@' prefix is required because the name serves twice: once stripped as the
                ' column name, and once unchanged as the SQL placeholder.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values get LIKE so the caller can put wildcards in the value; all other
                ' types, including DBNull, get '='. Example: @ReceiptName = "Kit%" and
                ' @ReceiptSortOrder = 3 give "WHERE [ReceiptName] LIKE @ReceiptName AND
                ' [ReceiptSortOrder] = @ReceiptSortOrder".
                If TypeOf spParam.Value Is String Then
                    ' Trim removes '@' from both ends of the name, so "@ReceiptName" becomes the
                    ' column "[ReceiptName]".
                    aliWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aliWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' With no parameters, no WHERE clause is added and the whole table is returned,
            ' sorted.
            If aliWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aliWhere.ToArray, " AND ")
            End If

            ' The sort text is appended as SQL rather than passed as a parameter, which is why it
            ' was checked against the pattern at the top of the method.
            strSql &= " ORDER BY " & strOrderBy

            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                ' CommandTimeout is in seconds; every query in this class uses the same 30-second
                ' limit.
                scmCommand.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached to this command, so the
                ' placeholders written into the WHERE clause above resolve to them by name.
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Dim dtbData As New clsDtPosReceipts
                    ' Fill opens the connection if it is closed and closes it again afterwards; if
                    ' the connection is already open, it stays open.
                    sdaAdapter.Fill(dtbData)
                    Return dtbData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged rather than wrapped, so it keeps its type for
            ' callers up the stack.
            Throw
        Catch ex As Exception
            ' The original exception stays available as InnerException, and its message is
            ' repeated in the new text.
            Throw New ApplicationException("clsDbPosReceipts.GetDataTable: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Get specific record
    ''' </summary>
    ''' <param name="strReceiptName">PK: varchar(50)</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal strReceiptName As String) As clsDtPosReceipts
        Try

            ' Matches on ReceiptName only; the result holds every matching row and is empty when
            ' there is no match, rather than Nothing.
            Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts] WHERE [ReceiptName] = @ReceiptName"
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET type of strReceiptName.
                scmCommand.Parameters.AddWithValue("@ReceiptName", strReceiptName)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Dim dtbData As New clsDtPosReceipts
                    sdaAdapter.Fill(dtbData)
                    Return dtbData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceipts.GetDataTable: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Get specific record
    ''' </summary>
    ''' <param name="strReceiptName">PK: varchar(50)</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal strReceiptName As String) As clsDtPosReceipts
        Try

            ' Sorting is validated even though the filter is a single name, because the ORDER BY
            ' text is still concatenated into the SQL.
            ValidateSortExpression(strOrderBy)
            ' WHERE comes before ORDER BY in the statement; the sort text goes last, after
            ' validation.
            Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts] WHERE [ReceiptName] = @ReceiptName ORDER BY " & strOrderBy
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@ReceiptName", strReceiptName)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Dim dtbData As New clsDtPosReceipts
                    sdaAdapter.Fill(dtbData)
                    Return dtbData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceipts.GetDataTable: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try
    End Function


#End Region

#Region " DataSet "

    ''' <summary>
    ''' Get complete table data
    ''' </summary>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsPosReceipts
        Try

            ' No filter or sort: every row of the table, in whatever order the server returns it.
            Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]"
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Dim dtbData As New clsDsPosReceipts
                    ' Naming the source table makes the rows land in the set's "PosReceipts"
                    ' table, so callers find them under that name rather than under a default
                    ' table name.
                    sdaAdapter.Fill(dtbData, "PosReceipts")
                    Return dtbData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceipts.GetDataSet: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Get complete table data
    ''' </summary>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDsPosReceipts
        Try

            ValidateSortExpression(strOrderBy)
            ' Example: strOrderBy "[ReceiptSortOrder] DESC, ReceiptName" yields "... FROM
            ' [PosReceipts] ORDER BY [ReceiptSortOrder] DESC, ReceiptName".
            Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts] ORDER BY " & strOrderBy
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Dim dtbData As New clsDsPosReceipts
                    sdaAdapter.Fill(dtbData, "PosReceipts")
                    Return dtbData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceipts.GetDataSet: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Get records by defined filter
    ''' </summary>
    ''' <param name="aspParams">List of filter parameters</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPosReceipts
        Try

            Dim strSql As String
            Dim aliWhere As New List(Of String)
            ' Unlike the Like variants, this filter compares every parameter with '=', so string
            ' values match exactly and wildcard characters get no special meaning.
            strSql = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]"

            For Each spParam As SqlParameter In aspParams
                ' A name without '@' stops the whole query before anything runs; the exception is
                ' then wrapped by the catch at the end of the method.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Conditions are joined with AND, so a row must satisfy every parameter; repeating
                ' a parameter name would repeat the condition.
                aliWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If aliWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aliWhere.ToArray, " AND ")
            End If

            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Dim dtbData As New clsDsPosReceipts
                    sdaAdapter.Fill(dtbData, "PosReceipts")
                    Return dtbData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceipts.GetDataSet: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Get records by defined filter
    ''' </summary>
    ''' <param name="aspParams">List of filter parameters</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPosReceipts
        Try

            ' This is the only step that limits strOrderBy; the filter values themselves travel as
            ' parameters.
            ValidateSortExpression(strOrderBy)
            Dim strSql As String
            Dim aliWhere As New List(Of String)
            strSql = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality only, as in the unsorted overload; only the trailing ORDER BY differs.
                aliWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If aliWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aliWhere.ToArray, " AND ")
            End If

            ' Appended after the optional WHERE, so it is valid with or without filters.
            strSql &= " ORDER BY " & strOrderBy

            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Dim dtbData As New clsDsPosReceipts
                    sdaAdapter.Fill(dtbData, "PosReceipts")
                    Return dtbData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceipts.GetDataSet: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Get records by defined filter
    ''' </summary>
    ''' <param name="aspParams">List of filter parameters</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPosReceipts
        Try

            Dim strSql As String
            Dim aliWhere As New List(Of String)
            ' Same LIKE-or-equals rule as GetDataTableLikeSort, but with no ORDER BY and the
            ' result returned in a DataSet.
            strSql = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on the parameter's declared
                ' SqlDbType, so a string passed in a numeric-typed parameter still gets LIKE.
                If TypeOf spParam.Value Is String Then
                    aliWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aliWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aliWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aliWhere.ToArray, " AND ")
            End If

            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Dim dtbData As New clsDsPosReceipts
                    sdaAdapter.Fill(dtbData, "PosReceipts")
                    Return dtbData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceipts.GetDataSet: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Get records by defined filter
    ''' </summary>
    ''' <param name="aspParams">List of filter parameters</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPosReceipts
        Try

            ' Validated before any SQL is built, so a bad sort fails without touching the
            ' connection.
            ValidateSortExpression(strOrderBy)
            Dim strSql As String
            Dim aliWhere As New List(Of String)
            strSql = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Example: @ReceiptName = "Bar%" alone gives "WHERE [ReceiptName] LIKE
                ' @ReceiptName ORDER BY ..."; the pattern semantics are those of the server's
                ' LIKE.
                If TypeOf spParam.Value Is String Then
                    aliWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aliWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aliWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aliWhere.ToArray, " AND ")
            End If

            strSql &= " ORDER BY " & strOrderBy

            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Dim dtbData As New clsDsPosReceipts
                    sdaAdapter.Fill(dtbData, "PosReceipts")
                    Return dtbData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceipts.GetDataSet: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Get specific record
    ''' </summary>
    ''' <param name="strReceiptName">PK: varchar(50)</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal strReceiptName As String) As clsDsPosReceipts
        Try

            ' Same query as the DataTable overload by name; here the rows go into the set's
            ' "PosReceipts" table.
            Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts] WHERE [ReceiptName] = @ReceiptName"
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@ReceiptName", strReceiptName)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Dim dtbData As New clsDsPosReceipts
                    sdaAdapter.Fill(dtbData, "PosReceipts")
                    Return dtbData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceipts.GetDataSet: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Get specific record
    ''' </summary>
    ''' <param name="strReceiptName">PK: varchar(50)</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal strReceiptName As String) As clsDsPosReceipts
        Try

            ValidateSortExpression(strOrderBy)
            ' The name filter uses a parameter while the sort text is inlined; both clauses appear
            ' in this single statement.
            Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts] WHERE [ReceiptName] = @ReceiptName ORDER BY " & strOrderBy
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@ReceiptName", strReceiptName)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Dim dtbData As New clsDsPosReceipts
                    sdaAdapter.Fill(dtbData, "PosReceipts")
                    Return dtbData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceipts.GetDataSet: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Get specific record
    ''' </summary>
    ''' <param name="strReceiptName">PK: varchar(50)</param>
    ''' <remarks></remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal strReceiptName As String) As clsDsPosReceipts
        Try

            ' Behaves the same as GetDataSet by name; only the label in the error message differs.
            Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts] WHERE [ReceiptName] = @ReceiptName"
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@ReceiptName", strReceiptName)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Dim dtbData As New clsDsPosReceipts
                    sdaAdapter.Fill(dtbData, "PosReceipts")
                    Return dtbData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceipts.GetRecord: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Get records by defined filter
    ''' </summary>
    ''' <param name="aspParams">List of filter parameters</param>
    ''' <remarks></remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPosReceipts
        Try

            Dim strSql As String
            Dim aliWhere As New List(Of String)
            ' Equality filter identical to the DataSet overload with parameters, so an empty
            ' parameter list returns the whole table.
            strSql = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Example: a single parameter @ReceiptSortOrder = 2 gives "SELECT ... FROM
                ' [PosReceipts] WHERE [ReceiptSortOrder] = @ReceiptSortOrder".
                aliWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If aliWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aliWhere.ToArray, " AND ")
            End If

            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Dim dtbData As New clsDsPosReceipts
                    sdaAdapter.Fill(dtbData, "PosReceipts")
                    Return dtbData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceipts.GetRecord: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Get records by defined filter
    ''' </summary>
    ''' <param name="aspParams">List of filter parameters</param>
    ''' <remarks></remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPosReceipts
        Try

            Dim strSql As String
            Dim aliWhere As New List(Of String)
            strSql = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values get LIKE, other values get '=', as in the other Like methods.
                If TypeOf spParam.Value Is String Then
                    aliWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aliWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aliWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aliWhere.ToArray, " AND ")
            End If

            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Dim dtbData As New clsDsPosReceipts
                    sdaAdapter.Fill(dtbData, "PosReceipts")
                    Return dtbData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceipts.GetRecord: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try
    End Function

#End Region


#Region " DataRow "

    ''' <summary>
    ''' Get record by defined filter
    ''' </summary>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDbPosReceipts.clsDrPosReceipts
        ' Stays Nothing when the query returns no rows, so callers must test for Nothing rather
        ' than expect an exception.
        Dim drPosReceipts As clsDbPosReceipts.clsDrPosReceipts = Nothing
        Try

            Dim strSql As String = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]"
            ' The command is enlisted in the caller's transaction; on a connection with a pending
            ' local transaction, SqlClient requires this before the command will run.
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Using dtPosReceipts As New clsDbPosReceipts.clsDtPosReceipts
                        sdaAdapter.Fill(dtPosReceipts)
                        ' Only the first row is kept; without ORDER BY, which row comes first is
                        ' left to the server.
                        If dtPosReceipts.Rows.Count > 0 Then _
                            drPosReceipts = CType(dtPosReceipts.Rows(0), clsDbPosReceipts.clsDrPosReceipts)
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceipts.GetDataRow: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try
        ' The return happens after the Try, so every failure path has already thrown and only the
        ' found row or Nothing reaches here.
        Return drPosReceipts
    End Function

    ''' <summary>
    ''' Get records by defined filter
    ''' </summary>
    ''' <param name="aspParams">List of filter parameters</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDbPosReceipts.clsDrPosReceipts
        ' Defaults to Nothing, the value returned when no row matches the filter.
        Dim drPosReceipts As clsDbPosReceipts.clsDrPosReceipts = Nothing
        Try

            Dim strSql As String
            Dim aliWhere As New List(Of String)
            strSql = "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] FROM [PosReceipts]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality per column joined with AND; with no parameters, this returns the first
                ' row of the whole table.
                aliWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If aliWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aliWhere.ToArray, " AND ")
            End If

            ' Runs inside the given transaction so the read sees that transaction's uncommitted
            ' changes and obeys its locking.
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    Using dtPosReceipts As New clsDbPosReceipts.clsDtPosReceipts
                        sdaAdapter.Fill(dtPosReceipts)
                        ' Extra matching rows are dropped; the cast relies on the typed table
                        ' creating rows of the clsDrPosReceipts type.
                        If dtPosReceipts.Rows.Count > 0 Then _
                            drPosReceipts = CType(dtPosReceipts.Rows(0), clsDbPosReceipts.clsDrPosReceipts)
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceipts.GetDataRow: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try
        Return drPosReceipts
    End Function

#End Region


#End Region


    ''' <summary>
    ''' Allow only column names, each with an optional sort direction, in a sort expression
    ''' </summary>
    ''' <param name="strOrderBy">Sort expression</param>
    ''' <remarks></remarks>
    Private Shared Sub ValidateSortExpression(ByVal strOrderBy As String)
        ' Each item must be one name, either in brackets with no closing bracket inside or made of
        ' word characters, optionally followed by a second dot-separated name and by ASC or DESC.
        ' "[Receipt Name] desc" and "t.ReceiptName" pass; "LEN(ReceiptName)" fails.
        Dim strPattern As String = "^\s*(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))?(\s+(ASC|DESC))?\s*$"
        ' Nothing becomes an empty string, whose single empty item fails the pattern, so a missing
        ' sort is rejected. A trailing comma likewise leaves an empty item that fails.
        For Each strItem As String In If(strOrderBy, "").Split(","c)
            ' IgnoreCase lets "asc" and "Desc" through; one bad item rejects the whole expression,
            ' and the message quotes the full input.
            If Not Regex.IsMatch(strItem, strPattern, RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
        Next
    End Sub

#End Region

End Class
