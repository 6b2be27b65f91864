Imports System.Data.SqlClient
Imports PlantControlSystemManager.modGlobals
Partial Friend NotInheritable Class clsRalbetoDbSpotlessProcessedOrders

#Region "clsRalbetoDsSpotlessProcessedOrders GetDataSet() Functions"

    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrders
        Try
            Dim lstWhereClauses As New List(Of String)
            Dim strCMD As String = _
                 "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo]" & _
                      ", [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID]" & _
                      ", [Sender_MincomAxisTPID], [Sender_UserAgent], [Created]" & _
                 " FROM [SpotlessProcessedOrders]"

            ' The parameter name is the only link to the column: "@Created" becomes "[Created]". A
            ' name that is not one of the table's columns therefore fails when the query runs, not
            ' during this loop.
            For Each spParam As SqlParameter In aspParams
                ' A missing '@' is rejected before any SQL is built. Because the exception is
                ' raised inside the Try, the caller receives it wrapped by the Catch below, with
                ' the table error prefix in front.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TypeOf ... Is String is False for Nothing and for DBNull.Value, so those values
                ' take the equality branch. Under the default ANSI_NULLS setting, "= NULL" matches
                ' no row.
                If TypeOf spParam.Value Is String Then
                    ' Trim removes '@' from both ends of the name, so "@Sender_UserAgent" becomes
                    ' the column "[Sender_UserAgent]", while the untrimmed name stays as the
                    ' placeholder on the right-hand side.
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters the list is empty, no WHERE is appended and every row of the
            ' table is returned. With several parameters the tests are joined by AND, so a row
            ' must pass all of them.
            If lstWhereClauses.Count > 0 Then strCMD &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            ' When stTransaction is given, the connection must be the one that owns it; SqlClient
            ' rejects a command whose transaction belongs to a different connection.
            Using scmdGetData As SqlCommand = _
                  New SqlCommand(strCMD, scConnection, stTransaction)
                ' Fifteen seconds replaces SqlCommand's default of thirty, so a slow or blocked
                ' read fails sooner and surfaces through the Catch below.
                scmdGetData.CommandTimeout = 15
                ' AddRange attaches the caller's own SqlParameter objects to this command's
                ' collection. SqlClient refuses a parameter that already belongs to another
                ' command's collection, so the same objects cannot be passed to a second call.
                scmdGetData.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As SqlDataAdapter = _
                    New SqlDataAdapter(scmdGetData)
                    Dim dsDataSet As New clsRalbetoDsSpotlessProcessedOrders
                    sdaDataAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is let through unwrapped so a thread abort keeps its own type;
            ' the runtime would raise it again at the end of the Catch block in any case.
            Throw
        Catch ex As Exception
            ' Every other failure, including a bad parameter name, a SQL error or a timeout, is
            ' wrapped with the table name and the original message. ex is kept as InnerException
            ' so the SqlException details stay reachable.
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataSet" & _
                ": Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same filtering as GetDataSetLike, then adds an ORDER BY from
    ''' OrderByTerm(strOrderBy). The rows reach the dataset's table in that order.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessProcessedOrders
        Try
            Dim lstWhereClauses As New List(Of String)
            Dim strCMD As String = _
                 "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo]" & _
                      ", [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID]" & _
                      ", [Sender_MincomAxisTPID], [Sender_UserAgent], [Created]" & _
                 " FROM [SpotlessProcessedOrders]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhereClauses.Count > 0 Then strCMD &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            ' strOrderBy is inserted as SQL text after the WHERE clause, so it must be a valid
            ' ORDER BY list such as "[Created] DESC".
            strCMD &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmdGetData As SqlCommand = _
                  New SqlCommand(strCMD, scConnection, stTransaction)
                scmdGetData.CommandTimeout = 15
                scmdGetData.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As SqlDataAdapter = _
                    New SqlDataAdapter(scmdGetData)
                    Dim dsDataSet As New clsRalbetoDsSpotlessProcessedOrders
                    sdaDataAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataSet" & _
                ": Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidSpotlessOrderID As Guid) As clsRalbetoDsSpotlessProcessedOrders
        Try
            Dim strCMD As String
            strCMD = _
                "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo]" & _
                     ", [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID]" & _
                     ", [Sender_MincomAxisTPID], [Sender_UserAgent], [Created]" & _
                " FROM [SpotlessProcessedOrders]" & _
                " WHERE [SpotlessOrderID] = @SpotlessOrderID"
            Using scmdGetData As SqlCommand = _
                  New SqlCommand(strCMD, scConnection, stTransaction)
                scmdGetData.CommandTimeout = 15
                scmdGetData.Parameters.AddWithValue("@SpotlessOrderID", guidSpotlessOrderID)
                Using sdaDataAdapter As SqlDataAdapter = _
                    New SqlDataAdapter(scmdGetData)
                    Dim dsDataSet As New clsRalbetoDsSpotlessProcessedOrders
                    sdaDataAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataSet" & _
                ": Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "clsRalbetoDsSpotlessProcessedOrders GetRecord() functions"

    ''' <summary>
    ''' Builds the same query and parameter as GetDataSet(Guid); the only difference is the method
    ''' name in the wrapped error message.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidSpotlessOrderID As Guid) As clsRalbetoDsSpotlessProcessedOrders
        Try
            Dim strCMD As String
            strCMD = _
              "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo]" & _
                   ", [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID]" & _
                   ", [Sender_MincomAxisTPID], [Sender_UserAgent], [Created]" & _
              " FROM [SpotlessProcessedOrders]" & _
              " WHERE [SpotlessOrderID] = @SpotlessOrderID"
            Using scmdGetData As SqlCommand = _
                  New SqlCommand(strCMD, scConnection, stTransaction)
                scmdGetData.CommandTimeout = 15
                scmdGetData.Parameters.AddWithValue("@SpotlessOrderID", guidSpotlessOrderID)
                Using sdaDataAdapter As SqlDataAdapter = _
                    New SqlDataAdapter(scmdGetData)
                    Dim dsDataSet As New clsRalbetoDsSpotlessProcessedOrders
                    sdaDataAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetRecord" & _
                ": Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Unlike GetRecordLike, this overload turns every parameter into an equality test, even when
    ''' its value is a String. A value such as "AB%" is therefore matched literally, percent sign
    ''' included.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsSpotlessProcessedOrders
        Try
            Dim lstWhereClauses As New List(Of String)
            Dim strCMD As String = _
                 "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo]" & _
                      ", [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID]" & _
                      ", [Sender_MincomAxisTPID], [Sender_UserAgent], [Created]" & _
                 " FROM [SpotlessProcessedOrders]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, @PayloadID = 5 gives "[PayloadID] = @PayloadID".
                lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the query has no WHERE clause, and the returned dataset holds the
            ' whole table.
            If lstWhereClauses.Count > 0 Then strCMD &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            Using scmdGetData As SqlCommand = _
                  New SqlCommand(strCMD, scConnection, stTransaction)
                scmdGetData.CommandTimeout = 15
                scmdGetData.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As SqlDataAdapter = _
                    New SqlDataAdapter(scmdGetData)
                    Dim dsDataSet As New clsRalbetoDsSpotlessProcessedOrders
                    sdaDataAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetRecord" & _
                ": Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same LIKE-for-strings filtering as GetDataSetLike. The result may hold any number
    ''' of rows, including none.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsSpotlessProcessedOrders
        Try
            Dim lstWhereClauses As New List(Of String)
            Dim strCMD As String = _
                 "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo]" & _
                      ", [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID]" & _
                      ", [Sender_MincomAxisTPID], [Sender_UserAgent], [Created]" & _
                 " FROM [SpotlessProcessedOrders]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only the runtime type of Value decides between LIKE and =; any SqlDbType set on
                ' the parameter plays no part in that choice.
                If TypeOf spParam.Value Is String Then
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhereClauses.Count > 0 Then strCMD &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            Using scmdGetData As SqlCommand = _
                  New SqlCommand(strCMD, scConnection, stTransaction)
                scmdGetData.CommandTimeout = 15
                scmdGetData.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As SqlDataAdapter = _
                    New SqlDataAdapter(scmdGetData)
                    Dim dsDataSet As New clsRalbetoDsSpotlessProcessedOrders
                    sdaDataAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetRecord" & _
                ": Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "clsRalbetoDsSpotlessProcessedOrders Fill() Functions"

    ''' <summary>
    ''' Opens its own connection from Connection.RalbetoConnectionString, so it cannot take part in a
    ''' caller's transaction. Rows are added to the caller's DataSet rather than replacing its
    ''' contents. Repeated calls duplicate rows unless the table has a primary key, in which case
    ''' matching rows are refreshed.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try
            Dim strCMD As String
            strCMD = _
                  "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo]" & _
                       ", [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID]" & _
                       ", [Sender_MincomAxisTPID], [Sender_UserAgent], [Created]" & _
                  " FROM [SpotlessProcessedOrders]"
            ' Under the default READ COMMITTED level, this read does not see uncommitted changes
            ' the caller has made on another connection. It may also wait on those changes' locks
            ' until the 15-second timeout.
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                ' The connection is opened before Fill, so the adapter uses it as it is instead of
                ' opening and closing it itself.
                cnConnection.Open()

                Using scmdGetData As SqlCommand = New SqlCommand(strCMD, cnConnection)
                    scmdGetData.CommandTimeout = 15
                    Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmdGetData)
                        ' There is no WHERE clause, so every row of the table is read into
                        ' dsDataSet.
                        sdaDataAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
                    End Using
                End Using
                ' Close is called explicitly, but End Using disposes the connection on every path,
                ' including when Fill throws, so it is released either way.
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill" & _
                ": Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the whole table, as the parameterless Fill does. The ORDER BY from OrderByTerm goes
    ''' directly after FROM because there is no WHERE clause, and rows are added to dsDataSet in
    ''' that order.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            Dim strCMD As String
            strCMD = _
                 "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo]" & _
                      ", [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID]" & _
                      ", [Sender_MincomAxisTPID], [Sender_UserAgent], [Created]" & _
                 " FROM [SpotlessProcessedOrders]" & _
                 " ORDER BY " & OrderByTerm(strOrderBy)
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()

                Using scmdGetData As SqlCommand = New SqlCommand(strCMD, cnConnection)
                    scmdGetData.CommandTimeout = 15
                    Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmdGetData)
                        sdaDataAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill" & _
                ": Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lstWhereClauses As New List(Of String)
            Dim strCMD As String = _
                 "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo]" & _
                      ", [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID]" & _
                      ", [Sender_MincomAxisTPID], [Sender_UserAgent], [Created]" & _
                 " FROM [SpotlessProcessedOrders]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips the '@' so the name doubles as the column; for example, "@OrderID"
                ' gives "[OrderID] = @OrderID".
                lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhereClauses.Count > 0 Then strCMD &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            ' The WHERE text is complete before the connection opens, so a bad parameter name
            ' throws before any connection is made.
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()

                Using scmdGetData As SqlCommand = New SqlCommand(strCMD, cnConnection)
                    scmdGetData.CommandTimeout = 15
                    ' The caller's parameter objects join this command's collection, so the same
                    ' objects cannot be passed to another call afterwards.
                    scmdGetData.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmdGetData)
                        sdaDataAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill" & _
                ": Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Combines the equality filter with ordering. The ORDER BY is appended only once the clauses
    ''' have been joined, because it must follow the WHERE text.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lstWhereClauses As New List(Of String)
            Dim strCMD As String = _
                 "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo]" & _
                      ", [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID]" & _
                      ", [Sender_MincomAxisTPID], [Sender_UserAgent], [Created]" & _
                 " FROM [SpotlessProcessedOrders]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhereClauses.Count > 0 Then strCMD &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            strCMD &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()

                Using scmdGetData As SqlCommand = New SqlCommand(strCMD, cnConnection)
                    scmdGetData.CommandTimeout = 15
                    scmdGetData.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmdGetData)
                        sdaDataAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill" & _
                ": Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works like GetDataSetLike but on a private connection: String values become LIKE tests,
    ''' other values equality tests, and no parameters means the whole table.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lstWhereClauses As New List(Of String)
            Dim strCMD As String = _
                 "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo]" & _
                      ", [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID]" & _
                      ", [Sender_MincomAxisTPID], [Sender_UserAgent], [Created]" & _
                 " FROM [SpotlessProcessedOrders]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhereClauses.Count > 0 Then strCMD &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()

                Using scmdGetData As SqlCommand = New SqlCommand(strCMD, cnConnection)
                    scmdGetData.CommandTimeout = 15
                    scmdGetData.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmdGetData)
                        sdaDataAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill" & _
                ": Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Combines FillLike's filtering with an ORDER BY from OrderByTerm. The new rows are added to
    ''' whatever rows dsDataSet already holds.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lstWhereClauses As New List(Of String)
            Dim strCMD As String = _
                 "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo]" & _
                      ", [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID]" & _
                      ", [Sender_MincomAxisTPID], [Sender_UserAgent], [Created]" & _
                 " FROM [SpotlessProcessedOrders]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhereClauses.Count > 0 Then strCMD &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            ' Appended after the WHERE clause.
            strCMD &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()

                Using scmdGetData As SqlCommand = New SqlCommand(strCMD, cnConnection)
                    scmdGetData.CommandTimeout = 15
                    scmdGetData.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmdGetData)
                        sdaDataAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill" & _
                ": Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal guidSpotlessOrderID As Guid)
        Try
            Dim strCMD As String
            strCMD = _
                 "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo]" & _
                      ", [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID]" & _
                      ", [Sender_MincomAxisTPID], [Sender_UserAgent], [Created]" & _
                 " FROM [SpotlessProcessedOrders]" & _
                 " WHERE [SpotlessOrderID] = @SpotlessOrderID"
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()

                Using scmdGetData As SqlCommand = New SqlCommand(strCMD, cnConnection)
                    scmdGetData.CommandTimeout = 15
                    ' The Guid is sent as a typed parameter rather than as text, so its string
                    ' formatting never reaches the SQL.
                    scmdGetData.Parameters.AddWithValue("@SpotlessOrderID", guidSpotlessOrderID)
                    Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmdGetData)
                        sdaDataAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill" & _
                ": Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
