Imports System.Data.SqlClient


''' <summary>
''' Data access methods for Table="Site", Database="SpotlessMain"
''' </summary>
Partial Friend NotInheritable Class clsRalbetoDbSite


#Region "Interface Routines"


#Region "Functions - GetRecord, GetDataRow, GetDataTable, GetDataTableSort"

    ''' <summary>
    ''' Create filled DataSet of records from table "Site", database="SpotlessMain"
    ''' </summary>
    ''' <returns>Reference to DataSet created</returns>
    ''' <exception cref="Threading.ThreadAbortException">allows thread to abort, does not catch this</exception>
    ''' <exception cref="ApplicationException">catches all others and throws as ApplicationException</exception>
    Friend Shared Function GetRecord(
        ByVal scConnection As SqlConnection,
        ByVal intSiteID As Integer
    ) As clsRalbetoDsSite
        Try


            Dim strSQL As String = "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] " _
                & "FROM [Site] " _
                & "WHERE [SiteID] = @SiteID"

            ' No transaction is attached here. If scConnection has a local transaction open,
            ' SqlCommand refuses to run and InvalidOperationException comes back wrapped as
            ' ApplicationException.
            Using scmSelect As New SqlCommand(strSQL, scConnection)
                ' CommandTimeout is in seconds. 15 is half the SqlCommand default of 30, and
                ' running past it raises SqlException, which is wrapped below.
                scmSelect.CommandTimeout = 15
                ' AddWithValue infers SqlDbType.Int from the Integer argument. An id with no
                ' matching row gives a DataSet whose "Site" table is empty, not an error.
                scmSelect.Parameters.AddWithValue("@SiteID", intSiteID)
                Using sdaAdapter As New SqlDataAdapter(scmSelect)
                    Dim dsData As New clsRalbetoDsSite

                    ' Fill opens scConnection if it is closed and closes it again afterwards;
                    ' an already open connection stays open. Rows go into the DataSet table
                    ' named "Site", which Fill creates if the DataSet has none by that name.
                    sdaAdapter.Fill(dsData, "Site")
                    ' Returning inside Using disposes only the command and the adapter. The
                    ' DataSet goes to the caller, who owns it.
                    Return dsData
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Rethrown unchanged so that an aborting thread is not reported as an
            ' ApplicationException by the general Catch. The bare Throw keeps the original
            ' stack trace.
            Throw
        Catch ex As Exception
            ' Every other failure, including SQL errors, timeouts and the '@' check, becomes
            ' an ApplicationException with the original as InnerException. The message prefix
            ' names the class and method.
            Throw New ApplicationException("clsRalbetoDbSite.GetRecord: " _
                & "Error retrieving data from table ""Site"": " _
                & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Create filled DataSet of records from table "Site", database="SpotlessMain"
    ''' </summary>
    ''' <param name="aspParams">SQL command parameters [will create WHERE clauses]</param>
    ''' <returns>Reference to DataSet created</returns>
    ''' <exception cref="Threading.ThreadAbortException">allows thread to abort, does not catch this</exception>
    ''' <exception cref="ApplicationException">catches all others and throws as ApplicationException</exception>
    Friend Shared Function GetRecord(
        ByVal scConnection As SqlConnection,
        ByVal ParamArray aspParams() As SqlParameter
    ) As clsRalbetoDsSite
        Try


            ' The same seven columns are selected as in the SiteID overload. Here the WHERE
            ' clause is built from the parameters, one equality per parameter.
            Dim strSQL As String = "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] " _
                & "FROM [Site]"

            Dim leWhere As New List(Of String)
            Dim pm As SqlParameter
            For Each pm In aspParams
                ' The placeholder is the name itself, so a name without '@' would reach the
                ' SQL as a bare identifier rather than a parameter reference. The
                ' ApplicationException thrown here is caught by the general Catch below and
                ' wrapped again, so callers find this message in InnerException.
                If Not pm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & pm.ParameterName)
                End If
                ' The parameter name is used twice: without its '@' it becomes the column, and
                ' as given it is the placeholder. For example, "@Name" gives "[Name] = @Name".
                ' Trim removes '@' from both ends of the name. The brackets let a column name
                ' containing spaces or a reserved word through. A DBNull value compared with
                ' '=' matches no rows under SQL Server's default ANSI_NULLS setting.
                leWhere.Add("[" & pm.ParameterName.Trim(New Char() {"@"c}) & "] = " & pm.ParameterName)
            Next
            If leWhere.Count > 0 Then
                ' Conditions are joined with AND, so every parameter must match. For example,
                ' @Name and @Enabled give " WHERE [Name] = @Name AND [Enabled] = @Enabled". An
                ' empty ParamArray leaves out WHERE and returns every Site row. The leading
                ' space is needed because the base text ends at "FROM [Site]" with no trailing
                ' space.
                strSQL &= " WHERE " & Join(leWhere.ToArray, " AND ")
            End If

            Using scmSelect As New SqlCommand(strSQL, scConnection)
                scmSelect.CommandTimeout = 15
                ' AddRange attaches the caller's own SqlParameter objects. A SqlParameter
                ' already held by another command's collection is rejected with
                ' ArgumentException, so each call needs parameter objects not attached
                ' elsewhere.
                scmSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmSelect)
                    Dim dsData As New clsRalbetoDsSite

                    sdaAdapter.Fill(dsData, "Site")
                    Return dsData
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.GetRecord: " _
                & "Error retrieving data from table ""Site"": " _
                & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Create filled DataSet of records from table "Site", database="SpotlessMain"
    ''' </summary>
    ''' <param name="aspParams">SQL command parameters [will create WHERE ... LIKE]</param>
    ''' <returns>Reference to DataSet created</returns>
    ''' <exception cref="Threading.ThreadAbortException">allows thread to abort, does not catch this</exception>
    ''' <exception cref="ApplicationException">catches all others and throws as ApplicationException</exception>
    Friend Shared Function GetRecordLike(
        ByVal scConnection As SqlConnection,
        ByVal ParamArray aspParams() As SqlParameter
    ) As clsRalbetoDsSite
        Try


            ' Same build as GetRecord with parameters, except that String values are compared
            ' with LIKE.
            Dim strSQL As String = "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] " _
                & "FROM [Site]"

            Dim leWhere As New List(Of String)
            Dim pm As SqlParameter
            For Each pm In aspParams
                If Not pm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & pm.ParameterName)
                End If

                ' The choice of LIKE depends on the runtime type of Value, not on SqlDbType.
                ' Only a String value gets LIKE; Nothing, DBNull and numbers fall through to
                ' '='. Wildcards come only from the caller's value. For example, "North%"
                ' matches names starting with "North". '%', '_' and '[' in a value act as
                ' wildcards, so the caller must escape a literal one.
                If TypeOf (pm.Value) Is String Then
                    leWhere.Add("[" & pm.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " _
                        & pm.ParameterName)
                Else
                    leWhere.Add("[" & pm.ParameterName.Trim(New Char() {"@"c}) & "] = " _
                        & pm.ParameterName)
                End If
            Next
            If leWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(leWhere.ToArray, " AND ")
            End If

            Using scmSelect As New SqlCommand(strSQL, scConnection)
                scmSelect.CommandTimeout = 15
                scmSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmSelect)
                    Dim dsData As New clsRalbetoDsSite

                    sdaAdapter.Fill(dsData, "Site")
                    Return dsData
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.GetRecord: " _
                & "Error retrieving data from table ""Site"": " _
                & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Create a single DataRow from table 'Site', database='SpotlessMain' 
    ''' using the given SqlConnection and SqlTransaction.
    ''' </summary>
    ''' <returns>
    ''' Returns Nothing if the DataRow is not found
    ''' </returns>
    ''' <param name='scConnection'>SqlConnection to use to retrieve row</param>
    ''' <param name='stTransaction'>SqlTransaction to use to retrieve row</param>
    ''' <exception cref="Threading.ThreadAbortException">allows thread to abort, does not catch this</exception>
    ''' <exception cref="ApplicationException">catches all others and throws as ApplicationException</exception>
    Friend Shared Function GetDataRow(
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction
    ) As clsRalbetoDrSite
        ' dr starts as Nothing so that a query returning no rows makes the method return
        ' Nothing rather than fail.
        Dim dr As clsRalbetoDrSite = Nothing

        Try


            ' With no WHERE and no ORDER BY, the row kept below is whichever the server
            ' returns first, and SQL Server does not fix that order.
            Dim strSQL As String = "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] " _
                & "FROM [Site]"
            ' stTransaction must belong to scConnection, and the connection must already be
            ' open for it. SqlCommand rejects a transaction from another connection. Nothing
            ' is accepted only while no local transaction is open on scConnection.
            Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scmSelect.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scmSelect)
                    Using dtData As New clsRalbetoDtSite

                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            ' Only the first row is kept, and any further matches are dropped.
                            dr = dtData.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.GetDataRow: " _
                & "Error retrieving data from table ""Site"": " _
                & ex.Message, ex)

        End Try

        Return dr
    End Function

    ''' <summary>
    ''' Create a single DataRow from table 'Site', database='SpotlessMain' 
    ''' using the given SqlConnection and SqlTransaction.
    ''' </summary>
    ''' <returns>
    ''' Returns Nothing if the DataRow is not found
    ''' </returns>
    ''' <param name='scConnection'>SqlConnection to use to retrieve row</param>
    ''' <param name='stTransaction'>SqlTransaction to use to retrieve row</param>
    ''' <param name="aspParams">SQL parameters [will create WHERE x = y]</param>
    ''' <exception cref="Threading.ThreadAbortException">allows thread to abort, does not catch this</exception>
    ''' <exception cref="ApplicationException">catches all others and throws as ApplicationException</exception>
    Friend Shared Function GetDataRow(
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction,
        ByVal ParamArray aspParams() As SqlParameter
    ) As clsRalbetoDrSite
        Dim dr As clsRalbetoDrSite = Nothing

        Try


            Dim strSQL As String = "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] " _
                & "FROM [Site]"
            Dim leWhere As New List(Of String)
            Dim pm As SqlParameter
            For Each pm In aspParams
                If Not pm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & pm.ParameterName)
                End If
                leWhere.Add("[" & pm.ParameterName.Trim(New Char() {"@"c}) & "] = " & pm.ParameterName)
            Next
            If leWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(leWhere.ToArray, " AND ")
            End If

            Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scmSelect.CommandTimeout = 15
                scmSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmSelect)
                    Using dtData As New clsRalbetoDtSite

                        ' Fill here takes a DataTable directly, so no table name is needed and
                        ' the rows go into dtData itself.
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            dr = dtData.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.GetDataRow: " _
                & "Error retrieving data from table ""Site"": " _
                & ex.Message, ex)

        End Try

        Return dr
    End Function

    ''' <summary>
    ''' Create a single DataRow from table 'Site', database='SpotlessMain' 
    ''' using the given SqlConnection and SqlTransaction.
    ''' </summary>
    ''' <returns>
    ''' Returns Nothing if the DataRow is not found
    ''' </returns>
    ''' <param name='scConnection'>SqlConnection to use to retrieve row</param>
    ''' <param name='stTransaction'>SqlTransaction to use to retrieve row</param>
    ''' <param name="aspParams">SQL parameters [will create WHERE x LIKE y]</param>
    ''' <exception cref="Threading.ThreadAbortException">allows thread to abort, does not catch this</exception>
    ''' <exception cref="ApplicationException">catches all others and throws as ApplicationException</exception>
    Friend Shared Function GetDataRowLike(
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction,
        ByVal ParamArray aspParams() As SqlParameter
    ) As clsRalbetoDrSite
        ' Same single-row rule as GetDataRow: the first matching row is returned, and Nothing
        ' if no row matches.
        Dim dr As clsRalbetoDrSite = Nothing

        Try


            Dim strSQL As String = "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] " _
                & "FROM [Site]"
            Dim leWhere As New List(Of String)
            Dim pm As SqlParameter
            For Each pm In aspParams
                If Not pm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & pm.ParameterName)
                End If
                ' As in GetRecordLike, LIKE applies only to String values, and a null or
                ' non-string value uses '='.
                If TypeOf (pm.Value) Is String Then
                    leWhere.Add("[" & pm.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " _
                        & pm.ParameterName)
                Else
                    leWhere.Add("[" & pm.ParameterName.Trim(New Char() {"@"c}) & "] = " _
                        & pm.ParameterName)
                End If
            Next
            If leWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(leWhere.ToArray, " AND ")
            End If

            Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scmSelect.CommandTimeout = 15
                scmSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmSelect)
                    Using dtData As New clsRalbetoDtSite

                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            dr = dtData.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.GetDataRow: " _
                & "Error retrieving data from table ""Site"": " _
                & ex.Message, ex)

        End Try

        Return dr
    End Function

    ''' <summary>
    ''' Create a single DataRow from table 'Site', database='SpotlessMain' 
    ''' using the given SqlConnection and SqlTransaction.
    ''' </summary>
    ''' <returns>
    ''' Returns Nothing if the DataRow is not found
    ''' </returns>
    ''' <param name='scConnection'>SqlConnection to use to retrieve row</param>
    ''' <param name='stTransaction'>SqlTransaction to use to retrieve row</param>
    ''' <param name='intSiteID'>SqlDataType=[int], DataType=[Integer]</param>
    ''' <exception cref="Threading.ThreadAbortException">allows thread to abort, does not catch this</exception>
    ''' <exception cref="ApplicationException">catches all others and throws as ApplicationException</exception>
    Friend Shared Function GetDataRow(
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction,
        ByVal intSiteID As Integer
    ) As clsRalbetoDrSite
        ' Filtering by SiteID still keeps only the first row; no row gives Nothing.
        Dim dr As clsRalbetoDrSite = Nothing

        Try


            Dim strSQL As String = "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] " _
                & "FROM [Site] " _
                & "WHERE [SiteID] = @SiteID"
            ' The same transaction rule applies as in GetDataRow: the transaction must belong
            ' to scConnection.
            Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scmSelect.CommandTimeout = 15
                scmSelect.Parameters.AddWithValue("@SiteID", intSiteID)
                Using sdaAdapter As New SqlDataAdapter(scmSelect)
                    Using dtData As New clsRalbetoDtSite

                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            dr = dtData.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.GetDataRow: " _
                & "Error retrieving data from table ""Site"": " _
                & ex.Message, ex)

        End Try

        Return dr
    End Function

    ''' <summary>
    ''' Create a filled DataTable from table 'Site', database='SpotlessMain', 
    ''' using the given SqlConnection and SqlTransaction
    ''' </summary>
    ''' <param name='scConnection'>SqlConnection to use to retrieve row</param>
    ''' <param name='stTransaction'>SqlTransaction to use to retrieve row</param>
    ''' <returns>Reference to DataTable created</returns>
    ''' <exception cref="Threading.ThreadAbortException">allows thread to abort, does not catch this</exception>
    ''' <exception cref="ApplicationException">catches all others and throws as ApplicationException</exception>
    Friend Shared Function GetDataTable(
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction
    ) As clsRalbetoDtSite
        Try


            Dim strSQL As String = "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] " _
                & "FROM [Site]"
            ' Every Site row is returned with no filter; an empty table is returned when the
            ' table holds no rows.
            Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scmSelect.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scmSelect)
                    ' This table is not in a Using block because it is returned, so the caller
                    ' owns it and disposes it.
                    Dim dtData As New clsRalbetoDtSite

                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.GetDataTable: " _
                & "Error retrieving data from table ""Site"": " _
                & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Create a filled DataTable from table 'Site', database='SpotlessMain', 
    ''' using the given SqlConnection and SqlTransaction
    ''' </summary>
    ''' <param name='scConnection'>SqlConnection to use to retrieve row</param>
    ''' <param name='stTransaction'>SqlTransaction to use to retrieve row</param>
    ''' <param name='strOrderBy'>SQL ORDER BY clause (exclude "ORDER BY" itself)</param>
    ''' <returns>Reference to DataTable created</returns>
    ''' <exception cref="Threading.ThreadAbortException">allows thread to abort, does not catch this</exception>
    ''' <exception cref="ApplicationException">catches all others and throws as ApplicationException</exception>
    Friend Shared Function GetDataTableSort(
        ByVal strOrderBy As String,
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction
    ) As clsRalbetoDtSite
        Try


            ' strOrderBy goes into the SQL text as given, not as a parameter. It must be a
            ' complete column list such as "[Name], [SiteID] DESC".
            Dim strSQL As String = "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] " _
                & "FROM [Site] " _
                & "ORDER BY " & OrderByTerm(strOrderBy)
            Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scmSelect.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scmSelect)
                    Dim dtData As New clsRalbetoDtSite

                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.GetDataTable: " _
                & "Error retrieving data from table ""Site"": " _
                & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Create a filled DataTable from table 'Site', database='SpotlessMain', 
    ''' using the given SqlConnection and SqlTransaction
    ''' </summary>
    ''' <param name='scConnection'>SqlConnection to use to retrieve row</param>
    ''' <param name='stTransaction'>SqlTransaction to use to retrieve row</param>
    ''' <param name="aspParams">SQL parameters [will create WHERE x = y]</param>
    ''' <returns>Reference to DataTable created</returns>
    ''' <exception cref="Threading.ThreadAbortException">allows thread to abort, does not catch this</exception>
    ''' <exception cref="ApplicationException">catches all others and throws as ApplicationException</exception>
    Friend Shared Function GetDataTable(
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction,
        ByVal ParamArray aspParams() As SqlParameter
    ) As clsRalbetoDtSite
        Try


            Dim strSQL As String = "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] " _
                & "FROM [Site]"
            ' The same equality build as GetRecord with parameters. An empty ParamArray
            ' returns every row, like the overload without parameters.
            Dim leWhere As New List(Of String)
            Dim pm As SqlParameter
            For Each pm In aspParams
                If Not pm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & pm.ParameterName)
                End If
                leWhere.Add("[" & pm.ParameterName.Trim(New Char() {"@"c}) & "] = " & pm.ParameterName)
            Next
            If leWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(leWhere.ToArray, " AND ")
            End If

            Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scmSelect.CommandTimeout = 15
                ' Parameters are attached after the command is created, and AddRange applies
                ' the same one-collection rule as in GetRecord.
                scmSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmSelect)
                    Dim dtData As New clsRalbetoDtSite

                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.GetDataTable: " _
                & "Error retrieving data from table ""Site"": " _
                & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Create a filled DataTable from table 'Site', database='SpotlessMain', 
    ''' using the given SqlConnection and SqlTransaction
    ''' </summary>
    ''' <param name='strOrderBy'>SQL ORDER BY clause (exclude "ORDER BY" itself)</param>
    ''' <param name='scConnection'>SqlConnection to use to retrieve row</param>
    ''' <param name='stTransaction'>SqlTransaction to use to retrieve row</param>
    ''' <param name="aspParams">SQL parameters [will create WHERE x = y]</param>
    ''' <returns>Reference to DataTable created</returns>
    ''' <exception cref="Threading.ThreadAbortException">allows thread to abort, does not catch this</exception>
    ''' <exception cref="ApplicationException">catches all others and throws as ApplicationException</exception>
    Friend Shared Function GetDataTableSort(
        ByVal strOrderBy As String,
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction,
        ByVal ParamArray aspParams() As SqlParameter
    ) As clsRalbetoDtSite
        Try


            Dim strSQL As String = "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] " _
                & "FROM [Site]"
            ' The conditions are built first, because ORDER BY text has to come after WHERE in
            ' the statement.
            Dim leWhere As New List(Of String)
            Dim pm As SqlParameter
            For Each pm In aspParams
                If Not pm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & pm.ParameterName)
                End If
                leWhere.Add("[" & pm.ParameterName.Trim(New Char() {"@"c}) & "] = " & pm.ParameterName)
            Next
            If leWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(leWhere.ToArray, " AND ")
            End If
            ' ORDER BY must follow WHERE, so it is appended only after the conditions.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scmSelect.CommandTimeout = 15
                scmSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmSelect)
                    Dim dtData As New clsRalbetoDtSite

                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.GetDataTable: " _
                & "Error retrieving data from table ""Site"": " _
                & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Create a filled DataTable from table 'Site', database='SpotlessMain', 
    ''' using the given SqlConnection and SqlTransaction
    ''' </summary>
    ''' <param name='scConnection'>SqlConnection to use to retrieve row</param>
    ''' <param name='stTransaction'>SqlTransaction to use to retrieve row</param>
    ''' <param name="aspParams">SQL parameters [will create WHERE x LIKE y]</param>
    ''' <returns>Reference to DataTable created</returns>
    ''' <exception cref="Threading.ThreadAbortException">allows thread to abort, does not catch this</exception>
    ''' <exception cref="ApplicationException">catches all others and throws as ApplicationException</exception>
    Friend Shared Function GetDataTableLike(
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction,
        ByVal ParamArray aspParams() As SqlParameter
    ) As clsRalbetoDtSite
        Try


            Dim strSQL As String = "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] " _
                & "FROM [Site]"
            ' As in GetRecordLike, LIKE is used only when Value is a String.
            Dim leWhere As New List(Of String)
            Dim pm As SqlParameter
            For Each pm In aspParams
                If Not pm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & pm.ParameterName)
                End If
                If TypeOf (pm.Value) Is String Then
                    leWhere.Add("[" & pm.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " _
                        & pm.ParameterName)
                Else
                    leWhere.Add("[" & pm.ParameterName.Trim(New Char() {"@"c}) & "] = " _
                        & pm.ParameterName)
                End If
            Next
            If leWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(leWhere.ToArray, " AND ")
            End If

            Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scmSelect.CommandTimeout = 15
                scmSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmSelect)
                    Dim dtData As New clsRalbetoDtSite

                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.GetDataTable: " _
                & "Error retrieving data from table ""Site"": " _
                & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Create a filled DataTable from table 'Site', database='SpotlessMain', 
    ''' using the given SqlConnection and SqlTransaction
    ''' </summary>
    ''' <param name='strOrderBy'>SQL ORDER BY clause (exclude "ORDER BY" itself)</param>
    ''' <param name='scConnection'>SqlConnection to use to retrieve row</param>
    ''' <param name='stTransaction'>SqlTransaction to use to retrieve row</param>
    ''' <param name="aspParams">SQL parameters [will create WHERE x LIKE y]</param>
    ''' <returns>Reference to DataTable created</returns>
    ''' <exception cref="Threading.ThreadAbortException">allows thread to abort, does not catch this</exception>
    ''' <exception cref="ApplicationException">catches all others and throws as ApplicationException</exception>
    Friend Shared Function GetDataTableLikeSort(
        ByVal strOrderBy As String,
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction,
        ByVal ParamArray aspParams() As SqlParameter
    ) As clsRalbetoDtSite
        Try


            Dim strSQL As String = "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] " _
                & "FROM [Site]"
            ' LIKE conditions are built first and ORDER BY is appended afterwards.
            Dim leWhere As New List(Of String)
            Dim pm As SqlParameter
            For Each pm In aspParams
                If Not pm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & pm.ParameterName)
                End If
                If TypeOf (pm.Value) Is String Then
                    leWhere.Add("[" & pm.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " _
                        & pm.ParameterName)
                Else
                    leWhere.Add("[" & pm.ParameterName.Trim(New Char() {"@"c}) & "] = " _
                        & pm.ParameterName)
                End If
            Next
            If leWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(leWhere.ToArray, " AND ")
            End If
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scmSelect.CommandTimeout = 15
                scmSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmSelect)
                    Dim dtData As New clsRalbetoDtSite

                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.GetDataTable: " _
                & "Error retrieving data from table ""Site"": " _
                & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Create a filled DataTable from table 'Site', database='SpotlessMain' 
    ''' using the given SqlConnection and SqlTransaction.
    ''' </summary>
    ''' <returns>Reference to DataTable created</returns>
    ''' <param name='scConnection'>SqlConnection to use to retrieve row</param>
    ''' <param name='stTransaction'>SqlTransaction to use to retrieve row</param>
    ''' <param name='intSiteID'>SqlDataType=[int], DataType=[Integer]</param>
    ''' <exception cref="Threading.ThreadAbortException">allows thread to abort, does not catch this</exception>
    ''' <exception cref="ApplicationException">catches all others and throws as ApplicationException</exception>
    Friend Shared Function GetDataTable(
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction,
        ByVal intSiteID As Integer
    ) As clsRalbetoDtSite
        Try


            ' This is the SiteID filter returning a DataTable. An id with no row gives an
            ' empty table rather than Nothing, unlike GetDataRow.
            Dim strSQL As String = "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] " _
                & "FROM [Site] " _
                & "WHERE [SiteID] = @SiteID"
            Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scmSelect.CommandTimeout = 15
                ' The same Int inference applies as in GetRecord by SiteID.
                scmSelect.Parameters.AddWithValue("@SiteID", intSiteID)
                Using sdaAdapter As New SqlDataAdapter(scmSelect)
                    Dim dtData As New clsRalbetoDtSite

                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.GetDataTable: " _
                & "Error retrieving data from table ""Site"": " _
                & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Create a filled DataTable from table 'Site', database='SpotlessMain' 
    ''' using the given SqlConnection and SqlTransaction.
    ''' </summary>
    ''' <param name='strOrderBy'>SQL ORDER BY clause (exclude "ORDER BY" itself)</param>
    ''' <returns>Reference to DataTable created</returns>
    ''' <param name='scConnection'>SqlConnection to use to retrieve row</param>
    ''' <param name='stTransaction'>SqlTransaction to use to retrieve row</param>
    ''' <param name='intSiteID'>SqlDataType=[int], DataType=[Integer]</param>
    ''' <exception cref="Threading.ThreadAbortException">allows thread to abort, does not catch this</exception>
    ''' <exception cref="ApplicationException">catches all others and throws as ApplicationException</exception>
    Friend Shared Function GetDataTableSort(
        ByVal strOrderBy As String,
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction,
        ByVal intSiteID As Integer
    ) As clsRalbetoDtSite
        Try


            ' The space after @SiteID keeps it from running into ORDER BY; without it the text
            ' would read "@SiteIDORDER BY".
            Dim strSQL As String = "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] " _
                & "FROM [Site] " _
                & "WHERE [SiteID] = @SiteID " _
                & "ORDER BY " & OrderByTerm(strOrderBy)
            Using scmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scmSelect.CommandTimeout = 15
                ' @SiteID is bound after the text is built; the name must match the
                ' placeholder in the WHERE clause exactly.
                scmSelect.Parameters.AddWithValue("@SiteID", intSiteID)
                Using sdaAdapter As New SqlDataAdapter(scmSelect)
                    Dim dtData As New clsRalbetoDtSite

                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.GetDataTable: " _
                & "Error retrieving data from table ""Site"": " _
                & ex.Message, ex)

        End Try
    End Function

#End Region


#End Region

End Class
