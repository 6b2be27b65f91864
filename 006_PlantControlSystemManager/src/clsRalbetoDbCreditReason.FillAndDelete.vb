' Loads rows of the CreditReason table into a caller's DataSet and deletes rows from that table,
' through shared overloads that differ only in how the SQL text is built and which connection or
' transaction runs it. Each Fill variant selects the same three columns, may add a WHERE clause
' and an ORDER BY clause built by OrderByTerm, and then hands the command to a SqlDataAdapter that
' writes into the DataSet table named CreditReason. Overloads that take a SqlConnection run on the
' caller's connection, and those that also take a SqlTransaction enlist the command in it. The
' remaining methods open and close their own connection from Connection.RalbetoConnectionString.
' Parameter-array variants take each WHERE column from a parameter's name, and errors raised
' inside the Try blocks, except a thread abort, reach the caller as an ApplicationException that
' keeps the original as InnerException.
Option Explicit On
Option Strict On
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCreditReason
    ''' <summary>
    ''' Opens and closes its own connection from Connection.RalbetoConnectionString, so it cannot take
    ''' part in a caller's transaction. strOrderBy is appended to the SQL text as given. It must be
    ''' a complete ORDER BY list over the selected columns, and an empty value leaves the rows
    ''' unsorted.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
		ByVal strOrderBy As String, _
		ByVal intCreditReasonID As Int32)
        ' The ID filter comes before ORDER BY because SQL requires that order. This text is built
        ' before the Try block, so an exception thrown by OrderByTerm here is not wrapped by the
        ' handler below.
        Dim strSelectCommand As String
        'SELECT
        strSelectCommand = _
            "SELECT [CreditReasonID], " & _
                   "[CreditReasonDescription], " & _
                   "[CreditReasonActive] " & _
              "FROM [CreditReason] " & _
             "WHERE [CreditReasonID] = @CreditReasonID " & _
          "ORDER BY " & OrderByTerm(strOrderBy)

        Try
            ' The connection lives only for this call, and Dispose at End Using closes it even
            ' when Open, the command or Fill throws.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                    ' CommandTimeout is in seconds, so a query running longer than 15 seconds
                    ' fails with a timeout instead of waiting for the default of 30.
                    scCommand.CommandTimeout = 15
                    ' AddWithValue infers SqlDbType.Int from the Int32 argument, and the ID
                    ' travels as a parameter value, never as part of the SQL text.
                    scCommand.Parameters.AddWithValue("@CreditReasonID", intCreditReasonID)
                    ' Fill adds the rows to the DataSet table named CreditReason and creates that
                    ' table, with its columns, if it is absent, even when no rows come back.
                    ' Filling the same DataSet again appends further rows, unless that table
                    ' already has a primary key.
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        'Fill
                        sdaDataAdapter.Fill(dsDataSet, "CreditReason")
                    End Using
                End Using
                ' Dispose at End Using would close the connection anyway. The explicit Close only
                ' matters on the success path.
                scConnection.Close()
            End Using
        Catch exp As Threading.ThreadAbortException
            ' The thread abort is rethrown as it is, so it is not turned into the
            ' ApplicationException below.
            Throw
        Catch exp As Exception
            ' The original exception is kept as InnerException, and its message is appended after
            ' the table name, so a timeout's text follows 'Error retrieving data from table
            ' "CreditReason": '.
            Throw New ApplicationException("clsRalbetoDbCreditReason.Fill: Error retrieving data " & _
                "from table ""CreditReason"": " & exp.Message, exp)
        End Try

    End Sub
    ''' <summary>
    ''' Reads every row, unfiltered and unsorted, on the caller's connection. SqlDataAdapter.Fill
    ''' opens a closed connection and closes it again afterwards, but leaves an open one open. If
    ''' the connection has a pending local transaction, SqlCommand refuses to run without it, so the
    ''' SqlTransaction overloads are needed then.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
		ByVal scConnection As SqlConnection)

        Dim strSelectCommand As String
        'SELECT
        strSelectCommand = _
            "SELECT [CreditReasonID], " & _
                   "[CreditReasonDescription], " & _
                   "[CreditReasonActive] " & _
              "FROM [CreditReason]"

        Try
            Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    'Fill
                    sdaDataAdapter.Fill(dsDataSet, "CreditReason")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.Fill: Error retrieving data " & _
                "from table ""CreditReason"": " & exp.Message, exp)
        End Try

    End Sub
    ''' <summary>
    ''' Same query as Fill(dsDataSet, scConnection) with ORDER BY added. OrderByTerm runs while the
    ''' text is built, outside the Try block.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection)

        Dim strSelectCommand As String
        'SELECT
        strSelectCommand = _
            "SELECT [CreditReasonID], " & _
                   "[CreditReasonDescription], " & _
                   "[CreditReasonActive] " & _
              "FROM [CreditReason] " & _
          "ORDER BY " & OrderByTerm(strOrderBy)

        Try
            Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    'Fill
                    sdaDataAdapter.Fill(dsDataSet, "CreditReason")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.Fill: Error retrieving data " & _
                "from table ""CreditReason"": " & exp.Message, exp)
        End Try

    End Sub
    ''' <summary>
    ''' Filters by equality on each parameter and joins the tests with AND. An empty array adds no
    ''' WHERE, so every row is read, exactly as with Fill(dsDataSet, scConnection).
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
		ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams() As SqlParameter)
        Dim aspParam As SqlParameter
        Dim lstWhere As New List(Of String)
        Dim strSelectCommand As String
        Try
            'SELECT
            strSelectCommand = _
                "SELECT [CreditReasonID], " & _
                       "[CreditReasonDescription], " & _
                       "[CreditReasonActive] " & _
                  "FROM [CreditReason]"
            'WHERE
            '(if applicable)
            For Each aspParam In aspParams
                'validate parameter name
                If aspParam.ParameterName.StartsWith("@") = False Then
                    ' The name must start with '@' because it is both the SQL placeholder and,
                    ' once stripped, the column name. This throw is inside the Try, so the caller
                    ' gets it wrapped, as "clsRalbetoDbCreditReason.Fill: Error retrieving data
                    ' from table "CreditReason": Parameter name missing leading '@'. Parameter:
                    ' CreditReasonActive".
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & aspParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name, so "@CreditReasonActive" yields
                ' "[CreditReasonActive] = @CreditReasonActive". The stripped name must match a
                ' CreditReason column, or the server rejects the whole query.
                lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next aspParam
            If lstWhere.Count > 0 Then
                ' With @CreditReasonActive and @CreditReasonID the text ends "WHERE
                ' [CreditReasonActive] = @CreditReasonActive AND [CreditReasonID] =
                ' @CreditReasonID", in the order the parameters were passed.
                strSelectCommand &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                scCommand.CommandTimeout = 15
                ' The caller's own SqlParameter objects are attached to this command, and ADO.NET
                ' lets a parameter belong to only one parameter collection at a time.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    'Fill
                    sdaDataAdapter.Fill(dsDataSet, "CreditReason")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.Fill: Error retrieving data " & _
                "from table ""CreditReason"": " & exp.Message, exp)
        End Try

    End Sub
    ''' <summary>
    ''' Like the filtered Fill, with ORDER BY appended after the WHERE clause because SQL needs that
    ''' order. Here OrderByTerm is called inside the Try, so its failures arrive wrapped in
    ''' ApplicationException.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams() As SqlParameter)
        Dim aspParam As SqlParameter
        Dim lstWhere As New List(Of String)
        Dim strSelectCommand As String
        Try
            'SELECT
            strSelectCommand = _
                "SELECT [CreditReasonID], " & _
                       "[CreditReasonDescription], " & _
                       "[CreditReasonActive] " & _
                  "FROM [CreditReason]"
            'WHERE
            '(if applicable)
            For Each aspParam In aspParams
                'validate parameter name
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & aspParam.ParameterName)
                End If
                lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next aspParam
            If lstWhere.Count > 0 Then
                strSelectCommand &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            'ORDER BY
            strSelectCommand &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    'Fill
                    sdaDataAdapter.Fill(dsDataSet, "CreditReason")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.Fill: Error retrieving data " & _
                "from table ""CreditReason"": " & exp.Message, exp)
        End Try

    End Sub
    ''' <summary>
    ''' String-valued parameters are compared with LIKE and all others with '='. The caller's string
    ''' carries its own wildcards: "Dam%" matches descriptions that begin with Dam, while a value
    ''' with no % or _ matches only that exact text.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
		ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams() As SqlParameter)
        Dim aspParam As SqlParameter
        Dim lstWhere As New List(Of String)
        Dim strSelectCommand As String
        Try
            'SELECT
            strSelectCommand = _
                "SELECT [CreditReasonID], " & _
                       "[CreditReasonDescription], " & _
                       "[CreditReasonActive] " & _
                  "FROM [CreditReason]"
            'WHERE
            '(if applicable)
            For Each aspParam In aspParams
                'validate parameter name
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & aspParam.ParameterName)
                End If
                ' The choice follows the runtime type of Value. DBNull.Value or Nothing is not a
                ' String, so such a parameter gets '=' even when its column holds text.
                If TypeOf aspParam.Value Is String Then
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next aspParam
            If lstWhere.Count > 0 Then
                strSelectCommand &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    'Fill
                    sdaDataAdapter.Fill(dsDataSet, "CreditReason")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.Fill: Error retrieving data " & _
                "from table ""CreditReason"": " & exp.Message, exp)
        End Try

    End Sub
    ''' <summary>
    ''' Combines the LIKE rules of FillLike with an ORDER BY appended after the WHERE clause. An
    ''' empty array gives an unfiltered, sorted read.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams() As SqlParameter)
        Dim aspParam As SqlParameter
        Dim lstWhere As New List(Of String)
        Dim strSelectCommand As String
        Try
            'SELECT
            strSelectCommand = _
                "SELECT [CreditReasonID], " & _
                       "[CreditReasonDescription], " & _
                       "[CreditReasonActive] " & _
                  "FROM [CreditReason]"
            'WHERE
            '(if applicable)
            For Each aspParam In aspParams
                'validate parameter name
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next aspParam
            If lstWhere.Count > 0 Then
                strSelectCommand &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            'ORDER BY
            strSelectCommand &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    'Fill
                    sdaDataAdapter.Fill(dsDataSet, "CreditReason")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.Fill: Error retrieving data " & _
                "from table ""CreditReason"": " & exp.Message, exp)
        End Try

    End Sub
    ''' <summary>
    ''' Fills only rows whose CreditReasonID equals the argument. An ID with no row adds no rows and
    ''' leaves the DataSet otherwise unchanged, apart from creating an empty CreditReason table if
    ''' none existed.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
		ByVal scConnection As SqlConnection, _
		ByVal intCreditReasonID As Int32)

        Dim strSelectCommand As String
        'SELECT
        strSelectCommand = _
            "SELECT [CreditReasonID], " & _
                   "[CreditReasonDescription], " & _
                   "[CreditReasonActive] " & _
              "FROM [CreditReason] " & _
             "WHERE [CreditReasonID] = @CreditReasonID"

        Try
            Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@CreditReasonID", intCreditReasonID)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    'Fill
                    sdaDataAdapter.Fill(dsDataSet, "CreditReason")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.Fill: Error retrieving data " & _
                "from table ""CreditReason"": " & exp.Message, exp)
        End Try

    End Sub
    ''' <summary>
    ''' The single-ID query on the caller's connection with ORDER BY added. As in the other
    ''' fixed-text overloads, the SQL, including OrderByTerm, is built before the Try block.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal intCreditReasonID As Int32)
        Dim strSelectCommand As String
        'SELECT
        strSelectCommand = _
            "SELECT [CreditReasonID], " & _
                   "[CreditReasonDescription], " & _
                   "[CreditReasonActive] " & _
              "FROM [CreditReason] " & _
             "WHERE [CreditReasonID] = @CreditReasonID " & _
          "ORDER BY " & OrderByTerm(strOrderBy)

        Try
            Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@CreditReasonID", intCreditReasonID)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    'Fill
                    sdaDataAdapter.Fill(dsDataSet, "CreditReason")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.Fill: Error retrieving data " & _
                "from table ""CreditReason"": " & exp.Message, exp)
        End Try

    End Sub
    ''' <summary>
    ''' The command is created with stTransaction, so it runs inside the caller's transaction and
    ''' sees that transaction's uncommitted changes. The transaction must belong to scConnection,
    ''' which is therefore already open.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction)

        Dim strSelectCommand As String
        'SELECT
        strSelectCommand = _
            "SELECT [CreditReasonID], " & _
                   "[CreditReasonDescription], " & _
                   "[CreditReasonActive] " & _
              "FROM [CreditReason]"

        Try
            Using scCommand As New SqlCommand(strSelectCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    'Fill
                    sdaDataAdapter.Fill(dsDataSet, "CreditReason")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.Fill: Error retrieving data " & _
                "from table ""CreditReason"": " & exp.Message, exp)
        End Try

    End Sub
    ''' <summary>
    ''' The unfiltered, sorted read inside the caller's transaction. OrderByTerm runs before the Try
    ''' block.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction)

        Dim strSelectCommand As String
        'SELECT
        strSelectCommand = _
            "SELECT [CreditReasonID], " & _
                   "[CreditReasonDescription], " & _
                   "[CreditReasonActive] " & _
              "FROM [CreditReason] " & _
          "ORDER BY " & OrderByTerm(strOrderBy)

        Try
            Using scCommand As New SqlCommand(strSelectCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    'Fill
                    sdaDataAdapter.Fill(dsDataSet, "CreditReason")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.Fill: Error retrieving data " & _
                "from table ""CreditReason"": " & exp.Message, exp)
        End Try

    End Sub
    ''' <summary>
    ''' The equality-filtered read inside the caller's transaction. Apart from the transaction it
    ''' builds the same WHERE text as the non-transaction overload.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams() As SqlParameter)
        Dim aspParam As SqlParameter
        Dim lstWhere As New List(Of String)
        Dim strSelectCommand As String
        Try
            'SELECT
            strSelectCommand = _
                "SELECT [CreditReasonID], " & _
                       "[CreditReasonDescription], " & _
                       "[CreditReasonActive] " & _
                  "FROM [CreditReason]"
            'WHERE
            '(if applicable)
            For Each aspParam In aspParams
                'validate parameter name
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & aspParam.ParameterName)
                End If
                lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next aspParam
            If lstWhere.Count > 0 Then
                strSelectCommand &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSelectCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    'Fill
                    sdaDataAdapter.Fill(dsDataSet, "CreditReason")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.Fill: Error retrieving data " & _
                "from table ""CreditReason"": " & exp.Message, exp)
        End Try

    End Sub
    ''' <summary>
    ''' Equality filter plus ORDER BY, run inside the caller's transaction. The ORDER BY is appended
    ''' after the WHERE clause and within the Try block.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams() As SqlParameter)
        Dim aspParam As SqlParameter
        Dim lstWhere As New List(Of String)
        Dim strSelectCommand As String
        Try
            'SELECT
            strSelectCommand = _
                "SELECT [CreditReasonID], " & _
                       "[CreditReasonDescription], " & _
                       "[CreditReasonActive] " & _
                  "FROM [CreditReason]"
            'WHERE
            '(if applicable)
            For Each aspParam In aspParams
                'validate parameter name
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & aspParam.ParameterName)
                End If
                lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next aspParam
            If lstWhere.Count > 0 Then
                strSelectCommand &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            'ORDER BY
            strSelectCommand &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSelectCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    'Fill
                    sdaDataAdapter.Fill(dsDataSet, "CreditReason")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.Fill: Error retrieving data " & _
                "from table ""CreditReason"": " & exp.Message, exp)
        End Try

    End Sub
    ''' <summary>
    ''' LIKE filtering for string values and '=' for the rest, inside the caller's transaction, with
    ''' no sorting.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams() As SqlParameter)
        Dim aspParam As SqlParameter
        Dim lstWhere As New List(Of String)
        Dim strSelectCommand As String
        Try
            'SELECT
            strSelectCommand = _
                "SELECT [CreditReasonID], " & _
                       "[CreditReasonDescription], " & _
                       "[CreditReasonActive] " & _
                  "FROM [CreditReason]"
            'WHERE
            '(if applicable)
            For Each aspParam In aspParams
                'validate parameter name
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next aspParam
            If lstWhere.Count > 0 Then
                strSelectCommand &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSelectCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    'Fill
                    sdaDataAdapter.Fill(dsDataSet, "CreditReason")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.Fill: Error retrieving data " & _
                "from table ""CreditReason"": " & exp.Message, exp)
        End Try

    End Sub
    ''' <summary>
    ''' LIKE filtering for string values plus ORDER BY, inside the caller's transaction. It is the
    ''' transactional form of FillLikeSort.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams() As SqlParameter)
        Dim aspParam As SqlParameter
        Dim lstWhere As New List(Of String)
        Dim strSelectCommand As String
        Try
            'SELECT
            strSelectCommand = _
                "SELECT [CreditReasonID], " & _
                       "[CreditReasonDescription], " & _
                       "[CreditReasonActive] " & _
                  "FROM [CreditReason]"
            'WHERE
            '(if applicable)
            For Each aspParam In aspParams
                'validate parameter name
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next aspParam
            If lstWhere.Count > 0 Then
                strSelectCommand &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            'ORDER BY
            strSelectCommand &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSelectCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    'Fill
                    sdaDataAdapter.Fill(dsDataSet, "CreditReason")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.Fill: Error retrieving data " & _
                "from table ""CreditReason"": " & exp.Message, exp)
        End Try

    End Sub
    ''' <summary>
    ''' Single-ID read inside the caller's transaction. It is useful after an insert or update in
    ''' that transaction, since it reads rows that are not yet committed.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal intCreditReasonID As Int32)

        Dim strSelectCommand As String
        'SELECT
        strSelectCommand = _
            "SELECT [CreditReasonID], " & _
                   "[CreditReasonDescription], " & _
                   "[CreditReasonActive] " & _
              "FROM [CreditReason] " & _
             "WHERE [CreditReasonID] = @CreditReasonID"

        Try
            Using scCommand As New SqlCommand(strSelectCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@CreditReasonID", intCreditReasonID)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    'Fill
                    sdaDataAdapter.Fill(dsDataSet, "CreditReason")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.Fill: Error retrieving data " & _
                "from table ""CreditReason"": " & exp.Message, exp)
        End Try

    End Sub
    ''' <summary>
    ''' Runs on its own connection with no transaction, so the delete takes effect on its own and
    ''' cannot be rolled back together with other work of the caller.
    ''' </summary>
    Friend Shared Sub Delete(ByVal intCreditReasonID As Int32)
        Dim strSqlCommand As String
        strSqlCommand = _
            "DELETE FROM [CreditReason] " & _
                  "WHERE [CreditReasonID] = @CreditReasonID"

        Try
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@CreditReasonID", intCreditReasonID)
                    ' The affected-row count is discarded, so an ID with no matching row deletes
                    ' nothing and raises no error.
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbCreditReason.Delete: Error deleting data " & _
                "from table ""CreditReason"": " & exp.Message, exp)
        End Try

    End Sub
    ''' <summary>
    ''' Deletes the rows matching every parameter by equality, joined with AND. With an empty array
    ''' no WHERE is added, and the statement removes every row of CreditReason.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        Dim aspParam As SqlParameter
        Dim lstWhere As New List(Of String)
        Dim strSqlCommand As String
        strSqlCommand = "DELETE FROM [CreditReason]"

        Try
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                ' Names are checked only after the connection is open. A bad name throws out of
                ' the Using, which disposes the connection, and the caller receives it wrapped
                ' with the Delete message.
                scConnection.Open()
                'WHERE
                '(if applicable)
                For Each aspParam In aspParams
                    'validate parameter name
                    If aspParam.ParameterName.StartsWith("@") = False Then
                        Throw New ApplicationException("Parameter name missing leading '@'. " & _
                            "Parameter: " & aspParam.ParameterName)
                    End If
                    ' "@CreditReasonActive" with value False becomes "[CreditReasonActive] =
                    ' @CreditReasonActive", so the statement removes only inactive reasons.
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                Next aspParam
                If lstWhere.Count > 0 Then
                    strSqlCommand &= " WHERE " & Join(lstWhere.ToArray, " AND ")
                End If
                Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    ' The count of deleted rows is not returned, so callers cannot tell zero
                    ' deletions from many.
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbCreditReason.Delete: Error deleting data " & _
                "from table ""CreditReason"": " & exp.Message, exp)
        End Try

    End Sub
End Class
