' Reads rows of the GiftCard table, always selecting the same seven columns, and returns them as a
' typed table, a typed data set or a single typed row. Every method follows one path: build a
' SELECT string, optionally add a WHERE clause built from SqlParameter names, optionally add an
' ORDER BY clause taken from CheckOrderBy, run it through a SqlDataAdapter with a 30-second
' timeout, and return the filled object. The earlier methods run on the connection alone. The
' GetDataRow family and the last GetDataTable also enlist the command in a caller's
' SqlTransaction. Any failure except a thread abort comes back as an ApplicationException that
' keeps the original exception as its inner exception.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbGiftCard
#Region "Methods - Public - StoredProcedures"

#Region "Methods - Public - StoredProcedures - GetDataTable"
    Friend Shared Function [GetDataTableSort](ByVal strOrderBy As String, ByVal scConnection As SqlConnection, intGiftCardID As Integer) As clsDtGiftCard

        Try

            Dim strSql As String
            strSql = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard] WHERE [GiftCardID] = @GiftCardID ORDER BY " & CheckOrderBy(strOrderBy)
            Using cmCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                ' Thirty seconds is also the SqlCommand default, so this states the limit
                ' explicitly. A query that runs longer raises a SqlException, which the Catch
                ' below wraps.
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddWithValue("@GiftCardID", intGiftCardID)

                Using adAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)
                    GetDataTableSort = New clsDtGiftCard
                    ' Fill opens scConnection if it is closed and closes it again afterwards, but
                    ' leaves an already open connection open, so callers may pass either state.
                    adAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            ' The thread abort is rethrown as is rather than being turned into the
            ' ApplicationException below, so code higher up still sees the abort itself.
            Throw
        Catch ex As Exception
            ' The wrapper adds the table name to the message and keeps ex as InnerException, so
            ' the SqlException details stay reachable for logging.
            Throw New ApplicationException("clsDbGiftCard.GetDataTable: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#Region "Methods - Public - StoredProcedures - GetDataSet"
    ''' <summary>
    ''' Loads the whole GiftCard table, unfiltered and in whatever order the server returns, into a
    ''' new clsDsGiftCard.
    ''' </summary>
    Friend Shared Function [GetDataSet](ByVal scConnection As SqlConnection) As clsDsGiftCard

        Try

            Dim strSql As String
            strSql = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard]"
            Using cmCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30
                Using adAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)
                    GetDataSet = New clsDsGiftCard
                    ' The rows go into the data set table named GiftCard, so callers read the
                    ' result under that name, not from an index.
                    adAdapter.Fill(GetDataSet, "GiftCard")
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataSet: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' The same full-table read as GetDataSet, but the statement always ends in ORDER BY followed
    ''' by CheckOrderBy's result for strOrderBy. If that text cannot be parsed by the server, the
    ''' query fails and surfaces as an ApplicationException.
    ''' </summary>
    Friend Shared Function [GetDataSetSort](ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsGiftCard

        Try

            Dim strSql As String
            strSql = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard] ORDER BY " & CheckOrderBy(strOrderBy)
            Using cmCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30
                Using adAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)
                    GetDataSetSort = New clsDsGiftCard
                    adAdapter.Fill(GetDataSetSort, "GiftCard")
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataSet: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' 	Function returns a <seealso cref="clsDsGiftCard" /> populated with matching records. 
    ''' </summary>
    ''' <paramarray name="aspParams">
    ''' 	<seealso cref="SqlParameter" /> array defining fields and values to use as selection criteria.
    ''' 	For example: <c>New Sqlparameter("@MyIntegerField", iTestValue)</c>
    ''' </paramarray>
    Friend Shared Function [GetDataSet](ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCard

        Dim strSql As String
        Dim spParam As SqlParameter

        Try
            ' Each parameter becomes one equality test on the column named like the parameter
            ' without its @, and the tests are ANDed. For example, @Code = "X1" and @Active = True
            ' give WHERE [Code] = @Code AND [Active] = @Active. With no parameters the list stays
            ' empty, no WHERE is added, and the whole table is returned.
            Dim lstCriteria As Generic.List(Of String) = New Generic.List(Of String)
            strSql = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard]"

            ' ** Create list of parameter names.
            For Each spParam In aspParams
                ' The @ check matters because the column name is derived from the parameter name.
                ' A name such as "Code" throws here before any SQL runs, and the Catch below then
                ' wraps this ApplicationException in another one.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes @ from both ends of the name, so "@Active" yields the column
                ' [Active]. The value never enters the SQL text; only the name does.
                lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
            Next

            ' ** Append WHERE clause to SQL statement, ANDing each criterion in list.
            If lstCriteria.Count > 0 Then
                strSql &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            Using cmCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30
                ' The same SqlParameter objects that named the placeholders are attached here, so
                ' placeholder and parameter names match by construction.
                cmCommand.Parameters.AddRange(aspParams)

                Using adAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)
                    GetDataSet = New clsDsGiftCard
                    adAdapter.Fill(GetDataSet, "GiftCard")
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataSet: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' 	Function returns a <seealso cref="clsDsGiftCard" /> populated with matching records in SORTED order.
    ''' </summary>
    ''' <paramarray name="aspParams">
    ''' 	<seealso cref="SqlParameter" /> array defining fields and values to use as selection criteria.
    ''' 	For example: <c>New Sqlparameter("@MyIntegerField", iTestValue)</c>
    ''' </paramarray>
    Friend Shared Function [GetDataSetSort](ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCard

        ' The filtered, sorted variant of GetDataSet. The WHERE clause is built exactly as in the
        ' overload above, and the CheckOrderBy result is added last.
        Dim strSql As String
        Dim spParam As SqlParameter

        Try
            Dim lstCriteria As Generic.List(Of String) = New Generic.List(Of String)
            strSql = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard]"

            ' ** Create list of parameter names.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
            Next

            ' ** Append WHERE clause to SQL statement, ANDing each criterion in list.
            If lstCriteria.Count > 0 Then
                strSql &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' ORDER BY has to follow the WHERE clause, so it is appended only after the criteria.
            ' With no parameters the statement becomes the plain SELECT followed directly by ORDER
            ' BY.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)

                Using adAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)
                    GetDataSetSort = New clsDsGiftCard
                    adAdapter.Fill(GetDataSetSort, "GiftCard")
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataSet: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#Region "Methods - Public - StoredProcedures - GetDataSetLike"
    ''' <summary>
    ''' 	Function returns a <seealso cref="clsDsGiftCard" /> populated with matching records.
    ''' </summary>
    ''' <paramarray name="aspParams">
    ''' 	<seealso cref="SqlParameter" /> array defining fields and values to use as selection criteria.
    ''' 	For example: <c>New Sqlparameter("@MyIntegerField", iTestValue)</c>
    ''' </paramarray>
    Friend Shared Function [GetDataSetLike](ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCard

        ' Like GetDataSet with parameters, except that string values are matched with LIKE, so a
        ' caller can search by pattern on text columns and by exact value on others.
        Dim strSql As String
        Dim spParam As SqlParameter

        Try
            Dim lstCriteria As Generic.List(Of String) = New Generic.List(Of String)
            strSql = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard]"

            ' ** Create list of parameter names.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only a String value chooses LIKE. For example, @Code = "GC%" gives [Code] LIKE
                ' @Code and matches every code starting with GC. An Integer, a Boolean, DBNull or
                ' Nothing takes the = branch, because TypeOf Nothing Is String is False.
                If TypeOf spParam.Value Is String Then
                    lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' ** Append WHERE clause to SQL statement, ANDing each criterion in list.
            If lstCriteria.Count > 0 Then
                ' Mixed criteria still join with AND: @Code = "GC%" together with @Active = True
                ' gives WHERE [Code] LIKE @Code AND [Active] = @Active.
                strSql &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            Using cmCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)

                Using adAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)
                    GetDataSetLike = New clsDsGiftCard
                    adAdapter.Fill(GetDataSetLike, "GiftCard")
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataSet: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' 	Function returns a <seealso cref="clsDsGiftCard" /> populated with matching records in SORTED order.
    ''' </summary>
    ''' <paramarray name="aspParams">
    ''' 	<seealso cref="SqlParameter" /> array defining fields and values to use as selection criteria.
    ''' 	For example: <c>New Sqlparameter("@MyIntegerField", iTestValue)</c>
    ''' </paramarray>
    Friend Shared Function [GetDataSetLikeSort](ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCard

        ' The pattern search of GetDataSetLike followed by a sort from CheckOrderBy.
        Dim strSql As String
        Dim spParam As SqlParameter

        Try
            Dim lstCriteria As Generic.List(Of String) = New Generic.List(Of String)
            strSql = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard]"

            ' ** Create list of parameter names.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' ** Append WHERE clause to SQL statement, ANDing each criterion in list.
            If lstCriteria.Count > 0 Then
                strSql &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' With @Code = "GC%" the statement ends in WHERE [Code] LIKE @Code ORDER BY, followed
            ' by the CheckOrderBy text. The sort applies only to the rows that pass the pattern.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)

                Using adAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)
                    GetDataSetLikeSort = New clsDsGiftCard
                    adAdapter.Fill(GetDataSetLikeSort, "GiftCard")
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataSet: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#Region "Methods - Public - StoredProcedures - GetDataSetBy<UniqueIndex>"
    ''' <summary>
    ''' A key lookup that returns a data set. The GiftCard table of the result holds the rows whose
    ''' GiftCardID equals intGiftCardID and is empty when none does, so callers check the row count
    ''' before reading.
    ''' </summary>
    Friend Shared Function [GetDataSet](ByVal scConnection As SqlConnection, ByVal intGiftCardID As Integer) As clsDsGiftCard

        Try

            Dim strSql As String
            strSql = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard] WHERE [GiftCardID] = @GiftCardID"
            Using cmCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Integer argument, which gives an int
                ' parameter for the key column.
                cmCommand.Parameters.AddWithValue("@GiftCardID", intGiftCardID)

                Using adAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)
                    GetDataSet = New clsDsGiftCard
                    adAdapter.Fill(GetDataSet, "GiftCard")
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataSet: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' The key lookup above with an ORDER BY appended. It is the data-set counterpart of
    ''' GetDataTableSort and builds the same SQL string.
    ''' </summary>
    Friend Shared Function [GetDataSetSort](ByVal strOrderBy As String, ByVal scConnection As SqlConnection, intGiftCardID As Integer) As clsDsGiftCard

        Try

            Dim strSql As String
            strSql = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard] WHERE [GiftCardID] = @GiftCardID ORDER BY " & CheckOrderBy(strOrderBy)
            Using cmCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddWithValue("@GiftCardID", intGiftCardID)

                Using adAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)
                    GetDataSetSort = New clsDsGiftCard
                    adAdapter.Fill(GetDataSetSort, "GiftCard")
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataSet: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#Region "Methods - Public - StoredProcedures - GetRecord"
    ''' <summary>
    ''' This returns a whole data set, not a row. It runs the same key query as the GetDataSet
    ''' overload with intGiftCardID, so a caller wanting one record reads the first row of the
    ''' GiftCard table after checking it exists.
    ''' </summary>
    Friend Shared Function [GetRecord](ByVal scConnection As SqlConnection, ByVal intGiftCardID As Integer) As clsDsGiftCard

        Try

            Dim strSql As String
            strSql = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard] WHERE [GiftCardID] = @GiftCardID"
            Using cmCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddWithValue("@GiftCardID", intGiftCardID)

                Using adAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)
                    GetRecord = New clsDsGiftCard
                    adAdapter.Fill(GetRecord, "GiftCard")
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.GetRecord: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Function

    Friend Shared Function [GetRecord](ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCard

        Dim strSql As String
        Dim spParam As SqlParameter

        Try
            Dim lstCriteria As Generic.List(Of String) = New Generic.List(Of String)
            strSql = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard]"

            ' ** Create list of parameter names.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
            Next

            ' ** Append WHERE clause to SQL statement, ANDing each criterion in list.
            If lstCriteria.Count > 0 Then
                strSql &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            Using cmCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)

                Using adAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)
                    GetRecord = New clsDsGiftCard
                    adAdapter.Fill(GetRecord, "GiftCard")
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.GetRecord: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#Region "Methods - Public - StoredProcedures - GetRecordLike"
    ''' <summary>
    ''' 	Function returns a <seealso cref="clsDsGiftCard" /> populated with matching records.
    ''' </summary>
    ''' <paramarray name="aspParams">
    ''' 	<seealso cref="SqlParameter" /> array defining fields and values to use as selection criteria.
    ''' 	For example: <c>New Sqlparameter("@MyIntegerField", iTestValue)</c>
    ''' </paramarray>
    Friend Shared Function [GetRecordLike](ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCard

        ' The LIKE-capable form of GetRecord. Criteria follow the same String-versus-other rule as
        ' GetDataSetLike, and the result is again a data set that may hold any number of rows.
        Dim strSql As String
        Dim spParam As SqlParameter

        Try
            Dim lstCriteria As Generic.List(Of String) = New Generic.List(Of String)
            strSql = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard]"

            ' ** Create list of parameter names.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A string such as "%" matches every non-null value of its column. Because the
                ' test is a LIKE, a string criterion here can return many rows even on a column
                ' the caller expects to be unique.
                If TypeOf spParam.Value Is String Then
                    lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' ** Append WHERE clause to SQL statement, ANDing each criterion in list.
            If lstCriteria.Count > 0 Then
                strSql &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            Using cmCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)

                Using adAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)
                    GetRecordLike = New clsDsGiftCard
                    adAdapter.Fill(GetRecordLike, "GiftCard")
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.GetRecord: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#End Region


#Region "Methods - Public - GetDataRow"
    ''' <summary>
    ''' 	Returns only a single row.
    ''' </summary>
    Friend Shared Function [GetDataRow](ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDrGiftCard
        ' Reads the table inside the caller's transaction and keeps only the first row returned.
        Dim strSql As String

        ' Nothing is returned only when the query finds no rows. Every failure leaves through the
        ' Catch instead of producing Nothing.
        GetDataRow = Nothing

        Try
            ' ** Retrieve record.
            strSql = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard]"
            ' Passing stTransaction enlists the command in the caller's transaction, so the read
            ' sees that transaction's uncommitted changes. SqlClient also requires this whenever
            ' the connection has a pending local transaction.
            Using cmCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                Using adAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)
                    Using dtTable As clsDtGiftCard = New clsDtGiftCard
                        ' A SqlTransaction exists only on an open connection, so in this family
                        ' Fill normally finds scConnection already open and leaves it open.
                        adAdapter.Fill(dtTable)
                        ' There is no WHERE or ORDER BY clause, so which row comes first depends
                        ' on the server's plan. Every other row that was read is discarded.
                        If dtTable.Rows.Count > 0 Then
                            ' The CType succeeds only if the typed table creates its rows as
                            ' clsDrGiftCard. Otherwise an InvalidCastException is wrapped by the
                            ' Catch below.
                            GetDataRow = CType(dtTable.Rows(0), clsDrGiftCard)
                        End If
                    End Using
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataRow: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Function
    Friend Shared Function [GetDataRow](ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrGiftCard

        Dim strSql As String
        Dim spParam As SqlParameter

        ' Returns the first row that meets all equality criteria, read inside stTransaction.
        GetDataRow = Nothing

        Try
            ' ** Create list of parameter names.
            Dim lstCriteria As Generic.List(Of String) = New Generic.List(Of String)
            ' ** Retrieve record.
            strSql = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard]"

            ' ** Create list of parameter names.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' As in the data set methods, @GiftCardID = 5 produces WHERE [GiftCardID] =
                ' @GiftCardID, which amounts to a key lookup through the parameter list.
                lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
            Next

            ' ** Append WHERE clause to SQL statement, ANDing each criterion in list.
            If lstCriteria.Count > 0 Then
                strSql &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            Using cmCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)

                Using adAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)
                    Using dtTable As clsDtGiftCard = New clsDtGiftCard
                        adAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            ' When several rows match, only one is kept. For example, @Active =
                            ' True on a table with three active cards returns just one of them,
                            ' and which one depends on the order the server returns them in.
                            GetDataRow = CType(dtTable.Rows(0), clsDrGiftCard)
                        End If
                    End Using
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataRow: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' 	Function returns a <seealso cref="clsDrGiftCard" /> with matching fields populated. 
    ''' </summary>
    ''' <paramarray name="aspParams">
    ''' 	Optional <seealso cref="SqlParameter" /> array defining fields and values to use as selection criteria.
    ''' 	For example: <c>New Sqlparameter("@MyIntegerField", iTestValue)</c>
    ''' </paramarray>
    Friend Shared Function [GetDataRowLike](ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrGiftCard
        ' The single-row form of GetDataSetLike, enlisted in stTransaction and keeping only the
        ' first matching row.
        Dim strSql As String
        Dim spParam As SqlParameter

        GetDataRowLike = Nothing

        Try
            Dim lstCriteria As Generic.List(Of String) = New Generic.List(Of String)
            strSql = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard]"

            ' ** Create list of parameter names.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A string value becomes a LIKE test, so @Code = "GC%" picks whichever card
                ' starting with GC the server returns first. Non-string values are still compared
                ' with =.
                If TypeOf spParam.Value Is String Then
                    lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' ** Append WHERE clause to SQL statement, ANDing each criterion in list.
            If lstCriteria.Count > 0 Then
                strSql &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            Using cmCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)

                Using adAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)
                    Using dtTable As clsDtGiftCard = New clsDtGiftCard
                        adAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            ' Nothing means no row matched the pattern. It is not an error,
                            ' because errors are rethrown as ApplicationException.
                            GetDataRowLike = CType(dtTable.Rows(0), clsDrGiftCard)
                        End If
                    End Using
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataRow: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#Region "Methods - Public - GetDataRowBy<UniqueIndex>"

#Region "Methods - Public - GetDataRowBypkGiftCard"
    ''' <summary>
    ''' 	Function returns a <seealso cref="clsDrGiftCard" /> with values matching the specified fields. 
    ''' </summary>
    Friend Shared Function [GetDataRow](ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intGiftCardID As Integer) As clsDrGiftCard
        ' Looks up one card by GiftCardID inside the caller's transaction, so a row inserted
        ' earlier in that uncommitted transaction can already be found here.
        Dim strSql As String

        GetDataRow = Nothing

        Try
            ' ** Retrieve record.
            strSql = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard] WHERE [GiftCardID] = @GiftCardID"
            Using cmCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                ' The key is always bound as a parameter, so the SQL text is identical for every
                ' intGiftCardID value.
                cmCommand.Parameters.AddWithValue("@GiftCardID", intGiftCardID)

                Using adAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)
                    Using dtTable As clsDtGiftCard = New clsDtGiftCard
                        adAdapter.Fill(dtTable)
                        ' Zero rows means no card has that ID, and the method returns Nothing. A
                        ' caller must test for Nothing before reading fields.
                        If dtTable.Rows.Count > 0 Then
                            GetDataRow = CType(dtTable.Rows(0), clsDrGiftCard)
                        End If
                    End Using
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataRow: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#End Region

    ''' <summary>
    ''' The transaction-aware version of the full-table read. It returns every GiftCard row in a
    ''' clsDtGiftCard, filled through a command enlisted in stTransaction.
    ''' </summary>
    Friend Shared Function [GetDataTable](ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtGiftCard

        Try

            Dim strSql As String
            strSql = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard]"

            Using cmCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                Using adAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)
                    GetDataTable = New clsDtGiftCard
                    ' Filling the typed table directly, with no table name argument, is what the
                    ' data set overloads avoid by naming GiftCard. Here the rows simply land in
                    ' the returned table.
                    adAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' A failure here also surfaces as an ApplicationException, so callers in a transaction
            ' catch that type and decide themselves whether to roll back.
            Throw New ApplicationException("clsDbGiftCard.GetDataTable: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Function

End Class
