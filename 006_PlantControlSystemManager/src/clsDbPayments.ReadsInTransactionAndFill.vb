Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPayments

#Region "Table Query"

    ''' <summary>
    ''' Returns a DataTable filled with data from the table "Payments".
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object to Pcs database.</param>
    ''' <param name="stTransaction">SqlTransaction object if transaction is being used.</param>
    ''' <param name="lngfldPaymentID">field(s) used in "Where" clause.</param>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldPaymentID As Long) As clsDtPayments

        Try
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] " &
             "FROM [Payments] " &
             "WHERE [fldPaymentID] = @fldPaymentID"

            ' If the connection has a pending transaction, the command must carry that same
            ' transaction or the call fails. Pass Nothing only when no transaction is open on the
            ' connection.
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                ' This sets an explicit 30-second limit. A slower query raises a SqlException,
                ' which is wrapped below.
                cmdSelect.CommandTimeout = 30

                ' AddWithValue with a Long sends the ID as a bigint parameter.
                cmdSelect.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dtTable As New clsDtPayments
                    ' An ID with no matching row gives an empty table, never Nothing. If the
                    ' connection is closed, the adapter opens it for this Fill and closes it
                    ' again. An open connection is left open.
                    daAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as is, so it is not turned into an ApplicationException
            ' and keeps its own type for whoever handles it.
            Throw

        Catch Ex As Exception
            ' Every other failure is wrapped here with the method name, including the '@' check
            ' and a rejected sort expression. The original exception stays available in
            ' InnerException.
            Throw New System.ApplicationException( _
             "clsDbPayments.GetDataTable: " &
             "Error retrieving data from table ""Payments"": " & _
             Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns a DataTable filled with data from the table "Payments".
    ''' </summary>
    ''' <param name="strOrderBy">Fields to order table by.</param>
    ''' <param name="scConnection">Open SqlConnection object to Pcs database.</param>
    ''' <param name="stTransaction">SqlTransaction object if transaction is being used.</param>
    ''' <param name="lngfldPaymentID">field(s) used in "Where" clause.</param>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldPaymentID As Long) As clsDtPayments

        ' The clauses follow a fixed order: SELECT, then WHERE on the ID, then ORDER BY from the
        ' validated sort text. An empty result is returned as an empty table.
        Try
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] " &
             "FROM [Payments] " &
             "WHERE [fldPaymentID] = @fldPaymentID " &
             "ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30

                cmdSelect.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dtTable As New clsDtPayments
                    daAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException( _
             "clsDbPayments.GetDataTable: " &
             "Error retrieving data from table ""Payments"": " & _
             Ex.Message, Ex)

        End Try

    End Function

#End Region

#Region "DataSet Query"

    ''' <summary>
    ''' Returns a DataSet filled with data from the table "Payments".
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object to Pcs database.</param>
    ''' <param name="stTransaction">SqlTransaction object if transaction is being used.</param>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsPayments

        ' This has no filter, so the whole Payments table is loaded into a new dataset on every
        ' call.
        Try
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] " & _
             "FROM [Payments]"

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsPayments
                    ' The name "Payments" maps the result onto that table in the dataset. A new
                    ' clsDsPayments is created on each call, so it holds only this query's rows.
                    daAdapter.Fill(dsDataSet, "Payments")
                    Return dsDataSet
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException( _
             "clsDbPayments.GetDataSet: " &
             "Error retrieving data from table ""Payments"": " & _
             Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns a DataSet filled with data from the table "Payments".
    ''' </summary>
    ''' <param name="strOrderBy">Fields to order table by.</param>
    ''' <param name="scConnection">Open SqlConnection object to Pcs database.</param>
    ''' <param name="stTransaction">SqlTransaction object if transaction is being used.</param>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsPayments

        Try
            ' ORDER BY follows FROM directly because this overload has no WHERE clause.
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] " & _
             "FROM [Payments] " & _
             "ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsPayments
                    daAdapter.Fill(dsDataSet, "Payments")
                    Return dsDataSet
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException( _
             "clsDbPayments.GetDataSet: " &
             "Error retrieving data from table ""Payments"": " & _
             Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns a DataSet filled with data from the table "Payments".
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object to Pcs database.</param>
    ''' <param name="stTransaction">SqlTransaction object if transaction is being used.</param>
    ''' <param name="aspParams">SqlParameter array containing fields and search criteria.</param>
    ''' <remarks>Each element in the SqlParameter array must be in the form "@paramname = value". You must add the "@" at the beginning of the parameter name.</remarks>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPayments

        Try
            ' Each parameter adds one equality condition. An empty ParamArray returns every row.
            Dim strWhereList As New Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] " & _
             "FROM [Payments]"

            For Each pParam As SqlParameter In aspParams
                ' This check runs before any SQL is built. Without a leading '@', the name would
                ' appear as a plain column reference on the right of "=" instead of as a parameter
                ' placeholder. The exception is caught below and wrapped again with the method
                ' prefix.
                If Not pParam.ParameterName.StartsWith("@") Then _
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                ' The parameter name doubles as the column name, so "@fldPaymentActive" becomes
                ' "[fldPaymentActive] = @fldPaymentActive". Trim strips '@' from both ends.
                ' Whatever follows the '@' must equal a Payments column exactly, or the server
                ' reports an invalid column name.
                strWhereList.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
            Next

            ' With no parameters there is no WHERE clause and every row is returned. Conditions
            ' are joined with AND, so two parameters give "WHERE [fldPaymentID] = @fldPaymentID
            ' AND [fldPaymentActive] = @fldPaymentActive".
            If strWhereList.Count > 0 Then _
                strSQL &= " WHERE " & Join(strWhereList.ToArray, " AND ")

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                ' These are the caller's own SqlParameter objects. A SqlParameter can belong to
                ' only one parameter collection at a time, so the same objects cannot be passed to
                ' a second call.
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsPayments
                    daAdapter.Fill(dsDataSet, "Payments")
                    Return dsDataSet
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException( _
             "clsDbPayments.GetDataSet: " &
             "Error retrieving data from table ""Payments"": " & _
             Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns a DataSet filled with data from the table "Payments".
    ''' </summary>
    ''' <param name="strOrderBy">Fields to order table by.</param>
    ''' <param name="scConnection">Open SqlConnection object to Pcs database.</param>
    ''' <param name="stTransaction">SqlTransaction object if transaction is being used.</param>
    ''' <param name="aspParams">SqlParameter array containing fields and search criteria.</param>
    ''' <remarks>Each element in the SqlParameter array must be in the form "@paramname = value". You must add the "@" at the beginning of the parameter name.</remarks>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPayments

        Try
            ' This builds the same filter as GetDataSet with parameters, and then the sort is
            ' appended.
            Dim strWhereList As New Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] " & _
             "FROM [Payments]"

            For Each pParam As SqlParameter In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then _
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                strWhereList.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
            Next

            If strWhereList.Count > 0 Then _
                strSQL &= " WHERE " & Join(strWhereList.ToArray, " AND ")

            ' ORDER BY must come after the WHERE clause, so it is appended only once all
            ' conditions are in place.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsPayments
                    daAdapter.Fill(dsDataSet, "Payments")
                    Return dsDataSet
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException( _
             "clsDbPayments.GetDataSet: " &
             "Error retrieving data from table ""Payments"": " & _
             Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns a DataSet filled with data from the table "Payments".
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object to Pcs database.</param>
    ''' <param name="stTransaction">SqlTransaction object if transaction is being used.</param>
    ''' <param name="aspParams">SqlParameter array containing fields and search criteria.</param>
    ''' <remarks>Each element in the SqlParameter array must be in the form "@paramname = value". You must add the "@" at the beginning of the parameter name.</remarks>
    Friend Overloads Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPayments

        Try
            ' String parameters become LIKE patterns and all other parameters become equality
            ' tests. All conditions are joined with AND.
            Dim strWhereList As New Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] " & _
             "FROM [Payments]"

            For Each pParam As SqlParameter In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then _
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                ' Only String values are compared with LIKE, and the caller supplies any
                ' wildcards. "Card%" matches every value starting with "Card", while "Card" alone
                ' behaves like an equality test. Numbers, booleans and other non-string values
                ' still use "=".
                If TypeOf pParam.Value Is String Then
                    strWhereList.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pParam.ParameterName)
                Else
                    strWhereList.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
                End If
            Next

            If strWhereList.Count > 0 Then _
                strSQL &= " WHERE " & Join(strWhereList.ToArray, " AND ")

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsPayments
                    daAdapter.Fill(dsDataSet, "Payments")
                    Return dsDataSet
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException( _
             "clsDbPayments.GetDataSet: " &
             "Error retrieving data from table ""Payments"": " & _
             Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns a DataSet filled with data from the table "Payments".
    ''' </summary>
    ''' <param name="strOrderBy">Fields to order table by.</param>
    ''' <param name="scConnection">Open SqlConnection object to Pcs database.</param>
    ''' <param name="stTransaction">SqlTransaction object if transaction is being used.</param>
    ''' <param name="aspParams">SqlParameter array containing fields and search criteria.</param>
    ''' <remarks>Each element in the SqlParameter array must be in the form "@paramname = value". You must add the "@" at the beginning of the parameter name.</remarks>
    Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPayments

        Try
            ' This builds the same filter as GetDataSetLike, with ORDER BY appended after the
            ' WHERE clause.
            Dim strWhereList As New Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] " & _
             "FROM [Payments]"

            For Each pParam As SqlParameter In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then _
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                If TypeOf pParam.Value Is String Then
                    strWhereList.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pParam.ParameterName)
                Else
                    strWhereList.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
                End If
            Next

            If strWhereList.Count > 0 Then _
                strSQL &= " WHERE " & Join(strWhereList.ToArray, " AND ")

            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsPayments
                    daAdapter.Fill(dsDataSet, "Payments")
                    Return dsDataSet
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException( _
             "clsDbPayments.GetDataSet: " &
             "Error retrieving data from table ""Payments"": " & _
             Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns a DataSet filled with data from the table "Payments".
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object to Pcs database.</param>
    ''' <param name="stTransaction">SqlTransaction object if transaction is being used.</param>
    ''' <param name="lngfldPaymentID">field(s) used in "Where" clause.</param>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldPaymentID As Long) As clsDsPayments

        Try
            ' If the ID is absent, the dataset comes back with an empty Payments table, never
            ' Nothing.
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] " & _
             "FROM [Payments] " & _
             "WHERE [fldPaymentID] = @fldPaymentID"

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30

                cmdSelect.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsPayments
                    daAdapter.Fill(dsDataSet, "Payments")
                    Return dsDataSet
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException( _
             "clsDbPayments.GetDataSet: " &
             "Error retrieving data from table ""Payments"": " & _
             Ex.Message, Ex)

        End Try

    End Function

#End Region

#Region "GetRecord Query"

    ''' <summary>
    ''' Returns a DataSet filled with data from table "Payments".
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object to Pcs database.</param>
    ''' <param name="stTransaction">SqlTransaction object if transaction is being used.</param>
    ''' <param name="lngfldPaymentID">field(s) used in "Where" clause.</param>
    Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldPaymentID As Long) As clsDsPayments

        ' This runs the same query as GetDataSet by ID. The caller checks the row count of the
        ' Payments table to learn whether the record exists.
        Try
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] " & _
             "FROM [Payments] " & _
             "WHERE [fldPaymentID] = @fldPaymentID"

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30

                cmdSelect.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsPayments
                    daAdapter.Fill(dsDataSet, "Payments")
                    Return dsDataSet
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException( _
             "clsDbPayments.GetRecord: " &
             "Error retrieving data from table ""Payments"": " & _
             Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns a DataSet filled with data from the table "Payments".
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object to Pcs database.</param>
    ''' <param name="stTransaction">SqlTransaction object if transaction is being used.</param>
    ''' <param name="aspParams">SqlParameter array containing fields and search criteria.</param>
    ''' <remarks>Each element in the SqlParameter array must be in the form "@paramname = value". You must add the "@" at the beginning of the parameter name.</remarks>
    Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPayments

        Try
            ' Equality on every supplied parameter. With no parameters, all rows are returned, not
            ' a single record.
            Dim strWhereList As New Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] " & _
             "FROM [Payments]"

            For Each pParam As SqlParameter In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then _
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                strWhereList.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
            Next

            If strWhereList.Count > 0 Then _
                strSQL &= " WHERE " & Join(strWhereList.ToArray, " AND ")

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsPayments
                    daAdapter.Fill(dsDataSet, "Payments")
                    Return dsDataSet
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException( _
             "clsDbPayments.GetRecord: " &
             "Error retrieving data from table ""Payments"": " & _
             Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns a DataSet filled with data from the table "Payments".
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object to Pcs database.</param>
    ''' <param name="stTransaction">SqlTransaction object if transaction is being used.</param>
    ''' <param name="aspParams">SqlParameter array containing fields and search criteria.</param>
    ''' <remarks>Each element in the SqlParameter array must be in the form "@paramname = value". You must add the "@" at the beginning of the parameter name.</remarks>
    Friend Overloads Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPayments

        Try
            ' String values use LIKE here, so a pattern can match more than one row. The caller
            ' gets every match, not one record.
            Dim strWhereList As New Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] " & _
             "FROM [Payments]"

            For Each pParam As SqlParameter In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then _
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                If TypeOf pParam.Value Is String Then
                    strWhereList.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pParam.ParameterName)
                Else
                    strWhereList.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
                End If
            Next

            If strWhereList.Count > 0 Then _
                strSQL &= " WHERE " & Join(strWhereList.ToArray, " AND ")

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsPayments
                    daAdapter.Fill(dsDataSet, "Payments")
                    Return dsDataSet
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException( _
             "clsDbPayments.GetRecord: " &
             "Error retrieving data from table ""Payments"": " & _
             Ex.Message, Ex)

        End Try

    End Function

#End Region

#Region "Fill Query"

    ''' <summary>
    ''' Fills a given DataSet with table "Payments".
    ''' </summary>
    ''' <param name="dsDataSet">A Payments DataSet or an empty DataSet.</param>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet)

        Try
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] " & _
             "FROM [Payments]"

            ' The Fill methods open their own connection from Connection.PcsConnectionString
            ' instead of taking one from the caller. They therefore never join a transaction the
            ' caller has open.
            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmdSelect As New SqlCommand(strSQL, cnConnection)
                    cmdSelect.CommandTimeout = 30

                    Using daAdapter As New SqlDataAdapter(cmdSelect)
                        ' Rows are added to whatever the caller's dataset already holds. If its
                        ' Payments table has a primary key, a row with an existing key replaces
                        ' the old values instead of being appended. A DataSet without a Payments
                        ' table gets one created from the result columns.
                        daAdapter.Fill(dsDataSet, "Payments")
                    End Using
                End Using

                ' If an exception skips this Close, the Using block still disposes the connection,
                ' and disposing also closes it.
                cnConnection.Close()
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException( _
             "clsDbPayments.Fill: " &
             "Error retrieving data from table ""Payments"": " & _
             Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a given DataSet with table "Payments".
    ''' </summary>
    ''' <param name="dsDataSet">A Payments DataSet or an empty DataSet.</param>
    ''' <param name="strOrderBy">Fields to order table by.</param>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

        Try
            ' The sort is validated before the connection is opened, so a rejected expression
            ' never reaches the server.
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] " & _
             "FROM [Payments] " & _
             "ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmdSelect As New SqlCommand(strSQL, cnConnection)
                    cmdSelect.CommandTimeout = 30

                    Using daAdapter As New SqlDataAdapter(cmdSelect)
                        ' Rows arrive in the order given by ORDER BY only in a table that was
                        ' empty beforehand. Rows already present keep their places.
                        daAdapter.Fill(dsDataSet, "Payments")
                    End Using
                End Using

                cnConnection.Close()
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException( _
             "clsDbPayments.Fill: " &
             "Error retrieving data from table ""Payments"": " & _
             Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a given DataSet with table "Payments".
    ''' </summary>
    ''' <param name="dsDataSet">A Payments DataSet or an empty DataSet.</param>
    ''' <param name="aspParams">SqlParameter array containing fields and search criteria.</param>
    ''' <remarks>Each element in the SqlParameter array must be in the form "@paramname = value". You must add the "@" at the beginning of the parameter name.</remarks>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        Try
            ' Equality on every supplied parameter. An empty ParamArray fills all rows into the
            ' caller's dataset.
            Dim strWhereList As New Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] " & _
             "FROM [Payments]"

            For Each pParam As SqlParameter In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then _
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                strWhereList.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
            Next

            If strWhereList.Count > 0 Then _
                strSQL &= " WHERE " & Join(strWhereList.ToArray, " AND ")

            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmdSelect As New SqlCommand(strSQL, cnConnection)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(cmdSelect)
                        daAdapter.Fill(dsDataSet, "Payments")
                    End Using
                End Using

                cnConnection.Close()
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException( _
             "clsDbPayments.Fill: " &
             "Error retrieving data from table ""Payments"": " & _
             Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a given DataSet with table "Payments".
    ''' </summary>
    ''' <param name="dsDataSet">A Payments DataSet or an empty DataSet.</param>
    ''' <param name="strOrderBy">Fields to order table by.</param>
    ''' <param name="aspParams">SqlParameter array containing fields and search criteria.</param>
    ''' <remarks>Each element in the SqlParameter array must be in the form "@paramname = value". You must add the "@" at the beginning of the parameter name.</remarks>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strWhereList As New Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] " & _
             "FROM [Payments]"

            For Each pParam As SqlParameter In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then _
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                strWhereList.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
            Next

            If strWhereList.Count > 0 Then _
                strSQL &= " WHERE " & Join(strWhereList.ToArray, " AND ")

            ' ORDER BY must come after the WHERE clause, so it is appended once the conditions are
            ' in place.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmdSelect As New SqlCommand(strSQL, cnConnection)
                    cmdSelect.CommandTimeout = 30
                    ' The caller's SqlParameter objects join this command's collection. Since a
                    ' parameter can belong to only one collection, they cannot be reused in
                    ' another call.
                    cmdSelect.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(cmdSelect)
                        daAdapter.Fill(dsDataSet, "Payments")
                    End Using
                End Using

                cnConnection.Close()
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException( _
             "clsDbPayments.Fill: " &
             "Error retrieving data from table ""Payments"": " & _
             Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a given DataSet with table "Payments".
    ''' </summary>
    ''' <param name="dsDataSet">A Payments DataSet or an empty DataSet.</param>
    ''' <param name="aspParams">SqlParameter array containing fields and search criteria.</param>
    ''' <remarks>Each element in the SqlParameter array must be in the form "@paramname = value". You must add the "@" at the beginning of the parameter name.</remarks>
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strWhereList As New Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] " & _
             "FROM [Payments]"

            For Each pParam As SqlParameter In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then _
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                ' Only String values get LIKE, with wildcards supplied by the caller, as in
                ' "Card%". Other types compare with "=".
                If TypeOf pParam.Value Is String Then
                    strWhereList.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pParam.ParameterName)
                Else
                    strWhereList.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
                End If
            Next

            If strWhereList.Count > 0 Then _
                strSQL &= " WHERE " & Join(strWhereList.ToArray, " AND ")

            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
                ' This connection stands apart from any caller transaction. A filter here does not
                ' see the caller's pending changes through that transaction.
                cnConnection.Open()

                Using cmdSelect As New SqlCommand(strSQL, cnConnection)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(cmdSelect)
                        daAdapter.Fill(dsDataSet, "Payments")
                    End Using
                End Using

                cnConnection.Close()
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New System.ApplicationException( _
             "clsDbPayments.Fill: " &
             "Error retrieving data from table ""Payments"": " & _
             Ex.Message, Ex)

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Accepts only columns of table "Payments", each optionally followed by ASC or DESC.
    ''' </summary>
    ''' <param name="strOrderBy">Fields to order table by.</param>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Null or empty text gives a term that leaves the rows unsorted.
        If String.IsNullOrEmpty(strOrderBy) Then Return "(SELECT NULL)"
        For Each strPart As String In strOrderBy.Split(","c)
            ' Each comma-separated part must name one of the four Payments columns, optionally in
            ' brackets, optionally followed by ASC or DESC, with case ignored.
            ' "[fldPaymentDescription] desc, fldPaymentID" passes, while "fldPaymentID, 1" or any
            ' expression is rejected. The sort text is concatenated into the SQL rather than sent
            ' as a parameter, so this pattern is the only check on it. A new Payments column must
            ' be added here before anyone can sort on it.
            If Not Regex.IsMatch(strPart.Trim(), "^\[?(fldPaymentID|fldPaymentDescription|fldPaymentActive|fldPaymentProcess)\]?(\s+(ASC|DESC))?$", RegexOptions.IgnoreCase) Then _
                Throw New System.ApplicationException("Invalid sort expression: " & strOrderBy)
        Next
        ' The caller's text is returned unchanged, not rebuilt from the matched parts, so its
        ' spacing, brackets and letter case reach the SQL as written.
        Return strOrderBy
    End Function

End Class
