' Reads rows of the ProductExpiry table through SqlClient and returns them as the class's typed
' row, table and data set objects. Every reader builds one SELECT over the same four columns. It
' may add a WHERE clause built from caller-supplied parameters, and an ORDER BY that
' ValidatedOrderBy checks first. It then runs the query with a 30 second timeout through a
' SqlDataAdapter. Every method except GetRecordLike attaches the caller's transaction to its
' command, so the read sees that transaction's uncommitted changes. Failures other than thread
' aborts are rethrown as ApplicationException, with the original kept as InnerException.
Imports System.Data.SqlClient
Imports System.Threading
Partial Friend NotInheritable Class clsDbProductExpiry

#Region "ProductExpiry Get"
    ''' <summary>
    ''' Fills a new typed data set with the rows that match every supplied parameter. String values
    ''' are compared with LIKE, so the caller can put SQL wildcards in them. The command has no
    ''' transaction, so the connection must not have a pending local transaction, because SqlClient
    ''' refuses such a command. With no parameters the whole table is returned.
    ''' </summary>
    Friend Shared Overloads Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                    ByVal ParamArray aspParams() As SqlParameter) _
                                    As clsDsProductExpiry
        Try
            Dim strFieldList As String
            Dim strParameterList As List(Of String) = _
                    New List(Of String)
            Dim strSQL As String

            ' Every reader here uses this same column list, and the adapter maps results onto the
            ' typed table by these names, so a change must be made in each method alike.
            strFieldList = "SELECT [fldProductCode], [fldProductFresh], " & _
                                    "[fldPackageCode], [fldProductBestBeforeOffset] " & _
                            "FROM [ProductExpiry]"

            ' Each parameter becomes one condition, and its name without the '@' is used as the
            ' column name. Callers must therefore name parameters after real columns; for example,
            ' @fldPackageCode gives [fldPackageCode].
            For Each SqlParam As SqlParameter In aspParams
                ' This check runs before any SQL is built. The ApplicationException it throws is
                ' caught by the general handler below and wrapped in a second
                ' ApplicationException.
                If Not SqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & SqlParam.ParameterName)
                ' String values use LIKE; everything else, such as Boolean, numbers or DBNull,
                ' uses '='. For example, the string 'AB%' on @fldProductCode yields
                ' [fldProductCode] LIKE @fldProductCode, which matches every code starting with
                ' AB.
                If TypeOf (SqlParam.Value) Is String Then
                    ' Trim strips '@' from both ends of the name, not only the leading one.
                    strParameterList.Add("[" & SqlParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                    "] LIKE " & SqlParam.ParameterName)
                Else
                    strParameterList.Add("[" & SqlParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                    "] = " & SqlParam.ParameterName)
                End If
            Next

            ' Conditions are joined with AND in the order the parameters were passed. An empty
            ' parameter array leaves the plain SELECT, so all rows come back.
            If strParameterList.Count > 0 Then
                strSQL = strFieldList & " WHERE " & _
                        Join(strParameterList.ToArray, " AND ")
            Else
                strSQL = strFieldList & ""
            End If

            ' The command and adapter are disposed by Using, but the connection belongs to the
            ' caller and is not disposed here.
            Using cmdSelect As SqlCommand = New SqlCommand( _
                                strSQL, _
                                scConnection)
                ' The timeout is in seconds and is the same for every reader in the class.
                cmdSelect.CommandTimeout = 30
                ' The caller's own parameter objects go into this command's collection. SqlClient
                ' rejects a parameter object already held by another command's collection, so pass
                ' new objects on each call.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    GetRecordLike = New clsDsProductExpiry()
                    ' Fill opens the connection if it is closed and closes it again afterwards.
                    ' The source table name puts the rows into the data set's ProductExpiry table.
                    daAdapter.Fill(GetRecordLike, "ProductExpiry")
                End Using
            End Using
        Catch ePCS As ThreadAbortException
            'Ignore these if raised
            Throw
        Catch e As Exception
            ' Any other failure, including the parameter-name check above, is wrapped here with
            ' its message appended. The ThreadAbortException handler before this one keeps thread
            ' aborts from being wrapped.
            Throw New ApplicationException( _
                    "clsDbProductExpiry.GetRecord: Error retrieving data " & _
                    "from table ""ProductExpiry"": " & e.Message, e)
        End Try
    End Function
#End Region

#Region "ProductExpiry GetDataRow & GetDataTable"
    ''' <summary>
    ''' Returns the first row of the unfiltered SELECT, or Nothing when the table is empty. There is
    ''' no ORDER BY, so the server decides which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction) _
                                    As clsDrProductExpiry
        Dim drData As clsDrProductExpiry = Nothing ' datarow to be returned

        Try
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductFresh], " & _
                                    "[fldPackageCode], [fldProductBestBeforeOffset] " & _
                            "FROM [ProductExpiry]"
            ' The transaction must belong to scConnection. When the connection has a pending local
            ' transaction, SqlClient requires that transaction to be set on the command.
            Using cmdSelect As SqlCommand = New SqlCommand( _
                                strSQL, _
                                scConnection, _
                                stTransaction)
                cmdSelect.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Using dtData As clsDtProductExpiry = New clsDtProductExpiry()
                        ' Filling the typed table directly makes each row its typed row class,
                        ' which the DirectCast below relies on.
                        daAdapter.Fill(dtData)
                        ' Only the first row is kept and the others are not returned. drData stays
                        ' Nothing when there are zero rows.
                        If dtData.Rows.Count > 0 Then drData = DirectCast(dtData.Rows(0), clsDrProductExpiry)
                    End Using
                End Using
            End Using
        Catch ePCS As ThreadAbortException
            'Ignore these if raised
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                    "clsDbProductExpiry.GetDataRow: Error retrieving data " & _
                    "from table ""ProductExpiry"": " & e.Message, e)
        End Try

        ' Nothing here means that no row matched, not that an error occurred; every error leaves
        ' this method as an exception.
        Return drData
    End Function
    ''' <summary>
    ''' Filtered version of the GetDataRow above. Every parameter becomes an '=' condition whatever
    ''' its value type, and the first matching row or Nothing is returned.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction, _
                                    ByVal ParamArray aspParams() As SqlParameter) _
                                    As clsDrProductExpiry
        Dim drData As clsDrProductExpiry = Nothing ' datarow to be returned

        Try
            Dim strFieldList As String
            Dim strParameterList As List(Of String) = _
                    New List(Of String)
            Dim strSQL As String

            strFieldList = "SELECT [fldProductCode], [fldProductFresh], " & _
                                    "[fldPackageCode], [fldProductBestBeforeOffset] " & _
                            "FROM [ProductExpiry]"

            For Each SqlParam As SqlParameter In aspParams
                If Not SqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & SqlParam.ParameterName)
                ' Unlike GetDataRowLike, this overload compares strings with '=', so a '%' in a
                ' value is matched literally.
                strParameterList.Add("[" & SqlParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                "] = " & SqlParam.ParameterName)
            Next

            If strParameterList.Count > 0 Then
                strSQL = strFieldList & " WHERE " & _
                        Join(strParameterList.ToArray, " AND ")
            Else
                strSQL = strFieldList & ""
            End If

            Using cmdSelect As SqlCommand = New SqlCommand( _
                                strSQL, _
                                scConnection, _
                                stTransaction)
                cmdSelect.CommandTimeout = 30
                ' The placeholders in the WHERE clause bind to these objects by name, so each one
                ' must be present before Fill runs.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Using dtData As clsDtProductExpiry = New clsDtProductExpiry()
                        daAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then drData = DirectCast(dtData.Rows(0), clsDrProductExpiry)
                    End Using
                End Using
            End Using
        Catch ePCS As ThreadAbortException
            'Ignore these if raised
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                    "clsDbProductExpiry.GetDataRow: Error retrieving data " & _
                    "from table ""ProductExpiry"": " & e.Message, e)
        End Try

        Return drData
    End Function
    ''' <summary>
    ''' Works like the filtered GetDataRow, but string values are matched with LIKE. With wildcards
    ''' several rows may match, and only the first row the server returns is handed back.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction, _
                                    ByVal ParamArray aspParams() As SqlParameter) _
                                    As clsDrProductExpiry
        Dim drData As clsDrProductExpiry = Nothing ' datarow to be returned

        Try
            Dim strFieldList As String
            Dim strParameterList As List(Of String) = _
                    New List(Of String)
            Dim strSQL As String

            strFieldList = "SELECT [fldProductCode], [fldProductFresh], " & _
                                    "[fldPackageCode], [fldProductBestBeforeOffset] " & _
                            "FROM [ProductExpiry]"

            For Each SqlParam As SqlParameter In aspParams
                If Not SqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & SqlParam.ParameterName)
                ' Uses the same LIKE-or-equals choice as GetRecordLike: only values whose runtime
                ' type is String get LIKE.
                If TypeOf (SqlParam.Value) Is String Then
                    strParameterList.Add("[" & SqlParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                    "] LIKE " & SqlParam.ParameterName)
                Else
                    strParameterList.Add("[" & SqlParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                    "] = " & SqlParam.ParameterName)
                End If
            Next

            If strParameterList.Count > 0 Then
                strSQL = strFieldList & " WHERE " & _
                        Join(strParameterList.ToArray, " AND ")
            Else
                strSQL = strFieldList & ""
            End If

            Using cmdSelect As SqlCommand = New SqlCommand( _
                                strSQL, _
                                scConnection, _
                                stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Using dtData As clsDtProductExpiry = New clsDtProductExpiry()
                        daAdapter.Fill(dtData)
                        ' Zero matches leave drData as Nothing; several matches still return only
                        ' one row.
                        If dtData.Rows.Count > 0 Then drData = DirectCast(dtData.Rows(0), clsDrProductExpiry)
                    End Using
                End Using
            End Using
        Catch ePCS As ThreadAbortException
            'Ignore these if raised
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                    "clsDbProductExpiry.GetDataRow: Error retrieving data " & _
                    "from table ""ProductExpiry"": " & e.Message, e)
        End Try

        Return drData
    End Function
    ''' <summary>
    ''' Looks up a row by fldProductCode, fldProductFresh and fldPackageCode, all compared with '='.
    ''' fldProductBestBeforeOffset is the only selected column that is not part of the filter.
    ''' </summary>
    Friend Shared Function GetDataRow( _
                        ByVal scConnection As SqlConnection, _
                        ByVal stTransaction As SqlTransaction, _
                        ByVal strfldProductCode As String, _
                        ByVal blnfldProductFresh As Boolean, _
                        ByVal strfldPackageCode As String) _
                            As clsDrProductExpiry
        Dim drData As clsDrProductExpiry = Nothing ' datarow to be returned

        Try
            ' The SQL text is fixed and uses named placeholders; the values are passed as
            ' parameters below, never placed in the text.
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductFresh], " &
                        "[fldPackageCode], [fldProductBestBeforeOffset] " &
                        "FROM [ProductExpiry] " &
                        "WHERE [fldProductCode] = @fldProductCode " &
                            "AND [fldProductFresh] = @fldProductFresh " &
                            "AND [fldPackageCode] = @fldPackageCode"
            Using cmdSelect As SqlCommand = New SqlCommand( _
                                strSQL, _
                                scConnection, _
                                stTransaction)
                cmdSelect.CommandTimeout = 30
                With cmdSelect
                    ' AddWithValue infers the SQL type from the .NET value: the strings become
                    ' NVarChar and the Boolean becomes Bit, so @fldProductFresh is compared as 1
                    ' or 0.
                    .Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    .Parameters.AddWithValue("@fldProductFresh", blnfldProductFresh)
                    .Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)
                End With
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Using dtData As clsDtProductExpiry = New clsDtProductExpiry()
                        daAdapter.Fill(dtData)
                        ' At most the first row is returned. When the three values match no row,
                        ' the result is Nothing.
                        If dtData.Rows.Count > 0 Then drData = DirectCast(dtData.Rows(0), clsDrProductExpiry)
                    End Using
                End Using
            End Using
        Catch ePCS As ThreadAbortException
            'Ignore these if raised
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                    "clsDbProductExpiry.GetDataRow: Error retrieving data " & _
                    "from table ""ProductExpiry"": " & e.Message, e)
        End Try

        Return drData
    End Function
    ''' <summary>
    ''' Returns every row of the table as a new typed table, which is empty when the table has no
    ''' rows.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction) _
                                        As clsDtProductExpiry
        Try
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductFresh], " & _
                                    "[fldPackageCode], [fldProductBestBeforeOffset] " & _
                            "FROM [ProductExpiry]"
            Using cmdSelect As SqlCommand = New SqlCommand( _
                                strSQL, _
                                scConnection, _
                                stTransaction)
                cmdSelect.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    ' The function name holds the return value. It is assigned before Fill, so the
                    ' filled table is returned when Fill finishes, and a failure in Fill leaves
                    ' through the handlers below.
                    GetDataTable = New clsDtProductExpiry()
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch ePCS As ThreadAbortException
            'Ignore these if raised
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                    "clsDbProductExpiry.GetDataTable: Error retrieving data " & _
                    "from table ""ProductExpiry"": " & e.Message, e)
        End Try
    End Function
    ''' <summary>
    ''' Returns all rows ordered by strOrderBy. An invalid, empty or Nothing order makes
    ''' ValidatedOrderBy throw, and the general handler below wraps that exception.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction) _
                                            As clsDtProductExpiry
        Try
            ' SQL cannot take column names in ORDER BY as parameters, so the text is concatenated
            ' here. It is accepted only after ValidatedOrderBy has checked every term.
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductFresh], " &
                                    "[fldPackageCode], [fldProductBestBeforeOffset] " &
                            "FROM [ProductExpiry] ORDER BY " & ValidatedOrderBy(strOrderBy)
            Using cmdSelect As SqlCommand = New SqlCommand( _
                                strSQL, _
                                scConnection, _
                                stTransaction)
                cmdSelect.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    GetDataTableSort = New clsDtProductExpiry()
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ePCS As ThreadAbortException
            'Ignore these if raised
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                    "clsDbProductExpiry.GetDataTable: Error retrieving data " & _
                    "from table ""ProductExpiry"": " & e.Message, e)
        End Try
    End Function
    ''' <summary>
    ''' Filtered table read: each parameter gives an '=' condition, the conditions are joined with
    ''' AND, and every matching row is returned. With no parameters the whole table comes back.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlParameter) _
                                        As clsDtProductExpiry
        Try
            Dim strFieldList As String
            Dim strParameterList As List(Of String) = _
                    New List(Of String)
            Dim strSQL As String

            strFieldList = "SELECT [fldProductCode], [fldProductFresh], " &
                                    "[fldPackageCode], [fldProductBestBeforeOffset] " &
                            "FROM [ProductExpiry]"

            For Each SqlParam As SqlParameter In aspParams
                If Not SqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & SqlParam.ParameterName)
                ' Example: @fldProductFresh = True and @fldPackageCode = 'P1' give WHERE
                ' [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode.
                strParameterList.Add("[" & SqlParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                "] = " & SqlParam.ParameterName)
            Next

            If strParameterList.Count > 0 Then
                strSQL = strFieldList & " WHERE " & _
                        Join(strParameterList.ToArray, " AND ")
            Else
                strSQL = strFieldList & ""
            End If

            Using cmdSelect As SqlCommand = New SqlCommand( _
                                strSQL, _
                                scConnection, _
                                stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    GetDataTable = New clsDtProductExpiry()
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch ePCS As ThreadAbortException
            'Ignore these if raised
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                    "clsDbProductExpiry.GetDataTable: Error retrieving data " & _
                    "from table ""ProductExpiry"": " & e.Message, e)
        End Try
    End Function
    ''' <summary>
    ''' Filters like the parameter GetDataTable, then sorts. ORDER BY is appended after the WHERE
    ''' clause because SQL requires that order.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction, _
                                            ByVal ParamArray aspParams() As SqlParameter) _
                                        As clsDtProductExpiry
        Try
            Dim strFieldList As String
            Dim strParameterList As List(Of String) = _
                    New List(Of String)
            Dim strSQL As String

            strFieldList = "SELECT [fldProductCode], [fldProductFresh], " &
                                    "[fldPackageCode], [fldProductBestBeforeOffset] " &
                            "FROM [ProductExpiry]"

            For Each SqlParam As SqlParameter In aspParams
                If Not SqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & SqlParam.ParameterName)
                strParameterList.Add("[" & SqlParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                "] = " & SqlParam.ParameterName)
            Next

            If strParameterList.Count > 0 Then
                ' Example: one parameter @fldPackageCode with the order 'fldProductCode DESC'
                ' gives WHERE [fldPackageCode] = @fldPackageCode ORDER BY fldProductCode DESC.
                strSQL = strFieldList & " WHERE " & Join(strParameterList.ToArray, " AND ") & " ORDER BY " & ValidatedOrderBy(strOrderBy)
            Else
                ' Without parameters the order is still validated and is applied to the whole
                ' table.
                strSQL = strFieldList & " ORDER BY " & ValidatedOrderBy(strOrderBy)
            End If

            Using cmdSelect As SqlCommand = New SqlCommand( _
                                strSQL, _
                                scConnection, _
                                stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    GetDataTableSort = New clsDtProductExpiry()
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ePCS As ThreadAbortException
            'Ignore these if raised
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                    "clsDbProductExpiry.GetDataTable: Error retrieving data " & _
                    "from table ""ProductExpiry"": " & e.Message, e)
        End Try
    End Function
    ''' <summary>
    ''' Returns every row that matches all parameters, with strings compared by LIKE and other
    ''' values by '='.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction, _
                                            ByVal ParamArray aspParams() As SqlParameter) _
                                            As clsDtProductExpiry
        Try
            Dim strFieldList As String
            Dim strParameterList As List(Of String) = _
                    New List(Of String)
            Dim strSQL As String

            strFieldList = "SELECT [fldProductCode], [fldProductFresh], " & _
                                    "[fldPackageCode], [fldProductBestBeforeOffset] " & _
                            "FROM [ProductExpiry]"

            For Each SqlParam As SqlParameter In aspParams
                If Not SqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & SqlParam.ParameterName)
                ' A string value without wildcard characters matches much like '=', so a caller
                ' who wants partial matches must add the wildcards.
                If TypeOf (SqlParam.Value) Is String Then
                    strParameterList.Add("[" & SqlParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                    "] LIKE " & SqlParam.ParameterName)
                Else
                    strParameterList.Add("[" & SqlParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                    "] = " & SqlParam.ParameterName)
                End If
            Next

            If strParameterList.Count > 0 Then
                strSQL = strFieldList & " WHERE " & _
                        Join(strParameterList.ToArray, " AND ")
            Else
                strSQL = strFieldList & ""
            End If

            Using cmdSelect As SqlCommand = New SqlCommand( _
                                strSQL, _
                                scConnection, _
                                stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    GetDataTableLike = New clsDtProductExpiry()
                    daAdapter.Fill(GetDataTableLike)
                End Using
            End Using
        Catch ePCS As ThreadAbortException
            'Ignore these if raised
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                    "clsDbProductExpiry.GetDataTable: Error retrieving data " & _
                    "from table ""ProductExpiry"": " & e.Message, e)
        End Try
    End Function
    ''' <summary>
    ''' Combines the LIKE filtering of GetDataTableLike with the validated ordering of
    ''' GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction, _
                                            ByVal ParamArray aspParams() As SqlParameter) _
                                            As clsDtProductExpiry
        Try
            Dim strFieldList As String
            Dim strParameterList As List(Of String) = _
                    New List(Of String)
            Dim strSQL As String

            strFieldList = "SELECT [fldProductCode], [fldProductFresh], " & _
                                    "[fldPackageCode], [fldProductBestBeforeOffset] " &
                            "FROM [ProductExpiry]"

            For Each SqlParam As SqlParameter In aspParams
                If Not SqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & SqlParam.ParameterName)
                If TypeOf (SqlParam.Value) Is String Then
                    strParameterList.Add("[" & SqlParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                    "] LIKE " & SqlParam.ParameterName)
                Else
                    strParameterList.Add("[" & SqlParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                    "] = " & SqlParam.ParameterName)
                End If
            Next

            If strParameterList.Count > 0 Then
                ' The order is validated while the SQL is built, before the command exists, so an
                ' invalid order is never sent to the server.
                strSQL = strFieldList & " WHERE " & Join(strParameterList.ToArray, " AND ") & " ORDER BY " & ValidatedOrderBy(strOrderBy)
            Else
                strSQL = strFieldList & " ORDER BY " & ValidatedOrderBy(strOrderBy)
            End If

            Using cmdSelect As SqlCommand = New SqlCommand( _
                                strSQL, _
                                scConnection, _
                                stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    GetDataTableLikeSort = New clsDtProductExpiry()
                    daAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch ePCS As ThreadAbortException
            'Ignore these if raised
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                    "clsDbProductExpiry.GetDataTable: Error retrieving data " & _
                    "from table ""ProductExpiry"": " & e.Message, e)
        End Try
    End Function
    ''' <summary>
    ''' Returns every row whose three filter columns equal the given values, as a table rather than
    ''' the single row that the matching GetDataRow overload returns.
    ''' </summary>
    Friend Shared Function GetDataTable( _
                        ByVal scConnection As SqlConnection, _
                        ByVal stTransaction As SqlTransaction, _
                        ByVal strfldProductCode As String, _
                        ByVal blnfldProductFresh As Boolean, _
                        ByVal strfldPackageCode As String) _
                            As clsDtProductExpiry
        Try
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductFresh], " & _
                        "[fldPackageCode], [fldProductBestBeforeOffset] " & _
                        "FROM [ProductExpiry] " & _
                        "WHERE [fldProductCode] = @fldProductCode " & _
                            "AND [fldProductFresh] = @fldProductFresh " & _
                            "AND [fldPackageCode] = @fldPackageCode"
            Using cmdSelect As SqlCommand = New SqlCommand( _
                                strSQL, _
                                scConnection, _
                                stTransaction)
                cmdSelect.CommandTimeout = 30
                With cmdSelect
                    ' Each placeholder in strSQL needs a parameter with the same name here;
                    ' otherwise the server reports an undeclared variable.
                    .Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    .Parameters.AddWithValue("@fldProductFresh", blnfldProductFresh)
                    .Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)
                End With
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    GetDataTable = New clsDtProductExpiry()
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch ePCS As ThreadAbortException
            'Ignore these if raised
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                    "clsDbProductExpiry.GetDataTable: Error retrieving data " & _
                    "from table ""ProductExpiry"": " & e.Message, e)
        End Try
    End Function
    ''' <summary>
    ''' Uses the same three-column filter as the GetDataTable overload above, plus a validated ORDER
    ''' BY. As in every Sort overload, strOrderBy comes first, ahead of the connection.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
                        ByVal strOrderBy As String, _
                        ByVal scConnection As SqlConnection, _
                        ByVal stTransaction As SqlTransaction, _
                        ByVal strfldProductCode As String, _
                        ByVal blnfldProductFresh As Boolean, _
                        ByVal strfldPackageCode As String) _
                            As clsDtProductExpiry
        Try
            ' The ORDER BY is validated while this string is built inside the Try, so an invalid
            ' order surfaces as the wrapped ApplicationException.
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductFresh], " & _
                        "[fldPackageCode], [fldProductBestBeforeOffset] " & _
                        "FROM [ProductExpiry] " & _
                        "WHERE [fldProductCode] = @fldProductCode " & _
                            "AND [fldProductFresh] = @fldProductFresh " & _
                            "AND [fldPackageCode] = @fldPackageCode" & _
                        " ORDER BY " & ValidatedOrderBy(strOrderBy)
            Using cmdSelect As SqlCommand = New SqlCommand( _
                                strSQL, _
                                scConnection, _
                                stTransaction)
                cmdSelect.CommandTimeout = 30
                With cmdSelect
                    .Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    .Parameters.AddWithValue("@fldProductFresh", blnfldProductFresh)
                    .Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)
                End With
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    GetDataTableSort = New clsDtProductExpiry()
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ePCS As ThreadAbortException
            'Ignore these if raised
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                    "clsDbProductExpiry.GetDataTable: Error retrieving data " & _
                    "from table ""ProductExpiry"": " & e.Message, e)
        End Try
    End Function
#End Region

#Region "ProductExpiry GetDataSet"
    ''' <summary>
    ''' Returns all rows in a new typed data set, placed in its ProductExpiry table, for callers
    ''' that need a data set rather than a lone table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction) _
                                        As clsDsProductExpiry
        Try
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductFresh], " & _
                                    "[fldPackageCode], [fldProductBestBeforeOffset] " & _
                            "FROM [ProductExpiry]"
            Using cmdSelect As SqlCommand = New SqlCommand( _
                            strSQL, _
                            scConnection, _
                            stTransaction)
                cmdSelect.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    GetDataSet = New clsDsProductExpiry()
                    ' Fill adds rows to the table with this name. The data set is new, so that
                    ' table holds only the rows from this read.
                    daAdapter.Fill(GetDataSet, "ProductExpiry")
                End Using
            End Using
        Catch ePCS As ThreadAbortException
            'Ignore these if raised
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                "clsDbProductExpiry.GetDataSet: Error retrieving data " & _
                "from table ""ProductExpiry"": " & e.Message, e)
        End Try
    End Function
    ''' <summary>
    ''' Data set version of the ordered full read. The same order rules apply as in
    ''' GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction) _
                As clsDsProductExpiry
        Try
            ' Example: strOrderBy 'fldProductCode, fldPackageCode DESC' passes validation and
            ' yields ORDER BY fldProductCode, fldPackageCode DESC.
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductFresh], " & _
                                    "[fldPackageCode], [fldProductBestBeforeOffset] " & _
                            "FROM [ProductExpiry] " & _
                            "ORDER BY " & ValidatedOrderBy(strOrderBy)
            Using cmdSelect As SqlCommand = New SqlCommand( _
                            strSQL, _
                            scConnection, _
                            stTransaction)
                cmdSelect.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    GetDataSetSort = New clsDsProductExpiry()
                    daAdapter.Fill(GetDataSetSort, "ProductExpiry")
                End Using
            End Using
        Catch ePCS As ThreadAbortException
            'Ignore these if raised
            Throw
        Catch e As Exception
            Throw New ApplicationException( _
                "clsDbProductExpiry.GetDataSet: Error retrieving data " & _
                "from table ""ProductExpiry"": " & e.Message, e)
        End Try
    End Function
#End Region

#Region "ProductExpiry Sort Validation"
    ''' <summary>
    ''' Accepts a comma-separated ORDER BY list in which each term is one of the four selected
    ''' column names, optionally bracketed and in any letter case, followed at most by ASC or DESC.
    ''' It returns the string unchanged or throws ApplicationException.
    ''' </summary>
    Private Shared Function ValidatedOrderBy(ByVal strOrderBy As String) As String
        ' These names match the SELECT list used by every reader, so sorting by any other column
        ' is refused.
        Dim astrColumns() As String = {"fldProductCode", "fldProductFresh", _
                                       "fldPackageCode", "fldProductBestBeforeOffset"}
        ' Nothing is treated as an empty string, which then fails the check below, so every Sort
        ' overload needs a non-empty order.
        If strOrderBy Is Nothing Then strOrderBy = ""
        ' Splitting on commas gives one term per sort key. A trailing comma, as in
        ' 'fldProductCode,', produces an empty term, which is refused.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Spaces and tabs separate words and empty entries are dropped, so '  fldProductCode
            ' DESC ' still yields exactly two words. A line break is not a separator.
            Dim astrWords() As String = strTerm.Split(New Char() {" "c, CChar(vbTab)}, _
                                                      StringSplitOptions.RemoveEmptyEntries)
            ' A term is refused when it is empty, has more than two words, has a first word that
            ' is not a listed column once '[' and ']' are trimmed, or has a second word other than
            ' ASC or DESC. For example, '[fldProductFresh] desc' passes, while 'fldProductFresh
            ' DESC NULLS' and 'fldProductCode;' fail.
            If astrWords.Length = 0 OrElse astrWords.Length > 2 OrElse _
                    Not astrColumns.Contains(astrWords(0).Trim("["c, "]"c), StringComparer.OrdinalIgnoreCase) OrElse _
                    (astrWords.Length = 2 AndAlso _
                     Not astrWords(1).Equals("ASC", StringComparison.OrdinalIgnoreCase) AndAlso _
                     Not astrWords(1).Equals("DESC", StringComparison.OrdinalIgnoreCase)) Then
                ' The whole original string goes into the message, and each caller wraps this
                ' exception in its own ApplicationException.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next
        ' The input is returned exactly as given, brackets and spacing included, so the SQL
        ' receives the same text that was checked.
        Return strOrderBy
    End Function
#End Region

End Class
