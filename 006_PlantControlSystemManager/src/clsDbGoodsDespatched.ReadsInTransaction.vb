' Runs read-only queries against the GoodsDespatched table on a SqlConnection and SqlTransaction
' supplied by the caller, so results include changes already made, but not yet committed, in that
' transaction. Each method builds the same seven-column SELECT. It may add a WHERE clause, either
' from SqlParameter names (equality, or LIKE for String values in the Like variants) or from a
' single ID. It may also add an ORDER BY, after CheckOrderByClause has checked the sort text. A
' SqlDataAdapter then fills a new clsDtGoodsDespatched table or clsDsGoodsDespatched dataset.
' Every failure except a thread abort comes back as an ApplicationException, with the original
' exception kept as InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbGoodsDespatched

#Region "General Database Functions"

#Region "GetDataTable"

    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction, _
                                            ByVal ParamArray aspParams() As SqlParameter) As clsDtGoodsDespatched
        ' Everything inside this Try is covered by the general Catch below, including the naming
        ' check and the sort check, so callers only ever see ApplicationException or a thread
        ' abort.
        Try
            Dim dtData As clsDtGoodsDespatched
            Dim strQuery As String
            Dim Param As SqlParameter
            ' Holds one condition per parameter, in the order the parameters were given. When no
            ' parameters are passed it stays empty, so no WHERE is added and the whole table is
            ' returned.
            Dim aryNameValue As New List(Of String)

            ' The filled table gets its columns from this list, in this order. The same list is
            ' written out in every method of this class.
            strQuery = "SELECT [fldGoodsDespatchedID], " & _
                      "[fldGoodsDespatchedDate], " & _
                      "[fldGoodsDespatchedOrderNo], " & _
                      "[fldGoodsDespatchedCustomerName], " & _
                      "[fldGoodsDespatchedNote], " & _
                      "[fldOperatorCode], " & _
                      "[fldGoodsDespatchedProcessed] " & _
                    "FROM [GoodsDespatched]"

            ' Calling with no extra arguments gives an empty array and skips the loop. Passing
            ' Nothing explicitly makes For Each throw, and the Catch wraps that error.
            For Each Param In aspParams
                ' The same name serves as the placeholder in the SQL text and as the source of the
                ' column name, so it must carry the @ to work as a parameter reference.
                If Not Param.ParameterName.StartsWith("@") Then _
                 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                ' Trim strips @ from both ends of the name. The remaining column name comes
                ' straight from the caller, so it must name a real GoodsDespatched column or the
                ' server rejects the query.
                aryNameValue.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
            Next
            If aryNameValue.Count > 0 Then
                ' With @fldOperatorCode and @fldGoodsDespatchedProcessed, this appends WHERE
                ' [fldOperatorCode] = @fldOperatorCode AND [fldGoodsDespatchedProcessed] =
                ' @fldGoodsDespatchedProcessed.
                strQuery &= " WHERE " & Join(aryNameValue.ToArray, " AND ")
            End If

            ' strOrderBy is pasted into the SQL text, so it is checked before use.
            CheckOrderByClause(strOrderBy)
            ' ORDER BY is added after WHERE, as SQL requires, and is added every time. Whatever
            ' OrderByTerm returns, even for an empty sort, must therefore be valid after the
            ' keyword.
            strQuery &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Passing the transaction matters: SqlClient refuses to run a command on a connection
            ' with a pending transaction unless the command is enlisted in it. The Using blocks
            ' dispose only the command and the adapter; the connection and transaction remain the
            ' caller's to close.
            Using cmdRetrieve As New SqlCommand(strQuery, scConnection, stTransaction)
                ' The timeout is thirty seconds. A timeout raises a SqlException, which the Catch
                ' below wraps.
                cmdRetrieve.CommandTimeout = 30
                ' The caller's SqlParameter objects are attached to this command's collection, so
                ' a later call should be given new parameter instances rather than the same ones.
                cmdRetrieve.Parameters.AddRange(aspParams)
                Using daRetrieve As New SqlDataAdapter(cmdRetrieve)
                    dtData = New clsDtGoodsDespatched
                    ' Fill opens a closed connection itself and closes it again afterwards. When a
                    ' transaction is in use, the connection is already open and stays open. If no
                    ' rows match, the result is an empty table, not Nothing.
                    daRetrieve.Fill(dtData)
                End Using
            End Using

            Return dtData
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged, so the next Catch does not turn a thread abort into an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' Wraps every other error, including the ApplicationException from the parameter-name
            ' check and the ArgumentException from the sort check. The original message is
            ' appended after the table name, and the original exception is kept as InnerException.
            Throw New ApplicationException("clsDbGoodsDespatched.GetDataTable: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction, _
                                            ByVal ParamArray aspParams() As SqlParameter) As clsDtGoodsDespatched
        Try
            Dim dtData As clsDtGoodsDespatched
            Dim strQuery As String
            Dim Param As SqlParameter
            Dim aryNameValue As New List(Of String)

            strQuery = "SELECT [fldGoodsDespatchedID], " & _
                      "[fldGoodsDespatchedDate], " & _
                      "[fldGoodsDespatchedOrderNo], " & _
                      "[fldGoodsDespatchedCustomerName], " & _
                      "[fldGoodsDespatchedNote], " & _
                      "[fldOperatorCode], " & _
                      "[fldGoodsDespatchedProcessed] " & _
                    "FROM [GoodsDespatched]"

            For Each Param In aspParams
                If Not Param.ParameterName.StartsWith("@") Then _
                 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)

                ' The test is on the runtime type of the value, not on its SqlDbType. A number, a
                ' Boolean, a Date or DBNull takes the = branch.
                If TypeOf (Param.Value) Is String Then
                    aryNameValue.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & Param.ParameterName)
                Else
                    aryNameValue.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
                End If
            Next
            ' With no parameters there is no WHERE, and every row comes back unordered.
            If aryNameValue.Count > 0 Then
                strQuery &= " WHERE " & Join(aryNameValue.ToArray, " AND ")
            End If

            ' No ORDER BY is added, so the row order is whatever the server produces.
            Using cmdRetrieve As New SqlCommand(strQuery, scConnection, stTransaction)
                cmdRetrieve.CommandTimeout = 30
                cmdRetrieve.Parameters.AddRange(aspParams)
                Using daRetrieve As New SqlDataAdapter(cmdRetrieve)
                    dtData = New clsDtGoodsDespatched
                    daRetrieve.Fill(dtData)
                End Using
            End Using

            Return dtData
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatched.GetDataTable: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Combines the LIKE-or-equality filter of GetDataTableLike with the sorting of
    ''' GetDataTableSort. Both the filter and the sort text are checked before anything is sent to
    ''' the server.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                                ByVal scConnection As SqlConnection, _
                                                ByVal stTransaction As SqlTransaction, _
                                                ByVal ParamArray aspParams() As SqlParameter) As clsDtGoodsDespatched
        Try
            Dim dtData As clsDtGoodsDespatched
            Dim strQuery As String
            Dim Param As SqlParameter
            Dim aryNameValue As New List(Of String)

            strQuery = "SELECT [fldGoodsDespatchedID], " & _
                      "[fldGoodsDespatchedDate], " & _
                      "[fldGoodsDespatchedOrderNo], " & _
                      "[fldGoodsDespatchedCustomerName], " & _
                      "[fldGoodsDespatchedNote], " & _
                      "[fldOperatorCode], " & _
                      "[fldGoodsDespatchedProcessed] " & _
                    "FROM [GoodsDespatched]"

            For Each Param In aspParams
                If Not Param.ParameterName.StartsWith("@") Then _
                 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)

                ' For example, @fldGoodsDespatchedOrderNo = SO1% and @fldGoodsDespatchedProcessed
                ' = True give WHERE [fldGoodsDespatchedOrderNo] LIKE @fldGoodsDespatchedOrderNo
                ' AND [fldGoodsDespatchedProcessed] = @fldGoodsDespatchedProcessed.
                If TypeOf (Param.Value) Is String Then
                    aryNameValue.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & Param.ParameterName)
                Else
                    aryNameValue.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
                End If
            Next
            If aryNameValue.Count > 0 Then
                strQuery &= " WHERE " & Join(aryNameValue.ToArray, " AND ")
            End If

            ' An invalid sort throws ArgumentException here, before the command exists, and the
            ' Catch wraps it.
            CheckOrderByClause(strOrderBy)
            strQuery &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdRetrieve As New SqlCommand(strQuery, scConnection, stTransaction)
                cmdRetrieve.CommandTimeout = 30
                cmdRetrieve.Parameters.AddRange(aspParams)
                Using daRetrieve As New SqlDataAdapter(cmdRetrieve)
                    dtData = New clsDtGoodsDespatched
                    daRetrieve.Fill(dtData)
                End Using
            End Using

            Return dtData
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatched.GetDataTable: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Fetches the row with the given fldGoodsDespatchedID into a table. An ID that does not exist
    ''' gives an empty table, so callers test Rows.Count rather than comparing with Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                        ByVal stTransaction As SqlTransaction, _
                        ByVal lngfldGoodsDespatchedID As Long) As clsDtGoodsDespatched
        Try
            Dim dtData As clsDtGoodsDespatched
            Dim strQuery As String
            strQuery = "SELECT [fldGoodsDespatchedID], " & _
                      "[fldGoodsDespatchedDate], " & _
                      "[fldGoodsDespatchedOrderNo], " & _
                      "[fldGoodsDespatchedCustomerName], " & _
                      "[fldGoodsDespatchedNote], " & _
                      "[fldOperatorCode], " & _
                      "[fldGoodsDespatchedProcessed] " & _
                    "FROM [GoodsDespatched] " & _
                     "WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID"
            Using cmdRetrieve As New SqlCommand(strQuery, scConnection, stTransaction)
                cmdRetrieve.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long argument, which is bigint.
                cmdRetrieve.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
                Using daRetrieve As New SqlDataAdapter(cmdRetrieve)
                    dtData = New clsDtGoodsDespatched
                    daRetrieve.Fill(dtData)
                End Using
            End Using
            Return dtData
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatched.GetDataTable: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Overload keyed on a single ID instead of a parameter list. The ORDER BY changes the result
    ''' only when more than one row shares that ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                        ByVal scConnection As SqlConnection, _
                        ByVal stTransaction As SqlTransaction, _
                        ByVal lngfldGoodsDespatchedID As Long) As clsDtGoodsDespatched
        Try
            Dim dtData As clsDtGoodsDespatched
            Dim strQuery As String
            ' Validated before the query text is built.
            CheckOrderByClause(strOrderBy)
            ' The ORDER BY text follows directly after the WHERE clause, relying on the trailing
            ' space inside the WHERE string to separate them.
            strQuery = "SELECT [fldGoodsDespatchedID], " & _
                      "[fldGoodsDespatchedDate], " & _
                      "[fldGoodsDespatchedOrderNo], " & _
                      "[fldGoodsDespatchedCustomerName], " & _
                      "[fldGoodsDespatchedNote], " & _
                      "[fldOperatorCode], " & _
                      "[fldGoodsDespatchedProcessed] " & _
                    "FROM [GoodsDespatched] " & _
                     "WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID " & _
                  "ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdRetrieve As New SqlCommand(strQuery, scConnection, stTransaction)
                cmdRetrieve.CommandTimeout = 30
                cmdRetrieve.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
                Using daRetrieve As New SqlDataAdapter(cmdRetrieve)
                    dtData = New clsDtGoodsDespatched
                    daRetrieve.Fill(dtData)
                End Using
            End Using
            Return dtData
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatched.GetDataTable: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
        End Try
    End Function


#End Region

#Region "GetDataSet"

    ''' <summary>
    ''' Returns the entire GoodsDespatched table in a new clsDsGoodsDespatched, unfiltered and
    ''' unordered, so its cost grows with the size of the table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction) As clsDsGoodsDespatched
        Try
            Dim dsData As clsDsGoodsDespatched
            Dim strQuery As String
            strQuery = "SELECT [fldGoodsDespatchedID], " & _
                      "[fldGoodsDespatchedDate], " & _
                      "[fldGoodsDespatchedOrderNo], " & _
                      "[fldGoodsDespatchedCustomerName], " & _
                      "[fldGoodsDespatchedNote], " & _
                      "[fldOperatorCode], " & _
                      "[fldGoodsDespatchedProcessed] " & _
                    "FROM [GoodsDespatched]"
            Using cmdRetrieve As New SqlCommand(strQuery, scConnection, stTransaction)
                cmdRetrieve.CommandTimeout = 30
                Using daRetrieve As New SqlDataAdapter(cmdRetrieve)
                    dsData = New clsDsGoodsDespatched
                    ' Rows go into the dataset table named GoodsDespatched. Fill uses an existing
                    ' table of that name, such as one the dataset class defines, and creates one
                    ' otherwise.
                    daRetrieve.Fill(dsData, "GoodsDespatched")
                End Using
            End Using
            Return dsData
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatched.GetDataSet: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Whole table in a dataset, sorted. The sort text is checked before the query string is built.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction) As clsDsGoodsDespatched
        Try
            Dim dsData As clsDsGoodsDespatched
            Dim strQuery As String
            ' Checking first means an invalid sort fails before any SQL text exists.
            CheckOrderByClause(strOrderBy)
            strQuery = "SELECT [fldGoodsDespatchedID], " & _
                      "[fldGoodsDespatchedDate], " & _
                      "[fldGoodsDespatchedOrderNo], " & _
                      "[fldGoodsDespatchedCustomerName], " & _
                      "[fldGoodsDespatchedNote], " & _
                      "[fldOperatorCode], " & _
                      "[fldGoodsDespatchedProcessed] " & _
                    "FROM [GoodsDespatched]" & _
                  " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdRetrieve As New SqlCommand(strQuery, scConnection, stTransaction)
                cmdRetrieve.CommandTimeout = 30
                Using daRetrieve As New SqlDataAdapter(cmdRetrieve)
                    dsData = New clsDsGoodsDespatched
                    daRetrieve.Fill(dsData, "GoodsDespatched")
                End Using
            End Using
            Return dsData
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatched.GetDataSet: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsDespatched
        Try
            Dim dsData As clsDsGoodsDespatched
            Dim strQuery As String
            Dim Param As SqlParameter
            Dim aryNameValue As New List(Of String)

            strQuery = "SELECT [fldGoodsDespatchedID], " & _
                      "[fldGoodsDespatchedDate], " & _
                      "[fldGoodsDespatchedOrderNo], " & _
                      "[fldGoodsDespatchedCustomerName], " & _
                      "[fldGoodsDespatchedNote], " & _
                      "[fldOperatorCode], " & _
                      "[fldGoodsDespatchedProcessed] " & _
                    "FROM [GoodsDespatched]"

            For Each Param In aspParams
                If Not Param.ParameterName.StartsWith("@") Then _
                 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                aryNameValue.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
            Next
            If aryNameValue.Count > 0 Then
                strQuery &= " WHERE " & Join(aryNameValue.ToArray, " AND ")
            End If

            Using cmdRetrieve As New SqlCommand(strQuery, scConnection, stTransaction)
                cmdRetrieve.CommandTimeout = 30
                cmdRetrieve.Parameters.AddRange(aspParams)
                Using daRetrieve As New SqlDataAdapter(cmdRetrieve)
                    dsData = New clsDsGoodsDespatched
                    daRetrieve.Fill(dsData, "GoodsDespatched")
                End Using
            End Using

            Return dsData
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatched.GetDataSet: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Dataset version of GetDataTableSort: equality conditions joined with AND, then ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                      ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsDespatched
        Try
            Dim dsData As clsDsGoodsDespatched
            Dim strQuery As String
            Dim Param As SqlParameter
            Dim aryNameValue As New List(Of String)

            strQuery = "SELECT [fldGoodsDespatchedID], " & _
                      "[fldGoodsDespatchedDate], " & _
                      "[fldGoodsDespatchedOrderNo], " & _
                      "[fldGoodsDespatchedCustomerName], " & _
                      "[fldGoodsDespatchedNote], " & _
                      "[fldOperatorCode], " & _
                      "[fldGoodsDespatchedProcessed] " & _
                    "FROM [GoodsDespatched]"

            For Each Param In aspParams
                If Not Param.ParameterName.StartsWith("@") Then _
                 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                aryNameValue.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
            Next
            If aryNameValue.Count > 0 Then
                strQuery &= " WHERE " & Join(aryNameValue.ToArray, " AND ")
            End If

            CheckOrderByClause(strOrderBy)
            strQuery &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdRetrieve As New SqlCommand(strQuery, scConnection, stTransaction)
                cmdRetrieve.CommandTimeout = 30
                cmdRetrieve.Parameters.AddRange(aspParams)
                Using daRetrieve As New SqlDataAdapter(cmdRetrieve)
                    dsData = New clsDsGoodsDespatched
                    daRetrieve.Fill(dsData, "GoodsDespatched")
                End Using
            End Using

            Return dsData
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatched.GetDataSet: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Dataset version of GetDataTableLike: LIKE for String values, = for everything else, and no
    ''' ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                          ByVal stTransaction As SqlTransaction, _
                          ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsDespatched
        Try
            Dim dsData As clsDsGoodsDespatched
            Dim strQuery As String
            Dim Param As SqlParameter
            Dim aryNameValue As New List(Of String)

            strQuery = "SELECT [fldGoodsDespatchedID], " & _
                      "[fldGoodsDespatchedDate], " & _
                      "[fldGoodsDespatchedOrderNo], " & _
                      "[fldGoodsDespatchedCustomerName], " & _
                      "[fldGoodsDespatchedNote], " & _
                      "[fldOperatorCode], " & _
                      "[fldGoodsDespatchedProcessed] " & _
                    "FROM [GoodsDespatched]"

            For Each Param In aspParams
                If Not Param.ParameterName.StartsWith("@") Then _
                 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)

                ' An empty String value does not mean "any value": LIKE with an empty pattern does
                ' not match non-empty text.
                If TypeOf (Param.Value) Is String Then
                    aryNameValue.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & Param.ParameterName)
                Else
                    aryNameValue.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
                End If
            Next
            If aryNameValue.Count > 0 Then
                strQuery &= " WHERE " & Join(aryNameValue.ToArray, " AND ")
            End If

            Using cmdRetrieve As New SqlCommand(strQuery, scConnection, stTransaction)
                cmdRetrieve.CommandTimeout = 30
                cmdRetrieve.Parameters.AddRange(aspParams)
                Using daRetrieve As New SqlDataAdapter(cmdRetrieve)
                    dsData = New clsDsGoodsDespatched
                    daRetrieve.Fill(dsData, "GoodsDespatched")
                End Using
            End Using

            Return dsData
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatched.GetDataSet: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Dataset version of GetDataTableLikeSort. The filter is built first and the sort is checked
    ''' next, both before the query runs.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                              ByVal scConnection As SqlConnection, _
                                              ByVal stTransaction As SqlTransaction, _
                                              ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsDespatched
        Try
            Dim dsData As clsDsGoodsDespatched
            Dim strQuery As String
            Dim Param As SqlParameter
            Dim aryNameValue As New List(Of String)

            strQuery = "SELECT [fldGoodsDespatchedID], " & _
                      "[fldGoodsDespatchedDate], " & _
                      "[fldGoodsDespatchedOrderNo], " & _
                      "[fldGoodsDespatchedCustomerName], " & _
                      "[fldGoodsDespatchedNote], " & _
                      "[fldOperatorCode], " & _
                      "[fldGoodsDespatchedProcessed] " & _
                    "FROM [GoodsDespatched]"

            For Each Param In aspParams
                If Not Param.ParameterName.StartsWith("@") Then _
                 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)

                If TypeOf (Param.Value) Is String Then
                    aryNameValue.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & Param.ParameterName)
                Else
                    aryNameValue.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
                End If
            Next
            If aryNameValue.Count > 0 Then
                strQuery &= " WHERE " & Join(aryNameValue.ToArray, " AND ")
            End If

            CheckOrderByClause(strOrderBy)
            strQuery &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdRetrieve As New SqlCommand(strQuery, scConnection, stTransaction)
                cmdRetrieve.CommandTimeout = 30
                cmdRetrieve.Parameters.AddRange(aspParams)
                Using daRetrieve As New SqlDataAdapter(cmdRetrieve)
                    dsData = New clsDsGoodsDespatched
                    daRetrieve.Fill(dsData, "GoodsDespatched")
                End Using
            End Using

            Return dsData
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatched.GetDataSet: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Looks up one ID and returns it in a dataset. The query and the result are the same as
    ''' GetRecord with an ID; only the method name in the error message differs.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                     ByVal stTransaction As SqlTransaction, _
                     ByVal lngfldGoodsDespatchedID As Long) As clsDsGoodsDespatched
        Try
            Dim dsData As clsDsGoodsDespatched
            Dim strQuery As String
            strQuery = "SELECT [fldGoodsDespatchedID], " & _
                      "[fldGoodsDespatchedDate], " & _
                      "[fldGoodsDespatchedOrderNo], " & _
                      "[fldGoodsDespatchedCustomerName], " & _
                      "[fldGoodsDespatchedNote], " & _
                      "[fldOperatorCode], " & _
                      "[fldGoodsDespatchedProcessed] " & _
                    "FROM [GoodsDespatched] " & _
                     "WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID"
            Using cmdRetrieve As New SqlCommand(strQuery, scConnection, stTransaction)
                cmdRetrieve.CommandTimeout = 30
                cmdRetrieve.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
                Using daRetrieve As New SqlDataAdapter(cmdRetrieve)
                    dsData = New clsDsGoodsDespatched
                    daRetrieve.Fill(dsData, "GoodsDespatched")
                End Using
            End Using
            Return dsData
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatched.GetDataSet: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a dataset whose GoodsDespatched table holds the row with this ID, or no rows if the
    ''' ID does not exist. The caller reads the row from that table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal lngfldGoodsDespatchedID As Long) As clsDsGoodsDespatched
        Try
            Dim dsData As clsDsGoodsDespatched
            Dim strQuery As String

            strQuery = "SELECT [fldGoodsDespatchedID], " & _
                      "[fldGoodsDespatchedDate], " & _
                      "[fldGoodsDespatchedOrderNo], " & _
                      "[fldGoodsDespatchedCustomerName], " & _
                      "[fldGoodsDespatchedNote], " & _
                      "[fldOperatorCode], " & _
                      "[fldGoodsDespatchedProcessed] " & _
                    "FROM [GoodsDespatched] " & _
                     "WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID"

            Using cmdRetrieve As New SqlCommand( _
             strQuery, _
             scConnection, _
             stTransaction)
                cmdRetrieve.CommandTimeout = 30
                cmdRetrieve.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)

                Using daRetrieve As New SqlDataAdapter(cmdRetrieve)
                    dsData = New clsDsGoodsDespatched
                    daRetrieve.Fill(dsData, "GoodsDespatched")
                End Using
            End Using

            Return dsData

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatched.GetRecord: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
        End Try 'Try
    End Function 'GetRecord

    ''' <summary>
    ''' Returns every row where all the parameters match by equality, which may be zero, one or many
    ''' rows. With no parameters it returns the whole table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsDespatched
        Try
            Dim dsData As clsDsGoodsDespatched
            Dim strQuery As String
            Dim Param As SqlParameter
            Dim aryNameValue As New List(Of String)

            strQuery = "SELECT [fldGoodsDespatchedID], " & _
                      "[fldGoodsDespatchedDate], " & _
                      "[fldGoodsDespatchedOrderNo], " & _
                      "[fldGoodsDespatchedCustomerName], " & _
                      "[fldGoodsDespatchedNote], " & _
                      "[fldOperatorCode], " & _
                      "[fldGoodsDespatchedProcessed] " & _
                    "FROM [GoodsDespatched]"

            For Each Param In aspParams
                If Not Param.ParameterName.StartsWith("@") Then _
                 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                ' Only equality is used here, even for String values, so wildcard characters in a
                ' value are compared literally.
                aryNameValue.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
            Next
            If aryNameValue.Count > 0 Then
                strQuery &= " WHERE " & Join(aryNameValue.ToArray, " AND ")
            End If

            Using cmdRetrieve As New SqlCommand(strQuery, scConnection, stTransaction)
                cmdRetrieve.CommandTimeout = 30
                cmdRetrieve.Parameters.AddRange(aspParams)
                Using daRetrieve As New SqlDataAdapter(cmdRetrieve)
                    dsData = New clsDsGoodsDespatched
                    daRetrieve.Fill(dsData, "GoodsDespatched")
                End Using
            End Using

            Return dsData
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatched.GetRecord: Error retrieving data from table ""GoodsDespatched"": " & ex.Message, ex)
        End Try
    End Function

#End Region

    ' Accepts only column names, optionally qualified and bracketed, each with an optional ASC or DESC
    Private Shared Function CheckOrderByClause(ByVal strOrderBy As String) As String
        ' Null or empty passes without error and leaves the rows unsorted.
        If String.IsNullOrEmpty(strOrderBy) Then Return "(SELECT NULL)"
        ' Each comma-separated item is an optional qualifier ending in a dot, then a name made of
        ' word characters with optional brackets, then an optional ASC or DESC in any letter case.
        ' For example, fldGoodsDespatchedDate desc, [GoodsDespatched].[fldGoodsDespatchedID]
        ' passes. fldGoodsDespatchedDate; DELETE fails at the semicolon, and [Order No] fails
        ' because a space is not a word character.
        If Not Regex.IsMatch(strOrderBy, _
                             "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?\s*(,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?\s*)*$", _
                             RegexOptions.IgnoreCase) Then
            ' Callers let this exception reach their own Catch, which wraps it in an
            ' ApplicationException that names the table.
            Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
        End If
        ' Returns the input unchanged. The callers in this class call the function only for its
        ' check.
        Return strOrderBy
    End Function

#End Region

End Class
