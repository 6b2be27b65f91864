Option Strict On
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

    '*************************************************************
    '
    '   Class: clsDbCookType (Partial)
    '
    '   Methods:
    '       - GetRecordLike
    '       - Fill
    '       - FillSort
    '       - FillLike
    '       - FillLikeSort
    '
    '*************************************************************

Partial Friend NotInheritable Class clsDbCookType

    '*************************************************************
    '
    '   Method: GetRecordLike - Using strings a condition's
    '       value to use the "LIKE" comparison operator.
    '   Inputs:
    '       scConnection:
    '           An Open Connection object.
    '       stTransaction:
    '           A SqlTransaction pointing to an Open Transaction.
    '       Condition parameters
    '           Column values for searching.
    '   Returns:
    '       A populated CookType DataSet.
    '
    '*************************************************************
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsCookType
        ' The caller owns the connection and the transaction; nothing here commits, rolls back
        ' or disposes either one. If the connection has a pending local transaction,
        ' stTransaction must be that transaction, or SqlClient refuses to run the command.
        Try
            ' Create instance of Command Object
            Dim lstrCriteria As New List(Of String)
            ' Every overload selects these same three columns, so the filled table has the
            ' same shape whichever overload loaded it.
            Dim lstrCommand As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"
            Dim lpPair As SqlParameter

            ' Loop through and build the Sql Parameters
            For Each lpPair In aspParams
                ' Each parameter name is also used as the column name, so it must start with
                ' '@'. Because this exception is raised inside the Try, the caller receives it
                ' wrapped in a second ApplicationException.
                If Not lpPair.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lpPair.ParameterName)
                Else
                    If (TypeOf lpPair.Value Is String) Then
                        ' Trim removes '@' from both ends of the name, so
                        ' "@fldCookTypeDescription" becomes "[fldCookTypeDescription] LIKE
                        ' @fldCookTypeDescription". A String value is compared with LIKE, so
                        ' the caller supplies the wildcards, as in "%Steam%". Any '%' or '_'
                        ' in the value acts as a wildcard, even when it is meant literally.
                        lstrCriteria.Add("[" & lpPair.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & lpPair.ParameterName)
                    Else
                        ' Any other value type, DBNull.Value included, is compared with '='.
                        ' Under SQL Server's default ANSI_NULLS setting, "= NULL" is never
                        ' true, so a DBNull value matches no rows.
                        lstrCriteria.Add("[" & lpPair.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & lpPair.ParameterName)
                    End If
                End If
            Next

            ' Build the WHERE clause.
            If lstrCriteria.Count > 0 Then
                ' The criteria are joined with AND, so each parameter narrows the result. An
                ' empty parameter array adds no WHERE clause and returns every row.
                lstrCommand &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
            End If

            ' Create Command Object to retrieve CookType data
            Using cmdCommand As New SqlCommand(lstrCommand, scConnection, stTransaction)
                ' The timeout is in seconds. A query that runs longer fails with a
                ' SqlException, which the catch below wraps.
                cmdCommand.CommandTimeout = 30
                ' The caller's SqlParameter instances are attached to this command. A
                ' SqlParameter can belong to only one parameter collection at a time, so
                ' instances already attached to another command cannot be passed in.
                cmdCommand.Parameters.AddRange(aspParams)

                ' Execute command and fill DataSet with the CookType
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    ' A new data set is created on each call, so results never mix with
                    ' earlier loads. It reaches the caller only if the fill succeeds.
                    GetRecordLike = New clsDsCookType()
                    ' If the connection is closed, the adapter opens it for the fill and
                    ' closes it again; an open connection stays open.
                    daAdapter.Fill(GetRecordLike, "CookType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped. Wrapping would hide the abort type, and
            ' the runtime re-raises an abort at the end of the catch in any case.
            Throw
        Catch ex As Exception
            ' Every other failure, including the argument checks above, reaches the caller as
            ' an ApplicationException, with the original exception as InnerException.
            Throw New ApplicationException("clsDbCookType.GetRecord: Error " & _
              "retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Function

    '*************************************************************
    '
    '   Method: Fill
    '   Inputs:
    '       CookType instance:
    '           A DataSet instance containing the CookType Table.
    '
    '   Description:
    '       Execute the SELECT statement to load the 
    '       DataTable within the CookType DataSet.
    '
    '*************************************************************
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet)
        ' Loads every row. The rows are merged into any "CookType" table that already exists
        ' in dsDataSet. If that table has a primary key, matching rows are refreshed; without
        ' one, a second call appends duplicate rows.
        Try
            ' Create instance of Connection and Command Object
            Dim lstrCommand As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"

            ' This overload owns its connection. Using closes and disposes it even when Fill
            ' throws, a case the explicit Close below never reaches.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Open Connection.
                scConnection.Open()

                ' Create Command Object to retrieve CookType data
                Using cmdCommand As New SqlCommand(lstrCommand, scConnection)
                    cmdCommand.CommandTimeout = 30

                    ' Execute command and fill DataSet with the CookType
                    Using daAdapter As New SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "CookType")
                    End Using
                End Using

                ' Close Connection.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.Fill: Error " & _
              "retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' FillSort loads all rows in the order given by strOrderBy. The order text is spliced into
    ''' the SQL, so it is checked before any connection is opened.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            ' The pattern accepts only a comma-separated list of column names, each optionally
            ' in square brackets and optionally followed by ASC or DESC, in any letter case.
            ' For example, "fldCookTypeActive DESC, [fldCookTypeCode]" passes, while
            ' "LEN(fldCookTypeCode)" fails. A Nothing or blank value also fails, because If()
            ' turns Nothing into "" and the pattern needs at least one name. \w allows only
            ' letters, digits and underscore, so names containing spaces or dots are rejected.
            If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                ' The Catch below catches this, so callers see an ApplicationException rather
                ' than an ArgumentException.
                Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            End If

            ' Create instance of Connection and Command Object
            Dim lstrCommand As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType] ORDER BY " & strOrderBy
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Open Connection.
                scConnection.Open()

                ' Create Command Object to retrieve CookType data
                Using cmdCommand As New SqlCommand(lstrCommand, scConnection)
                    cmdCommand.CommandTimeout = 30

                    ' Execute command and fill DataSet with the CookType
                    Using daAdapter As New SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "CookType")
                    End Using
                End Using

                ' Close Connection.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.Fill: Error " & _
              "retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Sub
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' Create instance of Command Object
            Dim lstrCriteria As New List(Of String)
            Dim lstrCommand As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"
            Dim lpPair As SqlParameter

            ' Loop through and build the Sql Parameters
            For Each lpPair In aspParams
                If Not lpPair.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lpPair.ParameterName)
                Else
                    lstrCriteria.Add("[" & lpPair.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & lpPair.ParameterName)
                End If
            Next

            ' Build the WHERE clause.
            If lstrCriteria.Count > 0 Then
                lstrCommand &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
            End If

            ' The connection is opened only after the SQL text is built, so a bad parameter
            ' name fails without contacting the server.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Open Connection.
                scConnection.Open()

                ' Create Command Object to retrieve CookType data
                Using cmdCommand As New SqlCommand(lstrCommand, scConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddRange(aspParams)

                    ' Execute command and fill DataSet with the CookType
                    Using daAdapter As New SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "CookType")
                    End Using
                End Using

                ' Close Connection.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.Fill: Error " & _
              "retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Exact-match filter followed by a sort. Parameter names are checked before the sort text,
    ''' so when both are bad, the parameter name is the error reported.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' Create instance of Command Object
            Dim lstrCriteria As New List(Of String)
            Dim lstrCommand As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"
            Dim lpPair As SqlParameter

            ' Loop through and build the Sql Parameters
            For Each lpPair In aspParams
                If Not lpPair.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lpPair.ParameterName)
                Else
                    lstrCriteria.Add("[" & lpPair.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & lpPair.ParameterName)
                End If
            Next

            ' Build the WHERE clause.
            If lstrCriteria.Count > 0 Then
                lstrCommand &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
            End If

            ' The sort text is checked after the WHERE clause is built but before ORDER BY is
            ' appended, because ORDER BY must come last in the statement.
            If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            End If

            ' The pattern allows leading and trailing whitespace in strOrderBy, so the text is
            ' appended as given.
            lstrCommand &= " ORDER BY " & strOrderBy
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Open Connection.
                scConnection.Open()

                ' Create Command Object to retrieve CookType data
                Using cmdCommand As New SqlCommand(lstrCommand, scConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddRange(aspParams)

                    ' Execute command and fill DataSet with the CookType
                    Using daAdapter As New SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "CookType")
                    End Using
                End Using

                ' Close Connection.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.Fill: Error " & _
              "retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Pattern filter on a private connection. String values use LIKE and other values use '=',
    ''' as in GetRecordLike.
    ''' </summary>
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' Create instance of Command Object
            Dim lstrCriteria As New List(Of String)
            Dim lstrCommand As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"
            Dim lpPair As SqlParameter

            ' Loop through and build the Sql Parameters
            For Each lpPair In aspParams
                If Not lpPair.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lpPair.ParameterName)
                Else
                    If (TypeOf lpPair.Value Is String) Then
                        lstrCriteria.Add("[" & lpPair.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & lpPair.ParameterName)
                    Else
                        lstrCriteria.Add("[" & lpPair.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & lpPair.ParameterName)
                    End If
                End If
            Next

            ' Build the WHERE clause.
            If lstrCriteria.Count > 0 Then
                lstrCommand &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Open Connection.
                scConnection.Open()

                ' Create Command Object to retrieve CookType data
                Using cmdCommand As New SqlCommand(lstrCommand, scConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddRange(aspParams)

                    ' Execute command and fill DataSet with the CookType
                    Using daAdapter As New SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "CookType")
                    End Using
                End Using

                ' Close Connection.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.Fill: Error " & _
              "retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Pattern filter plus sort on a private connection. The parameter names are checked first,
    ''' then the sort text, both before the connection is opened.
    ''' </summary>
    Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' Create instance of Command Object
            Dim lstrCriteria As New List(Of String)
            Dim lstrCommand As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"
            Dim lpPair As SqlParameter

            ' Loop through and build the Sql Parameters
            For Each lpPair In aspParams
                If Not lpPair.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lpPair.ParameterName)
                Else
                    If (TypeOf lpPair.Value Is String) Then
                        lstrCriteria.Add("[" & lpPair.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & lpPair.ParameterName)
                    Else
                        lstrCriteria.Add("[" & lpPair.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & lpPair.ParameterName)
                    End If
                End If
            Next

            ' Build the WHERE clause.
            If lstrCriteria.Count > 0 Then
                lstrCommand &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
            End If

            If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            End If

            lstrCommand &= " ORDER BY " & strOrderBy
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Open Connection.
                scConnection.Open()

                ' Create Command Object to retrieve CookType data
                Using cmdCommand As New SqlCommand(lstrCommand, scConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddRange(aspParams)

                    ' Execute command and fill DataSet with the CookType
                    Using daAdapter As New SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "CookType")
                    End Using
                End Using

                ' Close Connection.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.Fill: Error " & _
              "retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Sub

    '*************************************************************
    '
    '   Method: Fill - Retrieving CookType by fldCookTypeCode
    '   Inputs:
    '       CookType instance:
    '           A DataSet instance containing the CookType Table.
    '       fldCookTypeCode
    '
    '   Description:
    '       Execute the SELECT statement to load the 
    '       DataTable within the CookType DataSet.
    '
    '*************************************************************

    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal strfldCookTypeCode As String)
        ' Loads the rows whose fldCookTypeCode equals the given code. An unknown code adds no
        ' rows and raises no exception.
        Try
            ' Create instance of Connection and Command Object
            Dim lstrCommand As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType] WHERE [fldCookTypeCode] = @fldCookTypeCode"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Open Connection.
                scConnection.Open()

                ' Create Command Object to retrieve CookType data
                Using cmdCommand As New SqlCommand(lstrCommand, scConnection)
                    cmdCommand.CommandTimeout = 30
                    ' AddWithValue takes the parameter type from the String, giving NVarChar.
                    ' A Nothing code leaves the parameter without a value, and SqlClient
                    ' rejects the command for a missing parameter.
                    cmdCommand.Parameters.AddWithValue("@fldCookTypeCode", strfldCookTypeCode)

                    ' Execute command and fill DataSet with the CookType
                    Using daAdapter As New SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "CookType")
                    End Using
                End Using

                ' Close Connection.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.Fill: Error " & _
              "retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Loads by code, in sorted order. The sort text is checked before the connection is
    ''' opened, with the same pattern as FillSort.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal strfldCookTypeCode As String)
        Try
            If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            End If

            ' Create instance of Connection and Command Object
            Dim lstrCommand As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType] WHERE [fldCookTypeCode] = @fldCookTypeCode ORDER BY " & strOrderBy
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Open Connection.
                scConnection.Open()

                ' Create Command Object to retrieve CookType data
                Using cmdCommand As New SqlCommand(lstrCommand, scConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddWithValue("@fldCookTypeCode", strfldCookTypeCode)

                    ' Execute command and fill DataSet with the CookType
                    Using daAdapter As New SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "CookType")
                    End Using
                End Using

                ' Close Connection.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.Fill: Error " & _
              "retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Sub

    '*************************************************************
    '
    '   Method: Fill(ByVal scConnection As SqlConnection)
    '   Inputs:
    '       CookType instance:
    '           A DataSet instance containing the CookType Table.
    '       scConnection:
    '           An Open Connection object  
    '   Description:
    '       Execute the SELECT statement to load the DataTable
    '       within the CookType DataSet.
    '       Throws an error if the Connection object is not open.
    '
    '*************************************************************
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        ' Runs on the caller's connection, which is never disposed here. The adapter opens a
        ' closed connection for the fill and closes it again; an open connection stays open.
        Try
            ' Create instance of Connection and Command Object
            Dim lstrCommand As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"

            ' Create Command Object to retrieve CookType data
            Using cmdCommand As New SqlCommand(lstrCommand, scConnection)
                cmdCommand.CommandTimeout = 30

                ' Execute command and fill DataSet with the CookType
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "CookType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.Fill: Error " & _
              "retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Sorted load on the caller's connection, with the same order-by rules as FillSort.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        Try
            If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            End If

            ' Create instance of Connection and Command Object
            Dim lstrCommand As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType] ORDER BY " & strOrderBy

            ' Create Command Object to retrieve CookType data
            Using cmdCommand As New SqlCommand(lstrCommand, scConnection)
                cmdCommand.CommandTimeout = 30

                ' Execute command and fill DataSet with the CookType
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "CookType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.Fill: Error " & _
              "retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Sub

    ' Overload Fill with SQL Parameters.
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Exact-match filter on the caller's connection. The command gets no transaction, so
        ' if the connection has a pending local transaction, SqlClient rejects the command;
        ' use an overload that takes the transaction instead.
        Try
            ' Create instance of Command Object
            Dim lstrCriteria As New List(Of String)
            Dim lstrCommand As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"
            Dim lpPair As SqlParameter

            ' Loop through and build the Sql Parameters
            For Each lpPair In aspParams
                If Not lpPair.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lpPair.ParameterName)
                Else
                    lstrCriteria.Add("[" & lpPair.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & lpPair.ParameterName)
                End If
            Next

            ' Build the WHERE clause.
            If lstrCriteria.Count > 0 Then
                lstrCommand &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
            End If

            ' Create Command Object to retrieve CookType data
            Using cmdCommand As New SqlCommand(lstrCommand, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                ' Execute command and fill DataSet with the CookType
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "CookType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.Fill: Error " & _
              "retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Exact-match filter plus sort on the caller's connection. The parameter names are checked
    ''' first, then the sort text.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' Create instance of Command Object
            Dim lstrCriteria As New List(Of String)
            Dim lstrCommand As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"
            Dim lpPair As SqlParameter

            ' Loop through and build the Sql Parameters
            For Each lpPair In aspParams
                If Not lpPair.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lpPair.ParameterName)
                Else
                    lstrCriteria.Add("[" & lpPair.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & lpPair.ParameterName)
                End If
            Next

            ' Build the WHERE clause.
            If lstrCriteria.Count > 0 Then
                lstrCommand &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
            End If

            If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            End If

            lstrCommand &= " ORDER BY " & strOrderBy
            ' Create Command Object to retrieve CookType data
            Using cmdCommand As New SqlCommand(lstrCommand, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                ' Execute command and fill DataSet with the CookType
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "CookType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.Fill: Error " & _
              "retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Pattern filter on the caller's connection. String values use LIKE, so the caller
    ''' supplies the wildcards.
    ''' </summary>
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' Create instance of Command Object
            Dim lstrCriteria As New List(Of String)
            Dim lstrCommand As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"
            Dim lpPair As SqlParameter

            ' Loop through and build the Sql Parameters
            For Each lpPair In aspParams
                If Not lpPair.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lpPair.ParameterName)
                Else
                    If (TypeOf lpPair.Value Is String) Then
                        lstrCriteria.Add("[" & lpPair.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & lpPair.ParameterName)
                    Else
                        lstrCriteria.Add("[" & lpPair.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & lpPair.ParameterName)
                    End If
                End If
            Next

            ' Build the WHERE clause.
            If lstrCriteria.Count > 0 Then
                lstrCommand &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
            End If

            ' Create Command Object to retrieve CookType data
            Using cmdCommand As New SqlCommand(lstrCommand, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                ' Execute command and fill DataSet with the CookType
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "CookType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.Fill: Error " & _
              "retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Pattern filter plus sort on the caller's connection, combining the rules of FillLike and
    ''' FillSort.
    ''' </summary>
    Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' Create instance of Command Object
            Dim lstrCriteria As New List(Of String)
            Dim lstrCommand As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"
            Dim lpPair As SqlParameter

            ' Loop through and build the Sql Parameters
            For Each lpPair In aspParams
                If Not lpPair.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lpPair.ParameterName)
                Else
                    If (TypeOf lpPair.Value Is String) Then
                        lstrCriteria.Add("[" & lpPair.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & lpPair.ParameterName)
                    Else
                        lstrCriteria.Add("[" & lpPair.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & lpPair.ParameterName)
                    End If
                End If
            Next

            ' Build the WHERE clause.
            If lstrCriteria.Count > 0 Then
                lstrCommand &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
            End If

            If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            End If

            lstrCommand &= " ORDER BY " & strOrderBy
            ' Create Command Object to retrieve CookType data
            Using cmdCommand As New SqlCommand(lstrCommand, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                ' Execute command and fill DataSet with the CookType
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "CookType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.Fill: Error " & _
              "retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Sub

    ' Overload Fill with fldCookTypeCode and an SQL Connection.
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal strfldCookTypeCode As String)
        ' Loads by code on the caller's connection. A Nothing code is rejected by SqlClient,
        ' as in the overload that opens its own connection.
        Try
            ' Create instance of Command Object
            Dim lstrCommand As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType] WHERE [fldCookTypeCode] = @fldCookTypeCode"

            ' Create Command Object to retrieve CookType data
            Using cmdCommand As New SqlCommand(lstrCommand, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddWithValue("@fldCookTypeCode", strfldCookTypeCode)

                ' Execute command and fill DataSet with the CookType
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "CookType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.Fill: Error " & _
              "retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Loads by code, in sorted order, on the caller's connection. The sort text is checked
    ''' before the command is built.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal strfldCookTypeCode As String)
        Try
            If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            End If

            ' Create instance of Command Object
            Dim lstrCommand As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType] WHERE [fldCookTypeCode] = @fldCookTypeCode ORDER BY " & strOrderBy

            ' Create Command Object to retrieve CookType data
            Using cmdCommand As New SqlCommand(lstrCommand, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddWithValue("@fldCookTypeCode", strfldCookTypeCode)

                ' Execute command and fill DataSet with the CookType
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "CookType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.Fill: Error " & _
              "retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Sub

    '*************************************************************
    '
    '   Method: Fill(ByVal stTransaction As SqlTransaction)
    '   Inputs:
    '       CookType instance:
    '           A DataSet instance containing the CookType Table.
    '       scConnection:
    '           An Open Connection object.
    '       stTransaction:
    '           A SqlTransaction variable pointing to an Open Transaction.
    '   Description:
    '       Execute the SELECT statement within the Transaction to 
    '       load the DataTable within the CookType DataSet.
    '       Throws an error if the Connection for the Transaction is not open.
    '
    '*************************************************************
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' The transaction must belong to scConnection, or SqlClient throws on execute. A read
        ' inside the transaction sees that transaction's own uncommitted changes.
        Try
            ' Create instance of Connection and Command Object
            Dim lstrCommand As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] FROM [CookType]"

            ' Create Command Object to retrieve CookType data
            Using cmdCommand As New SqlCommand(lstrCommand, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                ' Execute command and fill DataSet with the CookType
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "CookType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.Fill: Error " & _
              "retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Sub
End Class
