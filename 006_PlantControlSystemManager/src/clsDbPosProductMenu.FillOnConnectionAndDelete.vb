' Reads and deletes rows of the PosProductMenu table in SQL Server. Each Fill overload builds a
' SELECT of the same seventeen columns, adds a filter, optionally appends an ORDER BY from the
' text returned by OrderByTerm, and loads the result through a SqlDataAdapter into the dataset
' table named "PosProductMenu". A filter is either a fixed key match on ProductMenuGuid or a WHERE
' clause built from caller parameters, whose names double as column names. Overloads differ in
' whether the command joins a caller's transaction. Delete runs on its own connection or on the
' caller's, and every failure except a thread abort is rethrown as an ApplicationException that
' keeps the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosProductMenu

#Region "Methods"
#Region "FillSort"

    '''<summary>
    '''Fills the "PosProductMenu" table in a dataset.
    '''</summary>
    '''<param name="dsDataSet">The dataset to fill.</param>
    '''<param name="strOrderBy">"ORDER BY"-clause in SQL syntax.</param>
    '''<param name="aspParams">Fill query selection parameters.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
        ' Reads rows of PosProductMenu that match every given parameter by equality, sorted by
        ' strOrderBy. Each parameter name without its '@' must be a column name. For example,
        ' "@ProductMenuPage" with value 2 becomes "WHERE [ProductMenuPage] = @ProductMenuPage".
        ' With no parameters the whole table is read.
        Try
            ' The WHERE text and the command's parameter collection are both built from the same
            ' aspParams array, so every placeholder written into the statement has a matching
            ' value when the command runs.
            Dim strSelect As String
            Dim objParam As SqlParameter
            Dim strWhere As New List(Of String)

            ' Build select statement
            strSelect = "SELECT " & _
                        "[ProductMenuGuid], " & _
                        "[ProductMenuParentGuid], " & _
                        "[ProductMenuPage], " & _
                        "[ProductMenuXPos], " & _
                        "[ProductMenuYPos], " & _
                        "[ProductMenuWidth], " & _
                        "[ProductMenuHeight], " & _
                        "[ProductMenuText], " & _
                        "[ProductMenuImage], " & _
                        "[ProductMenuProductCode], " & _
                        "[ProductMenuFont], " & _
                        "[ProductMenuFontSize], " & _
                        "[ProductMenuFontStyle], " & _
                        "[ProductMenuFontAlignment], " & _
                        "[ProductMenuFontColor], " & _
                        "[ProductMenuFontOutlineColor], " & _
                        "[ProductMenuOutlineSize] " & _
                        "FROM [PosProductMenu]"

            ' Append selection parameters
            For Each objParam In aspParams
                ' The check runs before trimming. Without it, a name like "ProductMenuPage" would
                ' produce "[ProductMenuPage] = ProductMenuPage", which the server reads as the
                ' column compared with itself. The exception raised here falls into the general
                ' Catch below and is rewrapped, so callers see it inside the "Error retrieving
                ' data" message.
                If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' Trim removes '@' from both ends of the name, so "@ProductMenuPage" and
                ' "@@ProductMenuPage" both become the column "[ProductMenuPage]", while the
                ' placeholder keeps the full parameter name.
                strWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
            Next

            ' Join puts " AND " only between conditions. For example, parameters
            ' "@ProductMenuPage" and "@ProductMenuParentGuid" give "WHERE [ProductMenuPage] =
            ' @ProductMenuPage AND [ProductMenuParentGuid] = @ProductMenuParentGuid". An empty
            ' list adds no WHERE at all, and the ORDER BY that follows stays valid either way.
            If strWhere.Count > 0 Then strSelect &= " WHERE " & Join(strWhere.ToArray(), " AND ")

            ' Append order-by clause
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Fill dataset
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                ' The timeout is in seconds. Thirty matches SqlCommand's default but is set here
                ' explicitly; a longer read is cancelled and surfaces as the wrapped exception
                ' below.
                cmdSelect.CommandTimeout = 30

                ' A SqlParameter can belong to only one SqlParameterCollection at a time, so each
                ' call needs parameter objects not already added to another command. No
                ' transaction is given to this command, so the connection must not have a pending
                ' local transaction, or SqlClient refuses to run it.
                cmdSelect.Parameters.AddRange(aspParams)

                ' The adapter opens scConnection itself when it is closed and closes it again
                ' afterwards. An already open connection is left open for the caller.
                Using adptSql As New SqlDataAdapter(cmdSelect)
                    ' Rows are added to the table "PosProductMenu", which is created from the
                    ' result's columns if the dataset lacks it. Existing rows are kept, so
                    ' repeated calls accumulate rows unless the table has a primary key, in which
                    ' case rows with matching keys are refreshed instead.
                    adptSql.Fill(dsDataSet, "PosProductMenu")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Listed before the general Catch so a thread abort propagates as itself rather than
            ' being wrapped in an ApplicationException.
            Throw
        Catch exp As Exception
            ' The new message prefixes the inner message, and the original exception stays
            ' reachable through InnerException for the full stack trace.
            Throw New ApplicationException("clsDbPosProductMenu.Fill: Error retrieving data from table ""PosProductMenu"": " & exp.Message, exp)
        End Try
    End Sub

    '''<summary>
    '''Fills the "PosProductMenu" table in a dataset.
    '''</summary>
    '''<param name="dsDataSet">The dataset to fill.</param>
    '''<param name="aspParams">Fill query selection parameters.</param>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
        ' Builds the same statement as FillSort but chooses LIKE or = per parameter and appends no
        ' ORDER BY, so row order is whatever the server returns.
        Try
            Dim strSelect As String
            Dim objParam As SqlParameter
            Dim strWhere As New List(Of String)

            ' Build select statement
            strSelect = "SELECT " & _
                        "[ProductMenuGuid], " & _
                        "[ProductMenuParentGuid], " & _
                        "[ProductMenuPage], " & _
                        "[ProductMenuXPos], " & _
                        "[ProductMenuYPos], " & _
                        "[ProductMenuWidth], " & _
                        "[ProductMenuHeight], " & _
                        "[ProductMenuText], " & _
                        "[ProductMenuImage], " & _
                        "[ProductMenuProductCode], " & _
                        "[ProductMenuFont], " & _
                        "[ProductMenuFontSize], " & _
                        "[ProductMenuFontStyle], " & _
                        "[ProductMenuFontAlignment], " & _
                        "[ProductMenuFontColor], " & _
                        "[ProductMenuFontOutlineColor], " & _
                        "[ProductMenuOutlineSize] " & _
                        "FROM [PosProductMenu]"

            ' Append selection parameters
            For Each objParam In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' The runtime type of the value picks the operator. A Nothing value fails the
                ' TypeOf test and therefore gets "=", as do Guid, numeric and DBNull values.
                If TypeOf objParam.Value Is String Then
                    ' With LIKE, the wildcards % and _ in the value take effect. For example,
                    ' "@ProductMenuText" set to "Cof%" gives "[ProductMenuText] LIKE
                    ' @ProductMenuText" and matches every text starting with "Cof", while a value
                    ' without wildcards matches only that exact text.
                    strWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] LIKE " & objParam.ParameterName)
                Else
                    ' Non-string values such as a Guid or an integer page number keep plain
                    ' equality, since LIKE is a text operation.
                    strWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
                End If
            Next

            ' A mix of parameter types yields a mixed clause, for example "[ProductMenuText] LIKE
            ' @ProductMenuText AND [ProductMenuPage] = @ProductMenuPage".
            If strWhere.Count > 0 Then strSelect &= " WHERE " & Join(strWhere.ToArray(), " AND ")

            ' Fill dataset
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                ' Thirty seconds, as in every command of this class.
                cmdSelect.CommandTimeout = 30


                ' The same parameter objects that shaped the WHERE text supply the values. They
                ' must not already sit in another command's collection.
                cmdSelect.Parameters.AddRange(aspParams)

                Using adptSql As New SqlDataAdapter(cmdSelect)
                    ' The connection is opened and closed by the adapter if the caller passed it
                    ' closed.
                    adptSql.Fill(dsDataSet, "PosProductMenu")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch exp As Exception
            ' The message text is shared with the other fill methods, so the stack trace in
            ' InnerException tells which overload failed.
            Throw New ApplicationException("clsDbPosProductMenu.Fill: Error retrieving data from table ""PosProductMenu"": " & exp.Message, exp)
        End Try
    End Sub

    '''<summary>
    '''Fills the "PosProductMenu" table in a dataset.
    '''</summary>
    '''<param name="dsDataSet">The dataset to fill.</param>
    '''<param name="strOrderBy">"ORDER BY"-clause in SQL syntax.</param>
    '''<param name="aspParams">Fill query selection parameters.</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
        ' Combines the LIKE matching of FillLike with the ORDER BY handling of FillSort.
        Try
            ' The LIKE/equality choice per parameter is made exactly as in FillLike, then the
            ' ORDER BY is appended after the optional WHERE, as SQL requires.
            Dim strSelect As String
            Dim objParam As SqlParameter
            Dim strWhere As New List(Of String)

            ' Build select statement
            strSelect = "SELECT " & _
                        "[ProductMenuGuid], " & _
                        "[ProductMenuParentGuid], " & _
                        "[ProductMenuPage], " & _
                        "[ProductMenuXPos], " & _
                        "[ProductMenuYPos], " & _
                        "[ProductMenuWidth], " & _
                        "[ProductMenuHeight], " & _
                        "[ProductMenuText], " & _
                        "[ProductMenuImage], " & _
                        "[ProductMenuProductCode], " & _
                        "[ProductMenuFont], " & _
                        "[ProductMenuFontSize], " & _
                        "[ProductMenuFontStyle], " & _
                        "[ProductMenuFontAlignment], " & _
                        "[ProductMenuFontColor], " & _
                        "[ProductMenuFontOutlineColor], " & _
                        "[ProductMenuOutlineSize] " & _
                        "FROM [PosProductMenu]"

            ' Append selection parameters
            For Each objParam In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' String values select LIKE and all others equality; the decision depends on the
                ' value at call time, not on the column's type.
                If TypeOf objParam.Value Is String Then
                    strWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] LIKE " & objParam.ParameterName)
                Else
                    strWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
                End If
            Next

            ' No parameters leaves the statement as a sorted read of the whole table.
            If strWhere.Count > 0 Then strSelect &= " WHERE " & Join(strWhere.ToArray(), " AND ")

            ' Append order-by clause
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Fill dataset
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                ' The timeout covers executing the statement and reading its results.
                cmdSelect.CommandTimeout = 30

                ' Parameters are added only after the text is complete; the text refers to them by
                ' name, so order within the collection does not matter.
                cmdSelect.Parameters.AddRange(aspParams)

                Using adptSql As New SqlDataAdapter(cmdSelect)
                    ' Sorting is done by the server, so rows arrive in the table in ORDER BY order
                    ' when the table is new or empty.
                    adptSql.Fill(dsDataSet, "PosProductMenu")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Thread aborts are not wrapped.
            Throw
        Catch exp As Exception
            ' Any failure, including a rejected parameter name, ends here wrapped with the
            ' original as InnerException.
            Throw New ApplicationException("clsDbPosProductMenu.Fill: Error retrieving data from table ""PosProductMenu"": " & exp.Message, exp)
        End Try
    End Sub

    '''<summary>
    '''Fills the "PosProductMenu" table in a dataset.
    '''</summary>
    '''<param name="dsDataSet">The dataset to fill.</param>
    '''<param name="guidProductMenuGuid">Identifies ProductMenu.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal guidProductMenuGuid As Guid)
        ' Selects by a single key value written into the statement, so callers need no
        ' SqlParameter objects.
        Try
            ' The column list is the same seventeen columns as the parameter-driven overloads, so
            ' the dataset table gets the same shape whichever overload fills it first.
            Dim strSelect As String = "SELECT " & _
                                      "[ProductMenuGuid], " & _
                                      "[ProductMenuParentGuid], " & _
                                      "[ProductMenuPage], " & _
                                      "[ProductMenuXPos], " & _
                                      "[ProductMenuYPos], " & _
                                      "[ProductMenuWidth], " & _
                                      "[ProductMenuHeight], " & _
                                      "[ProductMenuText], " & _
                                      "[ProductMenuImage], " & _
                                      "[ProductMenuProductCode], " & _
                                      "[ProductMenuFont], " & _
                                      "[ProductMenuFontSize], " & _
                                      "[ProductMenuFontStyle], " & _
                                      "[ProductMenuFontAlignment], " & _
                                      "[ProductMenuFontColor], " & _
                                      "[ProductMenuFontOutlineColor], " & _
                                      "[ProductMenuOutlineSize] " & _
                                      "FROM [PosProductMenu] WHERE [ProductMenuGuid] = @ProductMenuGuid"

            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                ' Thirty-second limit, as elsewhere.
                cmdSelect.CommandTimeout = 30

                ' AddWithValue creates a new parameter on each call and infers a uniqueidentifier
                ' type from the Guid, so this overload never shares parameter objects across
                ' commands.
                cmdSelect.Parameters.AddWithValue("@ProductMenuGuid", guidProductMenuGuid)

                ' The adapter handles opening and closing a closed connection.
                Using adptSql As New SqlDataAdapter(cmdSelect)
                    ' Rows whose ProductMenuGuid equals the value are added to the
                    ' "PosProductMenu" table of the dataset.
                    adptSql.Fill(dsDataSet, "PosProductMenu")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Thread aborts propagate unchanged.
            Throw
        Catch exp As Exception
            ' Other failures are wrapped with the original kept as InnerException.
            Throw New ApplicationException("clsDbPosProductMenu.Fill: Error retrieving data from table ""PosProductMenu"": " & exp.Message, exp)
        End Try
    End Sub

    '''<summary>
    '''Fills the "PosProductMenu" table in a dataset.
    '''</summary>
    '''<param name="dsDataSet">The dataset to fill.</param>
    '''<param name="guidProductMenuGuid">Identifies ProductMenu.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal guidProductMenuGuid As Guid)
        ' The key filter is fixed in the statement text.
        Try
            ' The ORDER BY follows the fixed WHERE directly in the literal, so the text returned
            ' by OrderByTerm must fit there as a complete sort term list.
            Dim strSelect As String = "SELECT " & _
                                      "[ProductMenuGuid], " & _
                                      "[ProductMenuParentGuid], " & _
                                      "[ProductMenuPage], " & _
                                      "[ProductMenuXPos], " & _
                                      "[ProductMenuYPos], " & _
                                      "[ProductMenuWidth], " & _
                                      "[ProductMenuHeight], " & _
                                      "[ProductMenuText], " & _
                                      "[ProductMenuImage], " & _
                                      "[ProductMenuProductCode], " & _
                                      "[ProductMenuFont], " & _
                                      "[ProductMenuFontSize], " & _
                                      "[ProductMenuFontStyle], " & _
                                      "[ProductMenuFontAlignment], " & _
                                      "[ProductMenuFontColor], " & _
                                      "[ProductMenuFontOutlineColor], " & _
                                      "[ProductMenuOutlineSize] " & _
                                      "FROM [PosProductMenu] WHERE [ProductMenuGuid] = @ProductMenuGuid ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                ' Same thirty-second timeout.
                cmdSelect.CommandTimeout = 30

                ' The Guid becomes a fresh parameter named to match the placeholder in the fixed
                ' WHERE text.
                cmdSelect.Parameters.AddWithValue("@ProductMenuGuid", guidProductMenuGuid)

                Using adptSql As New SqlDataAdapter(cmdSelect)
                    ' Rows are loaded in server sort order into the "PosProductMenu" table.
                    adptSql.Fill(dsDataSet, "PosProductMenu")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Thread aborts are rethrown as is.
            Throw
        Catch exp As Exception
            ' Failures are wrapped with the cause kept.
            Throw New ApplicationException("clsDbPosProductMenu.Fill: Error retrieving data from table ""PosProductMenu"": " & exp.Message, exp)
        End Try
    End Sub

    '''<summary>
    '''Fills the "PosProductMenu" table in a dataset within a given transaction.
    '''</summary>
    '''<param name="dsDataSet">The dataset to fill.</param>
    '''<param name="scConnection">Identifies the current database connection.</param>
    '''<param name="stTransaction">Transaction to associate SqlCommand with.</param>
    '''<remarks>For this function to work, the transation must be committed outside of this function.</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' Reads the whole table with no filter or sort, through a command tied to the caller's
        ' transaction.
        Try
            Dim strSelect As String = "SELECT " & _
                                      "[ProductMenuGuid], " & _
                                      "[ProductMenuParentGuid], " & _
                                      "[ProductMenuPage], " & _
                                      "[ProductMenuXPos], " & _
                                      "[ProductMenuYPos], " & _
                                      "[ProductMenuWidth], " & _
                                      "[ProductMenuHeight], " & _
                                      "[ProductMenuText], " & _
                                      "[ProductMenuImage], " & _
                                      "[ProductMenuProductCode], " & _
                                      "[ProductMenuFont], " & _
                                      "[ProductMenuFontSize], " & _
                                      "[ProductMenuFontStyle], " & _
                                      "[ProductMenuFontAlignment], " & _
                                      "[ProductMenuFontColor], " & _
                                      "[ProductMenuFontOutlineColor], " & _
                                      "[ProductMenuOutlineSize] " & _
                                      "FROM [PosProductMenu]"

            ' The three-argument constructor sets the command's Transaction. SqlClient requires
            ' this whenever the connection has a pending local transaction, and stTransaction must
            ' belong to scConnection. The read also sees uncommitted changes made earlier in that
            ' transaction.
            Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                ' Thirty seconds, as in the non-transactional overloads.
                cmdSelect.CommandTimeout = 30

                ' With a transaction the connection is already open, so the adapter leaves it open
                ' afterwards.
                Using adptSql As New SqlDataAdapter(cmdSelect)
                    ' All rows of the table are added to the dataset.
                    adptSql.Fill(dsDataSet, "PosProductMenu")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Thread aborts are not wrapped.
            Throw
        Catch exp As Exception
            ' Other exceptions are wrapped; the transaction itself is left for the caller to
            ' commit or roll back.
            Throw New ApplicationException("clsDbPosProductMenu.Fill: Error retrieving data from table ""PosProductMenu"": " & exp.Message, exp)
        End Try
    End Sub

    '''<summary>
    '''Fills the "PosProductMenu" table in a dataset within a given transaction.
    '''</summary>
    '''<param name="dsDataSet">The dataset to fill.</param>
    '''<param name="strOrderBy">"ORDER BY"-clause in SQL syntax.</param>
    '''<param name="scConnection">Identifies the current database connection.</param>
    '''<param name="stTransaction">Transaction to associate SqlCommand with.</param>
    '''<remarks>For this function to work, the transation must be committed outside of this function.</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            ' The whole table is read in the order given by OrderByTerm, inside the caller's
            ' transaction.
            Dim strSelect As String = "SELECT " & _
                                      "[ProductMenuGuid], " & _
                                      "[ProductMenuParentGuid], " & _
                                      "[ProductMenuPage], " & _
                                      "[ProductMenuXPos], " & _
                                      "[ProductMenuYPos], " & _
                                      "[ProductMenuWidth], " & _
                                      "[ProductMenuHeight], " & _
                                      "[ProductMenuText], " & _
                                      "[ProductMenuImage], " & _
                                      "[ProductMenuProductCode], " & _
                                      "[ProductMenuFont], " & _
                                      "[ProductMenuFontSize], " & _
                                      "[ProductMenuFontStyle], " & _
                                      "[ProductMenuFontAlignment], " & _
                                      "[ProductMenuFontColor], " & _
                                      "[ProductMenuFontOutlineColor], " & _
                                      "[ProductMenuOutlineSize] " & _
                                      "FROM [PosProductMenu] ORDER BY " & OrderByTerm(strOrderBy)

            ' Binding the command to stTransaction lets it run on a connection with a pending
            ' transaction.
            Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                ' Same timeout.
                cmdSelect.CommandTimeout = 30

                Using adptSql As New SqlDataAdapter(cmdSelect)
                    ' Rows are loaded in the server's sort order.
                    adptSql.Fill(dsDataSet, "PosProductMenu")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Thread aborts pass through.
            Throw
        Catch exp As Exception
            ' Wrapping does not roll back stTransaction; that stays with the caller.
            Throw New ApplicationException("clsDbPosProductMenu.Fill: Error retrieving data from table ""PosProductMenu"": " & exp.Message, exp)
        End Try
    End Sub

    '''<summary>
    '''Fills the "PosProductMenu" table in a dataset within a given transaction.
    '''</summary>
    '''<param name="dsDataSet">The dataset to fill.</param>
    '''<param name="scConnection">Identifies the current database connection.</param>
    '''<param name="stTransaction">Transaction to associate SqlCommand with.</param>
    '''<param name="aspParams">Fill query selection parameters.</param>
    '''<remarks>For this function to work, the transation must be committed outside of this function.</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
        ' Equality-filtered read that joins the caller's transaction; the WHERE construction
        ' matches the non-transactional FillSort.
        Try
            Dim strSelect As String
            Dim objParam As SqlParameter
            Dim strWhere As New List(Of String)

            ' Build select statement
            strSelect = "SELECT " & _
                        "[ProductMenuGuid], " & _
                        "[ProductMenuParentGuid], " & _
                        "[ProductMenuPage], " & _
                        "[ProductMenuXPos], " & _
                        "[ProductMenuYPos], " & _
                        "[ProductMenuWidth], " & _
                        "[ProductMenuHeight], " & _
                        "[ProductMenuText], " & _
                        "[ProductMenuImage], " & _
                        "[ProductMenuProductCode], " & _
                        "[ProductMenuFont], " & _
                        "[ProductMenuFontSize], " & _
                        "[ProductMenuFontStyle], " & _
                        "[ProductMenuFontAlignment], " & _
                        "[ProductMenuFontColor], " & _
                        "[ProductMenuFontOutlineColor], " & _
                        "[ProductMenuOutlineSize] " & _
                        "FROM [PosProductMenu]"

            ' Append selection parameters
            For Each objParam In aspParams
                ' Names without the leading '@' are rejected before any SQL is built, and the
                ' exception is wrapped by the general Catch.
                If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' Each parameter becomes one equality condition. For example,
                ' "@ProductMenuParentGuid" becomes "[ProductMenuParentGuid] =
                ' @ProductMenuParentGuid".
                strWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
            Next

            ' With no parameters the statement reads the whole table, as Fill with only a
            ' transaction does.
            If strWhere.Count > 0 Then strSelect &= " WHERE " & Join(strWhere.ToArray(), " AND ")

            ' Fill dataset
            Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                ' Thirty seconds, as elsewhere.
                cmdSelect.CommandTimeout = 30

                ' The parameter objects must not already be part of another command's collection.
                cmdSelect.Parameters.AddRange(aspParams)

                Using adptSql As New SqlDataAdapter(cmdSelect)
                    ' The adapter leaves the caller's open connection open.
                    adptSql.Fill(dsDataSet, "PosProductMenu")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged.
            Throw
        Catch exp As Exception
            ' Other errors are wrapped; the transaction's outcome stays with the caller.
            Throw New ApplicationException("clsDbPosProductMenu.Fill: Error retrieving data from table ""PosProductMenu"": " & exp.Message, exp)
        End Try
    End Sub

    '''<summary>
    '''Fills the "PosProductMenu" table in a dataset within a given transaction.
    '''</summary>
    '''<param name="dsDataSet">The dataset to fill.</param>
    '''<param name="strOrderBy">"ORDER BY"-clause in SQL syntax.</param>
    '''<param name="scConnection">Identifies the current database connection.</param>
    '''<param name="stTransaction">Transaction to associate SqlCommand with.</param>
    '''<param name="aspParams">Fill query selection parameters.</param>
    '''<remarks>For this function to work, the transation must be committed outside of this function.</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
        ' Applies an equality filter and sort within the caller's transaction.
        Try
            ' The WHERE text is built exactly as in the transactional Fill, then the ORDER BY from
            ' OrderByTerm is appended.
            Dim strSelect As String
            Dim objParam As SqlParameter
            Dim strWhere As New List(Of String)

            ' Build select statement
            strSelect = "SELECT " & _
                        "[ProductMenuGuid], " & _
                        "[ProductMenuParentGuid], " & _
                        "[ProductMenuPage], " & _
                        "[ProductMenuXPos], " & _
                        "[ProductMenuYPos], " & _
                        "[ProductMenuWidth], " & _
                        "[ProductMenuHeight], " & _
                        "[ProductMenuText], " & _
                        "[ProductMenuImage], " & _
                        "[ProductMenuProductCode], " & _
                        "[ProductMenuFont], " & _
                        "[ProductMenuFontSize], " & _
                        "[ProductMenuFontStyle], " & _
                        "[ProductMenuFontAlignment], " & _
                        "[ProductMenuFontColor], " & _
                        "[ProductMenuFontOutlineColor], " & _
                        "[ProductMenuOutlineSize] " & _
                        "FROM [PosProductMenu]"

            ' Append selection parameters
            For Each objParam In aspParams
                ' Both the check and the wrapping happen as in the other parameter overloads.
                If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' Matching is by equality only, even for string values; FillLikeSort is the LIKE
                ' counterpart.
                strWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
            Next

            ' With an empty parameter array, the ORDER BY directly follows the FROM clause.
            If strWhere.Count > 0 Then strSelect &= " WHERE " & Join(strWhere.ToArray(), " AND ")

            ' Append order-by clause
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Fill dataset
            Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                ' Same thirty-second limit.
                cmdSelect.CommandTimeout = 30

                ' The values come from the same objects that named the columns.
                cmdSelect.Parameters.AddRange(aspParams)

                Using adptSql As New SqlDataAdapter(cmdSelect)
                    ' Sorted rows are added to the dataset table.
                    adptSql.Fill(dsDataSet, "PosProductMenu")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Thread aborts pass through.
            Throw
        Catch exp As Exception
            ' Errors are wrapped with the cause kept.
            Throw New ApplicationException("clsDbPosProductMenu.Fill: Error retrieving data from table ""PosProductMenu"": " & exp.Message, exp)
        End Try
    End Sub

    '''<summary>
    '''Fills the "PosProductMenu" table in a dataset within a given transaction.
    '''</summary>
    '''<param name="dsDataSet">The dataset to fill.</param>
    '''<param name="scConnection">Identifies the current database connection.</param>
    '''<param name="stTransaction">Transaction to associate SqlCommand with.</param>
    '''<param name="aspParams">Fill query selection parameters.</param>
    '''<remarks>For this function to work, the transation must be committed outside of this function.</remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
        ' Transactional counterpart of FillLike: LIKE for string values, equality otherwise, and
        ' no sort.
        Try
            Dim strSelect As String
            Dim objParam As SqlParameter
            Dim strWhere As New List(Of String)

            ' Build select statement
            strSelect = "SELECT " & _
                        "[ProductMenuGuid], " & _
                        "[ProductMenuParentGuid], " & _
                        "[ProductMenuPage], " & _
                        "[ProductMenuXPos], " & _
                        "[ProductMenuYPos], " & _
                        "[ProductMenuWidth], " & _
                        "[ProductMenuHeight], " & _
                        "[ProductMenuText], " & _
                        "[ProductMenuImage], " & _
                        "[ProductMenuProductCode], " & _
                        "[ProductMenuFont], " & _
                        "[ProductMenuFontSize], " & _
                        "[ProductMenuFontStyle], " & _
                        "[ProductMenuFontAlignment], " & _
                        "[ProductMenuFontColor], " & _
                        "[ProductMenuFontOutlineColor], " & _
                        "[ProductMenuOutlineSize] " & _
                        "FROM [PosProductMenu]"

            ' Append selection parameters
            For Each objParam In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' A Nothing or DBNull value is not a String, so it gets "=" rather than LIKE.
                If TypeOf objParam.Value Is String Then
                    ' Wildcards in string values apply, so "%" alone matches every non-null text
                    ' in that column.
                    strWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] LIKE " & objParam.ParameterName)
                Else
                    ' Non-string values compare by equality.
                    strWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
                End If
            Next

            ' The conditions are combined with AND, so every condition must hold for a row to be
            ' read.
            If strWhere.Count > 0 Then strSelect &= " WHERE " & Join(strWhere.ToArray(), " AND ")

            ' Fill dataset
            Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                ' Thirty seconds.
                cmdSelect.CommandTimeout = 30

                ' These must be parameter objects not already added to another command.
                cmdSelect.Parameters.AddRange(aspParams)

                Using adptSql As New SqlDataAdapter(cmdSelect)
                    ' Rows come back in no guaranteed order because no ORDER BY is added.
                    adptSql.Fill(dsDataSet, "PosProductMenu")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Thread aborts are not wrapped.
            Throw
        Catch exp As Exception
            ' Other failures are wrapped.
            Throw New ApplicationException("clsDbPosProductMenu.Fill: Error retrieving data from table ""PosProductMenu"": " & exp.Message, exp)
        End Try
    End Sub

    '''<summary>
    '''Fills the "PosProductMenu" table in a dataset within a given transaction.
    '''</summary>
    '''<param name="dsDataSet">The dataset to fill.</param>
    '''<param name="strOrderBy">"ORDER BY"-clause in SQL syntax.</param>
    '''<param name="scConnection">Identifies the current database connection.</param>
    '''<param name="stTransaction">Transaction to associate SqlCommand with.</param>
    '''<param name="aspParams">Fill query selection parameters.</param>
    '''<remarks>For this function to work, the transation must be committed outside of this function.</remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
        ' Applies LIKE matching and a sort within the caller's transaction.
        Try
            ' Combines the LIKE matching of FillLike with the ORDER BY of FillSort, on a command
            ' bound to stTransaction.
            Dim strSelect As String
            Dim objParam As SqlParameter
            Dim strWhere As New List(Of String)

            ' Build select statement
            strSelect = "SELECT " & _
                        "[ProductMenuGuid], " & _
                        "[ProductMenuParentGuid], " & _
                        "[ProductMenuPage], " & _
                        "[ProductMenuXPos], " & _
                        "[ProductMenuYPos], " & _
                        "[ProductMenuWidth], " & _
                        "[ProductMenuHeight], " & _
                        "[ProductMenuText], " & _
                        "[ProductMenuImage], " & _
                        "[ProductMenuProductCode], " & _
                        "[ProductMenuFont], " & _
                        "[ProductMenuFontSize], " & _
                        "[ProductMenuFontStyle], " & _
                        "[ProductMenuFontAlignment], " & _
                        "[ProductMenuFontColor], " & _
                        "[ProductMenuFontOutlineColor], " & _
                        "[ProductMenuOutlineSize] " & _
                        "FROM [PosProductMenu]"

            ' Append selection parameters
            For Each objParam In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' The operator depends on each value's runtime type, so the same column can be
                ' matched by LIKE in one call and by = in another.
                If TypeOf objParam.Value Is String Then
                    strWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] LIKE " & objParam.ParameterName)
                Else
                    strWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
                End If
            Next

            ' WHERE precedes the ORDER BY appended next; with no parameters only the sort remains.
            If strWhere.Count > 0 Then strSelect &= " WHERE " & Join(strWhere.ToArray(), " AND ")

            ' Append order-by clause
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Fill dataset
            Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                ' Same timeout.
                cmdSelect.CommandTimeout = 30

                ' The parameter collection is filled from the objects used to build the text.
                cmdSelect.Parameters.AddRange(aspParams)

                Using adptSql As New SqlDataAdapter(cmdSelect)
                    ' Rows arrive sorted into the "PosProductMenu" table.
                    adptSql.Fill(dsDataSet, "PosProductMenu")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Thread aborts are rethrown as is.
            Throw
        Catch exp As Exception
            ' Failures are wrapped, and commit or rollback remains the caller's job.
            Throw New ApplicationException("clsDbPosProductMenu.Fill: Error retrieving data from table ""PosProductMenu"": " & exp.Message, exp)
        End Try
    End Sub

    '''<summary>
    '''Fills the "PosProductMenu" table in a dataset within a given transaction.
    '''</summary>
    '''<param name="dsDataSet">The dataset to fill.</param>
    '''<param name="scConnection">Identifies the current database connection.</param>
    '''<param name="stTransaction">Transaction to associate SqlCommand with.</param>
    '''<param name="guidProductMenuGuid">Identifies ProductMenu.</param>
    '''<remarks>For this function to work, the transation must be committed outside of this function.</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidProductMenuGuid As Guid)
        ' Key lookup inside the caller's transaction, so it can read a row inserted earlier in
        ' that transaction before commit.
        Try
            Dim strSelect As String = "SELECT " & _
                                      "[ProductMenuGuid], " & _
                                      "[ProductMenuParentGuid], " & _
                                      "[ProductMenuPage], " & _
                                      "[ProductMenuXPos], " & _
                                      "[ProductMenuYPos], " & _
                                      "[ProductMenuWidth], " & _
                                      "[ProductMenuHeight], " & _
                                      "[ProductMenuText], " & _
                                      "[ProductMenuImage], " & _
                                      "[ProductMenuProductCode], " & _
                                      "[ProductMenuFont], " & _
                                      "[ProductMenuFontSize], " & _
                                      "[ProductMenuFontStyle], " & _
                                      "[ProductMenuFontAlignment], " & _
                                      "[ProductMenuFontColor], " & _
                                      "[ProductMenuFontOutlineColor], " & _
                                      "[ProductMenuOutlineSize] " & _
                                      "FROM [PosProductMenu] WHERE [ProductMenuGuid] = @ProductMenuGuid"

            Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                ' Thirty seconds.
                cmdSelect.CommandTimeout = 30

                ' A fresh parameter is created per call, typed from the Guid.
                cmdSelect.Parameters.AddWithValue("@ProductMenuGuid", guidProductMenuGuid)

                Using adptSql As New SqlDataAdapter(cmdSelect)
                    ' Matching rows are added to the dataset table.
                    adptSql.Fill(dsDataSet, "PosProductMenu")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Thread aborts pass through.
            Throw
        Catch exp As Exception
            ' Other failures are wrapped with the original kept.
            Throw New ApplicationException("clsDbPosProductMenu.Fill: Error retrieving data from table ""PosProductMenu"": " & exp.Message, exp)
        End Try
    End Sub
#End Region

#Region "Delete"

    '''<summary>
    '''Deletes from the "PosProductMenu" table with primary key.
    '''</summary>
    Friend Shared Sub Delete(ByVal guidProductMenuGuid As Guid)
        ' Uses its own connection built from modGlobals.Connection.PcsConnectionString, so the
        ' delete runs outside any transaction a caller holds and takes effect as soon as the
        ' statement completes.
        Try
            Dim strDelete As String
            strDelete = "DELETE FROM [PosProductMenu] WHERE [ProductMenuGuid] = @ProductMenuGuid"

            Using PosConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' ExecuteNonQuery needs an open connection, and this method owns the connection it
                ' opens here.
                PosConnection.Open()

                Using cmdDelete As New SqlCommand(strDelete, PosConnection)
                    ' Thirty-second limit, as for the reads.
                    cmdDelete.CommandTimeout = 30

                    ' The key is passed as a parameter, not written into the SQL text.
                    cmdDelete.Parameters.AddWithValue("@ProductMenuGuid", guidProductMenuGuid)

                    ' The affected-row count is discarded, so a key that matches nothing ends
                    ' without error.
                    cmdDelete.ExecuteNonQuery()
                End Using

                ' On the normal path the connection is closed here; if anything throws, the Using
                ' block still disposes it.
                PosConnection.Close()
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Thread aborts are rethrown unwrapped.
            Throw
        Catch exp As Exception
            ' Other errors are wrapped with the original kept.
            Throw New ApplicationException("clsDbPosProductMenu.Delete: Error deleting data from table ""PosProductMenu"": " & exp.Message, exp)
        End Try
    End Sub

    '''<summary>
    '''Deletes from the "PosProductMenu" table with parameters.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams As SqlParameter())
        ' Deletes every row matching all given parameters by equality. With an empty parameter
        ' array no WHERE is added, so every row of the table is deleted.
        Try
            Dim strDelete As String
            Dim objParam As SqlParameter
            Dim strWhere As New List(Of String)
            strDelete = "DELETE FROM [PosProductMenu]"

            Using PosConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection is opened before the parameters are checked; a rejected name
                ' still releases it through the Using block.
                PosConnection.Open()

                For Each objParam In aspParams
                    ' A name without '@' stops the method before any DELETE runs, and the error is
                    ' wrapped below.
                    If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                    ' Each parameter becomes "[Column] = @Column". For example,
                    ' "@ProductMenuParentGuid" removes the children of one parent.
                    strWhere.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
                Next

                ' Conditions are joined with AND, so a row must match every parameter to be
                ' deleted.
                If strWhere.Count > 0 Then strDelete &= " WHERE " & Join(strWhere.ToArray(), " AND ")

                Using cmdDelete As New SqlCommand(strDelete, PosConnection)
                    ' Same thirty-second timeout.
                    cmdDelete.CommandTimeout = 30

                    ' The parameter objects must not already belong to another command's
                    ' collection.
                    cmdDelete.Parameters.AddRange(aspParams)

                    ' The number of deleted rows is not returned to the caller.
                    cmdDelete.ExecuteNonQuery()
                End Using

                ' Explicit close on success; Using covers the failure paths.
                PosConnection.Close()
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Thread aborts propagate unchanged.
            Throw
        Catch exp As Exception
            ' Failures, including the parameter-name check, are wrapped as delete errors.
            Throw New ApplicationException("clsDbPosProductMenu.Delete: Error deleting data from table ""PosProductMenu"": " & exp.Message, exp)
        End Try
    End Sub

    '''<summary>
    '''Deletes the given data row(s).
    '''</summary>
    '''<param name="scConnection">Identifies the current database connection.</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal guidProductMenuGuid As Guid)
        ' Runs on the caller's connection, which must already be open and is left open. The
        ' command gets no transaction, so the connection must not have a pending local
        ' transaction.
        Try
            Dim strDelete As String
            strDelete = "DELETE FROM [PosProductMenu] WHERE [ProductMenuGuid] = @ProductMenuGuid"

            Using cmdDelete As New SqlCommand(strDelete, scConnection)
                ' Thirty seconds, as elsewhere.
                cmdDelete.CommandTimeout = 30

                ' A new Guid-typed parameter is created for each call.
                cmdDelete.Parameters.AddWithValue("@ProductMenuGuid", guidProductMenuGuid)

                ' Deleting a key that does not exist completes silently, because the row count is
                ' ignored.
                cmdDelete.ExecuteNonQuery()
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Thread aborts pass through.
            Throw
        Catch exp As Exception
            ' Other errors are wrapped; the caller's connection is not closed here.
            Throw New ApplicationException("clsDbPosProductMenu.Delete: Error deleting data from table ""PosProductMenu"": " & exp.Message, exp)
        End Try
    End Sub
#End Region
#End Region

End Class
