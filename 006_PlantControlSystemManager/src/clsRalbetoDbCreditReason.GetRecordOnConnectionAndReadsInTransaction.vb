' Reads rows of the CreditReason table (CreditReasonID, CreditReasonDescription,
' CreditReasonActive) with ADO.NET and returns them in one of three forms: a
' clsRalbetoDsCreditReason filled under the table name "CreditReason", a clsRalbetoDtCreditReason
' with every matching row, or a single clsRalbetoDrCreditReason taken from the first matching row.
' Each method builds a SELECT string and may narrow it by an ID or by caller-supplied
' SqlParameters, which become equality or LIKE tests. It may also add an ORDER BY through
' OrderByTerm, and then runs the query with a SqlDataAdapter on the caller's connection. The
' overloads that take a SqlTransaction bind the command to it, so the read works on a connection
' with a pending transaction. No state is kept between calls, and every failure except a thread
' abort reaches the caller as an ApplicationException wrapping the original.
Option Explicit On
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCreditReason

#Region "Methods"

    ''' <summary>
    ''' Returns a new clsRalbetoDsCreditReason whose "CreditReason" table gets the rows with the
    ''' given CreditReasonID. When none match, no rows are added, but the data set itself is still
    ''' returned rather than Nothing. The command carries no transaction, so this overload suits
    ''' connections without a pending local transaction.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal intCreditReasonID As Integer) As clsRalbetoDsCreditReason
        Try

            ' The ID travels as the @CreditReasonID parameter instead of being pasted into the
            ' text, so its value cannot alter the SQL itself.
            Dim strSqlCmd As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason] WHERE [CreditReasonID] = @CreditReasonID"

            Using cmdSql As SqlCommand = New SqlCommand(strSqlCmd, scConnection)
                ' CommandTimeout is in seconds. A query still running after 15 s fails and reaches
                ' the caller as the wrapped ApplicationException below.
                cmdSql.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Integer argument, giving an int
                ' parameter; passing 7 makes the server evaluate [CreditReasonID] = 7.
                cmdSql.Parameters.AddWithValue("@CreditReasonID", intCreditReasonID)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    ' The return variable is created before Fill, so the rows land directly in the
                    ' object the caller receives.
                    GetRecord = New clsRalbetoDsCreditReason
                    ' Fill opens scConnection itself if it is closed and closes it again
                    ' afterwards, while an already open connection is left open. Rows go into the
                    ' data set's table named "CreditReason".
                    daAdapter.Fill(GetRecord, "CreditReason")
                End Using
            End Using

        Catch Ex1 As Threading.ThreadAbortException
            ' A thread abort is rethrown as-is, so it is not wrapped like the other errors.
            Throw
        Catch Ex2 As Exception
            ' Any other failure, such as a closed server, a timeout or an SQL error, is wrapped,
            ' with its message copied into the new text and the original kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetRecord: Error retrieving data from table ""CreditReason"": " & Ex2.Message, Ex2)
        End Try
    End Function

    ''' <summary>
    ''' Filters on any mix of columns. Each SqlParameter's name without its '@' is used as a column
    ''' and compared for equality with that parameter, and all tests are joined with AND. Called
    ''' with no parameters, it returns every row.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCreditReason
        Try
            ' Collects one "[column] = @name" fragment per parameter, in the order the parameters
            ' were passed.
            Dim lstrComparsionStatments As New List(Of String)
            Dim strSqlCmd As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason]"
            For Each spParam As SqlParameter In aspParams
                ' The name does double duty, as column name and as placeholder, and a placeholder
                ' without '@' would not bind. This check rejects such a name before any SQL is
                ' sent, and the catch below wraps that rejection too.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips '@' from both ends, so "@CreditReasonActive" becomes the test
                ' [CreditReasonActive] = @CreditReasonActive.
                lstrComparsionStatments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstrComparsionStatments.Count > 0 Then
                ' Parameters @CreditReasonActive and @CreditReasonID give WHERE
                ' [CreditReasonActive] = @CreditReasonActive AND [CreditReasonID] =
                ' @CreditReasonID. With an empty list, the WHERE is left out and the whole table
                ' is read.
                strSqlCmd &= " WHERE " & Join(lstrComparsionStatments.ToArray, " AND ")
            End If
            Using cmdSql As SqlCommand = New SqlCommand(strSqlCmd, scConnection)

                cmdSql.CommandTimeout = 15

                ' The same parameter objects that named the placeholders are bound here, so names
                ' always match. A SqlParameter can sit in only one parameter collection, so each
                ' call needs parameter objects not already added to another command; otherwise
                ' SqlClient throws an ArgumentException, which is wrapped below.
                cmdSql.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    GetRecord = New clsRalbetoDsCreditReason
                    daAdapter.Fill(GetRecord, "CreditReason")
                End Using

            End Using

        Catch Ex1 As Threading.ThreadAbortException
            Throw
        Catch Ex2 As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetRecord: Error retrieving data from table ""CreditReason"": " & Ex2.Message, Ex2)
        End Try
    End Function

    ''' <summary>
    ''' Works like the parameter-list GetRecord, except that a parameter whose Value is a String is
    ''' compared with LIKE, so the caller can put SQL wildcards such as % or _ in the value. Every
    ''' other value keeps the equality test.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                         ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCreditReason
        Try
            Dim lstrComparsionStatments As New List(Of String)
            Dim strSqlCmd As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice rests on the runtime type of Value. A String gives LIKE, while
                ' Nothing, DBNull, numbers and Booleans give =. For example,
                ' @CreditReasonDescription with value "Late%" becomes [CreditReasonDescription]
                ' LIKE @CreditReasonDescription and matches descriptions that begin with Late.
                If TypeOf spParam.Value Is String Then
                    lstrComparsionStatments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrComparsionStatments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrComparsionStatments.Count > 0 Then
                strSqlCmd &= " WHERE " & Join(lstrComparsionStatments.ToArray, " AND ")
            End If
            Using cmdSql As SqlCommand = New SqlCommand(strSqlCmd, scConnection)

                cmdSql.CommandTimeout = 15

                ' Binding happens after the text is complete; the LIKE or = decision above does
                ' not change the parameter's value, so any wildcards reach the server as the
                ' caller wrote them.
                cmdSql.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    GetRecordLike = New clsRalbetoDsCreditReason
                    daAdapter.Fill(GetRecordLike, "CreditReason")
                End Using

            End Using

        Catch Ex1 As Threading.ThreadAbortException
            Throw
        Catch Ex2 As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetRecord: Error retrieving data from table ""CreditReason"": " & Ex2.Message, Ex2)
        End Try
    End Function

    ''' <summary>
    ''' Returns the first row of the whole table, or Nothing when the table is empty. With no ORDER
    ''' BY, the server decides which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDrCreditReason
        ' Nothing stays the result whenever Fill brings back no rows.
        GetDataRow = Nothing
        Try
            Dim strSqlCmd As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason]"
            ' Passing stTransaction ties the command to the caller's transaction. SqlClient
            ' refuses to run a command on a connection with a pending local transaction unless the
            ' command carries that transaction, and the read then sees that transaction's
            ' uncommitted changes.
            Using cmdSql As SqlCommand = New SqlCommand(strSqlCmd, scConnection, stTransaction)
                cmdSql.CommandTimeout = 15
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    ' A temporary table receives all returned rows, of which only the first is
                    ' handed back.
                    Using dtTable As New clsRalbetoDtCreditReason
                        daAdapter.Fill(dtTable)

                        If dtTable.Rows.Count > 0 Then
                            ' The cast relies on the filled rows being clsRalbetoDrCreditReason;
                            ' if they were not, it would throw, and the catch below would wrap the
                            ' error.
                            GetDataRow = CType(dtTable.Rows(0), clsRalbetoDrCreditReason)
                        End If
                    End Using
                End Using
            End Using
        Catch Ex1 As Threading.ThreadAbortException
            Throw
        Catch Ex2 As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataRow: Error retrieving data from table ""CreditReason"": " & Ex2.Message, Ex2)
        End Try
    End Function

    ''' <summary>
    ''' Builds equality tests from the parameters in the same way as GetRecord, but runs inside
    ''' stTransaction. It returns only the first matching row or Nothing, and any further matches
    ''' are dropped.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrCreditReason
        GetDataRow = Nothing
        Try
            Dim lstrComparsionStatments As New List(Of String)
            Dim strSqlCmd As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason]"
            For Each spParam As SqlParameter In aspParams
                ' Example: a single parameter "@CreditReasonID" = 3 leads to WHERE
                ' [CreditReasonID] = @CreditReasonID and at most the first row with ID 3.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstrComparsionStatments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstrComparsionStatments.Count > 0 Then
                strSqlCmd &= " WHERE " & Join(lstrComparsionStatments.ToArray, " AND ")
            End If
            Using cmdSql As SqlCommand = New SqlCommand(strSqlCmd, scConnection, stTransaction)

                cmdSql.CommandTimeout = 15

                cmdSql.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    Using dtTable As New clsRalbetoDtCreditReason
                        daAdapter.Fill(dtTable)

                        ' Zero rows leaves the preset Nothing in place, so callers must test for
                        ' Nothing before using the row.
                        If dtTable.Rows.Count > 0 Then
                            GetDataRow = CType(dtTable.Rows(0), clsRalbetoDrCreditReason)
                        End If
                    End Using
                End Using
            End Using
        Catch Ex1 As Threading.ThreadAbortException
            Throw
        Catch Ex2 As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataRow: Error retrieving data from table ""CreditReason"": " & Ex2.Message, Ex2)
        End Try
    End Function

    ''' <summary>
    ''' Row-returning counterpart of GetRecordLike: String values use LIKE, all others use =, and
    ''' only the first matching row is returned, or Nothing when none match.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrCreditReason
        GetDataRowLike = Nothing
        Try
            Dim lstrComparsionStatments As New List(Of String)
            Dim strSqlCmd As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' With a pattern such as "%damage%", several descriptions may match; only
                ' whichever the server returns first comes back.
                If TypeOf spParam.Value Is String Then
                    lstrComparsionStatments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrComparsionStatments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrComparsionStatments.Count > 0 Then
                strSqlCmd &= " WHERE " & Join(lstrComparsionStatments.ToArray, " AND ")
            End If
            Using cmdSql As SqlCommand = New SqlCommand(strSqlCmd, scConnection, stTransaction)

                cmdSql.CommandTimeout = 15

                cmdSql.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    Using dtTable As New clsRalbetoDtCreditReason
                        daAdapter.Fill(dtTable)

                        If dtTable.Rows.Count > 0 Then
                            GetDataRowLike = CType(dtTable.Rows(0), clsRalbetoDrCreditReason)
                        End If
                    End Using
                End Using
            End Using
        Catch Ex1 As Threading.ThreadAbortException
            Throw
        Catch Ex2 As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataRow: Error retrieving data from table ""CreditReason"": " & Ex2.Message, Ex2)
        End Try
    End Function

    ''' <summary>
    ''' Single-row lookup by ID inside the caller's transaction. It returns the first row whose
    ''' CreditReasonID equals intCreditReasonID, or Nothing if there is none.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                      ByVal intCreditReasonID As Integer) As clsRalbetoDrCreditReason
        GetDataRow = Nothing
        Try

            Dim strSqlCmd As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason] WHERE [CreditReasonID] = @CreditReasonID"
            Using cmdSql As SqlCommand = New SqlCommand(strSqlCmd, scConnection, stTransaction)

                cmdSql.CommandTimeout = 15

                ' The integer becomes an int parameter, just as in the ID overload of GetRecord.
                cmdSql.Parameters.AddWithValue("@CreditReasonID", intCreditReasonID)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    Using dtTable As New clsRalbetoDtCreditReason
                        daAdapter.Fill(dtTable)

                        If dtTable.Rows.Count > 0 Then
                            GetDataRow = CType(dtTable.Rows(0), clsRalbetoDrCreditReason)
                        End If
                    End Using
                End Using
            End Using
        Catch Ex1 As Threading.ThreadAbortException
            Throw
        Catch Ex2 As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataRow: Error retrieving data from table ""CreditReason"": " & Ex2.Message, Ex2)
        End Try
    End Function

    ''' <summary>
    ''' Returns a new clsRalbetoDtCreditReason filled with every row of the table, read within
    ''' stTransaction. An empty table gives an empty result, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtCreditReason
        Try
            Dim strSqlCmd As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason]"
            Using cmdSql As SqlCommand = New SqlCommand(strSqlCmd, scConnection, stTransaction)
                cmdSql.CommandTimeout = 15
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    GetDataTable = New clsRalbetoDtCreditReason
                    ' Filling a DataTable directly, rather than a data set, needs no table name;
                    ' the rows are appended to this fresh instance.
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch Ex1 As Threading.ThreadAbortException
            Throw
        Catch Ex2 As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataTable: Error retrieving data from table ""CreditReason"": " & Ex2.Message, Ex2)
        End Try
    End Function

    ''' <summary>
    ''' Reads every row and sorts it by the clause that OrderByTerm returns for strOrderBy. That
    ''' clause is appended after ORDER BY as text, not as a parameter.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtCreditReason
        Try
            ' There is no WHERE here, so ORDER BY can follow FROM directly.
            Dim strSqlCmd As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason] ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdSql As SqlCommand = New SqlCommand(strSqlCmd, scConnection, stTransaction)
                cmdSql.CommandTimeout = 15
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    GetDataTableSort = New clsRalbetoDtCreditReason
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch Ex1 As Threading.ThreadAbortException
            Throw
        Catch Ex2 As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataTable: Error retrieving data from table ""CreditReason"": " & Ex2.Message, Ex2)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows that meet the equality tests built from the parameters, as a
    ''' clsRalbetoDtCreditReason. With no parameters, the whole table is returned.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCreditReason
        Try
            Dim lstrComparsionStatments As New List(Of String)
            Dim strSqlCmd As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstrComparsionStatments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstrComparsionStatments.Count > 0 Then
                strSqlCmd &= " WHERE " & Join(lstrComparsionStatments.ToArray, " AND ")
            End If
            Using cmdSql As SqlCommand = New SqlCommand(strSqlCmd, scConnection, stTransaction)

                cmdSql.CommandTimeout = 15

                ' Binding must happen before Fill runs the command; an unbound placeholder would
                ' make the server reject the query.
                cmdSql.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    GetDataTable = New clsRalbetoDtCreditReason
                    daAdapter.Fill(GetDataTable)
                End Using

            End Using

        Catch Ex1 As Threading.ThreadAbortException
            Throw
        Catch Ex2 As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataTable: Error retrieving data from table ""CreditReason"": " & Ex2.Message, Ex2)
        End Try
    End Function

    ''' <summary>
    ''' Combines the equality filter of the parameter GetDataTable with the sorting of
    ''' GetDataTableSort. The WHERE is built first and the ORDER BY term appended last.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                            ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCreditReason
        Try
            Dim lstrComparsionStatments As New List(Of String)
            Dim strSqlCmd As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstrComparsionStatments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters, only the ORDER BY is appended, giving every row in sorted order.
            If lstrComparsionStatments.Count > 0 Then
                strSqlCmd &= " WHERE " & Join(lstrComparsionStatments.ToArray, " AND ")
            End If
            ' ORDER BY is appended only after the WHERE clause because SQL grammar requires
            ' that order.
            strSqlCmd &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdSql As SqlCommand = New SqlCommand(strSqlCmd, scConnection, stTransaction)

                cmdSql.CommandTimeout = 15

                cmdSql.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    GetDataTableSort = New clsRalbetoDtCreditReason
                    daAdapter.Fill(GetDataTableSort)
                End Using

            End Using

        Catch Ex1 As Threading.ThreadAbortException
            Throw
        Catch Ex2 As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataTable: Error retrieving data from table ""CreditReason"": " & Ex2.Message, Ex2)
        End Try
    End Function

    ''' <summary>
    ''' Table-returning counterpart of GetRecordLike: String values use LIKE, other values use =,
    ''' the tests are joined with AND, and all matches come back.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                            ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCreditReason
        Try
            Dim lstrComparsionStatments As New List(Of String)
            Dim strSqlCmd As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A parameter typed as text but holding DBNull is not a String at run time, so it
                ' gets = rather than LIKE.
                If TypeOf spParam.Value Is String Then
                    lstrComparsionStatments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrComparsionStatments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrComparsionStatments.Count > 0 Then
                strSqlCmd &= " WHERE " & Join(lstrComparsionStatments.ToArray, " AND ")
            End If
            Using cmdSql As SqlCommand = New SqlCommand(strSqlCmd, scConnection, stTransaction)

                cmdSql.CommandTimeout = 15

                cmdSql.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    GetDataTableLike = New clsRalbetoDtCreditReason
                    daAdapter.Fill(GetDataTableLike)
                End Using

            End Using

        Catch Ex1 As Threading.ThreadAbortException
            Throw
        Catch Ex2 As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataTable: Error retrieving data from table ""CreditReason"": " & Ex2.Message, Ex2)
        End Try
    End Function

    ''' <summary>
    ''' Adds sorting to GetDataTableLike. The LIKE or = tests come first, then the ORDER BY term
    ''' from OrderByTerm.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                                ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCreditReason
        Try
            Dim lstrComparsionStatments As New List(Of String)
            Dim strSqlCmd As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstrComparsionStatments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrComparsionStatments.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrComparsionStatments.Count > 0 Then
                strSqlCmd &= " WHERE " & Join(lstrComparsionStatments.ToArray, " AND ")
            End If
            ' The term is appended whether or not any WHERE was added, so an empty parameter list
            ' still gives a sorted full read.
            strSqlCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSql As SqlCommand = New SqlCommand(strSqlCmd, scConnection, stTransaction)

                cmdSql.CommandTimeout = 15

                cmdSql.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    GetDataTableLikeSort = New clsRalbetoDtCreditReason
                    daAdapter.Fill(GetDataTableLikeSort)
                End Using

            End Using

        Catch Ex1 As Threading.ThreadAbortException
            Throw
        Catch Ex2 As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataTable: Error retrieving data from table ""CreditReason"": " & Ex2.Message, Ex2)
        End Try
    End Function

    ''' <summary>
    ''' Returns a table holding the rows with the given CreditReasonID, read within stTransaction.
    ''' When no row matches, it is an empty table rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                        ByVal intCreditReasonID As Integer) As clsRalbetoDtCreditReason
        Try

            Dim strSqlCmd As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason] WHERE [CreditReasonID] = @CreditReasonID"
            Using cmdSql As SqlCommand = New SqlCommand(strSqlCmd, scConnection, stTransaction)

                cmdSql.CommandTimeout = 15

                cmdSql.Parameters.AddWithValue("@CreditReasonID", intCreditReasonID)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    GetDataTable = New clsRalbetoDtCreditReason
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch Ex1 As Threading.ThreadAbortException
            Throw
        Catch Ex2 As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataTable: Error retrieving data from table ""CreditReason"": " & Ex2.Message, Ex2)
        End Try
    End Function

    ''' <summary>
    ''' ID lookup with ORDER BY, within stTransaction. The sort matters only when several rows share
    ''' the given CreditReasonID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                            ByVal intCreditReasonID As Integer) As clsRalbetoDtCreditReason
        Try

            ' The ORDER BY term is joined onto a fixed WHERE, and only @CreditReasonID is bound as
            ' a parameter.
            Dim strSqlCmd As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason] WHERE [CreditReasonID] = @CreditReasonID ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdSql As SqlCommand = New SqlCommand(strSqlCmd, scConnection, stTransaction)

                cmdSql.CommandTimeout = 15

                cmdSql.Parameters.AddWithValue("@CreditReasonID", intCreditReasonID)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    GetDataTableSort = New clsRalbetoDtCreditReason
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch Ex1 As Threading.ThreadAbortException
            Throw
        Catch Ex2 As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataTable: Error retrieving data from table ""CreditReason"": " & Ex2.Message, Ex2)
        End Try
    End Function

    ''' <summary>
    ''' Reads the whole table inside stTransaction into a new clsRalbetoDsCreditReason. It is the
    ''' transaction-bound counterpart of the ID-based GetRecord, without a filter.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsCreditReason
        Try
            Dim strSqlCmd As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason]"
            Using cmdSql As SqlCommand = New SqlCommand(strSqlCmd, scConnection, stTransaction)

                cmdSql.CommandTimeout = 15

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    GetDataSet = New clsRalbetoDsCreditReason
                    ' The table name "CreditReason" sends the rows to the data set's table of that
                    ' name, the same target the GetRecord methods use.
                    daAdapter.Fill(GetDataSet, "CreditReason")
                End Using
            End Using

        Catch Ex1 As Threading.ThreadAbortException
            Throw
        Catch Ex2 As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataSet: Error retrieving data from table ""CreditReason"": " & Ex2.Message, Ex2)
        End Try
    End Function

#End Region

End Class
