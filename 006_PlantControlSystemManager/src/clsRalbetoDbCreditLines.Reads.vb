' Reads rows from the CreditLines table through ADO.NET and returns them as the typed row, table
' or data set classes clsRalbetoDrCreditLines, clsRalbetoDtCreditLines and
' clsRalbetoDsCreditLines. Every method builds one SELECT over the same seven columns. It may add
' a WHERE, built either from the caller's SqlParameter names or from a fixed CreditLineID filter,
' and an ORDER BY whose text must first pass CheckOrderBy. Each call opens its own connection from
' Connection.RalbetoConnectionString, runs one command with a 15-second timeout, fills the result
' through a SqlDataAdapter and then releases the connection, so calls share no state. Failures
' other than a thread abort reach the caller as an ApplicationException with a message prefix and
' the original error as its inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbCreditLines
#Region "GetDataRow"
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrCreditLines
        ' Stays Nothing unless the fill returns at least one row, which gives callers the no-match
        ' result.
        Dim objRetVal As clsRalbetoDrCreditLines = Nothing

        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstWhere As New List(Of String)

            ' Fill maps the result columns to the typed table's columns by name, so this column
            ' list and the typed table must agree.
            strSQL = "SELECT [CreditLineID], " & _
                "[CreditID], " & _
                "[ProductID], " & _
                "[RequestedQuantity], " & _
                "[RequestedLineTotalExTax], " & _
                "[AcceptedQuantity], " & _
                "[AcceptedLineTotalExTax] " & _
                "FROM [CreditLines]"

            ' Names are checked before any connection opens, so a bad name fails without touching
            ' the database; the thrown exception is then wrapped by the outer Catch like any other
            ' error.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' Trim removes '@' from both ends of the name, so the bracketed column is the
                    ' bare name. The placeholder keeps its '@' and is resolved from the same
                    ' parameter object, which is added to the command below.
                    lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next

            ' Without parameters lstWhere is empty and no WHERE is added, so the query reads every
            ' row.
            If lstWhere.Count > 0 Then
                ' Clauses are joined with AND, so every condition must hold: @CreditID=5 and
                ' @ProductID=9 give WHERE [CreditID] = @CreditID AND [ProductID] = @ProductID.
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' The connection is created per call and disposed at End Using, which also closes it
            ' when an exception leaves the block before the explicit Close is reached.
            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()

                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    ' The timeout is in seconds; a query that runs longer raises a SqlException,
                    ' which the Catch below wraps.
                    sqlCmd.CommandTimeout = 15
                    ' The caller's own SqlParameter objects are attached to this command's
                    ' collection. ADO.NET refuses to add a parameter that already belongs to
                    ' another command's collection, so each call needs parameter objects that have
                    ' not been added to any other command.
                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sqlDta As New SqlDataAdapter(sqlCmd)
                        Using dtbData As New clsRalbetoDtCreditLines()

                            ' Fill loads every matching row into the typed table, even though only
                            ' one row is returned.
                            sqlDta.Fill(dtbData)

                            If dtbData.Rows.Count > 0 Then
                                ' No ORDER BY is sent, so when several rows match, the database
                                ' decides which row comes first.
                                objRetVal = dtbData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                sqlConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown as is, so it keeps its type instead of being
            ' wrapped in the ApplicationException below.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped with a message prefix, and the original exception is
            ' kept as InnerException. This covers the parameter-name check as well as connection
            ' and SQL errors.
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataRow: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try

        Return objRetVal
    End Function

    ''' <summary>
    ''' Works like the parameter overload of GetDataRow, except that parameters whose Value is a
    ''' String are compared with LIKE. The caller therefore supplies any wildcards: a value of 'AB%'
    ''' matches text starting with AB, while a string with no wildcard acts as an equality test.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrCreditLines
        Dim objRetVal As clsRalbetoDrCreditLines = Nothing

        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [CreditLineID], " & _
                "[CreditID], " & _
                "[ProductID], " & _
                "[RequestedQuantity], " & _
                "[RequestedLineTotalExTax], " & _
                "[AcceptedQuantity], " & _
                "[AcceptedLineTotalExTax] " & _
                "FROM [CreditLines]"

            ' Name checking and clause building follow GetDataRow; only the operator depends on
            ' the type of the value.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' The test is on the runtime type of Value, not on the declared DbType.
                    ' Numbers, dates and DBNull.Value therefore use =, even when the parameter was
                    ' declared with a string type.
                    If TypeOf (aspParam.Value) Is String Then
                        lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                    Else
                        lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()

                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 15
                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sqlDta As New SqlDataAdapter(sqlCmd)
                        Using dtbData As New clsRalbetoDtCreditLines()

                            sqlDta.Fill(dtbData)

                            If dtbData.Rows.Count > 0 Then
                                ' As in GetDataRow, a pattern that matches many rows still yields
                                ' only the first row filled, in no guaranteed order.
                                objRetVal = dtbData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                sqlConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataRow: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try

        Return objRetVal
    End Function

    ''' <summary>
    ''' Looks up one credit line by its CreditLineID and returns Nothing when no row has that ID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal intCreditLineID As Integer) As clsRalbetoDrCreditLines

        Dim objRetVal As clsRalbetoDrCreditLines = Nothing

        Try
            Dim strSQL As String

            strSQL = "SELECT [CreditLineID], " & _
                "[CreditID], " & _
                "[ProductID], " & _
                "[RequestedQuantity], " & _
                "[RequestedLineTotalExTax], " & _
                "[AcceptedQuantity], " & _
                "[AcceptedLineTotalExTax] " & _
                "FROM [CreditLines] " & _
                "WHERE [CreditLineID] = @CreditLineID"

            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()

                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 15
                    ' AddWithValue infers an Int parameter type from the Integer argument, so the
                    ' comparison is numeric.
                    sqlCmd.Parameters.AddWithValue("@CreditLineID", intCreditLineID)

                    Using sqlDta As New SqlDataAdapter(sqlCmd)
                        Using dtbData As New clsRalbetoDtCreditLines()

                            sqlDta.Fill(dtbData)

                            If dtbData.Rows.Count > 0 Then
                                objRetVal = dtbData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                sqlConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataRow: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try

        Return objRetVal
    End Function
#End Region

#Region "GetDataTable"
    ''' <summary>
    ''' Loads the whole CreditLines table in no specified order. When the table is empty, the result
    ''' is a table with no rows rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsRalbetoDtCreditLines
        Dim dtbData As clsRalbetoDtCreditLines
        Try
            Dim strSQL As String

            strSQL = "SELECT [CreditLineID], " & _
                "[CreditID], " & _
                "[ProductID], " & _
                "[RequestedQuantity], " & _
                "[RequestedLineTotalExTax], " & _
                "[AcceptedQuantity], " & _
                "[AcceptedLineTotalExTax] " & _
                "FROM [CreditLines]"

            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()

                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 15

                    Using sqlDta As New SqlDataAdapter(sqlCmd)
                        ' The table is assigned only inside the Try. Any failure rethrows, so the
                        ' Return below is reached only after a successful fill.
                        dtbData = New clsRalbetoDtCreditLines()
                        sqlDta.Fill(dtbData)
                    End Using
                End Using

                sqlConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataTable: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try

        Return dtbData
    End Function
    ''' <summary>
    ''' Loads every row, sorted by strOrderBy, which is spliced into the SQL text once CheckOrderBy
    ''' accepts it. For example, 'CreditID DESC, [ProductID]' yields ORDER BY CreditID DESC,
    ''' [ProductID].
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtCreditLines
        Dim dtbData As clsRalbetoDtCreditLines
        Try
            Dim strSQL As String

            ' CheckOrderBy runs while the string is being built, so an invalid sort text throws
            ' before any connection is opened.
            strSQL = "SELECT [CreditLineID], " & _
                "[CreditID], " & _
                "[ProductID], " & _
                "[RequestedQuantity], " & _
                "[RequestedLineTotalExTax], " & _
                "[AcceptedQuantity], " & _
                "[AcceptedLineTotalExTax] " & _
                "FROM [CreditLines] " & _
                "ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()

                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 15

                    Using sqlDta As New SqlDataAdapter(sqlCmd)
                        dtbData = New clsRalbetoDtCreditLines()
                        ' Rows are added to the table in the order the server sends them, so the
                        ' requested sort survives as the row order of the returned table.
                        sqlDta.Fill(dtbData)
                    End Using
                End Using

                sqlConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataTable: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try

        Return dtbData
    End Function

    ''' <summary>
    ''' Returns all rows whose columns equal every supplied parameter, built the same way as the
    ''' GetDataRow parameter overload. No parameters returns the whole table, and no match returns
    ''' an empty table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCreditLines
        Dim dtbData As clsRalbetoDtCreditLines
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [CreditLineID], " & _
                "[CreditID], " & _
                "[ProductID], " & _
                "[RequestedQuantity], " & _
                "[RequestedLineTotalExTax], " & _
                "[AcceptedQuantity], " & _
                "[AcceptedLineTotalExTax] " & _
                "FROM [CreditLines]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()

                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 15
                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sqlDta As New SqlDataAdapter(sqlCmd)
                        dtbData = New clsRalbetoDtCreditLines()
                        sqlDta.Fill(dtbData)
                    End Using
                End Using

                sqlConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataTable: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try

        Return dtbData
    End Function
    ''' <summary>
    ''' Combines the equality filter with a checked ORDER BY. The sort text comes first because a
    ''' ParamArray must be the last parameter.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCreditLines
        Dim dtbData As clsRalbetoDtCreditLines
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [CreditLineID], " & _
                "[CreditID], " & _
                "[ProductID], " & _
                "[RequestedQuantity], " & _
                "[RequestedLineTotalExTax], " & _
                "[AcceptedQuantity], " & _
                "[AcceptedLineTotalExTax] " & _
                "FROM [CreditLines]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' ORDER BY is appended after the WHERE, as SQL requires; reversing these two appends
            ' would produce an invalid statement.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()

                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 15
                    ' The parameters are added after the SQL text is final, and their names must
                    ' match the placeholders written into the WHERE clause.
                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sqlDta As New SqlDataAdapter(sqlCmd)
                        dtbData = New clsRalbetoDtCreditLines()
                        sqlDta.Fill(dtbData)
                    End Using
                End Using

                sqlConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataTable: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try

        Return dtbData
    End Function

    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCreditLines
        Dim dtbData As clsRalbetoDtCreditLines
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [CreditLineID], " & _
                "[CreditID], " & _
                "[ProductID], " & _
                "[RequestedQuantity], " & _
                "[RequestedLineTotalExTax], " & _
                "[AcceptedQuantity], " & _
                "[AcceptedLineTotalExTax] " & _
                "FROM [CreditLines]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    If TypeOf (aspParam.Value) Is String Then
                        lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                    Else
                        lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()

                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 15
                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sqlDta As New SqlDataAdapter(sqlCmd)
                        dtbData = New clsRalbetoDtCreditLines()
                        sqlDta.Fill(dtbData)
                    End Using
                End Using

                sqlConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataTable: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try

        Return dtbData
    End Function
    ''' <summary>
    ''' Applies the same filter as GetDataTableLike, followed by the checked ORDER BY, so pattern
    ''' matches come back in the requested order.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCreditLines
        Dim dtbData As clsRalbetoDtCreditLines
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [CreditLineID], " & _
                "[CreditID], " & _
                "[ProductID], " & _
                "[RequestedQuantity], " & _
                "[RequestedLineTotalExTax], " & _
                "[AcceptedQuantity], " & _
                "[AcceptedLineTotalExTax] " & _
                "FROM [CreditLines]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    If TypeOf (aspParam.Value) Is String Then
                        lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                    Else
                        lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()

                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 15
                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sqlDta As New SqlDataAdapter(sqlCmd)
                        dtbData = New clsRalbetoDtCreditLines()
                        sqlDta.Fill(dtbData)
                    End Using
                End Using

                sqlConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataTable: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try

        Return dtbData
    End Function

    ''' <summary>
    ''' Returns a table holding the rows with this CreditLineID. Unlike GetDataRow(Integer), which
    ''' returns Nothing, no match gives an empty table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal intCreditLineID As Integer) As clsRalbetoDtCreditLines
        Dim dtbData As clsRalbetoDtCreditLines
        Try
            Dim strSQL As String

            strSQL = "SELECT [CreditLineID], " & _
                "[CreditID], " & _
                "[ProductID], " & _
                "[RequestedQuantity], " & _
                "[RequestedLineTotalExTax], " & _
                "[AcceptedQuantity], " & _
                "[AcceptedLineTotalExTax] " & _
                "FROM [CreditLines] " & _
                "WHERE [CreditLineID] = @CreditLineID"

            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()

                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 15
                    sqlCmd.Parameters.AddWithValue("@CreditLineID", intCreditLineID)

                    Using sqlDta As New SqlDataAdapter(sqlCmd)
                        dtbData = New clsRalbetoDtCreditLines()
                        sqlDta.Fill(dtbData)
                    End Using
                End Using

                sqlConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataTable: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try

        Return dtbData
    End Function
    ''' <summary>
    ''' Filters on one CreditLineID and then applies the checked sort. The ID travels as a command
    ''' parameter, while the sort text becomes part of the SQL itself.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intCreditLineID As Integer) As clsRalbetoDtCreditLines
        Dim dtbData As clsRalbetoDtCreditLines
        Try
            Dim strSQL As String

            strSQL = "SELECT [CreditLineID], " & _
                "[CreditID], " & _
                "[ProductID], " & _
                "[RequestedQuantity], " & _
                "[RequestedLineTotalExTax], " & _
                "[AcceptedQuantity], " & _
                "[AcceptedLineTotalExTax] " & _
                "FROM [CreditLines] " & _
                "WHERE [CreditLineID] = @CreditLineID " & _
                "ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()

                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 15
                    sqlCmd.Parameters.AddWithValue("@CreditLineID", intCreditLineID)

                    Using sqlDta As New SqlDataAdapter(sqlCmd)
                        dtbData = New clsRalbetoDtCreditLines()
                        sqlDta.Fill(dtbData)
                    End Using
                End Using

                sqlConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataTable: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try

        Return dtbData
    End Function
#End Region

#Region "GetDataSet"

    ''' <summary>
    ''' Loads every row into a new typed data set, under the table name CreditLines.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsRalbetoDsCreditLines
        Dim dtsData As clsRalbetoDsCreditLines
        Try
            Dim strSQL As String

            strSQL = "SELECT [CreditLineID], " & _
                "[CreditID], " & _
                "[ProductID], " & _
                "[RequestedQuantity], " & _
                "[RequestedLineTotalExTax], " & _
                "[AcceptedQuantity], " & _
                "[AcceptedLineTotalExTax] " & _
                "FROM [CreditLines]"

            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()

                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 15

                    Using sqlDta As New SqlDataAdapter(sqlCmd)
                        dtsData = New clsRalbetoDsCreditLines()
                        ' The second argument of Fill names the data set table that receives the
                        ' rows. The adapter puts them into the table of that name, creating it if
                        ' the data set has none.
                        sqlDta.Fill(dtsData, "CreditLines")
                    End Using
                End Using

                sqlConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataSet: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try

        Return dtsData
    End Function

    ''' <summary>
    ''' Same as GetDataSet with a checked ORDER BY added; the rows enter the CreditLines table in
    ''' the order the server returns them.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsCreditLines
        Dim dtsData As clsRalbetoDsCreditLines
        Try
            Dim strSQL As String

            strSQL = "SELECT [CreditLineID], " & _
                "[CreditID], " & _
                "[ProductID], " & _
                "[RequestedQuantity], " & _
                "[RequestedLineTotalExTax], " & _
                "[AcceptedQuantity], " & _
                "[AcceptedLineTotalExTax] " & _
                "FROM [CreditLines] " & _
                "ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()

                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 15

                    Using sqlDta As New SqlDataAdapter(sqlCmd)
                        dtsData = New clsRalbetoDsCreditLines()
                        sqlDta.Fill(dtsData, "CreditLines")
                    End Using
                End Using

                sqlConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataSet: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try

        Return dtsData
    End Function

    ''' <summary>
    ''' Uses the equality filter of the parameter overload of GetDataTable and places the result in
    ''' the data set's CreditLines table; no parameters loads every row.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCreditLines
        Dim dtsData As clsRalbetoDsCreditLines
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [CreditLineID], " & _
                "[CreditID], " & _
                "[ProductID], " & _
                "[RequestedQuantity], " & _
                "[RequestedLineTotalExTax], " & _
                "[AcceptedQuantity], " & _
                "[AcceptedLineTotalExTax] " & _
                "FROM [CreditLines]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConn.Open()

                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 15
                    sqlCmd.Parameters.AddRange(aspParams)

                    Using sqlDta As New SqlDataAdapter(sqlCmd)
                        dtsData = New clsRalbetoDsCreditLines()
                        sqlDta.Fill(dtsData, "CreditLines")
                    End Using
                End Using

                sqlConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataSet: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try

        Return dtsData
    End Function

#End Region

    ' Accepts only column names (optionally bracketed) with ASC or DESC, separated by commas.
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Null or empty text gives a term that leaves the rows unsorted.
        If String.IsNullOrEmpty(strOrderBy) Then Return "(SELECT NULL)"
        ' Each comma-separated term is checked on its own. A trailing comma or an empty term, such
        ' as in 'CreditID,,ProductID', leaves an empty piece that fails the pattern and throws;
        ' whitespace-only text does the same once trimmed.
        For Each strPart As String In strOrderBy.Split(","c)
            ' A term is either a bracketed name with no ']' inside or an identifier starting with
            ' a letter or underscore, optionally followed by whitespace and ASC or DESC in any
            ' case. '[Accepted Quantity] desc' and 'CreditID' pass, while 'CreditID DESC NULLS'
            ' and 'CreditID+1' fail. Column names are not checked against the table, so an unknown
            ' name passes here and fails on the server.
            If Not Regex.IsMatch(strPart.Trim(), "^(\[[^\]]+\]|[A-Za-z_][A-Za-z0-9_]*)(\s+(ASC|DESC))?$", RegexOptions.IgnoreCase) Then
                ' The message shows the whole sort text. This runs inside the callers' Try blocks,
                ' so the exception reaches the caller again, as the inner exception of their
                ' ApplicationException.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next
        ' The validated text is returned unchanged; trimming was applied only for the check, so
        ' any surrounding spaces go into the SQL as written.
        Return strOrderBy
    End Function
End Class
