Option Strict On
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductType

#Region "Methods"

#Region "SELECT Methods"

#Region "Get DataSet Methods"

#Region "LIKE"

    'Implements the GetDataSetLike method for the [ProductType] table
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams _
                                              As SqlParameter()) As clsDsProductType
        ' Builds a SELECT over all six [ProductType] columns with one WHERE condition per
        ' parameter, and returns a new clsDsProductType. With an empty parameter array there is no
        ' WHERE clause, so every row is returned
        Dim sSql As String
        ' The SqlParameter objects passed in are added to this command's collection. ADO.NET lets
        ' a parameter belong to only one collection at a time, so the same instances cannot be
        ' passed to a second call unless they are first removed
        Dim sWhereParams As New List(Of String)

        ' Everything raised in this block is wrapped by the general catch below, including the
        ' missing '@' check. Callers therefore see that message as the InnerException of an "Error
        ' retrieving data" exception
        Try
            sSql = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
                   "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

            'Modify the sql statement to accept query parameters and add those parameters
            For Each spParam As SqlParameter In aspParams
                'Verify the parameter has a name that begins with '@'
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading " & _
                                                   "'@'. Parameter: " & spParam.ParameterName)

                ' The runtime type of Value picks the operator. A String value uses LIKE, so the
                ' caller supplies any wildcards: "Pump%" matches values starting with "Pump", and
                ' "Pump" alone matches only exactly. Integer, Boolean or a Value of Nothing take
                ' the = branch
                If TypeOf spParam.Value Is String Then
                    ' The column name is the parameter name with '@' trimmed from both ends, so
                    ' "@fldProductTypeActive" gives "[fldProductTypeActive] =
                    ' @fldProductTypeActive". The name must match a column of [ProductType]
                    ' exactly or SQL Server rejects the statement
                    sWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                     "] LIKE " & spParam.ParameterName)
                Else
                    sWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                     "] = " & spParam.ParameterName)
                End If
            Next spParam

            ' Conditions are joined with AND, so a row must satisfy every parameter. For example,
            ' "@fldProductTypeDescription" set to "A%" and "@fldProductTypeActive" set to True
            ' give "WHERE [fldProductTypeDescription] LIKE @fldProductTypeDescription AND
            ' [fldProductTypeActive] = @fldProductTypeActive"
            If sWhereParams.Count > 0 Then _
                sSql = sSql & " WHERE " & Join(sWhereParams.ToArray(), " AND ")

            'Create the Command
            Using cmdDbCommand As New SqlCommand(sSql, _
                                                 scConnection, _
                                                 stTransaction)
                'Set the command timeout
                cmdDbCommand.CommandTimeout = 30

                'Add the params to the command
                cmdDbCommand.Parameters.AddRange(aspParams)

                'Define and Fill the dataset
                Using daDataAdapter As New SqlDataAdapter(cmdDbCommand)
                    ' Assigning to the function name sets the return value. The new data set
                    ' reaches the caller only if Fill completes, because any failure leaves
                    ' through the Catch
                    GetDataSetLike = New clsDsProductType
                    ' "ProductType" names the table inside the data set that receives the rows.
                    ' Given a name the data set does not already hold, Fill would add a new table
                    ' under that name instead
                    daDataAdapter.Fill(GetDataSetLike, "ProductType")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            'rethrow this exception, don't (and can't) log it
            Throw
        Catch exc As Exception
            ' This catch is reached only for exceptions other than ThreadAbortException, because
            ' that more specific catch comes first. Swapping their order would wrap aborts as
            ' well. The original exception is kept as InnerException
            Throw New ApplicationException("clsDbProductType.GetDataSet: Error retrieving data from table " & _
                                           """ProductType"": " & exc.Message, exc)
        End Try
    End Function

    'Implements the GetDataSetLikeSort method for the [ProductType] table
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                              ByVal scConnection As SqlConnection, _
                                              ByVal stTransaction As SqlTransaction, _
                                              ByVal ParamArray aspParams _
                                                  As SqlParameter()) As clsDsProductType
        ' Same filtering rules as GetDataSetLike, plus strOrderBy appended as raw SQL after the
        ' WHERE clause. It must be a valid ORDER BY list such as "[fldProductTypeOrder],
        ' [fldProductTypeDescription] DESC".
        Dim sSql As String
        Dim sWhereParams As New List(Of String)

        Try
            sSql = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
                   "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

            'Modify the sql statement to accept query parameters and add those parameters
            For Each spParam As SqlParameter In aspParams
                'Verify the parameter has a name that begins with '@'
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading " & _
                                                   "'@'. Parameter: " & spParam.ParameterName)

                ' String values use LIKE with caller-supplied wildcards; all other values,
                ' including Nothing, use =
                If TypeOf spParam.Value Is String Then
                    sWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                     "] LIKE " & spParam.ParameterName)
                Else
                    ' The column name comes from the parameter name with '@' trimmed, so the two
                    ' must match
                    sWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                     "] = " & spParam.ParameterName)
                End If
            Next spParam

            ' The WHERE clause must be appended before ORDER BY. Adding the conditions after the
            ' sort clause would give invalid SQL
            If sWhereParams.Count > 0 Then _
                sSql = sSql & " WHERE " & Join(sWhereParams.ToArray(), " AND ")

            'Add the ORDER BY clause to the command
            sSql = sSql & " ORDER BY " & OrderByTerm(strOrderBy)

            'Create the Command
            Using cmdDbCommand As New SqlCommand(sSql, _
                                                 scConnection, _
                                                 stTransaction)
                'Set the command timeout
                cmdDbCommand.CommandTimeout = 30

                'Add the params to the command
                cmdDbCommand.Parameters.AddRange(aspParams)

                'Define and Fill the dataset
                Using daDataAdapter As New SqlDataAdapter(cmdDbCommand)
                    ' The new data set is returned only if Fill completes without error
                    GetDataSetLikeSort = New clsDsProductType
                    daDataAdapter.Fill(GetDataSetLikeSort, "ProductType")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            'rethrow this exception, don't (and can't) log it
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbProductType.GetDataSet: Error retrieving data from table " & _
                                           """ProductType"": " & exc.Message, exc)
        End Try
    End Function

#End Region
    ''' <summary>
    ''' Reads the rows whose [fldProductTypeID] equals the given value, using the caller's
    ''' connection and transaction. When nothing matches, the returned data set holds an empty
    ''' "ProductType" table rather than Nothing
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
               ByVal stTransaction As SqlTransaction, _
               ByVal intfldProductTypeID As Integer) As clsDsProductType

        ' stTransaction must be the transaction currently open on scConnection, or Nothing when
        ' there is none. SqlCommand refuses to run on a connection with a pending transaction it
        ' has not been given
        Dim sSql As String

        Try
            'Create the SQL Statement
            sSql = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
                   "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType] WHERE [fldProductTypeID] = @fldProductTypeID"

            'Create the Command
            Using cmdDbCommand As New SqlCommand(sSql, _
                                                 scConnection, _
                                                 stTransaction)
                'Set the command timeout
                cmdDbCommand.CommandTimeout = 30

                'Create the params for the where clause of the statement
                cmdDbCommand.Parameters.AddWithValue("@fldProductTypeID", intfldProductTypeID)

                'Define and fill the dataset
                Using daDataAdapter As New SqlDataAdapter(cmdDbCommand)
                    GetDataSet = New clsDsProductType
                    ' If scConnection is closed, Fill opens it and closes it again afterwards. A
                    ' connection that is already open is left open
                    daDataAdapter.Fill(GetDataSet, "ProductType")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            'rethrow this exception, don't (and can't) log it
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbProductType.GetDataSet: Error retrieving data from table " & _
                                           """ProductType"": " & exc.Message, exc)
        End Try
    End Function

#Region "GetRecord"

    '   Implements the GetRecord method for the [ProductType] table
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal intfldProductTypeID As Integer) As clsDsProductType

        ' Runs the same statement as GetDataSet with an ID. Only the method name in the error
        ' message differs
        Dim sSql As String

        Try
            'Create the SQL Statement
            sSql = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
                   "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType] WHERE [fldProductTypeID] = @fldProductTypeID"

            'Create the Command
            Using cmdDbCommand As New SqlCommand(sSql, _
                                                 scConnection, _
                                                 stTransaction)
                'Set the command timeout
                cmdDbCommand.CommandTimeout = 30

                'Create the params for the where clause of the statement
                cmdDbCommand.Parameters.AddWithValue("@fldProductTypeID", intfldProductTypeID)

                'Define and fill the dataset
                Using daDataAdapter As New SqlDataAdapter(cmdDbCommand)
                    GetRecord = New clsDsProductType
                    daDataAdapter.Fill(GetRecord, "ProductType")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            'rethrow this exception, don't (and can't) log it
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbProductType.GetRecord: Error retrieving data from table " & _
                                           """ProductType"": " & exc.Message, exc)
        End Try
    End Function

    '   Implements the GetRecord method for the [ProductType] table
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal ParamArray aspParams As SqlParameter()) As clsDsProductType

        ' Unlike the Like methods, every parameter here uses =, even String values. A '%' or '_'
        ' in a string is therefore matched literally, not as a wildcard
        Dim sSql As String
        Dim sWhereParams As New List(Of String)

        Try
            sSql = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
                   "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

            'Modify the sql statement to accept query parameters and add those parameters
            For Each spParam As SqlParameter In aspParams
                'Verify the parameter has a name that begins with '@'
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading " & _
                                                   "'@'. Parameter: " & spParam.ParameterName)

                ' The column name is the parameter name with '@' trimmed from both ends, so
                ' "@fldProductTypeID" filters on [fldProductTypeID]
                sWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                 "] = " & spParam.ParameterName)
            Next spParam

            ' Conditions are joined with AND. An empty parameter array returns every row
            If sWhereParams.Count > 0 Then _
                sSql = sSql & " WHERE " & Join(sWhereParams.ToArray(), " AND ")

            'Create the Command
            Using cmdDbCommand As New SqlCommand(sSql, _
                                                 scConnection, _
                                                 stTransaction)
                'Set the command timeout
                cmdDbCommand.CommandTimeout = 30

                'Add the params to the command
                cmdDbCommand.Parameters.AddRange(aspParams)

                'Define and Fill the dataset
                Using daDataAdapter As New SqlDataAdapter(cmdDbCommand)
                    ' The new data set is returned only if Fill completes without error
                    GetRecord = New clsDsProductType
                    daDataAdapter.Fill(GetRecord, "ProductType")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            'rethrow this exception, don't (and can't) log it
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbProductType.GetRecord: Error retrieving data from table " & _
                                           """ProductType"": " & exc.Message, exc)
        End Try
    End Function

    '   Implements the GetRecordLike method for the [ProductType] table
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                         ByVal stTransaction As SqlTransaction, _
                                         ByVal ParamArray aspParams As SqlParameter()) As clsDsProductType

        ' Same statement building as GetDataSetLike: String values use LIKE and everything else
        ' uses =. The error message names GetRecord
        Dim sSql As String
        Dim sWhereParams As New List(Of String)

        Try
            sSql = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
                   "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

            'Modify the sql statement to accept query parameters and add those parameters
            For Each spParam As SqlParameter In aspParams
                'Verify the parameter has a name that begins with '@'
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading " & _
                                                   "'@'. Parameter: " & spParam.ParameterName)

                ' A String value such as "%Weld%" matches anywhere in the column. A non-string
                ' value must equal the column exactly
                If TypeOf spParam.Value Is String Then
                    sWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                     "] LIKE " & spParam.ParameterName)
                Else
                    sWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                     "] = " & spParam.ParameterName)
                End If
            Next spParam

            ' Conditions are joined with AND. An empty parameter array returns every row
            If sWhereParams.Count > 0 Then _
                sSql = sSql & " WHERE " & Join(sWhereParams.ToArray(), " AND ")

            'Create the Command
            Using cmdDbCommand As New SqlCommand(sSql, _
                                                 scConnection, _
                                                 stTransaction)
                'Set the command timeout
                cmdDbCommand.CommandTimeout = 30

                'Add the params to the command
                cmdDbCommand.Parameters.AddRange(aspParams)

                'Define and Fill the dataset
                Using daDataAdapter As New SqlDataAdapter(cmdDbCommand)
                    GetRecordLike = New clsDsProductType
                    daDataAdapter.Fill(GetRecordLike, "ProductType")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            'rethrow this exception, don't (and can't) log it
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbProductType.GetRecord: Error retrieving data from table " & _
                                           """ProductType"": " & exc.Message, exc)
        End Try
    End Function

#End Region

#End Region

#Region "Fill Methods"

    ''' <summary>
    ''' Opens its own connection from Connection.PcsConnectionString, so it runs outside any
    ''' transaction the caller holds. Rows are added to the "ProductType" table of dsDataSet, and
    ''' rows already there are kept
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        'Implements the Fill method for the [ProductType] table

        Dim sSql As String

        Try
            'Create the SQL Statement
            sSql = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
                   "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

            'Create the Database Connection
            Using cnDbConnection As New SqlConnection(Connection.PcsConnectionString)
                'Open the database connection
                cnDbConnection.Open()

                'Create the Command
                Using cmdDbCommand As New SqlCommand(sSql, _
                                                     cnDbConnection)
                    'Set the command timeout
                    cmdDbCommand.CommandTimeout = 30

                    'Define and fill the dataset
                    Using daDataAdapter As New SqlDataAdapter(cmdDbCommand)
                        ' If the target table has a primary key, fetched rows whose key matches an
                        ' existing row overwrite that row instead of being added twice
                        daDataAdapter.Fill(dsDataSet, "ProductType")
                    End Using
                End Using

                cnDbConnection.Close()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            'rethrow this exception, don't (and can't) log it
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbProductType.Fill: Error retrieving data from table " & _
                                            """ProductType"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Same as Fill, but strOrderBy is appended as raw SQL and must be a valid ORDER BY list. An
    ''' empty string leaves the rows unsorted
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        'Implements the Fill method for the [ProductType] table

        Dim sSql As String

        Try
            'Create the SQL Statement
            sSql = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
                   "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType] ORDER BY " & _
                    OrderByTerm(strOrderBy)

            'Create the Database Connection
            Using cnDbConnection As New SqlConnection(Connection.PcsConnectionString)
                'Open the database connection
                cnDbConnection.Open()

                'Create the Command
                Using cmdDbCommand As New SqlCommand(sSql, _
                                                     cnDbConnection)
                    'Set the command timeout
                    cmdDbCommand.CommandTimeout = 30

                    'Define and fill the dataset
                    Using daDataAdapter As New SqlDataAdapter(cmdDbCommand)
                        ' Rows are appended to, or merged into by primary key, whatever dsDataSet
                        ' already holds
                        daDataAdapter.Fill(dsDataSet, "ProductType")
                    End Using
                End Using

                cnDbConnection.Close()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            'rethrow this exception, don't (and can't) log it
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbProductType.Fill: Error retrieving data from table " & _
                                            """ProductType"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Filters on exact matches only; String values also use =. The connection is opened here, so
    ''' no caller transaction applies
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams As SqlParameter())
        'Implements the Fill method for the [ProductType] table

        Dim sSql As String
        Dim sWhereParams As New List(Of String)

        Try
            'Create the SQL Statement
            sSql = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
                   "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

            'Modify the sql statement to accept query parameters and add those parameters
            For Each spParam As SqlParameter In aspParams
                'Verify the parameter has a name that begins with '@'
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading " & _
                                                   "'@'. Parameter: " & spParam.ParameterName)

                ' The column name is the parameter name with '@' trimmed, so
                ' "@fldProductTypeActive" filters on [fldProductTypeActive]
                sWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                 "] = " & spParam.ParameterName)
            Next spParam

            ' Conditions are joined with AND. An empty parameter array fills every row
            If sWhereParams.Count > 0 Then _
                sSql = sSql & " WHERE " & Join(sWhereParams.ToArray(), " AND ")

            'Create the Database Connection
            Using cnDbConnection As New SqlConnection(Connection.PcsConnectionString)
                'Open the database connection
                cnDbConnection.Open()

                'Create the Command
                Using cmdDbCommand As New SqlCommand(sSql, _
                                                     cnDbConnection)
                    'Set the command timeout
                    cmdDbCommand.CommandTimeout = 30

                    'Add the params to the command
                    cmdDbCommand.Parameters.AddRange(aspParams)

                    'Define and fill the dataset
                    Using daDataAdapter As New SqlDataAdapter(cmdDbCommand)
                        ' Rows are appended to, or merged into by primary key, whatever dsDataSet
                        ' already holds
                        daDataAdapter.Fill(dsDataSet, "ProductType")
                    End Using
                End Using

                cnDbConnection.Close()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            'rethrow this exception, don't (and can't) log it
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbProductType.Fill: Error retrieving data from table " & _
                                           """ProductType"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Exact-match filter followed by the caller's ORDER BY text. The ORDER BY text must be a valid
    ''' sort list
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                                    ByVal ParamArray aspParams As SqlParameter())
        'Implements the Fill method for the [ProductType] table

        Dim sSql As String
        Dim sWhereParams As New List(Of String)

        Try
            'Create the SQL Statement
            sSql = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
                   "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

            'Modify the sql statement to accept query parameters and add those parameters
            For Each spParam As SqlParameter In aspParams
                'Verify the parameter has a name that begins with '@'
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading " & _
                                                   "'@'. Parameter: " & spParam.ParameterName)

                ' Every parameter uses =, including String values
                sWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                 "] = " & spParam.ParameterName)
            Next spParam

            ' WHERE must precede ORDER BY in the statement, so the conditions are appended first
            If sWhereParams.Count > 0 Then _
                sSql = sSql & " WHERE " & Join(sWhereParams.ToArray(), " AND ")

            'Add the ORDER BY clause to the command
            sSql = sSql & " ORDER BY " & OrderByTerm(strOrderBy)

            'Create the Database Connection
            Using cnDbConnection As New SqlConnection(Connection.PcsConnectionString)
                'Open the database connection
                cnDbConnection.Open()

                'Create the Command
                Using cmdDbCommand As New SqlCommand(sSql, _
                                                     cnDbConnection)
                    'Set the command timeout
                    cmdDbCommand.CommandTimeout = 30

                    'Add the params to the command
                    cmdDbCommand.Parameters.AddRange(aspParams)

                    'Define and fill the dataset
                    Using daDataAdapter As New SqlDataAdapter(cmdDbCommand)
                        ' Rows are appended to, or merged into by primary key, whatever dsDataSet
                        ' already holds
                        daDataAdapter.Fill(dsDataSet, "ProductType")
                    End Using
                End Using

                cnDbConnection.Close()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            'rethrow this exception, don't (and can't) log it
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbProductType.Fill: Error retrieving data from table " & _
                                           """ProductType"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Same LIKE and = rules as GetDataSetLike, but this method fills the supplied data set on its
    ''' own connection instead of returning a new one
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams As SqlParameter())
        ' LIKE 
        'Implements the Fill method for the [ProductType] table

        Dim sSql As String
        Dim sWhereParams As New List(Of String)

        Try
            'Create the SQL Statement
            sSql = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
                   "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

            'Modify the sql statement to accept query parameters and add those parameters
            For Each spParam As SqlParameter In aspParams
                'Verify the parameter has a name that begins with '@'
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading " & _
                                                   "'@'. Parameter: " & spParam.ParameterName)

                ' String values use LIKE with caller-supplied wildcards; all other values use =
                If TypeOf spParam.Value Is String Then
                    sWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                     "] LIKE " & spParam.ParameterName)
                Else
                    sWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                     "] = " & spParam.ParameterName)
                End If
            Next spParam

            ' Conditions are joined with AND. An empty parameter array fills every row
            If sWhereParams.Count > 0 Then _
                sSql = sSql & " WHERE " & Join(sWhereParams.ToArray(), " AND ")

            'Create the Database Connection
            Using cnDbConnection As New SqlConnection(Connection.PcsConnectionString)
                'Open the database connection
                cnDbConnection.Open()

                'Create the Command
                Using cmdDbCommand As New SqlCommand(sSql, _
                                                     cnDbConnection)
                    'Set the command timeout
                    cmdDbCommand.CommandTimeout = 30

                    'Add the params to the command
                    cmdDbCommand.Parameters.AddRange(aspParams)

                    'Define and fill the dataset
                    Using daDataAdapter As New SqlDataAdapter(cmdDbCommand)
                        ' Rows are appended to, or merged into by primary key, whatever dsDataSet
                        ' already holds
                        daDataAdapter.Fill(dsDataSet, "ProductType")
                    End Using
                End Using

                cnDbConnection.Close()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            'rethrow this exception, don't (and can't) log it
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbProductType.Fill: Error retrieving data from table " & _
                                           """ProductType"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' LIKE filter followed by the caller's ORDER BY text, on a connection opened here. The ORDER
    ''' BY text must be a valid sort list
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                                        ByVal ParamArray aspParams As SqlParameter())
        ' LIKE 
        'Implements the Fill method for the [ProductType] table

        Dim sSql As String
        Dim sWhereParams As New List(Of String)

        Try
            'Create the SQL Statement
            sSql = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
                   "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

            'Modify the sql statement to accept query parameters and add those parameters
            For Each spParam As SqlParameter In aspParams
                'Verify the parameter has a name that begins with '@'
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading " & _
                                                   "'@'. Parameter: " & spParam.ParameterName)

                ' String values use LIKE with caller-supplied wildcards; all other values use =
                If TypeOf spParam.Value Is String Then
                    sWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                     "] LIKE " & spParam.ParameterName)
                Else
                    sWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                     "] = " & spParam.ParameterName)
                End If
            Next spParam

            ' WHERE must precede ORDER BY in the statement, so the conditions are appended first
            If sWhereParams.Count > 0 Then _
                sSql = sSql & " WHERE " & Join(sWhereParams.ToArray(), " AND ")

            'Add the ORDER BY clause to the command
            sSql = sSql & " ORDER BY " & OrderByTerm(strOrderBy)

            'Create the Database Connection
            Using cnDbConnection As New SqlConnection(Connection.PcsConnectionString)
                'Open the database connection
                cnDbConnection.Open()

                'Create the Command
                Using cmdDbCommand As New SqlCommand(sSql, _
                                                     cnDbConnection)
                    'Set the command timeout
                    cmdDbCommand.CommandTimeout = 30

                    'Add the params to the command
                    cmdDbCommand.Parameters.AddRange(aspParams)

                    'Define and fill the dataset
                    Using daDataAdapter As New SqlDataAdapter(cmdDbCommand)
                        ' Rows are appended to, or merged into by primary key, whatever dsDataSet
                        ' already holds
                        daDataAdapter.Fill(dsDataSet, "ProductType")
                    End Using
                End Using

                cnDbConnection.Close()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            'rethrow this exception, don't (and can't) log it
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbProductType.Fill: Error retrieving data from table " & _
                                           """ProductType"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the rows whose [fldProductTypeID] equals the given value. When nothing matches,
    ''' dsDataSet is left as it was
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal intfldProductTypeID As Integer)
        'Implements the Fill method for the [ProductType] table

        Dim sSql As String

        Try
            'Create the SQL Statement
            sSql = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
                   "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType] WHERE [fldProductTypeID] = @fldProductTypeID"

            'Create the Database Connection
            Using cnDbConnection As New SqlConnection(Connection.PcsConnectionString)
                'Open the database connection
                cnDbConnection.Open()

                'Create the Command
                Using cmdDbCommand As New SqlCommand(sSql, _
                                                     cnDbConnection)
                    'Set the command timeout
                    cmdDbCommand.CommandTimeout = 30

                    'Create the params for the where clause of the statement
                    cmdDbCommand.Parameters.AddWithValue("@fldProductTypeID", intfldProductTypeID)

                    'Define and fill the dataset
                    Using daDataAdapter As New SqlDataAdapter(cmdDbCommand)
                        ' Rows are appended to, or merged into by primary key, whatever dsDataSet
                        ' already holds
                        daDataAdapter.Fill(dsDataSet, "ProductType")
                    End Using
                End Using

                cnDbConnection.Close()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            'rethrow this exception, don't (and can't) log it
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbProductType.Fill: Error retrieving data from table " & _
                                           """ProductType"": " & exc.Message, exc)
        End Try
    End Sub
    ''' <summary>
    ''' The fixed ID filter comes before the caller's ORDER BY text, which is appended as raw SQL
    ''' and must be a valid sort list
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                          ByVal strOrderBy As String, _
                          ByVal intfldProductTypeID As Integer)
        'Implements the Fill method for the [ProductType] table

        Dim sSql As String

        Try
            'Create the SQL Statement
            sSql = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
                   "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType] WHERE [fldProductTypeID] = @fldProductTypeID ORDER BY " & _
                   OrderByTerm(strOrderBy)

            'Create the Database Connection
            Using cnDbConnection As New SqlConnection(Connection.PcsConnectionString)
                'Open the database connection
                cnDbConnection.Open()

                'Create the Command
                Using cmdDbCommand As New SqlCommand(sSql, _
                                                     cnDbConnection)
                    'Set the command timeout
                    cmdDbCommand.CommandTimeout = 30

                    'Create the params for the where clause of the statement
                    cmdDbCommand.Parameters.AddWithValue("@fldProductTypeID", intfldProductTypeID)

                    'Define and fill the dataset
                    Using daDataAdapter As New SqlDataAdapter(cmdDbCommand)
                        ' Rows are appended to, or merged into by primary key, whatever dsDataSet
                        ' already holds
                        daDataAdapter.Fill(dsDataSet, "ProductType")
                    End Using
                End Using

                cnDbConnection.Close()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            'rethrow this exception, don't (and can't) log it
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbProductType.Fill: Error retrieving data from table " & _
                                           """ProductType"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the caller's connection but sets no transaction on the command, so scConnection must
    ''' have no pending transaction. If scConnection is closed, Fill opens it and closes it again
    ''' afterwards
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                      ByVal scConnection As SqlConnection)
        'Implements the Fill method for the [ProductType] table

        Dim sSql As String

        Try
            'Create the SQL Statement
            sSql = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
                   "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

            'Create the Command
            Using cmdDbCommand As New SqlCommand(sSql, _
                                                 scConnection)
                'Set the command timeout
                cmdDbCommand.CommandTimeout = 30

                'Define and fill the dataset
                Using daDataAdapter As New SqlDataAdapter(cmdDbCommand)
                    ' Rows are appended to, or merged into by primary key, whatever dsDataSet
                    ' already holds
                    daDataAdapter.Fill(dsDataSet, "ProductType")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            'rethrow this exception, don't (and can't) log it
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbProductType.Fill: Error retrieving data from table " & _
                                           """ProductType"": " & exc.Message, exc)
        End Try
    End Sub
    ''' <summary>
    ''' Same as the Fill above plus the caller's ORDER BY text. scConnection must have no pending
    ''' transaction, because none is set on the command
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection)
        'Implements the Fill method for the [ProductType] table

        Dim sSql As String

        Try
            'Create the SQL Statement
            sSql = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
                    "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType] ORDER BY " & _
                    OrderByTerm(strOrderBy)

            'Create the Command
            Using cmdDbCommand As New SqlCommand(sSql, _
                                                 scConnection)
                'Set the command timeout
                cmdDbCommand.CommandTimeout = 30

                'Define and fill the dataset
                Using daDataAdapter As New SqlDataAdapter(cmdDbCommand)
                    ' Rows are appended to, or merged into by primary key, whatever dsDataSet
                    ' already holds
                    daDataAdapter.Fill(dsDataSet, "ProductType")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            'rethrow this exception, don't (and can't) log it
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbProductType.Fill: Error retrieving data from table " & _
                                           """ProductType"": " & exc.Message, exc)
        End Try
    End Sub

#End Region

#End Region

#End Region

End Class
