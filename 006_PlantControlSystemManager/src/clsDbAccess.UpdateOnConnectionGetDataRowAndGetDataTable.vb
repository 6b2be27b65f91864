Partial Friend NotInheritable Class clsDbAccess

#Region " Update "


    ''' <summary>
    ''' Updates one or more fields for a specific record in table "Access".
    ''' </summary>
    ''' <param name="scConnection">Sql connection to execute the update on.</param>
    ''' <param name="lngfldAccessID">Key value used to find row to be updated.</param>
    ''' <param name="aspParams">One or more SqlParameter(s) used to provide fields to update and 
    '''  new values for those fields.</param>
    ''' <remarks>
    '''  Each SqlParameter object must provide a parameter name and value to be used inside the 
    '''   UPDATE sql statement.  Additionally, each parameter name must exactly match a field 
    '''   name in the table "Access" in order for the update to 
    '''   succeed.
    ''' </remarks>
    Friend Shared Sub Update( _
    ByVal scConnection As SqlClient.SqlConnection _
    , ByVal lngfldAccessID As Long _
    , ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Dim strSql As String

        Dim alist As New List(Of String)()

        Try
            For Each cspParam As SqlClient.SqlParameter In aspParams
                If Not cspParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                                & cspParam.ParameterName)
                End If

                ' The column name is the parameter name minus its leading '@', so
                ' "@fldAccessActive" becomes "[fldAccessActive] = @fldAccessActive". Each name
                ' must match a column of Access exactly. "@fldAccessID" cannot be passed here,
                ' because the key parameter is added separately and the server rejects a repeated
                ' parameter name.
                alist.Add("[" + cspParam.ParameterName.TrimStart("@"c) + "] = " + cspParam.ParameterName)
            Next

            ' With no parameters the SET list is empty and the statement fails on the server. That
            ' error arrives wrapped in the ApplicationException below.
            strSql = "UPDATE [Access]" _
                 & " SET " + String.Join(", ", alist.ToArray()) _
                 & " WHERE [fldAccessID] = @fldAccessID"

            ' This overload passes no transaction, so it only runs on a connection without a
            ' pending local transaction, since SqlCommand refuses to run on a connection whose
            ' transaction it was not given. The caller owns the connection and must have it open,
            ' because nothing here opens or closes it.
            Using cm As New SqlClient.SqlCommand(strSql, scConnection)
                cm.CommandTimeout = 30 '30 sec timeout
                cm.Parameters.Add("@fldAccessID", SqlDbType.BigInt).Value = lngfldAccessID
                ' SqlParameterCollection rejects a parameter already held by another collection,
                ' and disposing the command does not release it. Each call therefore needs its own
                ' SqlParameter objects.
                cm.Parameters.AddRange(aspParams)
                ' The affected-row count is ignored, so an ID that matches no row completes
                ' without error.
                cm.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unwrapped so it is not reported as a database error.
            Throw
        Catch ex As Exception
            ' Every failure, including the missing-'@' check above, is wrapped here with the
            ' method name and the original kept as inner exception. For example:
            ' "clsDbAccess.Update: Error updating record in table "Access": Parameter name missing
            ' leading '@'. Parameter: fldAccessActive".
            Throw New ApplicationException("clsDbAccess.Update: Error updating record in table ""Access"": " + ex.Message, ex)
        End Try

    End Sub


    ''' <summary> 
    ''' Updates an existing record in the table "Access".
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object used to update the table "Access".</param>
    ''' <param name="stTransaction">SqlTransaction object used during updates.</param>
    ''' <param name="lngfldAccessID">Key value used to find row to be updated.</param>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection _
    , ByVal stTransaction As SqlClient.SqlTransaction _
    , ByVal lngfldAccessID As Long _
    , ByVal strfldAccessDescription As String _
    , ByVal blnfldAccessActive As Boolean?)

        Dim strSql As String

        Try
            strSql = "UPDATE [Access]" _
                 & " SET [fldAccessDescription] = @fldAccessDescription" _
                 & ", [fldAccessActive] = @fldAccessActive" _
                 & " WHERE [fldAccessID] = @fldAccessID"

            Using cm As New SqlClient.SqlCommand(strSql _
                    , scConnection, stTransaction)
                cm.CommandTimeout = 30 '30 sec timeout
                cm.Parameters.Add("@fldAccessID", SqlDbType.BigInt).Value = lngfldAccessID
                ' Like the active flag, a Nothing description is turned into DBNull, since a
                ' parameter whose Value is Nothing is not sent, and the server then reports it as
                ' not supplied.
                cm.Parameters.Add("@fldAccessDescription", SqlDbType.VarChar).Value = If(strfldAccessDescription Is Nothing, DBNull.Value, CObj(strfldAccessDescription))
                ' Nothing for the active flag stores NULL in fldAccessActive.
                If blnfldAccessActive Is Nothing Then
                    cm.Parameters.Add("@fldAccessActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cm.Parameters.Add("@fldAccessActive", SqlDbType.Bit).Value = blnfldAccessActive
                End If
                cm.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.Update: Error updating record in table ""Access"": " + ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Updates all fields in the table "Access".
    ''' </summary> 
    ''' <param name="scConnection">SqlConnectionect used to update the table "Access".</param>
    ''' <param name="stTransaction">SqlTransaction object used during updates.</param>
    ''' <param name="drRow">clsDbAccess.clsDrAccess row used to set field values.</param>
    Friend Shared Sub Update( _
    ByVal scConnection As SqlClient.SqlConnection _
    , ByVal stTransaction As SqlClient.SqlTransaction _
    , ByVal drRow As clsDbAccess.clsDrAccess)


        Dim strSql As String

        Try
            strSql = "UPDATE [Access]" _
                 & " SET [fldAccessDescription] = @fldAccessDescription" _
                 & ", [fldAccessActive] = @fldAccessActive" _
                 & " WHERE [fldAccessID] = @fldAccessID"

            Using cm As New SqlClient.SqlCommand(strSql _
                    , scConnection, stTransaction)
                cm.CommandTimeout = 30 '30 sec timeout
                ' Values are taken from the row as they are, so a DBNull in the row is written as
                ' NULL. The row's own fldAccessID chooses which record is updated.
                cm.Parameters.Add("@fldAccessID", SqlDbType.BigInt).Value = drRow(FieldNamefldAccessID)
                cm.Parameters.Add("@fldAccessDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldAccessDescription)
                cm.Parameters.Add("@fldAccessActive", SqlDbType.Bit).Value = drRow(FieldNamefldAccessActive)
                cm.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.Update: Error updating record in table ""Access"": " + ex.Message, ex)
        End Try

    End Sub

    Friend Shared Sub Update( _
    ByVal scConnection As SqlClient.SqlConnection _
    , ByVal stTransaction As SqlClient.SqlTransaction _
    , ByVal lngfldAccessID As Long _
    , ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Dim strSql As String

        Dim alist As New List(Of String)()

        Try
            For Each cspParam As SqlClient.SqlParameter In aspParams
                If Not cspParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                                & cspParam.ParameterName)
                End If

                alist.Add("[" + cspParam.ParameterName.TrimStart("@"c) + "] = " + cspParam.ParameterName)
            Next

            strSql = "UPDATE [Access]" _
                 & " SET " + String.Join(", ", alist.ToArray()) _
                 & " WHERE [fldAccessID] = @fldAccessID"

            ' stTransaction must belong to scConnection and still be active, otherwise the command
            ' refuses to run.
            Using cm As New SqlClient.SqlCommand(strSql _
                    , scConnection, stTransaction)
                cm.CommandTimeout = 30 '30 sec timeout
                cm.Parameters.Add("@fldAccessID", SqlDbType.BigInt).Value = lngfldAccessID
                cm.Parameters.AddRange(aspParams)
                cm.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.Update: Error updating record in table ""Access"": " + ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " GetDataRow "


    ''' <summary>
    ''' Gets the first row of the table "Access" returned by the 
    '''  server, or Nothing if no rows are found.
    ''' </summary>
    ''' <returns>The first row of the table "Access" returned by the server.</returns>
    Friend Shared Function GetDataRow() As clsDbAccess.clsDrAccess

        Dim drRow As clsDbAccess.clsDrAccess
        Dim strSql As String

        drRow = Nothing

        Try
            ' build the select sql statement
            strSql = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive]" _
                 & " FROM [Access]"

            ' use connection and command objects to get data
            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Each read opens its own connection from PcsConnectionString and closes it before
                ' returning. It is separate from any connection or transaction passed to Update.
                cn.Open()
                Using dm As New SqlClient.SqlCommand(strSql, cn)
                    dm.CommandTimeout = 30 '30 sec timeout
                    ' use data adapter and data table to hold data from server
                    Using da As New SqlClient.SqlDataAdapter(dm)
                        Using dt As New clsDtAccess()
                            da.Fill(dt)
                            ' Without an ORDER BY the server returns rows in no guaranteed order,
                            ' so "first" is whichever row came back first. Every row is still read
                            ' into the table before one is kept.
                            If dt.Rows.Count > 0 Then drRow = dt.Rows(0)
                        End Using
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.GetDataRow: Error retrieving data from table ""Access"": " + ex.Message, ex)
        End Try

        Return drRow

    End Function


    ''' <summary>
    ''' Gets the first row of the table "Access" based on the 
    '''  where clause given in the parameters, or Nothing if no row is found.
    ''' </summary>
    ''' <param name="aspParams">SqlParameters to be used to build a SqlCommand objects's 
    '''  Where clause.  Also provides the parameter values.  Passing no parameters 
    '''  results in a standard "Select" statement.</param>
    ''' <returns>The first row of the table "Access" returned by the server.</returns>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbAccess.clsDrAccess

        Dim drRow As clsDbAccess.clsDrAccess
        Dim strSql As String
        Dim al As New List(Of String)
        Dim spParam As SqlClient.SqlParameter

        drRow = Nothing

        Try
            ' build the select sql statement
            strSql = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive]" _
                 & " FROM [Access]"

            ' build the list of where parameters
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                                & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends, unlike TrimStart in Update. A name ending in
                ' '@' therefore maps to a column without it, while the parameter keeps it.
                al.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
            Next
            ' add the where sql to the base sql
            If al.Count > 0 Then
                ' Conditions are equality tests joined with AND. For example, "@fldAccessActive" =
                ' True gives "WHERE [fldAccessActive] = @fldAccessActive". With ANSI_NULLS on, a
                ' DBNull value never matches, so it cannot find NULL fields. Since the parameter
                ' name doubles as the column name, only one condition per column can be given.
                strSql += " WHERE " + Join(al.ToArray, " AND ")
            End If

            ' use connection and command objects to get data
            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using dm As New SqlClient.SqlCommand(strSql, cn)
                    dm.CommandTimeout = 30 '30 sec timeout
                    ' The same SqlParameter objects that built the WHERE text are added here, so
                    ' names in the text and in the collection agree. As in Update, each object can
                    ' only be added to one command.
                    dm.Parameters.AddRange(aspParams)
                    ' use data adapter and data table to hold data from server
                    Using da As New SqlClient.SqlDataAdapter(dm)
                        Using dt As New clsDtAccess()
                            da.Fill(dt)
                            If dt.Rows.Count > 0 Then drRow = dt.Rows(0)
                        End Using
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.GetDataRow: Error retrieving data from table ""Access"": " + ex.Message, ex)
        End Try

        Return drRow

    End Function


    ''' <summary>
    ''' Gets the first row of the table "Access" based on the 
    '''  where clause given in the parameters, or Nothing if no row is found.  
    '''  The string parameters use a like comparison, while the others use an = comparison.
    ''' </summary>
    ''' <param name="aspParams">SqlParameters to be used to build a SqlCommand objects's 
    '''  Where clause.  Also provides the parameter values. Passing no parameters 
    '''  results in a standard "Select" statement.</param>
    ''' <returns>The first row of the table "Access" returned by the server.</returns>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbAccess.clsDrAccess

        Dim drRow As clsDbAccess.clsDrAccess
        Dim strSql As String
        Dim al As New List(Of String)
        Dim spParam As SqlClient.SqlParameter

        drRow = Nothing

        Try
            ' build the select sql statement
            strSql = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive]" _
                 & " FROM [Access]"

            ' build the list of where parameters
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                                & spParam.ParameterName)
                End If
                ' Only a String Value gets LIKE, and the caller supplies any wildcards. For
                ' example, "Op%" matches "Operator". A literal %, _ or [ in the value acts as a
                ' pattern character. DBNull, numbers and Booleans fall through to "=".
                If TypeOf spParam.Value Is String Then
                    ' strName LIKE value style
                    al.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
                Else
                    ' strCode = value style
                    al.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
                End If

            Next
            ' add the where sql to the base sql
            If al.Count > 0 Then
                ' With no parameters no WHERE is added and the first row of the whole table is
                ' returned.
                strSql += " WHERE " + Join(al.ToArray, " AND ")
            End If

            ' use connection and command objects to get data
            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using dm As New SqlClient.SqlCommand(strSql, cn)
                    dm.CommandTimeout = 30 '30 sec timeout
                    dm.Parameters.AddRange(aspParams)
                    ' use data adapter and data table to hold data from server
                    Using da As New SqlClient.SqlDataAdapter(dm)
                        Using dt As New clsDtAccess()
                            da.Fill(dt)
                            If dt.Rows.Count > 0 Then drRow = dt.Rows(0)
                        End Using
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.GetDataRow: Error retrieving data from table ""Access"": " + ex.Message, ex)
        End Try

        Return drRow

    End Function

    ''' <summary>
    ''' Fetches the record with the given fldAccessID, or Nothing when none exists.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal lngfldAccessID As Long) As clsDbAccess.clsDrAccess

        Dim drRow As clsDbAccess.clsDrAccess
        Dim strSql As String

        drRow = Nothing

        Try
            ' build the select sql statement
            strSql = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive]" _
                 & " FROM [Access] WHERE [fldAccessID] = @fldAccessID"

            ' use connection and command objects to get data
            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using dm As New SqlClient.SqlCommand(strSql, cn)
                    dm.CommandTimeout = 30 '30 sec timeout
                    ' AddWithValue infers BigInt from the Long, the same type Update declares for
                    ' the key.
                    dm.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)
                    ' use data adapter and data table to hold data from server
                    Using da As New SqlClient.SqlDataAdapter(dm)
                        Using dt As New clsDtAccess()
                            da.Fill(dt)
                            If dt.Rows.Count > 0 Then drRow = dt.Rows(0)
                        End Using
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.GetDataRow: Error retrieving data from table ""Access"": " + ex.Message, ex)
        End Try

        Return drRow

    End Function


#End Region

#Region " GetDataTable "


    ''' <summary>
    ''' Returns every row of Access. The result is an empty table, never Nothing, when there are no
    ''' rows.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDbAccess.clsDtAccess

        Dim dt As clsDbAccess.clsDtAccess
        Dim strSql As String

        Try
            ' build the select sql statement
            strSql = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive]" _
                 & " FROM [Access]"

            ' use connection and command objects to get data
            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using dm As New SqlClient.SqlCommand(strSql, cn)
                    dm.CommandTimeout = 30 '30 sec timeout
                    ' use data adapter and data table to hold data from server
                    Using da As New SqlClient.SqlDataAdapter(dm)
                        ' dt stays unassigned only if an earlier step threw, and then the Catch
                        ' rethrows, so a returned value is always a table.
                        dt = New clsDtAccess()
                        da.Fill(dt)
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.GetDataTable: Error retrieving data from table ""Access"": " + ex.Message, ex)
        End Try

        Return dt

    End Function

    ''' <summary>
    ''' strOrderBy is appended verbatim as SQL text, for example "[fldAccessDescription] DESC", so
    ''' it must be a valid ORDER BY list. An empty string leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDbAccess.clsDtAccess

        Dim dt As clsDbAccess.clsDtAccess
        Dim strSql As String

        Try
            ' build the select sql statement
            strSql = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive]" _
                 & " FROM [Access] ORDER BY " + OrderByTerm(strOrderBy)

            ' use connection and command objects to get data
            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using dm As New SqlClient.SqlCommand(strSql, cn)
                    dm.CommandTimeout = 30 '30 sec timeout
                    ' use data adapter and data table to hold data from server
                    Using da As New SqlClient.SqlDataAdapter(dm)
                        dt = New clsDtAccess()
                        da.Fill(dt)
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.GetDataTable: Error retrieving data from table ""Access"": " + ex.Message, ex)
        End Try

        Return dt

    End Function


    ''' <summary>
    ''' Gets the all rows of the table "Access" matching the sql 
    '''   where clause given, or and empty table if no rows are found.
    ''' </summary>
    ''' <param name="aspParams">SqlParameters to be used to build a SqlCommand objects's 
    '''  Where clause.  Also provides the parameter values.  Passing no parameters 
    '''  results in a standard "Select" statement.</param>
    ''' <returns>Table "Access" data or empty DataTable.</returns>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbAccess.clsDtAccess

        Dim dt As clsDbAccess.clsDtAccess
        Dim strSql As String
        Dim al As New List(Of String)
        Dim spParam As SqlClient.SqlParameter

        Try
            ' build the select sql statement
            strSql = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive]" _
                 & " FROM [Access]"

            ' build the list of where parameters
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                                & spParam.ParameterName)
                End If
                al.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
            Next
            ' add the where sql to the base sql
            If al.Count > 0 Then
                ' An empty table is returned, not Nothing, when no row matches all conditions.
                strSql += " WHERE " + Join(al.ToArray, " AND ")
            End If

            ' use connection and command objects to get data
            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using dm As New SqlClient.SqlCommand(strSql, cn)
                    dm.CommandTimeout = 30 '30 sec timeout
                    dm.Parameters.AddRange(aspParams)
                    ' use data adapter and data table to hold data from server
                    Using da As New SqlClient.SqlDataAdapter(dm)
                        dt = New clsDtAccess()
                        da.Fill(dt)
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.GetDataTable: Error retrieving data from table ""Access"": " + ex.Message, ex)
        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Returns rows filtered by equality as in GetDataTable(ParamArray), sorted by strOrderBy,
    ''' which is taken verbatim as SQL text.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String _
    , ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbAccess.clsDtAccess

        Dim dt As clsDbAccess.clsDtAccess
        Dim strSql As String
        Dim al As New List(Of String)
        Dim spParam As SqlClient.SqlParameter

        Try
            ' build the select sql statement
            strSql = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive]" _
                 & " FROM [Access]"

            ' build the list of where parameters
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                                & spParam.ParameterName)
                End If
                al.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
            Next
            ' add the where sql to the base sql
            If al.Count > 0 Then
                strSql += " WHERE " + Join(al.ToArray, " AND ")
            End If
            ' ORDER BY has to follow the WHERE clause, so it is appended only after the
            ' conditions.
            strSql += " ORDER BY " + OrderByTerm(strOrderBy)

            ' use connection and command objects to get data
            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using dm As New SqlClient.SqlCommand(strSql, cn)
                    dm.CommandTimeout = 30 '30 sec timeout
                    dm.Parameters.AddRange(aspParams)
                    ' use data adapter and data table to hold data from server
                    Using da As New SqlClient.SqlDataAdapter(dm)
                        dt = New clsDtAccess()
                        da.Fill(dt)
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.GetDataTable: Error retrieving data from table ""Access"": " + ex.Message, ex)
        End Try

        Return dt

    End Function


    ''' <summary>
    ''' Gets all rows of the table "Access" matching the sql 
    '''   where clause given, or and empty table if no rows are found.  
    '''   The string parameters use a like comparison, while the others 
    '''   use an = comparison.
    ''' </summary>
    ''' <param name="aspParams">SqlParameters to be used to build a SqlCommand objects's 
    '''  Where clause.  Also provides the parameter values. Passing no parameters 
    '''  results in a standard "Select" statement.</param>
    ''' <returns>Table "Access" data or empty DataTable.</returns>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbAccess.clsDtAccess

        Dim dt As clsDbAccess.clsDtAccess
        Dim strSql As String
        Dim al As New List(Of String)
        Dim spParam As SqlClient.SqlParameter

        Try
            ' build the select sql statement
            strSql = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive]" _
                 & " FROM [Access]"

            ' build the list of where parameters
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                                & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    ' strName LIKE value style
                    al.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
                Else
                    ' strCode = value style
                    al.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
                End If

            Next
            ' add the where sql to the base sql
            If al.Count > 0 Then
                strSql += " WHERE " + Join(al.ToArray, " AND ")
            End If

            ' use connection and command objects to get data
            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using dm As New SqlClient.SqlCommand(strSql, cn)
                    dm.CommandTimeout = 30 '30 sec timeout
                    dm.Parameters.AddRange(aspParams)
                    ' use data adapter and data table to hold data from server
                    Using da As New SqlClient.SqlDataAdapter(dm)
                        dt = New clsDtAccess()
                        da.Fill(dt)
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.GetDataTable: Error retrieving data from table ""Access"": " + ex.Message, ex)
        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Returns rows filtered as in GetDataTableLike, where String values use LIKE and others use
    ''' "=", sorted by strOrderBy taken verbatim as SQL text.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String _
    , ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbAccess.clsDtAccess

        Dim dt As clsDbAccess.clsDtAccess
        Dim strSql As String
        Dim al As New List(Of String)
        Dim spParam As SqlClient.SqlParameter

        Try
            ' build the select sql statement
            strSql = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive]" _
                 & " FROM [Access]"

            ' build the list of where parameters
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                                & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    ' strName LIKE value style
                    al.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
                Else
                    ' strCode = value style
                    al.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
                End If

            Next
            ' add the where sql to the base sql
            If al.Count > 0 Then
                strSql += " WHERE " + Join(al.ToArray, " AND ")
            End If
            strSql += " ORDER BY " + OrderByTerm(strOrderBy)

            ' use connection and command objects to get data
            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using dm As New SqlClient.SqlCommand(strSql, cn)
                    dm.CommandTimeout = 30 '30 sec timeout
                    dm.Parameters.AddRange(aspParams)
                    ' use data adapter and data table to hold data from server
                    Using da As New SqlClient.SqlDataAdapter(dm)
                        dt = New clsDtAccess()
                        da.Fill(dt)
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.GetDataTable: Error retrieving data from table ""Access"": " + ex.Message, ex)
        End Try

        Return dt

    End Function


    ''' <summary>
    ''' Gets the row of the table "Access" matching the sql 
    '''   key given, or and empty table if no rows are found.
    ''' </summary>
    ''' <param name="lngfldAccessID">Sql parameter used to find row.</param>
    ''' <returns>Table "Access" data or empty DataTable.</returns>
    Friend Shared Function GetDataTable(ByVal lngfldAccessID As Long) As clsDbAccess.clsDtAccess

        Dim dt As clsDbAccess.clsDtAccess
        Dim strSql As String

        Try
            ' build the select sql statement
            strSql = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive]" _
                 & " FROM [Access] WHERE [fldAccessID] = @fldAccessID"

            ' use connection and command objects to get data
            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using dm As New SqlClient.SqlCommand(strSql, cn)
                    dm.CommandTimeout = 30 '30 sec timeout
                    ' The key is compared with "=", so a missing ID gives an empty table rather
                    ' than an error.
                    dm.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)
                    ' use data adapter and data table to hold data from server
                    Using da As New SqlClient.SqlDataAdapter(dm)
                        dt = New clsDtAccess()
                        da.Fill(dt)
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.GetDataTable: Error retrieving data from table ""Access"": " + ex.Message, ex)
        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Returns rows whose fldAccessID equals the key, sorted by strOrderBy. The ORDER BY text
    ''' follows the fixed WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String _
    , ByVal lngfldAccessID As Long) As clsDbAccess.clsDtAccess

        Dim dt As clsDbAccess.clsDtAccess
        Dim strSql As String

        Try
            ' build the select sql statement
            strSql = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive]" _
                 & " FROM [Access] WHERE [fldAccessID] = @fldAccessID ORDER BY " + OrderByTerm(strOrderBy)

            ' use connection and command objects to get data
            Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using dm As New SqlClient.SqlCommand(strSql, cn)
                    dm.CommandTimeout = 30 '30 sec timeout
                    dm.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)
                    ' use data adapter and data table to hold data from server
                    Using da As New SqlClient.SqlDataAdapter(dm)
                        dt = New clsDtAccess()
                        da.Fill(dt)
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.GetDataTable: Error retrieving data from table ""Access"": " + ex.Message, ex)
        End Try

        Return dt

    End Function


#End Region

End Class
