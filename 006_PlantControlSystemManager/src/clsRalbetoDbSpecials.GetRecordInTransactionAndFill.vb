' Loads rows of the Specials table, always the same six columns, into a DataSet table named
' "Specials", through one function and many Fill overloads that differ only in how the query text
' and connection are set up. Filter overloads turn each SqlParameter's name into a column
' condition joined with AND: the plain forms always use "=", while the Like forms use LIKE for
' string values. The Sort forms add an ORDER BY clause built by OrderByTerm after any WHERE.
' Overloads without a connection argument open and dispose their own connection from
' Connection.RalbetoConnectionString; the others run on the caller's connection, and GetRecordLike
' also on the caller's transaction. Every method lets ThreadAbortException pass unchanged and
' wraps any other failure in an ApplicationException that keeps the original as InnerException.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsRalbetoDbSpecials

#Region " ""GetRecord"" Statements "

#Region " GetRecordLike Method "

    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecials
        Try
            ' Assigned only inside the Using blocks below; any failure before that leaves through
            ' the Catch, so the Return never sees it unset.
            Dim dsReturn As clsRalbetoDsSpecials
            Dim strSQL As String
            Dim splItm As SqlParameter
            Dim strList As New List(Of String)

            strSQL = _
                "SELECT " & _
                "[SpecialID], " & _
                "[SpecialDescription], " & _
                "[SpecialStartDate], " & _
                "[SpecialEndDate], " & _
                "[SpecialActive], " & _
                "[SpecialAllLevels] " & _
                "FROM [Specials]"

            ' Each parameter name also serves as the column name, so "@SpecialActive" must match a
            ' real column of Specials or the server rejects the query.
            For Each splItm In aspParams
                ' Names without "@" are rejected here, before any SQL is sent. The check also
                ' keeps the generated placeholder consistent with the stripped column name.
                If Not splItm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & splItm.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on the parameter's
                ' SqlDbType, so a parameter typed as NVarChar but holding an Integer gets "=".
                If TypeOf splItm.Value Is String Then
                    ' Trim with "@" strips that character from both ends, so "@SpecialDescription"
                    ' becomes the column "[SpecialDescription]" and is compared LIKE the
                    ' placeholder "@SpecialDescription".
                    strList.Add( _
                        "[" & splItm.ParameterName.Trim(New Char() {"@"c}) & "] " & _
                        "LIKE " & splItm.ParameterName)
                Else
                    ' Non-string values such as Integer, Boolean or Date are compared for exact
                    ' equality.
                    strList.Add( _
                        "[" & splItm.ParameterName.Trim(New Char() {"@"c}) & "] " & _
                        "= " & splItm.ParameterName)
                End If
            Next
            ' With no parameters the list is empty, no WHERE is added, and every row of the table
            ' is returned.
            If strList.Count > 0 Then
                strSQL &= " WHERE " & Join(strList.ToArray, " AND ")
            End If

            ' The transaction must be passed to the command. SqlClient refuses to run a command
            ' without it on a connection that has a pending transaction.
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Fifteen seconds, the same timeout used by every method here.
                scmCommand.CommandTimeout = 15
                ' The caller's own SqlParameter objects are attached here. A parameter can belong
                ' to only one command's collection, so the same instances should not be passed to
                ' a second call.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' A fresh DataSet on each call, so the result holds only the rows of this
                    ' query.
                    dsReturn = New clsRalbetoDsSpecials
                    ' Rows go into the DataSet table named "Specials". If the connection is
                    ' closed, the adapter opens it for the query and closes it again afterwards.
                    sdaAdapter.Fill(dsReturn, "Specials")
                End Using
            End Using

            Return dsReturn

        Catch ex As ThreadAbortException
            ' Rethrown as is, so a thread abort is not disguised as a data error by the wrapper
            ' below.
            Throw
        Catch ex As Exception
            ' Both SQL failures and the missing-"@" check above end up here, so callers see
            ' ApplicationException in either case, with the prefix shown and the original in
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbSpecials.GetRecord: " & _
                "Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Function

#End Region 'GetRecordLike Method

#End Region '""GetRecord"" Statements

#Region " ""Fill"" Statements "

#Region " Fill Method "

    ''' <summary>
    ''' Reads the whole table on a connection of its own. Rows are merged into the caller's
    ''' "Specials" table: if that table has a primary key, rows with a matching key are refreshed
    ''' rather than added twice.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try
            Dim strSQL As String

            strSQL = _
                "SELECT " & _
                "[SpecialID], " & _
                "[SpecialDescription], " & _
                "[SpecialStartDate], " & _
                "[SpecialEndDate], " & _
                "[SpecialActive], " & _
                "[SpecialAllLevels] " & _
                "FROM [Specials]"

            ' A new connection per call; the Using guarantees it is disposed even when Open or
            ' Fill throws.
            Using sqlconConnection As New SqlConnection(Connection.RalbetoConnectionString)
                ' Opened explicitly so the adapter uses it as is and the explicit Close below ends
                ' it.
                sqlconConnection.Open()
                Using scmCommand As New SqlCommand(strSQL, sqlconConnection)
                    scmCommand.CommandTimeout = 15
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "Specials")
                    End Using
                End Using
                ' Dispose at End Using would close it too, so the connection is also released on
                ' the exception path.
                sqlconConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.Fill: " & _
                    "Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Sub

#End Region 'Fill Method

#Region " FillSort Method "

    ''' <summary>
    ''' strOrderBy is inserted into the SQL text as given. It must be a valid ORDER BY list,
    ''' such as "[SpecialStartDate] DESC, [SpecialID]". An empty string leaves the rows
    ''' unsorted.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        ' The ORDER BY text comes from OrderByTerm applied to strOrderBy. No WHERE is built, so
        ' all rows come back in that order.
        Try
            Dim strSQL As String

            ' ORDER BY follows FROM directly because this overload has no filter.
            strSQL = _
                "SELECT " & _
                "[SpecialID], " & _
                "[SpecialDescription], " & _
                "[SpecialStartDate], " & _
                "[SpecialEndDate], " & _
                "[SpecialActive], " & _
                "[SpecialAllLevels] " & _
                "FROM [Specials] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlconConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlconConnection.Open()
                Using scmCommand As New SqlCommand(strSQL, sqlconConnection)
                    scmCommand.CommandTimeout = 15
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "Specials")
                    End Using
                End Using
                sqlconConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            ' All Fill, Sort and Like variants share this "clsRalbetoDbSpecials.Fill" prefix, so
            ' the message alone does not identify the overload; the inner exception keeps the
            ' original detail.
            Throw New ApplicationException("clsRalbetoDbSpecials.Fill: " & _
                    "Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Sub

#End Region 'FillSort Method

#Region " Fill (aspParams) Method "

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim splItm As SqlParameter
            Dim strList As New List(Of String)

            strSQL = _
                "SELECT " & _
                "[SpecialID], " & _
                "[SpecialDescription], " & _
                "[SpecialStartDate], " & _
                "[SpecialEndDate], " & _
                "[SpecialActive], " & _
                "[SpecialAllLevels] " & _
                "FROM [Specials]"

            ' An exception thrown here, before the connection is opened, is still wrapped by the
            ' Catch below.
            For Each splItm In aspParams
                If Not splItm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & splItm.ParameterName)
                End If
                ' Each condition reads "[Column] = @Column", with the column taken from the
                ' parameter name without "@".
                strList.Add( _
                    "[" & splItm.ParameterName.Trim(New Char() {"@"c}) & "] " & _
                    "= " & splItm.ParameterName)
            Next
            ' An empty parameter array leaves the query unfiltered.
            If strList.Count > 0 Then
                strSQL &= " WHERE " & Join(strList.ToArray, " AND ")
            End If

            Using sqlconConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlconConnection.Open()
                Using scmCommand As New SqlCommand(strSQL, sqlconConnection)
                    scmCommand.CommandTimeout = 15
                    ' The placeholders in the WHERE text are bound by name to these same parameter
                    ' objects.
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "Specials")
                    End Using
                End Using
                sqlconConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.Fill: " & _
                    "Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Sub

#End Region 'Fill (aspParams) Method

#Region " FillSort (aspParams) Method "

    ''' <summary>
    ''' The equality filter of the parameter overload plus sorting. The WHERE clause is built first
    ''' because SQL requires ORDER BY to come last.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                        ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim splItm As SqlParameter
            Dim strList As New List(Of String)

            strSQL = _
                "SELECT " & _
                "[SpecialID], " & _
                "[SpecialDescription], " & _
                "[SpecialStartDate], " & _
                "[SpecialEndDate], " & _
                "[SpecialActive], " & _
                "[SpecialAllLevels] " & _
                "FROM [Specials]"

            ' Same name rule and equality conditions as the unsorted parameter overload.
            For Each splItm In aspParams
                If Not splItm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & splItm.ParameterName)
                End If
                strList.Add( _
                    "[" & splItm.ParameterName.Trim(New Char() {"@"c}) & "] " & _
                    "= " & splItm.ParameterName)
            Next
            If strList.Count > 0 Then
                strSQL &= " WHERE " & Join(strList.ToArray, " AND ")
            End If
            ' Appended after the optional WHERE. With no parameters the text becomes "FROM
            ' [Specials] ORDER BY ...".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Own connection, opened and disposed within this call.
            Using sqlconConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlconConnection.Open()
                Using scmCommand As New SqlCommand(strSQL, sqlconConnection)
                    scmCommand.CommandTimeout = 15
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "Specials")
                    End Using
                End Using
                sqlconConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.Fill: " & _
                    "Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Sub

#End Region 'FillSort (aspParams) Method

#Region " FillLike Method "

    ''' <summary>
    ''' The LIKE filter of GetRecordLike, but on a connection of its own, without a transaction,
    ''' filling the caller's DataSet instead of returning one.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim splItm As SqlParameter
            Dim strList As New List(Of String)

            strSQL = _
                "SELECT " & _
                "[SpecialID], " & _
                "[SpecialDescription], " & _
                "[SpecialStartDate], " & _
                "[SpecialEndDate], " & _
                "[SpecialActive], " & _
                "[SpecialAllLevels] " & _
                "FROM [Specials]"

            ' The name check runs for every parameter before any condition is used, so one bad
            ' name aborts the whole query.
            For Each splItm In aspParams
                If Not splItm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & splItm.ParameterName)
                End If
                ' A string value such as "%Weekend%" makes a pattern match, and a string with no
                ' wildcard behaves as an equality test under LIKE rules.
                If TypeOf splItm.Value Is String Then
                    strList.Add( _
                        "[" & splItm.ParameterName.Trim(New Char() {"@"c}) & "] " & _
                        "LIKE " & splItm.ParameterName)
                Else
                    strList.Add( _
                        "[" & splItm.ParameterName.Trim(New Char() {"@"c}) & "] " & _
                        "= " & splItm.ParameterName)
                End If
            Next
            ' Conditions are ANDed, so each added parameter narrows the result further.
            If strList.Count > 0 Then
                strSQL &= " WHERE " & Join(strList.ToArray, " AND ")
            End If

            Using sqlconConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlconConnection.Open()
                Using scmCommand As New SqlCommand(strSQL, sqlconConnection)
                    scmCommand.CommandTimeout = 15
                    ' Parameter values reach the server as parameters. Only their names are
                    ' spliced into the SQL text.
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "Specials")
                    End Using
                End Using
                sqlconConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.Fill: " & _
                    "Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Sub

#End Region 'FillLike Method

#Region " FillLikeSort Method "

    ''' <summary>
    ''' Combines the LIKE-for-strings filter with the ORDER BY from OrderByTerm, on a connection of
    ''' its own.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                        ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim splItm As SqlParameter
            Dim strList As New List(Of String)

            strSQL = _
                "SELECT " & _
                "[SpecialID], " & _
                "[SpecialDescription], " & _
                "[SpecialStartDate], " & _
                "[SpecialEndDate], " & _
                "[SpecialActive], " & _
                "[SpecialAllLevels] " & _
                "FROM [Specials]"

            ' String values get LIKE, every other value gets "=", exactly as in FillLike.
            For Each splItm In aspParams
                If Not splItm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & splItm.ParameterName)
                End If
                If TypeOf splItm.Value Is String Then
                    strList.Add( _
                        "[" & splItm.ParameterName.Trim(New Char() {"@"c}) & "] " & _
                        "LIKE " & splItm.ParameterName)
                Else
                    strList.Add( _
                        "[" & splItm.ParameterName.Trim(New Char() {"@"c}) & "] " & _
                        "= " & splItm.ParameterName)
                End If
            Next
            If strList.Count > 0 Then
                strSQL &= " WHERE " & Join(strList.ToArray, " AND ")
            End If
            ' ORDER BY goes after the optional WHERE. Example: one string parameter
            ' @SpecialDescription gives "... WHERE [SpecialDescription] LIKE @SpecialDescription
            ' ORDER BY " followed by OrderByTerm's text.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlconConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlconConnection.Open()
                Using scmCommand As New SqlCommand(strSQL, sqlconConnection)
                    scmCommand.CommandTimeout = 15
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "Specials")
                    End Using
                End Using
                sqlconConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.Fill: " & _
                    "Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Sub

#End Region 'FillLikeSort Method

#Region " Fill (intSpecialID) Method "

    ''' <summary>
    ''' Loads the rows whose SpecialID equals intSpecialID. The WHERE text is fixed, and only the
    ''' value is supplied at run time.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intSpecialID As Integer)
        Try
            Dim strSQL As String

            ' The placeholder "@SpecialID" here must match the name given to AddWithValue below.
            strSQL = _
                "SELECT " & _
                "[SpecialID], " & _
                "[SpecialDescription], " & _
                "[SpecialStartDate], " & _
                "[SpecialEndDate], " & _
                "[SpecialActive], " & _
                "[SpecialAllLevels] " & _
                "FROM [Specials] " & _
                "WHERE [SpecialID] = " & _
                    "@SpecialID"

            Using sqlconConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlconConnection.Open()
                Using scmCommand As New SqlCommand(strSQL, sqlconConnection)
                    scmCommand.CommandTimeout = 15
                    ' AddWithValue infers the SQL type from the Integer argument, so the
                    ' comparison is made as an int.
                    scmCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "Specials")
                    End Using
                End Using
                sqlconConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.Fill: " & _
                    "Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Sub

#End Region 'Fill (intSpecialID) Method

#Region " FillSort (intSpecialID) Method "

    ''' <summary>
    ''' The SpecialID filter plus the ORDER BY from OrderByTerm, which only makes a difference if
    ''' more than one row shares the ID.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                        ByVal intSpecialID As Integer)
        Try
            Dim strSQL As String

            ' The space after "@SpecialID" keeps the placeholder from running into "ORDER BY".
            strSQL = _
                "SELECT " & _
                "[SpecialID], " & _
                "[SpecialDescription], " & _
                "[SpecialStartDate], " & _
                "[SpecialEndDate], " & _
                "[SpecialActive], " & _
                "[SpecialAllLevels] " & _
                "FROM [Specials] " & _
                "WHERE [SpecialID] = " & _
                    "@SpecialID " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlconConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlconConnection.Open()
                Using scmCommand As New SqlCommand(strSQL, sqlconConnection)
                    scmCommand.CommandTimeout = 15
                    ' Bound after the command is built, with the name used in the SQL text.
                    scmCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "Specials")
                    End Using
                End Using
                sqlconConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.Fill: " & _
                    "Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Sub

#End Region 'FillSort (intSpecialID) Method

#End Region '""Fill"" Statements

#Region " ""Fill (scConnection)"" Statements "

#Region " Fill (scConnection) Method "

    ''' <summary>
    ''' Whole-table read on a connection owned by the caller, which this method neither opens,
    ''' closes nor disposes. No transaction is attached, so a connection with a pending transaction
    ''' makes SqlClient reject the command; GetRecordLike covers that case.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection)
        Try
            Dim strSQL As String

            strSQL = _
                "SELECT " & _
                "[SpecialID], " & _
                "[SpecialDescription], " & _
                "[SpecialStartDate], " & _
                "[SpecialEndDate], " & _
                "[SpecialActive], " & _
                "[SpecialAllLevels] " & _
                "FROM [Specials]"

            ' Only the command and adapter are disposed here, and the connection stays with the
            ' caller.
            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' If the caller's connection is closed, Fill opens it for the query and closes
                    ' it again. If it is already open, it is left open.
                    sdaAdapter.Fill(dsDataSet, "Specials")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.Fill: " & _
                    "Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Sub

#End Region 'Fill (scConnection) Method

#Region " FillSort (scConnection) Method "

    ''' <summary>
    ''' Sorted whole-table read on the caller's connection. OrderByTerm supplies the text after
    ''' ORDER BY.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection)
        Try
            Dim strSQL As String

            strSQL = _
                "SELECT " & _
                "[SpecialID], " & _
                "[SpecialDescription], " & _
                "[SpecialStartDate], " & _
                "[SpecialEndDate], " & _
                "[SpecialActive], " & _
                "[SpecialAllLevels] " & _
                "FROM [Specials] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            ' Same connection handling as the unsorted caller-connection overload: the connection
            ' is borrowed, not owned.
            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    sdaAdapter.Fill(dsDataSet, "Specials")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.Fill: " & _
                    "Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Sub

#End Region 'FillSort (scConnection) Method

#Region " Fill (scConnection, aspParams) Method "

    ''' <summary>
    ''' Equality filter from the parameters, run on the caller's connection with no transaction
    ''' attached.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim splItm As SqlParameter
            Dim strList As New List(Of String)

            strSQL = _
                "SELECT " & _
                "[SpecialID], " & _
                "[SpecialDescription], " & _
                "[SpecialStartDate], " & _
                "[SpecialEndDate], " & _
                "[SpecialActive], " & _
                "[SpecialAllLevels] " & _
                "FROM [Specials]"

            ' Same "@" requirement and name-to-column mapping as the self-connecting overloads.
            For Each splItm In aspParams
                If Not splItm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & splItm.ParameterName)
                End If
                strList.Add( _
                    "[" & splItm.ParameterName.Trim(New Char() {"@"c}) & "] " & _
                    "= " & splItm.ParameterName)
            Next
            If strList.Count > 0 Then
                ' Example: a single parameter @SpecialID gives "FROM [Specials] WHERE [SpecialID]
                ' = @SpecialID".
                strSQL &= " WHERE " & Join(strList.ToArray, " AND ")
            End If

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 15
                ' As elsewhere, these parameter objects become owned by this command's collection.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    sdaAdapter.Fill(dsDataSet, "Specials")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.Fill: " & _
                    "Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Sub

#End Region 'Fill (scConnection, aspParams) Method

#Region " FillSort (scConnection, aspParams) Method "

    ''' <summary>
    ''' Equality filter plus ORDER BY, on the caller's connection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim splItm As SqlParameter
            Dim strList As New List(Of String)

            strSQL = _
                "SELECT " & _
                "[SpecialID], " & _
                "[SpecialDescription], " & _
                "[SpecialStartDate], " & _
                "[SpecialEndDate], " & _
                "[SpecialActive], " & _
                "[SpecialAllLevels] " & _
                "FROM [Specials]"

            ' Each parameter, string or not, becomes an "=" condition here.
            For Each splItm In aspParams
                If Not splItm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & splItm.ParameterName)
                End If
                strList.Add( _
                    "[" & splItm.ParameterName.Trim(New Char() {"@"c}) & "] " & _
                    "= " & splItm.ParameterName)
            Next
            If strList.Count > 0 Then
                strSQL &= " WHERE " & Join(strList.ToArray, " AND ")
            End If
            ' Added last so the clause order stays FROM, WHERE, ORDER BY.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Borrows the caller's connection, which stays open or closed as it was before the
            ' call.
            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    sdaAdapter.Fill(dsDataSet, "Specials")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.Fill: " & _
                    "Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Sub

#End Region 'FillSort (scConnection, aspParams) Method

#Region " FillLike (scConnection, aspParams) Method "

    ''' <summary>
    ''' The LIKE-for-strings filter on the caller's connection, without a transaction.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim splItm As SqlParameter
            Dim strList As New List(Of String)

            strSQL = _
                "SELECT " & _
                "[SpecialID], " & _
                "[SpecialDescription], " & _
                "[SpecialStartDate], " & _
                "[SpecialEndDate], " & _
                "[SpecialActive], " & _
                "[SpecialAllLevels] " & _
                "FROM [Specials]"

            For Each splItm In aspParams
                If Not splItm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & splItm.ParameterName)
                End If
                ' A value of DBNull or Nothing is not a String, so it takes the "=" branch.
                If TypeOf splItm.Value Is String Then
                    strList.Add( _
                        "[" & splItm.ParameterName.Trim(New Char() {"@"c}) & "] " & _
                        "LIKE " & splItm.ParameterName)
                Else
                    strList.Add( _
                        "[" & splItm.ParameterName.Trim(New Char() {"@"c}) & "] " & _
                        "= " & splItm.ParameterName)
                End If
            Next
            ' No parameters means no WHERE and the full table.
            If strList.Count > 0 Then
                strSQL &= " WHERE " & Join(strList.ToArray, " AND ")
            End If

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 15
                ' Values are bound only now, after the SQL text is complete.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    sdaAdapter.Fill(dsDataSet, "Specials")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.Fill: " & _
                    "Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Sub

#End Region 'FillLike (scConnection, aspParams) Method

#Region " FillLikeSort (scConnection, aspParams) Method "

    ''' <summary>
    ''' The LIKE filter plus ORDER BY, on the caller's connection. It is the sorted counterpart of
    ''' the FillLike overload above.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim splItm As SqlParameter
            Dim strList As New List(Of String)

            strSQL = _
                "SELECT " & _
                "[SpecialID], " & _
                "[SpecialDescription], " & _
                "[SpecialStartDate], " & _
                "[SpecialEndDate], " & _
                "[SpecialActive], " & _
                "[SpecialAllLevels] " & _
                "FROM [Specials]"

            ' Parameter validation and condition building as in FillLike.
            For Each splItm In aspParams
                If Not splItm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & splItm.ParameterName)
                End If
                If TypeOf splItm.Value Is String Then
                    strList.Add( _
                        "[" & splItm.ParameterName.Trim(New Char() {"@"c}) & "] " & _
                        "LIKE " & splItm.ParameterName)
                Else
                    strList.Add( _
                        "[" & splItm.ParameterName.Trim(New Char() {"@"c}) & "] " & _
                        "= " & splItm.ParameterName)
                End If
            Next
            If strList.Count > 0 Then
                strSQL &= " WHERE " & Join(strList.ToArray, " AND ")
            End If
            ' OrderByTerm's result is appended after any WHERE, so sorting applies to the filtered
            ' rows only.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Command runs on the caller's connection with no transaction argument.
            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    sdaAdapter.Fill(dsDataSet, "Specials")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.Fill: " & _
                    "Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Sub

#End Region 'FillLikeSort (scConnection, aspParams) Method

#Region " Fill (scConnection, intSpecialID) Method "

    ''' <summary>
    ''' Loads the rows with a given SpecialID on the caller's connection; the connection's state is
    ''' the caller's responsibility.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal intSpecialID As Integer)
        Try
            Dim strSQL As String

            ' The fixed WHERE text uses the same placeholder that is bound below.
            strSQL = _
                "SELECT " & _
                "[SpecialID], " & _
                "[SpecialDescription], " & _
                "[SpecialStartDate], " & _
                "[SpecialEndDate], " & _
                "[SpecialActive], " & _
                "[SpecialAllLevels] " & _
                "FROM [Specials] " & _
                "WHERE [SpecialID] = " & _
                    "@SpecialID"

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 15
                ' Integer value, so AddWithValue types the parameter as int.
                scmCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    sdaAdapter.Fill(dsDataSet, "Specials")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.Fill: " & _
                    "Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Sub

#End Region 'Fill (scConnection, intSpecialID) Method

#Region " FillSort (scConnection, intSpecialID) Method "

    ''' <summary>
    ''' ID lookup with ordering on the caller's connection. The ORDER BY text comes from
    ''' OrderByTerm.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal intSpecialID As Integer)
        Try
            Dim strSQL As String

            ' The trailing space after "@SpecialID" separates it from the ORDER BY keyword.
            strSQL = _
                "SELECT " & _
                "[SpecialID], " & _
                "[SpecialDescription], " & _
                "[SpecialStartDate], " & _
                "[SpecialEndDate], " & _
                "[SpecialActive], " & _
                "[SpecialAllLevels] " & _
                "FROM [Specials] " & _
                "WHERE [SpecialID] = " & _
                    "@SpecialID " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 15
                ' The only value bound. The ordering text is already part of the SQL string.
                scmCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    sdaAdapter.Fill(dsDataSet, "Specials")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.Fill: " & _
                    "Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Sub

#End Region 'FillSort (scConnection, intSpecialID) Method

#End Region '""Fill (scConnection)"" Statements

End Class
