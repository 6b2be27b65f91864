' Reads rows of the PosProductMenu table into a typed data set, a typed data table or a single
' typed row, using one SELECT of the same seventeen columns in every method. Filters come either
' from one ProductMenuGuid value or from the caller's SqlParameter list, where each parameter's
' name without its '@' becomes the column it is compared to. The "Like" variants compare String
' values with LIKE and all other values with =; the "Sort" variants append an ORDER BY clause that
' first passes CheckOrderByClause. Methods that take a SqlTransaction run their command inside it.
' Each method rethrows a ThreadAbortException unchanged and wraps every other error, including its
' own argument checks, in an ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPosProductMenu

#Region " Table data retrieval code "

    ''' <summary>
    ''' Checks caller-supplied sort text before it is pasted into the SQL, because ORDER BY cannot
    ''' be sent as a parameter. The pattern allows only a comma-separated list of names built from
    ''' word characters, dots and square brackets, each optionally followed by ASC or DESC, with any
    ''' whitespace around names and commas; case is ignored. For example "[ProductMenuPage],
    ''' ProductMenuXPos desc" passes, while "LEN(ProductMenuText)" fails because parentheses are not
    ''' in the allowed set.
    ''' </summary>
    Private Shared Function CheckOrderByClause(ByVal strOrderBy As String) As String
        ' Null or empty text gives a term that leaves the rows unsorted.
        If String.IsNullOrEmpty(strOrderBy) Then Return "(SELECT NULL)"
        ' The ^ and $ anchors make the whole string match, not just a part of it, so a valid
        ' prefix followed by anything else still fails.
        If Not Regex.IsMatch(strOrderBy, "^\s*[\w\.\[\]]+(\s+(ASC|DESC))?(\s*,\s*[\w\.\[\]]+(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
            ' Callers invoke this inside their own Try blocks, so this ArgumentException reaches
            ' their callers wrapped in an ApplicationException.
            Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' Valid text is returned unchanged, including any leading or trailing whitespace, which
        ' SQL Server ignores.
        Return strOrderBy
    End Function

    Friend Shared Function GetDataSetLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPosProductMenu
        Try
            Dim strSql As String
            Dim spParam2 As SqlClient.SqlParameter
            Dim strParams As New Generic.List(Of String)

            strSql = "SELECT [ProductMenuGuid], " &
                            "[ProductMenuParentGuid], " &
                            "[ProductMenuPage], " &
                            "[ProductMenuXPos], " &
                            "[ProductMenuYPos], " &
                            "[ProductMenuWidth], " &
                            "[ProductMenuHeight], " &
                            "[ProductMenuText], " &
                            "[ProductMenuImage], " &
                            "[ProductMenuProductCode], " &
                            "[ProductMenuFont], " &
                            "[ProductMenuFontSize], " &
                            "[ProductMenuFontStyle], " &
                            "[ProductMenuFontAlignment], " &
                            "[ProductMenuFontColor], " &
                            "[ProductMenuFontOutlineColor], " &
                            "[ProductMenuOutlineSize] " &
                    "FROM [PosProductMenu]"

            ' Each parameter name must start with '@'. Trim("@"c) strips '@' from both ends, and
            ' what remains is put between brackets as a column name. The name therefore has to be
            ' an actual column of PosProductMenu, or the server rejects the query.
            For Each spParam2 In aspParams
                If Not spParam2.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam2.ParameterName)

                ' The check is made on the value's runtime type, so only String values get LIKE,
                ' and their % and _ characters act as wildcards. Numbers, Guids and DBNull are
                ' compared with =.
                If TypeOf spParam2.Value Is String Then
                    strParams.Add("[" & spParam2.ParameterName.Trim("@"c) & "] LIKE " & spParam2.ParameterName)
                Else
                    strParams.Add("[" & spParam2.ParameterName.Trim("@"c) & "] = " & spParam2.ParameterName)
                End If

            Next

            ' Without this check an empty parameter list would leave a dangling " WHERE " and the
            ' query would fail.
            If strParams.Count > 0 Then
                strSql &= " WHERE " & Join(strParams.ToArray, " AND ")
            End If

            ' SqlDataAdapter.Fill opens a closed connection and closes it again when it is done,
            ' and leaves an already open connection open. Callers can therefore pass the
            ' connection in either state.
            Using scmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmdCommand.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached to this command. SqlClient
                ' refuses to add a parameter that already belongs to another command's collection,
                ' so each call needs parameter objects that have not been added to a collection
                ' elsewhere.
                scmdCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dsDataSet As New clsDsPosProductMenu()
                    ' The table name passed to Fill makes the rows go into the typed set's
                    ' PosProductMenu table instead of a new default "Table".
                    sdaAdapter.Fill(dsDataSet, "PosProductMenu")

                    Return dsDataSet
                End Using

            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            ' A thread abort is passed on as is, so it is not hidden inside the
            ' ApplicationException below.
            Throw
        Catch ex As System.Exception
            ' This also wraps the ApplicationException thrown by the '@' check above, so the
            ' caller sees two nested messages.
            Throw New System.ApplicationException("clsDbPosProductMenu.GetDataSet: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Same filter as GetDataSetLike, with an ORDER BY appended after the WHERE clause. Null or
    ''' empty strOrderBy yields "ORDER BY (SELECT NULL)", which leaves the row order to the server.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPosProductMenu
        Try
            Dim strSql As String
            Dim spParam2 As SqlClient.SqlParameter
            Dim strParams As New Generic.List(Of String)

            strSql = "SELECT [ProductMenuGuid], " &
                            "[ProductMenuParentGuid], " &
                            "[ProductMenuPage], " &
                            "[ProductMenuXPos], " &
                            "[ProductMenuYPos], " &
                            "[ProductMenuWidth], " &
                            "[ProductMenuHeight], " &
                            "[ProductMenuText], " &
                            "[ProductMenuImage], " &
                            "[ProductMenuProductCode], " &
                            "[ProductMenuFont], " &
                            "[ProductMenuFontSize], " &
                            "[ProductMenuFontStyle], " &
                            "[ProductMenuFontAlignment], " &
                            "[ProductMenuFontColor], " &
                            "[ProductMenuFontOutlineColor], " &
                            "[ProductMenuOutlineSize] " &
                    "FROM [PosProductMenu]"

            For Each spParam2 In aspParams
                If Not spParam2.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam2.ParameterName)

                If TypeOf spParam2.Value Is String Then
                    strParams.Add("[" & spParam2.ParameterName.Trim("@"c) & "] LIKE " & spParam2.ParameterName)
                Else
                    strParams.Add("[" & spParam2.ParameterName.Trim("@"c) & "] = " & spParam2.ParameterName)
                End If

            Next

            If strParams.Count > 0 Then
                strSql &= " WHERE " & Join(strParams.ToArray, " AND ")
            End If

            ' The sort text is checked before the command is built, so invalid text fails without
            ' any round trip to the database.
            strSql &= " ORDER BY " & CheckOrderByClause(strOrderBy)

            Using scmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dsDataSet As New clsDsPosProductMenu()
                    sdaAdapter.Fill(dsDataSet, "PosProductMenu")

                    Return dsDataSet
                End Using

            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbPosProductMenu.GetDataSet: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a new typed data set holding the rows whose ProductMenuGuid equals the given value.
    ''' A Guid with no match gives an empty PosProductMenu table, not an error.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal guidProductMenuGuid As System.Guid) As clsDsPosProductMenu
        Try
            Dim strSql As String

            ' The Guid is always sent as a parameter, never concatenated, so no text check is
            ' needed here.
            strSql = "SELECT [ProductMenuGuid], " &
                            "[ProductMenuParentGuid], " &
                            "[ProductMenuPage], " &
                            "[ProductMenuXPos], " &
                            "[ProductMenuYPos], " &
                            "[ProductMenuWidth], " &
                            "[ProductMenuHeight], " &
                            "[ProductMenuText], " &
                            "[ProductMenuImage], " &
                            "[ProductMenuProductCode], " &
                            "[ProductMenuFont], " &
                            "[ProductMenuFontSize], " &
                            "[ProductMenuFontStyle], " &
                            "[ProductMenuFontAlignment], " &
                            "[ProductMenuFontColor], " &
                            "[ProductMenuFontOutlineColor], " &
                            "[ProductMenuOutlineSize] " &
                    "FROM [PosProductMenu] " &
                    "WHERE [ProductMenuGuid] = @ProductMenuGuid"

            Using scmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmdCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Guid value, which matches the
                ' parameter to a uniqueidentifier comparison.
                scmdCommand.Parameters.AddWithValue("@ProductMenuGuid", guidProductMenuGuid)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dsDataSet As New clsDsPosProductMenu()
                    sdaAdapter.Fill(dsDataSet, "PosProductMenu")

                    Return dsDataSet
                End Using

            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbPosProductMenu.GetDataSet: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Same Guid lookup as GetDataSet, with caller-chosen sort text appended after the WHERE
    ''' clause.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal guidProductMenuGuid As System.Guid) As clsDsPosProductMenu
        Try
            Dim strSql As String

            ' CheckOrderByClause runs while this string is built, inside the Try, so invalid sort
            ' text is reported as an ApplicationException from this method.
            strSql = "SELECT [ProductMenuGuid], " &
                            "[ProductMenuParentGuid], " &
                            "[ProductMenuPage], " &
                            "[ProductMenuXPos], " &
                            "[ProductMenuYPos], " &
                            "[ProductMenuWidth], " &
                            "[ProductMenuHeight], " &
                            "[ProductMenuText], " &
                            "[ProductMenuImage], " &
                            "[ProductMenuProductCode], " &
                            "[ProductMenuFont], " &
                            "[ProductMenuFontSize], " &
                            "[ProductMenuFontStyle], " &
                            "[ProductMenuFontAlignment], " &
                            "[ProductMenuFontColor], " &
                            "[ProductMenuFontOutlineColor], " &
                            "[ProductMenuOutlineSize] " &
                    "FROM [PosProductMenu] " &
                    "WHERE [ProductMenuGuid] = @ProductMenuGuid " &
                    "ORDER BY " & CheckOrderByClause(strOrderBy)

            Using scmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddWithValue("@ProductMenuGuid", guidProductMenuGuid)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dsDataSet As New clsDsPosProductMenu()
                    sdaAdapter.Fill(dsDataSet, "PosProductMenu")

                    Return dsDataSet
                End Using

            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbPosProductMenu.GetDataSet: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same Guid query as GetDataSet(connection, Guid); only the prefix of the error
    ''' message differs.
    ''' </summary>
    Friend Overloads Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal guidProductMenuGuid As System.Guid) As clsDsPosProductMenu
        Try
            Dim strSql As String

            strSql = "SELECT [ProductMenuGuid], " &
                            "[ProductMenuParentGuid], " &
                            "[ProductMenuPage], " &
                            "[ProductMenuXPos], " &
                            "[ProductMenuYPos], " &
                            "[ProductMenuWidth], " &
                            "[ProductMenuHeight], " &
                            "[ProductMenuText], " &
                            "[ProductMenuImage], " &
                            "[ProductMenuProductCode], " &
                            "[ProductMenuFont], " &
                            "[ProductMenuFontSize], " &
                            "[ProductMenuFontStyle], " &
                            "[ProductMenuFontAlignment], " &
                            "[ProductMenuFontColor], " &
                            "[ProductMenuFontOutlineColor], " &
                            "[ProductMenuOutlineSize] " &
                    "FROM [PosProductMenu] " &
                    "WHERE [ProductMenuGuid] = @ProductMenuGuid"

            Using scmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddWithValue("@ProductMenuGuid", guidProductMenuGuid)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dsDataSet As New clsDsPosProductMenu()
                    sdaAdapter.Fill(dsDataSet, "PosProductMenu")

                    Return dsDataSet
                End Using

            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbPosProductMenu.GetRecord: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Filters on every given parameter like GetDataSetLike, but always with =, whatever the
    ''' value's type. A String such as "Cof%" therefore matches only text that is literally "Cof%",
    ''' with no wildcard expansion.
    ''' </summary>
    Friend Overloads Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPosProductMenu
        Try
            Dim strSql As String
            Dim spParam2 As SqlClient.SqlParameter
            Dim strParams As New Generic.List(Of String)

            strSql = "SELECT [ProductMenuGuid], " &
                            "[ProductMenuParentGuid], " &
                            "[ProductMenuPage], " &
                            "[ProductMenuXPos], " &
                            "[ProductMenuYPos], " &
                            "[ProductMenuWidth], " &
                            "[ProductMenuHeight], " &
                            "[ProductMenuText], " &
                            "[ProductMenuImage], " &
                            "[ProductMenuProductCode], " &
                            "[ProductMenuFont], " &
                            "[ProductMenuFontSize], " &
                            "[ProductMenuFontStyle], " &
                            "[ProductMenuFontAlignment], " &
                            "[ProductMenuFontColor], " &
                            "[ProductMenuFontOutlineColor], " &
                            "[ProductMenuOutlineSize] " &
                    "FROM [PosProductMenu]"

            ' The same '@' rule applies here; the column name is the parameter name with '@'
            ' trimmed from both ends.
            For Each spParam2 In aspParams
                If Not spParam2.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam2.ParameterName)

                strParams.Add("[" & spParam2.ParameterName.Trim("@"c) & "] = " & spParam2.ParameterName)
            Next

            ' No parameters means no WHERE clause, so the whole table is returned.
            If strParams.Count > 0 Then
                strSql &= " WHERE " & Join(strParams.ToArray, " AND ")
            End If

            Using scmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmdCommand.CommandTimeout = 30
                ' The parameter objects become part of this command's collection, the same as in
                ' GetDataSetLike.
                scmdCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dsDataSet As New clsDsPosProductMenu()
                    sdaAdapter.Fill(dsDataSet, "PosProductMenu")

                    Return dsDataSet
                End Using

            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbPosProductMenu.GetRecord: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Behaves like GetDataSetLike: String values are compared with LIKE, and all other values with
    ''' =. Errors carry the GetRecord prefix.
    ''' </summary>
    Friend Overloads Shared Function GetRecordLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPosProductMenu
        Try
            Dim strSql As String
            Dim spParam2 As SqlClient.SqlParameter
            Dim strParams As New Generic.List(Of String)

            strSql = "SELECT [ProductMenuGuid], " &
                            "[ProductMenuParentGuid], " &
                            "[ProductMenuPage], " &
                            "[ProductMenuXPos], " &
                            "[ProductMenuYPos], " &
                            "[ProductMenuWidth], " &
                            "[ProductMenuHeight], " &
                            "[ProductMenuText], " &
                            "[ProductMenuImage], " &
                            "[ProductMenuProductCode], " &
                            "[ProductMenuFont], " &
                            "[ProductMenuFontSize], " &
                            "[ProductMenuFontStyle], " &
                            "[ProductMenuFontAlignment], " &
                            "[ProductMenuFontColor], " &
                            "[ProductMenuFontOutlineColor], " &
                            "[ProductMenuOutlineSize] " &
                    "FROM [PosProductMenu]"

            For Each spParam2 In aspParams
                If Not spParam2.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam2.ParameterName)

                ' For example, @ProductMenuProductCode = "12%" matches every code that starts with
                ' 12, while an Integer @ProductMenuPage = 3 must match exactly.
                If TypeOf spParam2.Value Is String Then
                    strParams.Add("[" & spParam2.ParameterName.Trim("@"c) & "] LIKE " & spParam2.ParameterName)
                Else
                    strParams.Add("[" & spParam2.ParameterName.Trim("@"c) & "] = " & spParam2.ParameterName)
                End If
            Next

            ' An empty parameter list reads every row of the table.
            If strParams.Count > 0 Then
                strSql &= " WHERE " & Join(strParams.ToArray, " AND ")
            End If

            Using scmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dsDataSet As New clsDsPosProductMenu()
                    sdaAdapter.Fill(dsDataSet, "PosProductMenu")

                    Return dsDataSet
                End Using

            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbPosProductMenu.GetRecord: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Reads the whole table inside the given transaction and returns only the first row it
    ''' receives, or Nothing when the table is empty. The query has no ORDER BY, so which row comes
    ''' first is up to the server.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDrPosProductMenu
        Dim drDataRow As clsDrPosProductMenu
        ' Nothing stays the result when no row is read. The Return sits after the Try, so an empty
        ' result is not treated as an error.
        drDataRow = Nothing

        Try
            Dim strSql As String

            strSql = "SELECT [ProductMenuGuid], " &
                            "[ProductMenuParentGuid], " &
                            "[ProductMenuPage], " &
                            "[ProductMenuXPos], " &
                            "[ProductMenuYPos], " &
                            "[ProductMenuWidth], " &
                            "[ProductMenuHeight], " &
                            "[ProductMenuText], " &
                            "[ProductMenuImage], " &
                            "[ProductMenuProductCode], " &
                            "[ProductMenuFont], " &
                            "[ProductMenuFontSize], " &
                            "[ProductMenuFontStyle], " &
                            "[ProductMenuFontAlignment], " &
                            "[ProductMenuFontColor], " &
                            "[ProductMenuFontOutlineColor], " &
                            "[ProductMenuOutlineSize] " &
                    "FROM [PosProductMenu]"

            ' The transaction is passed to the command. SqlClient rejects a command that runs on a
            ' connection with a pending local transaction unless the command is enlisted in that
            ' transaction.
            Using scmdCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    ' The rows are filled straight into a typed table instead of a data set. Only
                    ' the first row is kept, and it stays attached to this table.
                    Using dtDataTable As New clsDtPosProductMenu()
                        sdaAdapter.Fill(dtDataTable)

                        ' The cast works because the typed table produces rows of its own row
                        ' class. Every row after the first is read and then dropped.
                        If dtDataTable.Rows.Count > 0 Then drDataRow = CType(dtDataTable.Rows(0), clsDrPosProductMenu)
                    End Using

                End Using

            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbPosProductMenu.GetDataRow: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
        End Try

        ' Callers must check for Nothing before using the row.
        Return drDataRow
    End Function
    ''' <summary>
    ''' Returns the first row, inside the given transaction, whose columns equal all the given
    ''' parameters, or Nothing if none match. Every value is compared with =, so String values are
    ''' matched exactly.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDrPosProductMenu
        Dim drDataRow As clsDrPosProductMenu
        drDataRow = Nothing

        Try
            Dim strSql As String
            Dim spParam2 As SqlClient.SqlParameter
            Dim strParams As New Generic.List(Of String)

            strSql = "SELECT [ProductMenuGuid], " &
                            "[ProductMenuParentGuid], " &
                            "[ProductMenuPage], " &
                            "[ProductMenuXPos], " &
                            "[ProductMenuYPos], " &
                            "[ProductMenuWidth], " &
                            "[ProductMenuHeight], " &
                            "[ProductMenuText], " &
                            "[ProductMenuImage], " &
                            "[ProductMenuProductCode], " &
                            "[ProductMenuFont], " &
                            "[ProductMenuFontSize], " &
                            "[ProductMenuFontStyle], " &
                            "[ProductMenuFontAlignment], " &
                            "[ProductMenuFontColor], " &
                            "[ProductMenuFontOutlineColor], " &
                            "[ProductMenuOutlineSize] " &
                    "FROM [PosProductMenu]"

            ' The '@' check runs before any SQL is sent; when it fails, the error comes back
            ' wrapped as a GetDataRow error.
            For Each spParam2 In aspParams
                If Not spParam2.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam2.ParameterName)

                strParams.Add("[" & spParam2.ParameterName.Trim("@"c) & "] = " & spParam2.ParameterName)
            Next

            ' With no parameters this behaves like GetDataRow(connection, transaction) and returns
            ' the first row of the whole table.
            If strParams.Count > 0 Then
                strSql &= " WHERE " & Join(strParams.ToArray, " AND ")
            End If

            Using scmdCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                ' The parameter objects move into this command's collection, so fresh instances
                ' are needed for each call.
                scmdCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Using dtDataTable As New clsDtPosProductMenu()
                        sdaAdapter.Fill(dtDataTable)

                        ' Only the first matching row is returned, and the query has no ORDER BY,
                        ' so with several matches which one is returned is up to the server.
                        If dtDataTable.Rows.Count > 0 Then drDataRow = CType(dtDataTable.Rows(0), clsDrPosProductMenu)
                    End Using

                End Using

            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbPosProductMenu.GetDataRow: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
        End Try

        Return drDataRow
    End Function

    ''' <summary>
    ''' Like GetDataRow(connection, transaction, parameters), but String values are compared with
    ''' LIKE, so a pattern can pick the row. Only the first match is returned, or Nothing if there
    ''' is none.
    ''' </summary>
    Friend Overloads Shared Function GetDataRowLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDrPosProductMenu
        Dim drDataRow As clsDrPosProductMenu
        drDataRow = Nothing

        Try
            Dim strSql As String
            Dim spParam2 As SqlClient.SqlParameter
            Dim strParams As New Generic.List(Of String)

            strSql = "SELECT [ProductMenuGuid], " &
                            "[ProductMenuParentGuid], " &
                            "[ProductMenuPage], " &
                            "[ProductMenuXPos], " &
                            "[ProductMenuYPos], " &
                            "[ProductMenuWidth], " &
                            "[ProductMenuHeight], " &
                            "[ProductMenuText], " &
                            "[ProductMenuImage], " &
                            "[ProductMenuProductCode], " &
                            "[ProductMenuFont], " &
                            "[ProductMenuFontSize], " &
                            "[ProductMenuFontStyle], " &
                            "[ProductMenuFontAlignment], " &
                            "[ProductMenuFontColor], " &
                            "[ProductMenuFontOutlineColor], " &
                            "[ProductMenuOutlineSize] " &
                    "FROM [PosProductMenu]"

            For Each spParam2 In aspParams
                If Not spParam2.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam2.ParameterName)

                ' For example, @ProductMenuText = "Tea%" becomes [ProductMenuText] LIKE
                ' @ProductMenuText, and the first row whose text starts with Tea is returned.
                If TypeOf spParam2.Value Is String Then
                    strParams.Add("[" & spParam2.ParameterName.Trim("@"c) & "] LIKE " & spParam2.ParameterName)
                Else
                    strParams.Add("[" & spParam2.ParameterName.Trim("@"c) & "] = " & spParam2.ParameterName)
                End If
            Next

            ' An empty parameter list leaves the query without a WHERE clause, so the first row of
            ' the whole table is returned.
            If strParams.Count > 0 Then
                strSql &= " WHERE " & Join(strParams.ToArray, " AND ")
            End If

            Using scmdCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Using dtDataTable As New clsDtPosProductMenu()
                        sdaAdapter.Fill(dtDataTable)

                        ' Nothing is returned when no row matches the patterns; the caller must
                        ' check for it.
                        If dtDataTable.Rows.Count > 0 Then drDataRow = CType(dtDataTable.Rows(0), clsDrPosProductMenu)
                    End Using

                End Using

            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbPosProductMenu.GetDataRow: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
        End Try

        Return drDataRow
    End Function
    ''' <summary>
    ''' Looks up the row with the given ProductMenuGuid inside the caller's transaction, so it can
    ''' see changes the transaction has not yet committed. It returns Nothing when no row has that
    ''' Guid.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal guidProductMenuGuid As System.Guid) As clsDrPosProductMenu
        Dim drDataRow As clsDrPosProductMenu
        drDataRow = Nothing

        Try
            Dim strSql As String

            strSql = "SELECT [ProductMenuGuid], " &
                            "[ProductMenuParentGuid], " &
                            "[ProductMenuPage], " &
                            "[ProductMenuXPos], " &
                            "[ProductMenuYPos], " &
                            "[ProductMenuWidth], " &
                            "[ProductMenuHeight], " &
                            "[ProductMenuText], " &
                            "[ProductMenuImage], " &
                            "[ProductMenuProductCode], " &
                            "[ProductMenuFont], " &
                            "[ProductMenuFontSize], " &
                            "[ProductMenuFontStyle], " &
                            "[ProductMenuFontAlignment], " &
                            "[ProductMenuFontColor], " &
                            "[ProductMenuFontOutlineColor], " &
                            "[ProductMenuOutlineSize] " &
                    "FROM [PosProductMenu] " &
                    "WHERE [ProductMenuGuid] = @ProductMenuGuid"

            Using scmdCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                ' The Guid is bound as a parameter with its type inferred from the value, just as
                ' in the data set lookups.
                scmdCommand.Parameters.AddWithValue("@ProductMenuGuid", guidProductMenuGuid)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Using dtDataTable As New clsDtPosProductMenu()
                        sdaAdapter.Fill(dtDataTable)

                        ' If several rows share the Guid, only the first one read is returned.
                        If dtDataTable.Rows.Count > 0 Then drDataRow = CType(dtDataTable.Rows(0), clsDrPosProductMenu)
                    End Using

                End Using

            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbPosProductMenu.GetDataRow: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
        End Try

        Return drDataRow
    End Function

    ''' <summary>
    ''' Reads every row of PosProductMenu inside the given transaction into a new typed table and
    ''' returns it, with the row order left to the server.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDtPosProductMenu
        Try
            Dim strSql As String

            strSql = "SELECT [ProductMenuGuid], " &
                            "[ProductMenuParentGuid], " &
                            "[ProductMenuPage], " &
                            "[ProductMenuXPos], " &
                            "[ProductMenuYPos], " &
                            "[ProductMenuWidth], " &
                            "[ProductMenuHeight], " &
                            "[ProductMenuText], " &
                            "[ProductMenuImage], " &
                            "[ProductMenuProductCode], " &
                            "[ProductMenuFont], " &
                            "[ProductMenuFontSize], " &
                            "[ProductMenuFontStyle], " &
                            "[ProductMenuFontAlignment], " &
                            "[ProductMenuFontColor], " &
                            "[ProductMenuFontOutlineColor], " &
                            "[ProductMenuOutlineSize] " &
                    "FROM [PosProductMenu]"

            Using scmdCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    ' Unlike the table in GetDataRow, this one is not in a Using block, because it
                    ' is handed to the caller, who then owns it.
                    Dim dtDataTable As New clsDtPosProductMenu()
                    sdaAdapter.Fill(dtDataTable)

                    Return dtDataTable
                End Using

            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbPosProductMenu.GetDataTable: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Reads every row inside the given transaction, sorted by the checked ORDER BY text. Null or
    ''' empty text gives "(SELECT NULL)", so the result is the same as GetDataTable.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDtPosProductMenu
        Try
            Dim strSql As String

            ' There is no WHERE clause, so ORDER BY follows FROM directly, and the sort text is
            ' checked while the string is built.
            strSql = "SELECT [ProductMenuGuid], " &
                            "[ProductMenuParentGuid], " &
                            "[ProductMenuPage], " &
                            "[ProductMenuXPos], " &
                            "[ProductMenuYPos], " &
                            "[ProductMenuWidth], " &
                            "[ProductMenuHeight], " &
                            "[ProductMenuText], " &
                            "[ProductMenuImage], " &
                            "[ProductMenuProductCode], " &
                            "[ProductMenuFont], " &
                            "[ProductMenuFontSize], " &
                            "[ProductMenuFontStyle], " &
                            "[ProductMenuFontAlignment], " &
                            "[ProductMenuFontColor], " &
                            "[ProductMenuFontOutlineColor], " &
                            "[ProductMenuOutlineSize] " &
                    "FROM [PosProductMenu] " &
                    "ORDER BY " & CheckOrderByClause(strOrderBy)

            Using scmdCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dtDataTable As New clsDtPosProductMenu()
                    ' Fill adds the rows in the order the server sends them, so the sorted order
                    ' carries into the table's Rows collection.
                    sdaAdapter.Fill(dtDataTable)

                    Return dtDataTable
                End Using

            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            ' Sort text errors from CheckOrderByClause end up here, wrapped with the GetDataTable
            ' prefix.
            Throw New System.ApplicationException("clsDbPosProductMenu.GetDataTable: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
        End Try
    End Function

#End Region

End Class
