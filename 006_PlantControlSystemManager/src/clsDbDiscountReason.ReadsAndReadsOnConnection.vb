' Reads rows of the DiscountReason table and returns them as a typed data set, a typed data table
' or a single typed row. Most methods open their own connection from
' Connection.PcsConnectionString, while the GetDataRow family runs its query on a connection the
' caller passes in. Filters come either as one fixed ID value or as SqlParameter arrays whose
' names also serve as column names, joined with AND; the Like variants switch string-valued
' filters to LIKE. Sort variants pass caller text through CheckOrderBy, which rejects anything
' outside a plain column-list pattern before the text reaches the SQL. Any failure other than a
' thread abort comes back as an ApplicationException with the original exception kept as
' InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbDiscountReason

#Region " Public Methods "

#Region " Read with Parameters "

    ''' <summary>
    ''' Returns a typed DataTable instead of a data set, holding the rows whose fldDiscountResonID
    ''' equals the argument, in the order given by the checked sort text. Because the filter is on
    ''' the ID, the sort only changes the result when several rows share that ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal lngfldDiscountResonID As Int64) As clsDtDiscountReason
        Try
            ' CheckOrderBy runs while the string is being built, so bad sort text throws before
            ' any connection is opened. Its ApplicationException is caught below and wrapped a
            ' second time.
            Dim strSql As String = _
                "SELECT " & _
                        "[fldDiscountResonID], " & _
                        "[fldDiscountResonDescription], " & _
                        "[fldDiscountResonActive] " & _
                    "FROM [DiscountReason] " & _
                    "WHERE [fldDiscountResonID] = @fldDiscountResonID " & _
                    "ORDER BY " & CheckOrderBy(strOrderBy)

            ' The Using block disposes the connection even when Open, Fill or the sort check
            ' throws, so no connection is left open on the error path.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    ' Thirty seconds is the same as SqlCommand's default timeout, so a query that
                    ' runs longer fails with a timeout, which the catch below wraps.
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Int64 argument, so the ID is sent
                    ' as bigint.
                    scCommand.Parameters.AddWithValue("@fldDiscountResonID", lngfldDiscountResonID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Assigning to the function name sets the return value. The table is
                        ' created inside the Using so that Fill has a target; if Fill throws, the
                        ' caller gets the exception and no table.
                        GetDataTableSort = New clsDtDiscountReason()
                        sdaAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exUs As Threading.ThreadAbortException
            ' Rethrowing a thread abort as it is keeps it from being wrapped in the
            ' ApplicationException below, so code that aborts threads still sees its own exception
            ' type.
            Throw
        Catch ex As Exception
            ' All other errors, including those from the sort check, become an
            ' ApplicationException whose message is a method label plus the original message; the
            ' original stays reachable through InnerException.
            Throw New ApplicationException( _
                        "clsDbDiscountReason.GetDataTable: Error retrieving data from table ""DiscountReason"": " & _
                        ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Returns every row of the table, with no filter and no ORDER BY, so the row order is whatever
    ''' the server returns.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsDiscountReason
        Try
            Dim strSql As String = _
                "SELECT " & _
                        "[fldDiscountResonID], " & _
                        "[fldDiscountResonDescription], " & _
                        "[fldDiscountResonActive] " & _
                    "FROM [DiscountReason]"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSet = New clsDsDiscountReason()
                        ' Passing "DiscountReason" as the source table name makes Fill load the
                        ' rows into the data set's table of that name rather than into a new table
                        ' named "Table".
                        sdaAdapter.Fill(GetDataSet, "DiscountReason")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exUs As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                        "clsDbDiscountReason.GetDataSet: Error retrieving data from table ""DiscountReason"": " & _
                        ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Returns every row of the table, sorted by the checked sort text.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsDiscountReason
        Try
            Dim strSql As String = _
                "SELECT " & _
                        "[fldDiscountResonID], " & _
                        "[fldDiscountResonDescription], " & _
                        "[fldDiscountResonActive] " & _
                    "FROM [DiscountReason] " & _
                    "ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsDsDiscountReason()
                        sdaAdapter.Fill(GetDataSetSort, "DiscountReason")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exUs As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                        "clsDbDiscountReason.GetDataSet: Error retrieving data from table ""DiscountReason"": " & _
                        ex.Message, ex)
        Finally
        End Try
    End Function

#End Region

#Region " Read with Parameters "

    ''' <summary>
    ''' Builds a WHERE clause from the parameters, one equality test per parameter, so every
    ''' condition must hold for a row to be returned. The parameter name minus '@' is used as the
    ''' column name, so each name must match a DiscountReason column.
    ''' </summary>
    Friend Shared Function GetDataSet(ParamArray ByVal aspParams() As SqlParameter) As clsDsDiscountReason
        Try
            Dim aList As New List(Of String)
            Dim strSql As String

            strSql = _
                "SELECT " & _
                        "[fldDiscountResonID], " & _
                        "[fldDiscountResonDescription], " & _
                        "[fldDiscountResonActive] " & _
                    "FROM [DiscountReason]"

            ' Build the WHERE statement.
            For Each spParam As SqlParameter In aspParams
                ' A name without '@' could not serve as both the bracketed column and the
                ' placeholder, so it is refused. This exception is thrown inside the Try, so the
                ' caller sees it wrapped in the GetDataSet ApplicationException.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example "@fldDiscountResonActive" becomes "[fldDiscountResonActive] =
                ' @fldDiscountResonActive". Trim strips '@' from both ends of the name.
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                spParam.ParameterName)
            Next spParam
            ' With no parameters the list is empty and no WHERE is added, so the call returns the
            ' whole table, the same as the parameterless overload.
            If aList.Count > 0 Then
                ' Two parameters on ID and Active give " WHERE [fldDiscountResonID] =
                ' @fldDiscountResonID AND [fldDiscountResonActive] = @fldDiscountResonActive".
                strSql &= " WHERE " & Microsoft.VisualBasic.Join(aList.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached here, so their values
                    ' supply the placeholders named in the WHERE clause built above.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSet = New clsDsDiscountReason()
                        sdaAdapter.Fill(GetDataSet, "DiscountReason")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exUs As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                        "clsDbDiscountReason.GetDataSet: Error retrieving data from table ""DiscountReason"": " & _
                        ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Same filtering as the parameter overload of GetDataSet, with a checked ORDER BY appended
    ''' after the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ParamArray ByVal aspParams() As SqlParameter) As clsDsDiscountReason
        Try
            Dim aList As New List(Of String)
            Dim strSql As String

            strSql = _
                "SELECT " & _
                        "[fldDiscountResonID], " & _
                        "[fldDiscountResonDescription], " & _
                        "[fldDiscountResonActive] " & _
                    "FROM [DiscountReason]"

            ' Build the WHERE statement.
            For Each spParam As SqlParameter In aspParams
                ' This check runs before CheckOrderBy is reached, so when both the names and the
                ' sort text are wrong, the missing '@' is the error the caller sees.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                spParam.ParameterName)
            Next spParam
            If aList.Count > 0 Then
                strSql &= " WHERE " & Microsoft.VisualBasic.Join(aList.ToArray, " AND ")
            End If
            ' ORDER BY has to come after the WHERE clause, so it is appended only once the filter
            ' has been built.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsDsDiscountReason()
                        sdaAdapter.Fill(GetDataSetSort, "DiscountReason")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exUs As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                        "clsDbDiscountReason.GetDataSet: Error retrieving data from table ""DiscountReason"": " & _
                        ex.Message, ex)
        Finally
        End Try
    End Function

#End Region

#Region " Read with Parameters Like "

    ''' <summary>
    ''' Like GetDataSet with parameters, except that a parameter whose value is a String is compared
    ''' with LIKE. Wildcards are not added here, so the caller puts '%' or '_' into the value where
    ''' a partial match is wanted.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ParamArray ByVal aspParams() As SqlParameter) As clsDsDiscountReason
        Try
            Dim aList As New List(Of String)
            Dim strSql As String

            strSql = _
                "SELECT " & _
                        "[fldDiscountResonID], " & _
                        "[fldDiscountResonDescription], " & _
                        "[fldDiscountResonActive] " & _
                    "FROM [DiscountReason]"

            ' Build the WHERE statement.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The test is on the runtime type of Value. A value of Nothing is not a String, so
                ' it falls to the "=" branch.
                If TypeOf (spParam.Value) Is String Then
                    ' For Value "%damage%" on @fldDiscountResonDescription this adds
                    ' "[fldDiscountResonDescription] LIKE @fldDiscountResonDescription", which
                    ' matches any description that contains "damage".
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                        spParam.ParameterName)
                Else
                    ' Non-string values such as an Int64 ID or a Boolean for
                    ' fldDiscountResonActive keep exact equality.
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParam.ParameterName)
                End If
            Next spParam
            If aList.Count > 0 Then
                strSql &= " WHERE " & Microsoft.VisualBasic.Join(aList.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetLike = New clsDsDiscountReason()
                        sdaAdapter.Fill(GetDataSetLike, "DiscountReason")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exUs As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                        "clsDbDiscountReason.GetDataSet: Error retrieving data from table ""DiscountReason"": " & _
                        ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE-or-equals filter of GetDataSetLike with a checked ORDER BY appended after
    ''' the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ParamArray ByVal aspParams() As SqlParameter) As clsDsDiscountReason
        Try
            Dim aList As New List(Of String)
            Dim strSql As String

            strSql = _
                "SELECT " & _
                        "[fldDiscountResonID], " & _
                        "[fldDiscountResonDescription], " & _
                        "[fldDiscountResonActive] " & _
                    "FROM [DiscountReason]"

            ' Build the WHERE statement.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf (spParam.Value) Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                        spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParam.ParameterName)
                End If
            Next spParam
            If aList.Count > 0 Then
                strSql &= " WHERE " & Microsoft.VisualBasic.Join(aList.ToArray, " AND ")
            End If
            ' With no parameters there is no WHERE, and the ORDER BY follows the FROM clause
            ' directly.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetLikeSort = New clsDsDiscountReason()
                        sdaAdapter.Fill(GetDataSetLikeSort, "DiscountReason")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exUs As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                        "clsDbDiscountReason.GetDataSet: Error retrieving data from table ""DiscountReason"": " & _
                        ex.Message, ex)
        Finally
        End Try
    End Function

#End Region

#Region " Read with Parameters "

    ''' <summary>
    ''' Returns the rows whose ID equals the argument, loaded into the data set's DiscountReason
    ''' table; if no row has that ID, the table is empty.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal lngfldDiscountResonID As Int64) As clsDsDiscountReason
        Try
            Dim strSql As String = _
                "SELECT " & _
                        "[fldDiscountResonID], " & _
                        "[fldDiscountResonDescription], " & _
                        "[fldDiscountResonActive] " & _
                    "FROM [DiscountReason] " & _
                    "WHERE [fldDiscountResonID] = @fldDiscountResonID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldDiscountResonID", lngfldDiscountResonID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSet = New clsDsDiscountReason()
                        sdaAdapter.Fill(GetDataSet, "DiscountReason")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exUs As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                        "clsDbDiscountReason.GetDataSet: Error retrieving data from table ""DiscountReason"": " & _
                        ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' The same ID filter as the overload above, with rows sorted by the checked sort text.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                               ByVal lngfldDiscountResonID As Int64) As clsDsDiscountReason
        Try
            Dim strSql As String = _
                "SELECT " & _
                        "[fldDiscountResonID], " & _
                        "[fldDiscountResonDescription], " & _
                        "[fldDiscountResonActive] " & _
                    "FROM [DiscountReason] " & _
                    "WHERE [fldDiscountResonID] = @fldDiscountResonID " & _
                    "ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The ID is bound as a parameter rather than joined into the SQL text, so only
                    ' the sort text goes through CheckOrderBy.
                    scCommand.Parameters.AddWithValue("@fldDiscountResonID", lngfldDiscountResonID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsDsDiscountReason()
                        sdaAdapter.Fill(GetDataSetSort, "DiscountReason")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exUs As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                        "clsDbDiscountReason.GetDataSet: Error retrieving data from table ""DiscountReason"": " & _
                        ex.Message, ex)
        Finally
        End Try
    End Function

#End Region

#Region " Read Single Record "

    ''' <summary>
    ''' Despite the single-record name, the query has no TOP clause, so the returned data set holds
    ''' every row with this ID, or none at all when the ID is not present.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal lngfldDiscountResonID As Int64) As clsDsDiscountReason
        Try
            Dim strSql As String = _
                "SELECT " & _
                        "[fldDiscountResonID], " & _
                        "[fldDiscountResonDescription], " & _
                        "[fldDiscountResonActive] " & _
                    "FROM [DiscountReason] " & _
                    "WHERE [fldDiscountResonID] = @fldDiscountResonID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldDiscountResonID", lngfldDiscountResonID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecord = New clsDsDiscountReason()
                        sdaAdapter.Fill(GetRecord, "DiscountReason")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exUs As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                        "clsDbDiscountReason.GetRecord: Error retrieving data from table ""DiscountReason"": " & _
                        ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Builds the same all-equality filter as GetDataSet with parameters and fills a data set with
    ''' every match. The result is not limited to one row, and the error label reads GetRecord.
    ''' </summary>
    Friend Shared Function GetRecord(ParamArray ByVal aspParams() As SqlParameter) As clsDsDiscountReason
        Try
            Dim aList As New List(Of String)
            Dim strSql As String

            ' Intialize the SQl Server Data Access Component objects.
            strSql = _
                "SELECT " & _
                        "[fldDiscountResonID], " & _
                        "[fldDiscountResonDescription], " & _
                        "[fldDiscountResonActive] " & _
                    "FROM [DiscountReason]"

            ' Build the WHERE statement.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each parameter adds an exact-match condition, such as "[fldDiscountResonID] =
                ' @fldDiscountResonID" for "@fldDiscountResonID".
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    spParam.ParameterName)
            Next spParam
            ' With an empty parameter array no WHERE is added, and the data set receives the whole
            ' table.
            If aList.Count > 0 Then
                strSql &= " WHERE " & Microsoft.VisualBasic.Join(aList.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecord = New clsDsDiscountReason()
                        sdaAdapter.Fill(GetRecord, "DiscountReason")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exUs As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                        "clsDbDiscountReason.GetRecord: Error retrieving data from table ""DiscountReason"": " & _
                        ex.Message, ex)
        Finally
        End Try
    End Function

#End Region

#Region " Read Single Record Like "

    ''' <summary>
    ''' Uses the same string-means-LIKE rule as GetDataSetLike and returns every matching row in a
    ''' data set, not only the first one.
    ''' </summary>
    Friend Shared Function GetRecordLike(ParamArray ByVal aspParams() As SqlParameter) As clsDsDiscountReason
        Try
            Dim aList As New List(Of String)
            Dim strSql As String

            ' Intialize the SQl Server Data Access Component objects.
            strSql = _
                "SELECT " & _
                        "[fldDiscountResonID], " & _
                        "[fldDiscountResonDescription], " & _
                        "[fldDiscountResonActive] " & _
                    "FROM [DiscountReason]"

            ' Build the WHERE statement.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value leads to LIKE, and any other value type, or Nothing, leads to
                ' "=".
                If TypeOf (spParam.Value) Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                        spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParam.ParameterName)
                End If
            Next spParam
            If aList.Count > 0 Then
                strSql &= " WHERE " & Microsoft.VisualBasic.Join(aList.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecordLike = New clsDsDiscountReason()
                        sdaAdapter.Fill(GetRecordLike, "DiscountReason")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exUs As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                        "clsDbDiscountReason.GetRecord: Error retrieving data from table ""DiscountReason"": " & _
                        ex.Message, ex)
        Finally
        End Try
    End Function

#End Region

#Region " Return a populated data row "

    ''' <summary>
    ''' Runs on the caller's connection, which this method neither opens nor closes.
    ''' SqlDataAdapter.Fill opens a closed connection for the duration of the fill and then closes
    ''' it again, and it leaves an open one open. The result is the first row of the table, or
    ''' Nothing if the table is empty.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDbDiscountReason.clsDrDiscountReason
        Dim drReturn As clsDbDiscountReason.clsDrDiscountReason = Nothing
        Try
            Dim strSql As String = _
                "SELECT " & _
                        "[fldDiscountResonID], " & _
                        "[fldDiscountResonDescription], " & _
                        "[fldDiscountResonActive] " & _
                    "FROM [DiscountReason]"

            ' Intialize the SQl Server Data Access Component objects.
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Filling the typed table makes the adapter create rows of the typed row
                    ' class, which is what lets the DirectCast below succeed.
                    Using dtTable As New clsDbDiscountReason.clsDtDiscountReason()
                        sdaAdapter.Fill(dtTable)
                        ' The query has no ORDER BY, so which row counts as first is up to the
                        ' server. When several rows match, only one of them is returned and the
                        ' rest are dropped.
                        If dtTable.Rows.Count > 0 Then
                            drReturn = DirectCast(dtTable.Rows(0), clsDbDiscountReason.clsDrDiscountReason)
                        Else
                            drReturn = Nothing
                        End If
                    End Using
                End Using
            End Using
        Catch exUs As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbDiscountReason.GetDataRow: Error retrieving data from table ""DiscountReason"": " & _
                ex.Message, ex)
        Finally
        End Try
        ' Nothing means that no row matched. Callers must test for it before reading columns.
        Return drReturn
    End Function

    ''' <summary>
    ''' Filters with one equality test per parameter, named as in GetDataSet, on the caller's
    ''' connection, and returns the first matching typed row or Nothing. An empty parameter array
    ''' leaves the query unfiltered, and the first row of the whole table is returned.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
        ParamArray ByVal aspParams() As SqlParameter) As clsDbDiscountReason.clsDrDiscountReason
        Dim drReturn As clsDbDiscountReason.clsDrDiscountReason = Nothing
        Try
            Dim aList As New List(Of String)
            Dim strSql As String = _
                "SELECT " & _
                        "[fldDiscountResonID], " & _
                        "[fldDiscountResonDescription], " & _
                        "[fldDiscountResonActive] " & _
                    "FROM [DiscountReason]"

            ' Build the WHERE statement.
            For Each spParam As SqlParameter In aspParams
                ' This error is wrapped in the GetDataRow ApplicationException by the catch below.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    spParam.ParameterName)
            Next spParam
            If aList.Count > 0 Then
                strSql &= " WHERE " & Microsoft.VisualBasic.Join(aList.ToArray, " AND ")
            End If

            ' Intialize the SQl Server Data Access Component objects.
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The parameters are attached to a command on the caller's connection, so the
                ' caller decides which database and which connection state the lookup runs
                ' against.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDbDiscountReason.clsDtDiscountReason()
                        sdaAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            ' Only Rows(0) is kept. A filter that matches several rows still
                            ' yields just one row, and which one is not defined because there is
                            ' no sort.
                            drReturn = DirectCast(dtTable.Rows(0), clsDbDiscountReason.clsDrDiscountReason)
                        Else
                            drReturn = Nothing
                        End If
                    End Using
                End Using
            End Using
        Catch exUs As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbDiscountReason.GetDataRow: Error retrieving data from table ""DiscountReason"": " & _
                ex.Message, ex)
        Finally
        End Try
        Return drReturn
    End Function

    ''' <summary>
    ''' Applies the LIKE-for-strings rule of GetDataSetLike on the caller's connection and returns
    ''' only the first matching typed row, or Nothing.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
        ParamArray ByVal aspParams() As SqlParameter) As clsDbDiscountReason.clsDrDiscountReason
        Dim drReturn As clsDbDiscountReason.clsDrDiscountReason = Nothing
        Try
            Dim aList As New List(Of String)
            Dim strSql As String = _
                "SELECT " & _
                        "[fldDiscountResonID], " & _
                        "[fldDiscountResonDescription], " & _
                        "[fldDiscountResonActive] " & _
                    "FROM [DiscountReason]"

            ' Build the WHERE statement.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, Value "Late%" gives "[fldDiscountResonDescription] LIKE
                ' @fldDiscountResonDescription", which matches descriptions starting with "Late".
                ' A Boolean or numeric value is compared with "=".
                If TypeOf (spParam.Value) Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                        spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParam.ParameterName)
                End If
            Next spParam
            If aList.Count > 0 Then
                strSql &= " WHERE " & Microsoft.VisualBasic.Join(aList.ToArray, " AND ")
            End If

            ' Intialize the SQl Server Data Access Component objects.
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDbDiscountReason.clsDtDiscountReason()
                        sdaAdapter.Fill(dtTable)
                        ' An empty result leaves drReturn as Nothing, and the caller receives
                        ' Nothing rather than an exception.
                        If dtTable.Rows.Count > 0 Then
                            drReturn = DirectCast(dtTable.Rows(0), clsDbDiscountReason.clsDrDiscountReason)
                        Else
                            drReturn = Nothing
                        End If
                    End Using
                End Using
            End Using
        Catch exUs As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbDiscountReason.GetDataRow: Error retrieving data from table ""DiscountReason"": " & _
                ex.Message, ex)
        Finally
        End Try
        Return drReturn
    End Function

#End Region

#End Region

    ' Allows only column names, brackets, commas, dots and sort keywords in an ORDER BY clause.
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' "[fldDiscountResonDescription] DESC, fldDiscountResonID" passes, while text with a
        ' quote, semicolon or dash is refused.
        Dim strItem As String = "\s*(\w+|\[[\w\s]+\])(\.(\w+|\[[\w\s]+\]))*(\s+(ASC|DESC))?\s*"
        ' A value of Nothing skips the pattern test and goes straight to OrderByTerm. An empty or
        ' all-whitespace string passes through the "\s*" alternative of the pattern.
        If strOrderBy IsNot Nothing AndAlso _
            Not Regex.IsMatch(strOrderBy, "^(\s*|" & strItem & "(," & strItem & ")*)$", RegexOptions.IgnoreCase) Then
            ' Throwing here, inside the callers' Try blocks, turns rejected sort text into their
            ' wrapped ApplicationException before any query is sent.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        Return OrderByTerm(strOrderBy)
    End Function

End Class
