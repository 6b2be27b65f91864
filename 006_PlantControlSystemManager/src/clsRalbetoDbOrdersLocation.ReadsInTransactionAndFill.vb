' Reads rows of the OrdersLocation table (ID, description and active flag) and returns them as the
' typed classes clsRalbetoDtOrdersLocation or clsRalbetoDsOrdersLocation. The Get methods run on a
' connection and transaction the caller owns and return a new object. Because they run inside that
' transaction, they see rows it has changed but not yet committed. The Fill methods open their own
' connection from Connection.RalbetoConnectionString and load rows into a dataset the caller
' passes in. Filters are either one ID or SqlParameters whose names, without the '@', become
' column names joined into a WHERE clause. The Sort variants call CheckOrderBy on strOrderBy
' before adding it as the ORDER BY text.
Option Explicit On
Option Strict On

Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbOrdersLocation

#Region " Select methods "

#Region " Datatable "

    ''' <summary>
    ''' Returns the single-table typed class rather than a dataset, filtered to one ID and sorted by
    ''' strOrderBy. With a unique ID this gives zero or one row, so the sort matters only if IDs
    ''' repeat.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction, _
                                            ByVal intOrdersLocationID As Integer _
                                            ) As clsRalbetoDtOrdersLocation

        Try

            Dim strSql As String

            ' CheckOrderBy runs before any SQL is built, so an exception it throws stops the
            ' method before a command exists. strOrderBy is later joined into the SQL text as it
            ' stands, not passed as a parameter.
            CheckOrderBy(strOrderBy)

            ' Only the ID is sent as a parameter. The ORDER BY text becomes part of the statement
            ' itself, so each distinct sort string produces distinct SQL text.
            strSql = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive]" & _
                      " FROM [OrdersLocation]" & _
                      " WHERE [OrdersLocationID] = @OrdersLocationID" & _
                      " ORDER BY " & strOrderBy

            ' The command is bound to the caller's connection and transaction. SqlClient refuses
            ' to run a command whose Transaction does not match a transaction pending on its
            ' connection, so stTransaction must be the one open on scConnection, or Nothing if
            ' none is open.
            Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                ' A limit of 15 seconds, set the same way in every method here. A query that runs
                ' longer fails with a timeout, and that failure is wrapped by the catch below.
                cmdSql.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Integer argument, so the ID is sent as
                ' an int.
                cmdSql.Parameters.AddWithValue("@OrdersLocationID", intOrdersLocationID)

                Using adpSql As SqlDataAdapter = New SqlDataAdapter(cmdSql)

                    Dim dtDataTable As New clsRalbetoDtOrdersLocation()
                    ' DataAdapter.Fill opens a closed connection for the call and closes it again
                    ' afterwards. An open connection is left open. Returning from inside the Using
                    ' blocks still disposes the adapter and the command.
                    adpSql.Fill(dtDataTable)
                    Return dtDataTable

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that it is not wrapped into the
            ' ApplicationException below. Every other method here repeats this catch pattern.
            Throw

        Catch ex As Exception
            ' The caller sees an ApplicationException whose message carries the table name and the
            ' original message, with the original exception kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetDataTable: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region " Dataset "

    ''' <summary>
    ''' Unfiltered read of every row in the table, in whatever order the server returns them, loaded
    ''' into a new typed dataset under the table name "OrdersLocation".
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction _
                                      ) As clsRalbetoDsOrdersLocation

        Try

            Dim strSql As String

            strSql = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive]" & _
                      " FROM [OrdersLocation]"

            Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                cmdSql.CommandTimeout = 15

                Using adpSql As SqlDataAdapter = New SqlDataAdapter(cmdSql)

                    Dim dsDataSet As New clsRalbetoDsOrdersLocation()
                    ' The source-table name makes Fill map the result onto the dataset's table of
                    ' that name. If no table has that name, Fill creates one.
                    adpSql.Fill(dsDataSet, "OrdersLocation")
                    Return dsDataSet

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetDataSet: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Like the unfiltered GetDataSet, but the rows are sorted by the validated strOrderBy text.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction _
                                          ) As clsRalbetoDsOrdersLocation

        Try

            Dim strSql As String

            ' Validation runs first for the same reason as in GetDataTableSort: nothing has been
            ' built or executed yet if CheckOrderBy throws.
            CheckOrderBy(strOrderBy)

            strSql = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive]" & _
                      " FROM [OrdersLocation]" & _
                      " ORDER BY " & strOrderBy

            Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                cmdSql.CommandTimeout = 15

                Using adpSql As SqlDataAdapter = New SqlDataAdapter(cmdSql)

                    Dim dsDataSet As New clsRalbetoDsOrdersLocation()
                    adpSql.Fill(dsDataSet, "OrdersLocation")
                    Return dsDataSet

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetDataSet: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)

        End Try

    End Function

    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter _
                                      ) As clsRalbetoDsOrdersLocation

        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim lstCriteria As New List(Of String)

            strSql = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive]" & _
                      " FROM [OrdersLocation]"

            ' A call with no parameters gives an empty array, so the loop does nothing and no
            ' WHERE clause is added. All rows are then returned.
            For Each aspParam In aspParams
                ' The column name comes from the parameter name, so a name without '@' could not
                ' be matched to its placeholder in the SQL. This check throws inside the Try, so
                ' the caller receives it wrapped in a second ApplicationException.
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Trim removes '@' from both ends of the name, so "@OrdersLocationID" becomes
                ' "[OrdersLocationID] = @OrdersLocationID". The value itself never enters the SQL
                ' text; it travels only as the parameter.
                lstCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & aspParam.ParameterName)
            Next
            ' Criteria are joined with AND. For example, two parameters give "WHERE [A] = @A AND
            ' [B] = @B", so a row must match every parameter.
            If lstCriteria.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", lstCriteria.ToArray())

            Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                cmdSql.CommandTimeout = 15
                ' The same parameter objects that named the columns supply the values, so every
                ' placeholder written into the WHERE clause has a matching parameter on the
                ' command.
                cmdSql.Parameters.AddRange(aspParams)

                Using adpSql As SqlDataAdapter = New SqlDataAdapter(cmdSql)

                    Dim dsDataSet As New clsRalbetoDsOrdersLocation()
                    adpSql.Fill(dsDataSet, "OrdersLocation")
                    Return dsDataSet

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetDataSet: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Combines the equality filter with a sort. The ORDER BY text is added after the WHERE clause,
    ''' which is the order SQL requires.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter _
                                          ) As clsRalbetoDsOrdersLocation

        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim lstCriteria As New List(Of String)

            ' The sort text is checked before the parameter loop, so a rejected ORDER BY fails
            ' before any parameter name is examined.
            CheckOrderBy(strOrderBy)

            strSql = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive]" & _
                      " FROM [OrdersLocation]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                lstCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & aspParam.ParameterName)
            Next
            ' With no parameters, the statement goes straight from the FROM clause to ORDER BY.
            If lstCriteria.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", lstCriteria.ToArray())

            ' The ORDER BY clause is appended last, whether or not a WHERE clause was added just
            ' above.
            strSql = strSql & _
                     " ORDER BY " & strOrderBy

            Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                cmdSql.CommandTimeout = 15
                cmdSql.Parameters.AddRange(aspParams)

                Using adpSql As SqlDataAdapter = New SqlDataAdapter(cmdSql)

                    Dim dsDataSet As New clsRalbetoDsOrdersLocation()
                    adpSql.Fill(dsDataSet, "OrdersLocation")
                    Return dsDataSet

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetDataSet: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)

        End Try

    End Function

    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter _
                                          ) As clsRalbetoDsOrdersLocation

        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim lstCriteria As New List(Of String)

            strSql = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive]" & _
                      " FROM [OrdersLocation]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' The choice depends on the runtime type of Value, not on the parameter's
                ' SqlDbType. A string value without wildcard characters therefore behaves like
                ' equality. The caller must put any '%' or '_' into the value itself, because the
                ' code adds none.
                If TypeOf aspParam.Value Is String Then
                    lstCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstCriteria.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", lstCriteria.ToArray())

            Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                cmdSql.CommandTimeout = 15
                cmdSql.Parameters.AddRange(aspParams)

                Using adpSql As SqlDataAdapter = New SqlDataAdapter(cmdSql)

                    Dim dsDataSet As New clsRalbetoDsOrdersLocation()
                    adpSql.Fill(dsDataSet, "OrdersLocation")
                    Return dsDataSet

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetDataSet: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' The LIKE filter of GetDataSetLike plus a validated ORDER BY appended after the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                              ByVal scConnection As SqlConnection, _
                                              ByVal stTransaction As SqlTransaction, _
                                              ByVal ParamArray aspParams() As SqlParameter _
                                              ) As clsRalbetoDsOrdersLocation

        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim lstCriteria As New List(Of String)

            CheckOrderBy(strOrderBy)

            strSql = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive]" & _
                      " FROM [OrdersLocation]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' As in GetDataSetLike, a String value selects LIKE and every other value type
                ' selects equality.
                If TypeOf aspParam.Value Is String Then
                    lstCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstCriteria.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", lstCriteria.ToArray())

            ' ORDER BY is appended after all criteria, so it follows the WHERE clause whenever one
            ' exists.
            strSql = strSql & _
                     " ORDER BY " & strOrderBy

            Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                cmdSql.CommandTimeout = 15
                cmdSql.Parameters.AddRange(aspParams)

                Using adpSql As SqlDataAdapter = New SqlDataAdapter(cmdSql)

                    Dim dsDataSet As New clsRalbetoDsOrdersLocation()
                    adpSql.Fill(dsDataSet, "OrdersLocation")
                    Return dsDataSet

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetDataSet: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Loads the rows with the given ID into a new typed dataset instead of the single-table class
    ''' that GetDataTableSort returns. The SQL and parameter are the same as that method's, without
    ''' the sort.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal intOrdersLocationID As Integer _
                                      ) As clsRalbetoDsOrdersLocation

        Try

            Dim strSql As String

            strSql = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive]" & _
                      " FROM [OrdersLocation]" & _
                      " WHERE [OrdersLocationID] = @OrdersLocationID"

            Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                cmdSql.CommandTimeout = 15
                cmdSql.Parameters.AddWithValue("@OrdersLocationID", intOrdersLocationID)

                Using adpSql As SqlDataAdapter = New SqlDataAdapter(cmdSql)

                    Dim dsDataSet As New clsRalbetoDsOrdersLocation()
                    adpSql.Fill(dsDataSet, "OrdersLocation")
                    Return dsDataSet

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetDataSet: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region " Record "

    ''' <summary>
    ''' Runs the same query as GetDataSet with an ID. It still returns a dataset, not a single row,
    ''' so the caller must check whether the table holds zero rows or one.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal intOrdersLocationID As Integer _
                                     ) As clsRalbetoDsOrdersLocation

        Try

            Dim strSql As String

            strSql = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive]" & _
                      " FROM [OrdersLocation]" & _
                      " WHERE [OrdersLocationID] = @OrdersLocationID"

            Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                cmdSql.CommandTimeout = 15
                cmdSql.Parameters.AddWithValue("@OrdersLocationID", intOrdersLocationID)

                Using adpSql As SqlDataAdapter = New SqlDataAdapter(cmdSql)

                    Dim dsDataSet As New clsRalbetoDsOrdersLocation()
                    adpSql.Fill(dsDataSet, "OrdersLocation")
                    Return dsDataSet

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetRecord: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' The same equality filter built from the parameter names as the filtered GetDataSet. With no
    ''' parameters it returns the whole table, despite what the name suggests.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal ParamArray aspParams() As SqlParameter _
                                     ) As clsRalbetoDsOrdersLocation

        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim lstCriteria As New List(Of String)

            strSql = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive]" & _
                      " FROM [OrdersLocation]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                lstCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & aspParam.ParameterName)
            Next
            ' Criteria are joined with AND, so each additional parameter narrows the result
            ' further.
            If lstCriteria.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", lstCriteria.ToArray())

            Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                cmdSql.CommandTimeout = 15
                cmdSql.Parameters.AddRange(aspParams)

                Using adpSql As SqlDataAdapter = New SqlDataAdapter(cmdSql)

                    Dim dsDataSet As New clsRalbetoDsOrdersLocation()
                    adpSql.Fill(dsDataSet, "OrdersLocation")
                    Return dsDataSet

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetRecord: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Combines the LIKE and equality rules of GetDataSetLike. The result can hold any number of
    ''' matching rows.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                         ByVal stTransaction As SqlTransaction, _
                                         ByVal ParamArray aspParams() As SqlParameter _
                                         ) As clsRalbetoDsOrdersLocation

        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim lstCriteria As New List(Of String)

            strSql = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive]" & _
                      " FROM [OrdersLocation]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Only String values are matched with LIKE. Numbers, booleans and other types are
                ' compared with equality.
                If TypeOf aspParam.Value Is String Then
                    lstCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstCriteria.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", lstCriteria.ToArray())

            Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                cmdSql.CommandTimeout = 15
                cmdSql.Parameters.AddRange(aspParams)

                Using adpSql As SqlDataAdapter = New SqlDataAdapter(cmdSql)

                    Dim dsDataSet As New clsRalbetoDsOrdersLocation()
                    adpSql.Fill(dsDataSet, "OrdersLocation")
                    Return dsDataSet

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetRecord: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#End Region

#Region " Fill methods "

#Region " Dataset "

    ''' <summary>
    ''' Fills the caller's dataset over its own connection from Connection.RalbetoConnectionString. It
    ''' takes no transaction, so it never runs inside a transaction the caller holds.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

        Try

            Dim strSql As String

            strSql = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive]" & _
                      " FROM [OrdersLocation]"

            ' A new connection is opened for every call and is never shared with the Get methods.
            ' This is why these Fill methods take no connection or transaction arguments.
            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection)

                    cmdSql.CommandTimeout = 15

                    Using adpSql As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                        ' Fill loads into the caller's existing dataset. If the "OrdersLocation"
                        ' table has a primary key, rows with matching keys are refreshed; without
                        ' one, rows are appended, so repeated calls add duplicates.
                        adpSql.Fill(dsDataSet, "OrdersLocation")
                    End Using

                End Using

                ' Close is called explicitly on the normal path. If an exception occurs, the Using
                ' block's dispose still closes the connection.
                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.Fill: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills the caller's dataset on its own connection, sorted by strOrderBy. CheckOrderBy runs
    ''' before the connection is opened, so a rejected sort never touches the server.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

        Try

            Dim strSql As String

            CheckOrderBy(strOrderBy)

            strSql = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive]" & _
                      " FROM [OrdersLocation]" & _
                      " ORDER BY " & strOrderBy

            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection)

                    cmdSql.CommandTimeout = 15

                    Using adpSql As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                        adpSql.Fill(dsDataSet, "OrdersLocation")
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.Fill: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Equality-filtered fill on its own connection. Parameter names become column names exactly as
    ''' in the filtered GetDataSet, and no parameters means the whole table is loaded.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim lstCriteria As New List(Of String)

            strSql = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive]" & _
                      " FROM [OrdersLocation]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                lstCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & aspParam.ParameterName)
            Next
            ' The WHERE clause is complete before the connection is opened. A bad parameter name
            ' therefore throws without opening a connection.
            If lstCriteria.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", lstCriteria.ToArray())

            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection)

                    cmdSql.CommandTimeout = 15
                    cmdSql.Parameters.AddRange(aspParams)

                    Using adpSql As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                        adpSql.Fill(dsDataSet, "OrdersLocation")
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.Fill: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Equality-filtered and sorted fill. The sort text is checked first, then the criteria are
    ''' built, then ORDER BY is appended, and only then is the connection opened.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim lstCriteria As New List(Of String)

            CheckOrderBy(strOrderBy)

            strSql = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive]" & _
                      " FROM [OrdersLocation]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                lstCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & aspParam.ParameterName)
            Next
            If lstCriteria.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", lstCriteria.ToArray())

            ' ORDER BY follows the WHERE clause, and the WHERE clause is present only if at least
            ' one parameter was passed.
            strSql = strSql & _
                     " ORDER BY " & strOrderBy

            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection)

                    cmdSql.CommandTimeout = 15
                    cmdSql.Parameters.AddRange(aspParams)

                    Using adpSql As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                        adpSql.Fill(dsDataSet, "OrdersLocation")
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.Fill: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' LIKE-filtered fill on its own connection. Rows are added to or merged into the caller's
    ''' dataset table "OrdersLocation" rather than returned.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim lstCriteria As New List(Of String)

            strSql = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive]" & _
                      " FROM [OrdersLocation]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' The same split as GetDataSetLike: a String value gives LIKE with whatever
                ' wildcards the caller supplied, and any other value gives equality.
                If TypeOf aspParam.Value Is String Then
                    lstCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstCriteria.Add("[" & aspParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstCriteria.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", lstCriteria.ToArray())

            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection)

                    cmdSql.CommandTimeout = 15
                    cmdSql.Parameters.AddRange(aspParams)

                    Using adpSql As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                        adpSql.Fill(dsDataSet, "OrdersLocation")
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Failures in the Fill methods are wrapped the same way as in the Get methods, keeping
            ' the original exception as InnerException. The dataset may already hold rows loaded
            ' before the failure.
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.Fill: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#End Region

End Class
