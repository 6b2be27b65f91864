' Reads rows of the OrderTemplatesDetails table into the project's table and data set types,
' running every query on the caller's connection and passing the caller's transaction to each
' command. The filtered variants turn each supplied SqlParameter into a WHERE term whose column
' name comes from the parameter name. The Like variants compare String values with LIKE, and the
' Sort variants add an ORDER BY built from OrderByTerm. Key overloads bind OrderTemplateID and
' ProductID directly. Every method sets a 15 second timeout and lets SqlDataAdapter.Fill load the
' rows. Failures are rethrown as ApplicationException with the original kept as the inner
' exception, except ThreadAbortException, which passes through unchanged.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbOrderTemplatesDetails
#Region "Data Retrieval"

    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtOrderTemplatesDetails
        Try
            Dim strSQL As String
            ' Holds one WHERE term per parameter, in the order the parameters were passed.
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"
            For Each spParam As SqlParameter In aspParams
                ' Parameter names also serve as column names, so each must begin with '@'. This
                ' exception is raised inside the Try, so the caller receives it wrapped in the
                ' outer ApplicationException below, with this text included in its message.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips '@' from both ends of the name, so "@ProductID" becomes the term
                ' [ProductID] = @ProductID. The value itself stays bound as a parameter and never
                ' enters the SQL text.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Join runs only when at least one term exists, so a call without parameters produces
            ' no WHERE keyword at all.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' stTransaction is handed to the command because SqlClient will not run a command on a
            ' connection with a pending local transaction unless the command names that
            ' transaction. Nothing is accepted when the connection has none.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is in seconds. A query that runs longer raises a SqlException, which
                ' the catch below wraps.
                scCommand.CommandTimeout = 15
                ' The caller's SqlParameter objects are added as they are. One that already
                ' belongs to another command's parameter collection makes AddRange throw, and that
                ' error reaches the caller wrapped.
                scCommand.Parameters.AddRange(aspParams)
                Using saAdapter As New SqlDataAdapter(scCommand)
                    GetDataTable = New clsRalbetoDtOrderTemplatesDetails
                    ' Fill opens scConnection if it is closed and closes it again afterwards, and
                    ' it leaves an already open connection open. The new table is assigned to the
                    ' function name first, so Fill loads the rows into the object that is
                    ' returned.
                    saAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is caught ahead of the general handler and rethrown untouched,
            ' so thread aborts are never turned into ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure becomes an ApplicationException naming the method and the table,
            ' with the original exception kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataTable: Error retrieving data from table ""OrderTemplatesDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Applies the same equality filter as GetDataTable and then adds ORDER BY after the WHERE,
    ''' because SQL requires that order. strOrderBy passes through OrderByTerm before it is added.
    ''' The unsorted variants give no guaranteed row order, while this one follows that clause.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtOrderTemplatesDetails
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' strOrderBy goes into the statement as text, not as a parameter. It must be a valid
            ' ORDER BY list such as "[ProductID] DESC".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using saAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsRalbetoDtOrderTemplatesDetails
                    saAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataTable: Error retrieving data from table ""OrderTemplatesDetails"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtOrderTemplatesDetails
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice follows the runtime type of Value, not the column type, so
                ' DBNull.Value or a numeric value takes the = branch.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values get an exact match. For example, @ProductID = 7 yields
                    ' [ProductID] = @ProductID.
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using saAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableLike = New clsRalbetoDtOrderTemplatesDetails
                    saAdapter.Fill(GetDataTableLike)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataTable: Error retrieving data from table ""OrderTemplatesDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE handling of GetDataTableLike with the ORDER BY of the sort variants. The
    ''' WHERE is built first because ORDER BY must come after it in the statement.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtOrderTemplatesDetails
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using saAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableLikeSort = New clsRalbetoDtOrderTemplatesDetails
                    saAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataTable: Error retrieving data from table ""OrderTemplatesDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Fetches rows that match both OrderTemplateID and ProductID. Both integers are always bound,
    ''' and a pair with no stored row gives an empty table rather than an error.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intOrderTemplateID As Integer, ByVal intProductID As Integer) As clsRalbetoDtOrderTemplatesDetails
        Try
            Dim strSQL As String = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails] WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Integer arguments, so both values are
                ' bound as int.
                scCommand.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                scCommand.Parameters.AddWithValue("@ProductID", intProductID)
                Using saAdapter As New SqlDataAdapter(scCommand)
                    GetDataTable = New clsRalbetoDtOrderTemplatesDetails
                    saAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataTable: Error retrieving data from table ""OrderTemplatesDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Performs the key lookup of the overload above and adds the OrderByTerm result after the
    ''' fixed WHERE.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intOrderTemplateID As Integer, ByVal intProductID As Integer) As clsRalbetoDtOrderTemplatesDetails
        Try
            ' Unlike the key values, the OrderByTerm result becomes part of the SQL text, so it is
            ' settled before the command is created.
            Dim strSQL As String = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails] WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                scCommand.Parameters.AddWithValue("@ProductID", intProductID)
                Using saAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsRalbetoDtOrderTemplatesDetails
                    saAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataTable: Error retrieving data from table ""OrderTemplatesDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads the whole table, unfiltered, into a new data set instance.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsOrderTemplatesDetails
        Try
            Dim strSQL As String = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using saAdapter As New SqlDataAdapter(scCommand)
                    GetDataSet = New clsRalbetoDsOrderTemplatesDetails
                    ' Fill with a source-table name puts the rows into the DataSet table named
                    ' "OrderTemplatesDetails" and creates that table if the DataSet has none by
                    ' that name. Callers therefore reach the rows through that name.
                    saAdapter.Fill(GetDataSet, "OrderTemplatesDetails")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataSet: Error retrieving data from table ""OrderTemplatesDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads the whole table into the data set, ordered by the OrderByTerm result.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsOrderTemplatesDetails
        Try
            ' With no WHERE, the ORDER BY follows the FROM clause directly.
            Dim strSQL As String = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails] ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using saAdapter As New SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsRalbetoDsOrderTemplatesDetails
                    saAdapter.Fill(GetDataSetSort, "OrderTemplatesDetails")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataSet: Error retrieving data from table ""OrderTemplatesDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Data set counterpart of the parameter-filtered GetDataTable. It applies the same '@' check
    ''' and equality terms, and the rows land in the "OrderTemplatesDetails" table of the returned
    ''' set.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrderTemplatesDetails
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' An empty ParamArray leaves the statement unfiltered, so calling this with no
            ' parameters returns the same rows as the two-argument GetDataSet.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using saAdapter As New SqlDataAdapter(scCommand)
                    GetDataSet = New clsRalbetoDsOrderTemplatesDetails
                    saAdapter.Fill(GetDataSet, "OrderTemplatesDetails")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataSet: Error retrieving data from table ""OrderTemplatesDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Applies the equality filter and ORDER BY and returns a data set. With no parameters it
    ''' returns the same rows as GetDataSetSort without parameters.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrderTemplatesDetails
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using saAdapter As New SqlDataAdapter(scCommand)
                    ' The sorted rows are added to the set's table in the order the query returns
                    ' them.
                    GetDataSetSort = New clsRalbetoDsOrderTemplatesDetails
                    saAdapter.Fill(GetDataSetSort, "OrderTemplatesDetails")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataSet: Error retrieving data from table ""OrderTemplatesDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Data set counterpart of GetDataTableLike: String values are compared with LIKE and all other
    ''' values with =.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrderTemplatesDetails
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Even without '%', a String value compared with LIKE still treats '_' and '[' in
                ' the value as pattern characters, so it is not always a plain equality test.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using saAdapter As New SqlDataAdapter(scCommand)
                    GetDataSetLike = New clsRalbetoDsOrderTemplatesDetails
                    saAdapter.Fill(GetDataSetLike, "OrderTemplatesDetails")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataSet: Error retrieving data from table ""OrderTemplatesDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Data set form of GetDataTableLikeSort: it builds the LIKE and = terms first, then adds the
    ''' ORDER BY from OrderByTerm.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrderTemplatesDetails
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using saAdapter As New SqlDataAdapter(scCommand)
                    GetDataSetLikeSort = New clsRalbetoDsOrderTemplatesDetails
                    saAdapter.Fill(GetDataSetLikeSort, "OrderTemplatesDetails")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataSet: Error retrieving data from table ""OrderTemplatesDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Data set form of the key lookup by OrderTemplateID and ProductID.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intOrderTemplateID As Integer, ByVal intProductID As Integer) As clsRalbetoDsOrderTemplatesDetails
        Try
            ' The SQL text is identical to the key overload of GetDataTable; only the container
            ' the rows go into differs.
            Dim strSQL As String = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails] WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                scCommand.Parameters.AddWithValue("@ProductID", intProductID)
                Using saAdapter As New SqlDataAdapter(scCommand)
                    GetDataSet = New clsRalbetoDsOrderTemplatesDetails
                    saAdapter.Fill(GetDataSet, "OrderTemplatesDetails")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataSet: Error retrieving data from table ""OrderTemplatesDetails"": " & ex.Message, ex)
        End Try
    End Function

#End Region
#Region "User Defined"

    ''' <summary>
    ''' Runs the same query and returns the same data set type as the key overload of GetDataSet.
    ''' Only the method name in the error message differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intOrderTemplateID As Integer, ByVal intProductID As Integer) As clsRalbetoDsOrderTemplatesDetails
        Try
            Dim strSQL As String = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails] WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                scCommand.Parameters.AddWithValue("@ProductID", intProductID)
                Using saAdapter As New SqlDataAdapter(scCommand)
                    GetRecord = New clsRalbetoDsOrderTemplatesDetails
                    ' When no record exists for the pair, the call still returns a data set rather
                    ' than Nothing, with no rows for that key.
                    saAdapter.Fill(GetRecord, "OrderTemplatesDetails")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message names GetRecord, which tells failures here apart from those of the
            ' otherwise identical GetDataSet query.
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetRecord: Error retrieving data from table ""OrderTemplatesDetails"": " & ex.Message, ex)
        End Try
    End Function

#End Region
End Class
