Partial Friend NotInheritable Class clsRalbetoDbPackSize

#Region " Fills "

#Region "   Fill(Table - Connection)"

#Region "       Fill overloads without parameters"

    ''' <summary>
    ''' Fills a dataset with entire recordset, using the specified connection.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill</param>
    ''' <param name="scConnection">Connection to the server</param>
    ''' <remarks>
    ''' The specified dataset will be filled with the technicaly correct
    '''   columns.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)

        ' The three columns listed here define the columns of the dataset table when this call
        ' creates it.
        Try
            Dim strSelect As String = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

            ' SqlDataAdapter.Fill opens scConnection if it is closed and closes it again
            ' afterwards. An already open connection is left open.
            Using cmCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                ' After 15 seconds the query is abandoned with a timeout error. This is half the
                ' SqlCommand default of 30 seconds.
                cmCommand.CommandTimeout = 15
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    ' Rows are added to the dataset's "PackSize" table, which is created if it is
                    ' missing. An existing table is not cleared first, so repeated calls duplicate
                    ' rows unless that table has a primary key.
                    daDataAdapter.Fill(dsDataSet, "PackSize")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so that an aborting thread is not
            ' reported as a data error. The runtime raises it again at the end of any catch block
            ' in any case.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is also copied
            ' into the new text.
            Throw New ApplicationException("clsRalbetoDbPackSize.Fill: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Fills a dataset with entire recordset, using the specified connection.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill</param>
    ''' <param name="strOrderBy">Column(s) to order results by</param>
    ''' <param name="scConnection">Connection to the server</param>
    ''' <remarks>
    ''' The specified dataset will be filled with the technicaly correct
    '''   columns in the specified order (where the orderby clause is applied
    '''   to the database server).
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)

        Try
            ' The clause is checked before it is concatenated. A rejected clause throws inside the
            ' Try, so it reaches the caller wrapped in the retrieval error.
            Dim strSelect As String = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize] ORDER BY " & CheckPackSizeOrderBy(strOrderBy)

            Using cmCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                cmCommand.CommandTimeout = 15
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    daDataAdapter.Fill(dsDataSet, "PackSize")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.Fill: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub


#End Region

#Region "       Fill overloads with parameters"

    ''' <summary>
    ''' Fills a dataset with a filtered recordset, using the specified connection.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill</param>
    ''' <param name="scConnection">Connection to the server</param>
    ''' <param name="aspParams">Array of SqlParameters used as a filter</param>
    ''' <remarks>
    ''' The specified dataset will be filled with the technicaly correct
    '''   columns, where the supplied parameters form an AND'ed where clause.
    ''' Null parameter values are not supported!
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Each parameter becomes one equality condition. Parameters whose value is Nothing are
        ' unsupported, as the remarks state.
        Try
            Dim lstWhere As New List(Of String)
            Dim strSelect As String = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                ' A name without a leading "@" is rejected before any SQL is built, because the
                ' name is used both as the placeholder and, once trimmed, as the column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes "@" from both ends, so "@PackSizeID" gives the column
                ' "[PackSizeID]". The same parameter object is bound to the command below, so the
                ' placeholder and the bound name always match.
                lstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            ' Conditions are joined with AND. Two parameters give "WHERE [PackSizeID] =
            ' @PackSizeID AND [PackSizeEnabled] = @PackSizeEnabled". An empty parameter array
            ' leaves out the WHERE clause and fills the whole table.
            If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                cmCommand.CommandTimeout = 15
                ' A SqlParameter can belong to only one parameter collection. The objects passed
                ' in therefore cannot be added to another command while this command holds them.
                cmCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    daDataAdapter.Fill(dsDataSet, "PackSize")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.Fill: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Fills a dataset with a filtered recordset, using the specified connection.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill</param>
    ''' <param name="strOrderBy">Column(s) to order results by</param>
    ''' <param name="scConnection">Connection to the server</param>
    ''' <param name="aspParams">Array of SqlParameters used as a filter</param>
    ''' <remarks>
    ''' The specified dataset will be filled with the technicaly correct
    '''   columns in the specified order, where the supplied parameters form
    '''   an AND'ed where clause (order by is applied to the database server).
    ''' Null parameter values are not supported!
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim lstWhere As New List(Of String)
            Dim strSelect As String = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Same name rule as the unsorted overload, and the name also becomes the column in
                ' the condition.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            ' An empty parameter array gives no WHERE clause, so the whole table is returned
            ' sorted.
            If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' The WHERE clause has to be appended before ORDER BY, because SQL Server rejects the
            ' statement with the clauses in the other order.
            strSelect &= " ORDER BY " & CheckPackSizeOrderBy(strOrderBy)

            Using cmCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    daDataAdapter.Fill(dsDataSet, "PackSize")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.Fill: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Fills a dataset with a filtered recordset, using the specified connection.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill</param>
    ''' <param name="scConnection">Connection to the server</param>
    ''' <param name="aspParams">Array of SqlParameters used as a filter</param>
    ''' <remarks>
    ''' The specified dataset will be filled with the technicaly correct
    '''   columns, where the supplied parameters form an AND'ed where clause.
    ''' Null parameter values are not supported!
    ''' </remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' The condition type depends on each parameter's runtime value type, not on its SqlDbType.
        Try
            Dim lstWhere As New List(Of String)
            Dim strSelect As String = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Same name rule, checked before the LIKE or equality condition is chosen.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only String values are compared with LIKE, so the caller supplies any wildcards.
                ' A value of "12%" matches descriptions starting with 12, while a value without
                ' wildcards acts much like equality. Values of other types, and a Nothing value,
                ' take the equality branch.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    daDataAdapter.Fill(dsDataSet, "PackSize")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.Fill: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Fills a dataset with a filtered recordset, using the specified connection.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill</param>
    ''' <param name="strOrderBy">Column(s) to order results by</param>
    ''' <param name="scConnection">Connection to the server</param>
    ''' <param name="aspParams">Array of SqlParameters used as a filter</param>
    ''' <remarks>
    ''' The specified dataset will be filled with the technicaly correct
    '''   columns in the specified order, where the supplied parameters form
    '''   an AND'ed where clause (order by is applied to the database server).
    ''' Null parameter values are not supported!
    ''' </remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim lstWhere As New List(Of String)
            Dim strSelect As String = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values become LIKE conditions with the caller's wildcards, and all other
                ' values become equality conditions.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' ORDER BY follows the WHERE clause, as SQL Server requires.
            strSelect &= " ORDER BY " & CheckPackSizeOrderBy(strOrderBy)

            Using cmCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    daDataAdapter.Fill(dsDataSet, "PackSize")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.Fill: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub


#End Region

#Region "       Fill overloads with primary keys"


    ''' <summary>
    ''' Fills a dataset with one record, using the specified connection.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill</param>
    ''' <param name="scConnection">Connection to the server</param>
    ''' <param name="intPackSizeID">PackSizeID of the record</param>
    ''' <remarks>
    ''' The specified dataset will be filled with the technicaly correct
    '''   columns.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal intPackSizeID As Integer)

        Try
            Dim strSelect As String = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize] WHERE [PackSizeID] = @PackSizeID"

            Using cmCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                cmCommand.CommandTimeout = 15
                ' AddWithValue infers SqlDbType.Int from the Integer argument.
                cmCommand.Parameters.AddWithValue("@PackSizeID", intPackSizeID)
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    daDataAdapter.Fill(dsDataSet, "PackSize")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.Fill: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Fills a dataset with one record, using the specified connection.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill</param>
    ''' <param name="strOrderBy">Column(s) to order results by</param>
    ''' <param name="scConnection">Connection to the server</param>
    ''' <param name="intPackSizeID">PackSizeID of the record</param>
    ''' <remarks>
    ''' The specified dataset will be filled with the technicaly correct
    '''   columns in the specified order (where the orderby clause is applied
    '''   to the database server).
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal intPackSizeID As Integer)

        Try
            ' The ORDER BY clause is still checked even though the key filter narrows the result.
            ' An invalid clause fails here as in the other sorted overloads.
            Dim strSelect As String = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize] WHERE [PackSizeID] = @PackSizeID ORDER BY " & CheckPackSizeOrderBy(strOrderBy)

            Using cmCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddWithValue("@PackSizeID", intPackSizeID)
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    daDataAdapter.Fill(dsDataSet, "PackSize")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.Fill: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub


#End Region

#End Region

#Region "   Fill(Table - Transaction)"

#Region "       Fill overloads without parameters"

    ''' <summary>
    ''' Fills a dataset with entire recordset, as apart of a transaction.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill</param>
    ''' <param name="scConnection">Connection to an open server</param>
    ''' <param name="stTransaction">Transaction that updates will be rolled back with</param>
    ''' <remarks>
    ''' The specified dataset will be filled with the technicaly correct
    '''   columns.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

        Try
            Dim strSelect As String = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

            ' The transaction must belong to scConnection. ADO.NET refuses to run a command
            ' without its transaction on a connection that has a pending local transaction, so on
            ' such a connection only these transaction overloads can be used.
            Using cmCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmCommand.CommandTimeout = 15
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    daDataAdapter.Fill(dsDataSet, "PackSize")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.Fill: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Fills a dataset with entire recordset, as apart of a transaction.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill</param>
    ''' <param name="strOrderBy">Column(s) to order results by</param>
    ''' <param name="scConnection">Connection to an open server</param>
    ''' <param name="stTransaction">Transaction that updates will be rolled back with</param>
    ''' <remarks>
    ''' The specified dataset will be filled with the technicaly correct
    '''   columns in the specified order (where the orderby clause is applied
    '''   to the database server).
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

        Try
            Dim strSelect As String = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize] ORDER BY " & CheckPackSizeOrderBy(strOrderBy)

            ' The command is bound to stTransaction, and its ORDER BY is checked exactly as in the
            ' connection overloads.
            Using cmCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmCommand.CommandTimeout = 15
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    daDataAdapter.Fill(dsDataSet, "PackSize")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.Fill: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub


#End Region

#Region "       Fill overloads with parameters"

    ''' <summary>
    ''' Fills a dataset with a filtered recordset, as apart of a transaction.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill</param>
    ''' <param name="scConnection">Connection to an open server</param>
    ''' <param name="stTransaction">Transaction that updates will be rolled back with</param>
    ''' <param name="aspParams">Array of SqlParameters used as a filter</param>
    ''' <remarks>
    ''' The specified dataset will be filled with the technicaly correct
    '''   columns, where the supplied parameters form an AND'ed where clause.
    ''' Null parameter values are not supported!
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim lstWhere As New List(Of String)
            Dim strSelect As String = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

            ' Same building rule as the connection overloads: each "@Name" filters column [Name]
            ' by equality.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    daDataAdapter.Fill(dsDataSet, "PackSize")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.Fill: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Fills a dataset with a filtered recordset, as apart of a transaction.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill</param>
    ''' <param name="strOrderBy">Column(s) to order results by</param>
    ''' <param name="scConnection">Connection to an open server</param>
    ''' <param name="stTransaction">Transaction that updates will be rolled back with</param>
    ''' <param name="aspParams">Array of SqlParameters used as a filter</param>
    ''' <remarks>
    ''' The specified dataset will be filled with the technicaly correct
    '''   columns in the specified order, where the supplied parameters form
    '''   an AND'ed where clause (order by is applied to the database server).
    ''' Null parameter values are not supported!
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim lstWhere As New List(Of String)
            Dim strSelect As String = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            ' An empty parameter array reads the whole table inside the transaction, sorted.
            If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            strSelect &= " ORDER BY " & CheckPackSizeOrderBy(strOrderBy)

            Using cmCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    daDataAdapter.Fill(dsDataSet, "PackSize")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.Fill: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Fills a dataset with a filtered recordset, as apart of a transaction.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill</param>
    ''' <param name="scConnection">Connection to an open server</param>
    ''' <param name="stTransaction">Transaction that updates will be rolled back with</param>
    ''' <param name="aspParams">Array of SqlParameters used as a filter</param>
    ''' <remarks>
    ''' The specified dataset will be filled with the technicaly correct
    '''   columns, where the supplied parameters form an AND'ed where clause.
    ''' Null parameter values are not supported!
    ''' </remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim lstWhere As New List(Of String)
            Dim strSelect As String = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values use LIKE and all other values use equality. The read runs inside
                ' stTransaction, so it sees that transaction's uncommitted changes.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    daDataAdapter.Fill(dsDataSet, "PackSize")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.Fill: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Fills a dataset with a filtered recordset, as apart of a transaction.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill</param>
    ''' <param name="strOrderBy">Column(s) to order results by</param>
    ''' <param name="scConnection">Connection to an open server</param>
    ''' <param name="stTransaction">Transaction that updates will be rolled back with</param>
    ''' <param name="aspParams">Array of SqlParameters used as a filter</param>
    ''' <remarks>
    ''' The specified dataset will be filled with the technicaly correct
    '''   columns in the specified order, where the supplied parameters form
    '''   an AND'ed where clause (order by is applied to the database server).
    ''' Null parameter values are not supported!
    ''' </remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim lstWhere As New List(Of String)
            Dim strSelect As String = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Same LIKE and equality split, and the WHERE clause is completed before ORDER BY
                ' is appended below.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            strSelect &= " ORDER BY " & CheckPackSizeOrderBy(strOrderBy)

            Using cmCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    daDataAdapter.Fill(dsDataSet, "PackSize")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.Fill: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub


#End Region

#Region "       Fill overloads with primary keys"



    ''' <summary>
    ''' Fills a dataset with one record, as apart of a transaction.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill</param>
    ''' <param name="scConnection">Connection to an open server</param>
    ''' <param name="stTransaction">Transaction that updates will be rolled back with</param>
    ''' <param name="intPackSizeID">PackSizeID of the record</param>
    ''' <remarks>
    ''' The specified dataset will be filled with the technicaly correct
    '''   columns.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intPackSizeID As Integer)

        Try
            Dim strSelect As String = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize] WHERE [PackSizeID] = @PackSizeID"

            ' The key read runs inside stTransaction, so a row inserted or changed earlier in the
            ' same transaction is visible here.
            Using cmCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddWithValue("@PackSizeID", intPackSizeID)
                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                    daDataAdapter.Fill(dsDataSet, "PackSize")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.Fill: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub


#End Region

#End Region

    ''' <summary>
    ''' Checks that an order by clause holds only column names, separators and sort directions.
    ''' </summary>
    ''' <param name="strOrderBy">Column(s) to order results by</param>
    ''' <returns>The unchanged order by clause</returns>
    Private Shared Function CheckPackSizeOrderBy(ByVal strOrderBy As String) As String
        ' The pattern allows only column names, each with an optional ASC or DESC.
        ' "PackSizeDescription DESC, [PackSizeID]" passes, while any clause containing a
        ' semicolon, quote, dash or parenthesis is refused. Nothing and the empty string also
        ' fail, because the pattern needs at least one character.
        If strOrderBy Is Nothing OrElse Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
            Throw New ApplicationException("Invalid order by clause: " & strOrderBy)
        End If
        ' The clause is returned unchanged, so the caller's spacing, brackets and sort directions
        ' reach the server exactly as given.
        Return strOrderBy
    End Function

#End Region

#Region "Deletes"

#Region "   Delete(Default Connection)"

    ''' <summary>
    ''' Deletes a record in the PackSize table, using the default connection string.
    ''' </summary>
    ''' <param name="intPackSizeID">PackSizeID of the record</param>
    ''' <remarks></remarks>
    Friend Overloads Shared Sub Delete(ByVal intPackSizeID As Integer)

        Try
            Dim strDelete As String = "DELETE FROM [PackSize] WHERE [PackSizeID] = @PackSizeID"

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' This overload opens its own connection from the global connection string. The
                ' Using closes it again even when the delete fails.
                scConnection.Open()
                Using cmCommand As New SqlClient.SqlCommand(strDelete, scConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddWithValue("@PackSizeID", intPackSizeID)
                    ' The affected row count is not checked, so deleting a PackSizeID that does
                    ' not exist completes without error.
                    cmCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.Delete: Error deleting data from table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Deletes a set of records in the PackSize table,
    '''   using the default connection string.
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameters used as a filter</param>
    ''' <remarks></remarks>
    Friend Overloads Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim lstWhere As New List(Of String)
            Dim strDelete As String = "DELETE FROM [PackSize]"

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                ' Parameter names are checked only after the connection is open. A bad name throws
                ' inside the Using, which still closes the connection.
                For Each spParam As SqlClient.SqlParameter In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    ' The parameter name doubles as the column name. "@PackSizeEnabled" becomes
                    ' "[PackSizeEnabled] = @PackSizeEnabled", so each parameter must be named
                    ' after a PackSize column.
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                Next
                ' With no parameters no WHERE clause is added, so this statement deletes every row
                ' in PackSize. A filtered delete needs at least one parameter.
                If lstWhere.Count > 0 Then strDelete &= " WHERE " & Join(lstWhere.ToArray, " AND ")
                Using cmCommand As New SqlClient.SqlCommand(strDelete, scConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddRange(aspParams)
                    ' As with the key delete, zero matching rows is not treated as an error.
                    cmCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.Delete: Error deleting data from table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub


#End Region

#Region "   Delete(Primary Key - Connection)"

    ''' <summary>
    ''' Deletes a record in the PackSize table, using the specified connection.
    ''' </summary>
    ''' <param name="scConnection">Connection to an open server</param>
    ''' <param name="intPackSizeID">PackSizeID of the record</param>
    ''' <remarks></remarks>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal intPackSizeID As Integer)

        Try
            Dim strDelete As String = "DELETE FROM [PackSize] WHERE [PackSizeID] = @PackSizeID"

            Using cmCommand As New SqlClient.SqlCommand(strDelete, scConnection)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddWithValue("@PackSizeID", intPackSizeID)
                ' ExecuteNonQuery does not open the connection, so scConnection must already be
                ' open. A closed connection, or one with a pending transaction, raises an
                ' InvalidOperationException that comes back wrapped.
                cmCommand.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The key is not in the message, so callers that need it must take it from their own
            ' context.
            Throw New ApplicationException("clsRalbetoDbPackSize.Delete: Error deleting data from table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub


#End Region

#End Region

End Class
