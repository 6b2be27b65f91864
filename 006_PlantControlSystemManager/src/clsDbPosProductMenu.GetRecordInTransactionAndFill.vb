' Reads rows of the PosProductMenu table into DataSets; every query selects the same seventeen
' columns, and the methods differ only in filtering, sorting and which connection runs the
' command. GetRecord and GetRecordLike run on the caller's open connection and transaction and
' return a new clsDsPosProductMenu. The Fill family loads into a DataSet the caller supplies,
' using either a caller's connection or one opened from Connection.PcsConnectionString and closed
' before returning. Filters come from a key Guid or from SqlParameter objects whose names, minus
' the '@', become column names joined with AND. Every error except a thread abort reaches the
' caller as an ApplicationException wrapping the original.
Option Explicit On
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Collections.Generic
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPosProductMenu


    ''' <summary>
    ''' Retuns DataSet containing one or more records.
    ''' </summary>
    ''' <remarks>Remember to Dispose of the dataset after binding to a DataGrid.</remarks>
    ''' <param name="scConnection">SqlConnection: An open database connection to be used.</param>
    ''' <param name="stTransaction">SqlTransaction: A transaction (on the connection) where this command should runwithin.</param>
    ''' <param name="guidProductMenuGuid">System.Guid[ , Primary Key]: The records matching this value will be returned.</param>
    ''' <returns>clsDsPosProductMenu: Strongly-typed DataSet with table[s] customized for PosProductMenu.</returns>
    Friend Shared Overloads Function GetRecord( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal guidProductMenuGuid As System.Guid) _
            As clsDsPosProductMenu

        ' Everything inside this Try is caught by the two Catch blocks below, including SQL errors
        ' and a closed or mismatched connection.
        Try
            Const strSQL As String = _
                    "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] " & _
                    "FROM [PosProductMenu] " & _
                    "WHERE [ProductMenuGuid] = @ProductMenuGuid"

            ' The transaction must be the one pending on scConnection. SqlClient refuses to run a
            ' command on a connection with a pending local transaction unless the command is
            ' enlisted in it. Enlisted, the read also sees that transaction's own uncommitted
            ' changes.
            Using cmSQL As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is in seconds and equals SqlCommand's default. A query running
                ' longer raises a SqlException, which the Catch below wraps.
                cmSQL.CommandTimeout = 30

                ' AddWithValue infers UniqueIdentifier from the Guid. A key with no matching row
                ' gives an empty table, not an error, so callers must check the row count
                ' themselves.
                cmSQL.Parameters.AddWithValue("@ProductMenuGuid", guidProductMenuGuid)

                Using adData As New SqlDataAdapter(cmSQL)
                    Dim dsDataSet As New clsDsPosProductMenu

                    ' Naming the table PosProductMenu makes Fill load that table in the DataSet
                    ' instead of a default-named Table, so the rows land where the typed DataSet
                    ' expects them.
                    adData.Fill(dsDataSet, "PosProductMenu")

                    ' OK...
                    Return dsDataSet
                End Using
            End Using

        Catch xcp As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so its type is kept. The runtime would raise it
            ' again at the end of the Catch in any case.
            Throw

        Catch xcp As Exception
            ' Any other error, including the ApplicationException thrown by checks inside the Try,
            ' is wrapped with the method and table names. The original exception stays in
            ' InnerException.
            Throw New ApplicationException( _
                    "clsDbPosProductMenu.GetRecord: " & _
                            "Error retrieving data from table ""PosProductMenu"": " & _
                            xcp.Message, _
                    xcp)

        Finally

        End Try
    End Function 'GetRecord


    ''' <summary>
    ''' Retuns DataSet containing one or more records.
    ''' </summary>
    ''' <remarks>Remember to Dispose of the dataset after binding to a DataGrid.</remarks>
    ''' <param name="scConnection">SqlConnection: An open database connection to be used.</param>
    ''' <param name="stTransaction">SqlTransaction: A transaction (on the connection) where this command should runwithin.</param>
    ''' <param name="aspParams">SqlParameter(): The records matching these values will be returned.</param>
    ''' <returns>clsDsPosProductMenu: Strongly-typed DataSet with table[s] customized for PosProductMenu.</returns>
    Friend Shared Overloads Function GetRecord( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsPosProductMenu

        Try

            ' Holds one comparison per parameter. They are joined with AND below, so a row must
            ' match every parameter to be returned.
            Dim astrWhere As New List(Of String)()

            Const strSQLCore As String = _
                    "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] " & _
                    "FROM [PosProductMenu]"

            Dim strSQL As String = strSQLCore
            For Each spParam As SqlParameter In aspParams
                ' The '@' check matters because the same name serves two roles: it is the SQL
                ' placeholder and, with the '@' trimmed, the column name. This exception is thrown
                ' inside the Try, so it reaches the caller wrapped.
                If Not spParam.ParameterName.StartsWith("@") Then Throw _
                            New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                    spParam.ParameterName)

                ' The column part of the name goes into the SQL text itself and is not bound, so
                ' names must be real PosProductMenu columns; an unknown name fails in SQL Server.
                ' Example: @ProductMenuPage with value 2 adds "[ProductMenuPage] =
                ' @ProductMenuPage", and the value 2 is bound.
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next 'spParam

            ' With no parameters the WHERE is left out and the whole table is returned. Two
            ' parameters, @ProductMenuPage and @ProductMenuParentGuid, give " WHERE
            ' [ProductMenuPage] = @ProductMenuPage AND [ProductMenuParentGuid] =
            ' @ProductMenuParentGuid".
            If (astrWhere.Count > 0) Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using cmSQL As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSQL.CommandTimeout = 30

                ' The caller's own SqlParameter objects are added, not copies. SqlClient rejects a
                ' parameter already held by another command's collection with an
                ' ArgumentException, so pass new parameter objects to each call.
                cmSQL.Parameters.AddRange(aspParams)

                Using adData As New SqlDataAdapter(cmSQL)
                    Dim dsDataSet As New clsDsPosProductMenu

                    ' The returned DataSet belongs to the caller; only the adapter and the command
                    ' are disposed by the Using blocks on the way out.
                    adData.Fill(dsDataSet, "PosProductMenu")

                    ' OK...
                    Return dsDataSet
                End Using
            End Using

        Catch xcp As System.Threading.ThreadAbortException
            Throw

        Catch xcp As Exception
            Throw New ApplicationException( _
                    "clsDbPosProductMenu.GetRecord: " & _
                            "Error retrieving data from table ""PosProductMenu"": " & _
                            xcp.Message, _
                    xcp)

        Finally

        End Try
    End Function 'GetRecord


    ''' <summary>
    ''' Retuns DataSet containing one or more records.
    ''' </summary>
    ''' <remarks>Remember to Dispose of the dataset after binding to a DataGrid.</remarks>
    ''' <param name="scConnection">SqlConnection: An open database connection to be used.</param>
    ''' <param name="stTransaction">SqlTransaction: A transaction (on the connection) where this command should runwithin.</param>
    ''' <param name="aspParams">SqlParameter(): The records with STRING-valued fields matching these values will be returned.</param>
    ''' <returns>clsDsPosProductMenu: Strongly-typed DataSet with table[s] customized for PosProductMenu.</returns>
    Friend Shared Overloads Function GetRecordLike( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsPosProductMenu

        Try

            ' The same WHERE building as GetRecord, except that the operator depends on each
            ' parameter's value type.
            Dim astrWhere As New List(Of String)()

            Const strSQLCore As String = _
                    "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] " & _
                    "FROM [PosProductMenu]"

            Dim strSQL As String = strSQLCore
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw _
                            New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                    spParam.ParameterName)

                ' String values use LIKE, so wildcards in the value decide the match. For example,
                ' @ProductMenuText with "Cola%" matches every text starting with Cola, while a
                ' value without % or _ acts like equality.
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Every value that is not a .NET String uses '='. This includes Nothing,
                    ' DBNull and a SqlString, since TypeOf tests the runtime type.
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next 'spParam

            If (astrWhere.Count > 0) Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using cmSQL As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSQL.CommandTimeout = 30

                ' The parameters are added as given, with the same one-collection rule as in
                ' GetRecord.
                cmSQL.Parameters.AddRange(aspParams)

                Using adData As New SqlDataAdapter(cmSQL)
                    Dim dsDataSet As New clsDsPosProductMenu

                    adData.Fill(dsDataSet, "PosProductMenu")

                    ' OK...
                    Return dsDataSet
                End Using
            End Using

        Catch xcp As System.Threading.ThreadAbortException
            Throw

        Catch xcp As Exception
            Throw New ApplicationException( _
                    "clsDbPosProductMenu.GetRecord: " & _
                            "Error retrieving data from table ""PosProductMenu"": " & _
                            xcp.Message, _
                    xcp)

        Finally

        End Try
    End Function 'GetRecordLike

    ''' <summary>
    ''' Loads the entire table into the caller's DataSet on a connection used only for this call.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

        Try
            Const strSQL As String = _
                    "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] " & _
                    "FROM [PosProductMenu]"

            ' The connection string is read at each call. The nested Using blocks dispose the
            ' adapter, command and connection in reverse order, even when Fill throws.
            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmSQL As New SqlCommand(strSQL, cnConnection)
                    cmSQL.CommandTimeout = 30
                    Using adData As New SqlDataAdapter(cmSQL)
                        ' Fill adds rows to an existing PosProductMenu table rather than replacing
                        ' it. Without a primary key on that table, loading twice into the same
                        ' DataSet doubles each row, so clear the table before reloading.
                        adData.Fill(dsDataSet, "PosProductMenu")
                    End Using 'adData
                End Using 'cmSQL

                ' Closing here returns the connection before Dispose runs at End Using. Dispose
                ' alone would also close it.
                cnConnection.Close()
            End Using 'cnConnection

        Catch xcp As System.Threading.ThreadAbortException
            Throw

        Catch xcp As Exception
            Throw New ApplicationException( _
                    "clsDbPosProductMenu.Fill: " & _
                            "Error retrieving data from table ""PosProductMenu"": " & _
                            xcp.Message, _
                    xcp)

        Finally

        End Try
    End Sub 'Fill

    ''' <summary>
    ''' Loads the whole table in the order given by strOrderBy, on a private connection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String)

        Try
            ' The sort text is joined into the SQL as it stands, so it may hold only column
            ' names, each with an optional ASC or DESC. "[ProductMenuPage], [ProductMenuYPos]
            ' DESC" passes, while any quote, semicolon, dash or parenthesis throws here
            ' before any SQL is built.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then _
                    Throw New ApplicationException("Invalid sort expression: " & strOrderBy)

            ' OrderByTerm supplies the text after ORDER BY. A sort text that fails the pattern
            ' never gets here, because the check above throws and the Catch below wraps that
            ' exception.
            Dim strSQL As String = _
                    "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] " & _
                    "FROM [PosProductMenu] " & _
                    "ORDER BY " & OrderByTerm(strOrderBy)

            ' Opens, uses and closes its own connection, so no caller transaction applies to this
            ' read.
            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmSQL As New SqlCommand(strSQL, cnConnection)
                    cmSQL.CommandTimeout = 30
                    Using adData As New SqlDataAdapter(cmSQL)
                        adData.Fill(dsDataSet, "PosProductMenu")
                    End Using 'adData
                End Using 'cmSQL

                cnConnection.Close()
            End Using 'cnConnection

        Catch xcp As System.Threading.ThreadAbortException
            Throw

        Catch xcp As Exception
            Throw New ApplicationException( _
                    "clsDbPosProductMenu.Fill: " & _
                            "Error retrieving data from table ""PosProductMenu"": " & _
                            xcp.Message, _
                    xcp)

        Finally

        End Try
    End Sub 'FillSort

    ''' <summary>
    ''' Loads the rows matching every given parameter into the caller's DataSet, on a private
    ''' connection.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim astrWhere As New List(Of String)()

            Dim strSQL As String = _
                    "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] " & _
                    "FROM [PosProductMenu]"

            ' This loop applies the '@' rule and the column naming of GetRecord; an empty
            ' ParamArray loads every row.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw _
                            New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                    spParam.ParameterName)

                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next 'spParam

            If (astrWhere.Count > 0) Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' The filter SQL is finished before the connection opens, so a badly named parameter
            ' throws without opening a connection.
            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmSQL As New SqlCommand(strSQL, cnConnection)
                    cmSQL.CommandTimeout = 30

                    ' Each SqlParameter object can be held by only one command's collection, so
                    ' build new ones for every call.
                    cmSQL.Parameters.AddRange(aspParams)

                    Using adData As New SqlDataAdapter(cmSQL)
                        ' Rows are appended to any PosProductMenu table already in dsDataSet, as
                        ' in the parameterless Fill.
                        adData.Fill(dsDataSet, "PosProductMenu")
                    End Using 'adData
                End Using 'cmSQL

                cnConnection.Close()
            End Using 'cnConnection

        Catch xcp As System.Threading.ThreadAbortException
            Throw

        Catch xcp As Exception
            Throw New ApplicationException( _
                    "clsDbPosProductMenu.Fill: " & _
                            "Error retrieving data from table ""PosProductMenu"": " & _
                            xcp.Message, _
                    xcp)

        Finally

        End Try
    End Sub 'Fill

    ''' <summary>
    ''' Filters by equality on every parameter, sorts by strOrderBy, and loads the result into the
    ''' caller's DataSet.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try
            ' Same sort-text rule as the other FillSort overloads: only column names, each with an
            ' optional ASC or DESC, checked before the string is built.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then _
                    Throw New ApplicationException("Invalid sort expression: " & strOrderBy)

            Dim astrWhere As New List(Of String)()

            Dim strSQL As String = _
                    "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] " & _
                    "FROM [PosProductMenu]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw _
                            New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                    spParam.ParameterName)

                ' Equality only here; FillLikeSort is the variant that switches to LIKE for string
                ' values.
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next 'spParam

            If (astrWhere.Count > 0) Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' ORDER BY must follow WHERE in SQL, so it is appended only after the filter. For
            ' example, the filter @ProductMenuPage and the sort "[ProductMenuYPos]" give "...
            ' WHERE [ProductMenuPage] = @ProductMenuPage ORDER BY " followed by what OrderByTerm
            ' returns.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmSQL As New SqlCommand(strSQL, cnConnection)
                    cmSQL.CommandTimeout = 30

                    ' The parameters are bound after the SQL text is built. The text names them
                    ' only by placeholder, so their values never enter the string.
                    cmSQL.Parameters.AddRange(aspParams)

                    Using adData As New SqlDataAdapter(cmSQL)
                        adData.Fill(dsDataSet, "PosProductMenu")
                    End Using 'adData
                End Using 'cmSQL

                cnConnection.Close()
            End Using 'cnConnection

        Catch xcp As System.Threading.ThreadAbortException
            Throw

        Catch xcp As Exception
            Throw New ApplicationException( _
                    "clsDbPosProductMenu.Fill: " & _
                            "Error retrieving data from table ""PosProductMenu"": " & _
                            xcp.Message, _
                    xcp)

        Finally

        End Try
    End Sub 'FillSort

    ''' <summary>
    ''' Loads the rows matching all parameters, with LIKE for string values, on a private
    ''' connection.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim astrWhere As New List(Of String)()

            Dim strSQL As String = _
                    "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] " & _
                    "FROM [PosProductMenu]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw _
                            New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                    spParam.ParameterName)

                ' As in GetRecordLike, a String value must carry its own % or _ wildcards to match
                ' more than one exact text.
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next 'spParam

            If (astrWhere.Count > 0) Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmSQL As New SqlCommand(strSQL, cnConnection)
                    cmSQL.CommandTimeout = 30

                    ' Any parameter without a placeholder in the SQL would not occur here, since
                    ' the loop above writes one placeholder for each parameter.
                    cmSQL.Parameters.AddRange(aspParams)

                    Using adData As New SqlDataAdapter(cmSQL)
                        adData.Fill(dsDataSet, "PosProductMenu")
                    End Using 'adData
                End Using 'cmSQL

                cnConnection.Close()
            End Using 'cnConnection

        Catch xcp As System.Threading.ThreadAbortException
            Throw

        Catch xcp As Exception
            Throw New ApplicationException( _
                    "clsDbPosProductMenu.Fill: " & _
                            "Error retrieving data from table ""PosProductMenu"": " & _
                            xcp.Message, _
                    xcp)

        Finally

        End Try
    End Sub 'FillLike

    ''' <summary>
    ''' The LIKE filter of FillLike combined with the sort of FillSort, loaded into the caller's
    ''' DataSet.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try
            ' Sort text is checked against the same column-list pattern as in FillSort before it
            ' reaches the SQL.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then _
                    Throw New ApplicationException("Invalid sort expression: " & strOrderBy)

            Dim astrWhere As New List(Of String)()

            Dim strSQL As String = _
                    "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] " & _
                    "FROM [PosProductMenu]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw _
                            New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                    spParam.ParameterName)

                ' The LIKE-or-equals choice is made for each parameter, so string and non-string
                ' filters can be mixed. For example, @ProductMenuText "Tea%" and @ProductMenuPage
                ' 3 give "[ProductMenuText] LIKE @ProductMenuText AND [ProductMenuPage] =
                ' @ProductMenuPage".
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next 'spParam

            If (astrWhere.Count > 0) Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' The sort text was checked before any SQL was built, so only the checked text is
            ' appended here.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmSQL As New SqlCommand(strSQL, cnConnection)
                    cmSQL.CommandTimeout = 30

                    cmSQL.Parameters.AddRange(aspParams)

                    Using adData As New SqlDataAdapter(cmSQL)
                        adData.Fill(dsDataSet, "PosProductMenu")
                    End Using 'adData
                End Using 'cmSQL

                cnConnection.Close()
            End Using 'cnConnection

        Catch xcp As System.Threading.ThreadAbortException
            Throw

        Catch xcp As Exception
            Throw New ApplicationException( _
                    "clsDbPosProductMenu.Fill: " & _
                            "Error retrieving data from table ""PosProductMenu"": " & _
                            xcp.Message, _
                    xcp)

        Finally

        End Try
    End Sub 'FillLikeSort

    ''' <summary>
    ''' Loads the rows whose ProductMenuGuid equals the given key, on a private connection.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
            ByVal guidProductMenuGuid As System.Guid)

        Try
            Const strSQL As String = _
                    "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] " & _
                    "FROM [PosProductMenu] " & _
                    "WHERE [ProductMenuGuid] = @ProductMenuGuid"

            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmSQL As New SqlCommand(strSQL, cnConnection)
                    cmSQL.CommandTimeout = 30

                    ' The key is always bound as a parameter, never put into the SQL text. An
                    ' unmatched Guid leaves the DataSet's table unchanged except for creating it
                    ' if absent.
                    cmSQL.Parameters.AddWithValue("@ProductMenuGuid", guidProductMenuGuid)

                    Using adData As New SqlDataAdapter(cmSQL)
                        adData.Fill(dsDataSet, "PosProductMenu")
                    End Using 'adData
                End Using 'cmSQL

                cnConnection.Close()
            End Using 'cnConnection

        Catch xcp As System.Threading.ThreadAbortException
            Throw

        Catch xcp As Exception
            Throw New ApplicationException( _
                    "clsDbPosProductMenu.Fill: " & _
                            "Error retrieving data from table ""PosProductMenu"": " & _
                            xcp.Message, _
                    xcp)

        Finally

        End Try
    End Sub 'Fill

    ''' <summary>
    ''' Loads the rows for one ProductMenuGuid, ordered by strOrderBy, on a private connection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal guidProductMenuGuid As System.Guid)

        Try
            ' Sort text is checked against the same column-list pattern as the other sort
            ' overloads.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then _
                    Throw New ApplicationException("Invalid sort expression: " & strOrderBy)

            ' The sort applies only among the rows that match the Guid; the WHERE is fixed text,
            ' with the key bound below.
            Dim strSQL As String = _
                    "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] " & _
                    "FROM [PosProductMenu] " & _
                    "WHERE [ProductMenuGuid] = @ProductMenuGuid " & _
                    "ORDER BY " & OrderByTerm(strOrderBy)

            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmSQL As New SqlCommand(strSQL, cnConnection)
                    cmSQL.CommandTimeout = 30

                    cmSQL.Parameters.AddWithValue("@ProductMenuGuid", guidProductMenuGuid)

                    Using adData As New SqlDataAdapter(cmSQL)
                        adData.Fill(dsDataSet, "PosProductMenu")
                    End Using 'adData
                End Using 'cmSQL

                cnConnection.Close()
            End Using 'cnConnection

        Catch xcp As System.Threading.ThreadAbortException
            Throw

        Catch xcp As Exception
            Throw New ApplicationException( _
                    "clsDbPosProductMenu.Fill: " & _
                            "Error retrieving data from table ""PosProductMenu"": " & _
                            xcp.Message, _
                    xcp)

        Finally

        End Try
    End Sub 'FillSort

    ''' <summary>
    ''' Loads the whole table using a connection the caller owns; this method neither opens nor
    ''' disposes that connection.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection)

        Try
            Const strSQL As String = _
                    "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] " & _
                    "FROM [PosProductMenu]"

            ' No transaction is set on this command. If scConnection has a pending local
            ' transaction, SqlClient refuses the command; GetRecord is the form that takes a
            ' transaction.
            Using cmSQL As New SqlCommand(strSQL, scConnection)
                cmSQL.CommandTimeout = 30

                Using adData As New SqlDataAdapter(cmSQL)
                    ' SqlDataAdapter.Fill opens a closed connection and closes it again
                    ' afterwards, and leaves an already open connection open. So this method works
                    ' in either state.
                    adData.Fill(dsDataSet, "PosProductMenu")
                End Using 'adData
            End Using 'cmSQL

        Catch xcp As System.Threading.ThreadAbortException
            Throw

        Catch xcp As Exception
            Throw New ApplicationException( _
                    "clsDbPosProductMenu.Fill: " & _
                            "Error retrieving data from table ""PosProductMenu"": " & _
                            xcp.Message, _
                    xcp)

        Finally

        End Try
    End Sub 'Fill

    ''' <summary>
    ''' The caller-connection form of FillSort, with no transaction and no filter.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection)

        Try
            ' Uses the same column-list check as the other sort overloads, made before the
            ' connection is used.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then _
                    Throw New ApplicationException("Invalid sort expression: " & strOrderBy)

            Dim strSQL As String = _
                    "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] " & _
                    "FROM [PosProductMenu] " & _
                    "ORDER BY " & OrderByTerm(strOrderBy)

            ' The caller keeps ownership of scConnection: only the command and the adapter are
            ' disposed when this method ends.
            Using cmSQL As New SqlCommand(strSQL, scConnection)
                cmSQL.CommandTimeout = 30

                Using adData As New SqlDataAdapter(cmSQL)
                    adData.Fill(dsDataSet, "PosProductMenu")
                End Using 'adData
            End Using 'cmSQL

        Catch xcp As System.Threading.ThreadAbortException
            Throw

        Catch xcp As Exception
            Throw New ApplicationException( _
                    "clsDbPosProductMenu.Fill: " & _
                            "Error retrieving data from table ""PosProductMenu"": " & _
                            xcp.Message, _
                    xcp)

        Finally

        End Try
    End Sub 'FillSort

    ''' <summary>
    ''' Filters by equality on every parameter using the caller's connection, without a transaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim astrWhere As New List(Of String)()

            Dim strSQL As String = _
                    "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] " & _
                    "FROM [PosProductMenu]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw _
                            New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                    spParam.ParameterName)

                ' Same column naming as the other equality filters: the name, minus its '@',
                ' becomes the bracketed column.
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next 'spParam

            If (astrWhere.Count > 0) Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' If scConnection is closed, the adapter opens it for this Fill and closes it again.
            ' An open connection with a pending transaction causes this command to be refused.
            Using cmSQL As New SqlCommand(strSQL, scConnection)
                cmSQL.CommandTimeout = 30

                ' As elsewhere, the caller's SqlParameter objects join this command's collection
                ' and cannot be added to another command afterward.
                cmSQL.Parameters.AddRange(aspParams)

                Using adData As New SqlDataAdapter(cmSQL)
                    adData.Fill(dsDataSet, "PosProductMenu")
                End Using 'adData
            End Using 'cmSQL

        Catch xcp As System.Threading.ThreadAbortException
            Throw

        Catch xcp As Exception
            Throw New ApplicationException( _
                    "clsDbPosProductMenu.Fill: " & _
                            "Error retrieving data from table ""PosProductMenu"": " & _
                            xcp.Message, _
                    xcp)

        Finally

        End Try
    End Sub 'Fill

End Class
