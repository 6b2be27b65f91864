Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSite

#Region " Select Methods "

#Region " Get DataSet "

    ''' <summary>
    ''' Returns every row of Site in a new dataset, and an empty table gives an empty Site table,
    ''' not Nothing. Any failure other than a thread abort is rethrown as an ApplicationException
    ''' with the original as InnerException.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsRalbetoDsSite

        Try

            'Initialize the sql statement
            Dim strSql As String = _
                "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] " & _
                "FROM [Site]"

            'Initialize the connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'Initialize the command
                Using scCommand As New SqlCommand(strSql, scConnection)
                    ' Fifteen seconds. A query that runs longer raises a SqlException, which the
                    ' general catch wraps.
                    scCommand.CommandTimeout = 15

                    'Initialize the data adapter
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'Initialize the dataset
                        Dim dsSite As New clsRalbetoDsSite
                        'Fill the dataset
                        sdaAdapter.Fill(dsSite, "Site")
                        'Return the dataset
                        Return dsSite
                    End Using

                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'This is often thrown from Response.End
            'We need to throw it back out again, otherwise it will get caught
            'by the following catch statement
            Throw

        Catch ex As Exception
            'An error has occured
            Throw New ApplicationException( _
                "clsRalbetoDbSite.GetDataSet: Error retrieving data from table " & _
                """Site"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Same as GetDataSet() but sorted. strOrderBy is put into the SQL text exactly as written, so
    ''' it must be a valid ORDER BY list over the selected columns, e.g. "[Name] ASC, [SiteID]". An
    ''' empty string leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsSite

        Try

            'Initialize the sql statement
            Dim strSql As String = _
                "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] " & _
                "FROM [Site] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            'Initialize the connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'Initialize the command
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15

                    'Initialize the data adapter
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'Initialize the dataset
                        Dim dsSite As New clsRalbetoDsSite
                        'Fill the dataset
                        sdaAdapter.Fill(dsSite, "Site")
                        'Return the dataset
                        Return dsSite
                    End Using

                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'This is often thrown from Response.End
            'We need to throw it back out again, otherwise it will get caught
            'by the following catch statement
            Throw

        Catch ex As Exception
            'An error has occured
            Throw New ApplicationException( _
                "clsRalbetoDbSite.GetDataSet: Error retrieving data from table " & _
                """Site"": " & ex.Message, ex)

        End Try

    End Function

    Friend Shared Function GetDataSet( _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsRalbetoDsSite

        Try

            'Initialize the sql statement
            Dim strSql As String = _
                "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] " & _
                "FROM [Site]"

            'Build up the WHERE clause
            Dim alWhere As New List(Of String)
            ' Names are checked before the connection is opened, so a badly named parameter fails
            ' without a round trip to the server.
            For Each spParam As SqlParameter In aspParams
                ' The '@' is required because the same string serves as the placeholder and, with
                ' the '@' stripped, as the column name. This exception is raised inside the Try,
                ' so the caller sees it wrapped in the ApplicationException from the general catch
                ' below.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                ' Trim strips every leading and trailing '@', so "@@Enabled" also maps to
                ' [Enabled]. The column comes only from the parameter name, so a name that is not
                ' a Site column makes the query fail on the server.
                alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & spParam.ParameterName)
            Next
            ' With no parameters the statement stays unfiltered instead of ending in a bare WHERE.
            If alWhere.Count > 0 Then
                ' Two parameters "@Name" and "@Enabled" give " WHERE [Name] = @Name AND [Enabled]
                ' = @Enabled".
                strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            'Initialize the connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'Initialize the command
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    ' The caller's SqlParameter objects are attached to this command. A
                    ' SqlParameter can belong to only one parameter collection, so passing the
                    ' same object into a second call throws an ArgumentException. Build new
                    ' parameters for each call.
                    scCommand.Parameters.AddRange(aspParams)

                    'Initialize the data adapter
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'Initialize the dataset
                        Dim dsSite As New clsRalbetoDsSite
                        'Fill the dataset
                        sdaAdapter.Fill(dsSite, "Site")
                        'Return the dataset
                        Return dsSite
                    End Using

                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'This is often thrown from Response.End
            'We need to throw it back out again, otherwise it will get caught
            'by the following catch statement
            Throw

        Catch ex As Exception
            'An error has occured
            Throw New ApplicationException( _
                "clsRalbetoDbSite.GetDataSet: Error retrieving data from table " & _
                """Site"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Exact-match filter as in GetDataSet(ParamArray), with strOrderBy appended after the WHERE
    ''' clause. strOrderBy is SQL text, not a parameter, and must name selected columns.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
            byval strOrderBy as String, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsRalbetoDsSite

        Try

            'Initialize the sql statement
            Dim strSql As String = _
                "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] " & _
                "FROM [Site]"

            'Build up the WHERE clause
            Dim alWhere As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & spParam.ParameterName)
            Next
            If alWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            'Add the sort order
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Initialize the connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'Initialize the command
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    ' Same rule as the other ParamArray overloads: each SqlParameter object can be
                    ' used in only one call.
                    scCommand.Parameters.AddRange(aspParams)

                    'Initialize the data adapter
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'Initialize the dataset
                        Dim dsSite As New clsRalbetoDsSite
                        'Fill the dataset
                        sdaAdapter.Fill(dsSite, "Site")
                        'Return the dataset
                        Return dsSite
                    End Using

                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'This is often thrown from Response.End
            'We need to throw it back out again, otherwise it will get caught
            'by the following catch statement
            Throw

        Catch ex As Exception
            'An error has occured
            Throw New ApplicationException( _
                "clsRalbetoDbSite.GetDataSet: Error retrieving data from table " & _
                """Site"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Pattern filter. String values are compared with LIKE, so "%" and "_" in the value act as
    ''' wildcards ("North%" matches every name starting with North). Other values are compared with
    ''' =. With no parameters the whole table is returned.
    ''' </summary>
    Friend Shared Function GetDataSetLike( _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsRalbetoDsSite

        Try

            'Initialize the sql statement
            Dim strSql As String = _
                "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] " & _
                "FROM [Site]"

            'Build up the WHERE clause
            Dim alWhere As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                ' The choice depends on the run-time type of Value, not on SqlDbType. A Value of
                ' DBNull is not a String and gets "= @x", which matches no rows under SQL Server's
                ' default ANSI_NULLS setting.
                If TypeOf spParam.Value Is String Then
                    'This is a string parameter so, use LIKE in the Where clause
                    alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParam.ParameterName)
                Else
                    'This is not a string parameter so, use = in the Where
                    alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
                End If
            Next
            If alWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            'Initialize the connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'Initialize the command
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    'Initialize the data adapter
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'Initialize the dataset
                        Dim dsSite As New clsRalbetoDsSite
                        'Fill the dataset
                        sdaAdapter.Fill(dsSite, "Site")
                        'Return the dataset
                        Return dsSite
                    End Using

                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'This is often thrown from Response.End
            'We need to throw it back out again, otherwise it will get caught
            'by the following catch statement
            Throw

        Catch ex As Exception
            'An error has occured
            Throw New ApplicationException( _
                "clsRalbetoDbSite.GetDataSet: Error retrieving data from table " & _
                """Site"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Pattern filter as in GetDataSetLike, sorted by strOrderBy, which is put into the SQL text as
    ''' given.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort( _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsRalbetoDsSite

        Try

            'Initialize the sql statement
            Dim strSql As String = _
                "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] " & _
                "FROM [Site]"

            'Build up the WHERE clause
            Dim alWhere As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                ' Strings get LIKE and everything else gets =, decided per parameter, so one call
                ' can mix pattern and exact conditions.
                If TypeOf spParam.Value Is String Then
                    'This is a string parameter so, use LIKE in the Where clause
                    alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParam.ParameterName)
                Else
                    'This is not a string parameter so, use = in the Where
                    alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
                End If
            Next
            If alWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            'Add the sort order
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Initialize the connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'Initialize the command
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    'Initialize the data adapter
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'Initialize the dataset
                        Dim dsSite As New clsRalbetoDsSite
                        'Fill the dataset
                        sdaAdapter.Fill(dsSite, "Site")
                        'Return the dataset
                        Return dsSite
                    End Using

                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'This is often thrown from Response.End
            'We need to throw it back out again, otherwise it will get caught
            'by the following catch statement
            Throw

        Catch ex As Exception
            'An error has occured
            Throw New ApplicationException( _
                "clsRalbetoDbSite.GetDataSet: Error retrieving data from table " & _
                """Site"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region " Get DataSet By ... "

    ''' <summary>
    ''' Fetches the row with the given SiteID into a dataset. An unknown ID gives an empty Site
    ''' table.
    ''' </summary>
    Friend Shared Function GetDataSet( _
            ByVal intSiteID As Integer) _
            As clsRalbetoDsSite

        Try

            'Initialize the sql statement
            Dim strSql As String = _
                "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] " & _
                "FROM [Site] " & _
                "WHERE [SiteID] = @SiteID"

            'Initialize the connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'Initialize the command
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    ' AddWithValue with an Integer sends the value as SQL int.
                    scCommand.Parameters.AddWithValue("@SiteID", intSiteID)

                    'Initialize the data adapter
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'Initialize the dataset
                        Dim dsSite As New clsRalbetoDsSite
                        'Fill the dataset
                        sdaAdapter.Fill(dsSite, "Site")
                        'Return the dataset
                        Return dsSite
                    End Using

                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'This is often thrown from Response.End
            'We need to throw it back out again, otherwise it will get caught
            'by the following catch statement
            Throw

        Catch ex As Exception
            'An error has occured
            Throw New ApplicationException( _
                "clsRalbetoDbSite.GetDataSet: Error retrieving data from table " & _
                """Site"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Filters to one SiteID and then applies strOrderBy, which is put into the SQL text as given.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal intSiteID As Integer) _
            As clsRalbetoDsSite

        Try

            'Initialize the sql statement
            Dim strSql As String = _
                "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] " & _
                "FROM [Site] " & _
                "WHERE [SiteID] = @SiteID " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            'Initialize the connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'Initialize the command
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@SiteID", intSiteID)

                    'Initialize the data adapter
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'Initialize the dataset
                        Dim dsSite As New clsRalbetoDsSite
                        'Fill the dataset
                        sdaAdapter.Fill(dsSite, "Site")
                        'Return the dataset
                        Return dsSite
                    End Using

                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'This is often thrown from Response.End
            'We need to throw it back out again, otherwise it will get caught
            'by the following catch statement
            Throw

        Catch ex As Exception
            'An error has occured
            Throw New ApplicationException( _
                "clsRalbetoDbSite.GetDataSet: Error retrieving data from table " & _
                """Site"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region " Get DataSet Array By ... "

#End Region

#Region " Get DataSet DropDown "

#End Region

#Region " Get Record "

    ''' <summary>
    ''' Same query and result as GetDataSet(Integer). An unknown ID returns an empty table, not
    ''' Nothing.
    ''' </summary>
    Friend Shared Function GetRecord( _
            ByVal intSiteID As Integer) _
            As clsRalbetoDsSite

        Try

            'Initialize the sql statement
            Dim strSql As String = _
                "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] " & _
                "FROM [Site] " & _
                "WHERE [SiteID] = @SiteID"

            'Initialize the connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'Initialize the command
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@SiteID", intSiteID)

                    'Initialize the data adapter
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'Initialize the dataset
                        Dim dsSite As New clsRalbetoDsSite
                        'Fill the dataset
                        sdaAdapter.Fill(dsSite, "Site")
                        'Return the dataset
                        Return dsSite
                    End Using

                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'This is often thrown from Response.End
            'We need to throw it back out again, otherwise it will get caught
            'by the following catch statement
            Throw

        Catch ex As Exception
            'An error has occured
            Throw New ApplicationException( _
                "clsRalbetoDbSite.GetRecord: Error retrieving data from table " & _
                """Site"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Exact-match filter with the same parameter rules as GetDataSet(ParamArray). All matching
    ''' rows are returned, not just one.
    ''' </summary>
    Friend Shared Function GetRecord( _
            ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSite

        Try

            'Initialize the sql statement
            Dim strSql As String = _
                "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] " & _
                "FROM [Site]"

            'Build up the WHERE clause
            Dim alWhere As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & spParam.ParameterName)
            Next
            If alWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            'Initialize the connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'Initialize the command
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    ' The parameters passed in belong to this command from here on, so reusing
                    ' them in another call throws.
                    scCommand.Parameters.AddRange(aspParams)

                    'Initialize the data adapter
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'Initialize the dataset
                        Dim dsSite As New clsRalbetoDsSite
                        'Fill the dataset
                        sdaAdapter.Fill(dsSite, "Site")
                        'Return the dataset
                        Return dsSite
                    End Using

                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'This is often thrown from Response.End
            'We need to throw it back out again, otherwise it will get caught
            'by the following catch statement
            Throw

        Catch ex As Exception
            'An error has occured
            Throw New ApplicationException( _
                "clsRalbetoDbSite.GetRecord: Error retrieving data from table " & _
                """Site"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Pattern filter identical to GetDataSetLike. String values are matched with LIKE, other
    ''' values with =.
    ''' </summary>
    Friend Shared Function GetRecordLike( _
            ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSite

        Try

            'Initialize the sql statement
            Dim strSql As String = _
                "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] " & _
                "FROM [Site]"

            'Build up the WHERE clause
            Dim alWhere As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    'This is a string parameter so, use LIKE in the Where clause
                    alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParam.ParameterName)
                Else
                    'This is not a string parameter so, use = in the Where
                    alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
                End If
            Next
            If alWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            'Initialize the connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'Initialize the command
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    'Initialize the data adapter
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'Initialize the dataset
                        Dim dsSite As New clsRalbetoDsSite
                        'Fill the dataset
                        sdaAdapter.Fill(dsSite, "Site")
                        'Return the dataset
                        Return dsSite
                    End Using

                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'This is often thrown from Response.End
            'We need to throw it back out again, otherwise it will get caught
            'by the following catch statement
            Throw

        Catch ex As Exception
            'An error has occured
            Throw New ApplicationException( _
                "clsRalbetoDbSite.GetRecord: Error retrieving data from table " & _
                """Site"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region " Get Data Reader "

#End Region

#Region " Get Data Row "

    ''' <summary>
    ''' Runs on the caller's connection, which this method neither opens explicitly nor disposes, so
    ''' the caller owns it. Fill opens a closed connection for the call and closes it afterwards,
    ''' and leaves an already open one open. Returns the first row of the whole table, or Nothing
    ''' when Site is empty.
    ''' </summary>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection) _
            As clsRalbetoDrSite

        ' Starts as Nothing so that an empty result comes back as Nothing rather than raising an
        ' error.
        Dim drSite As clsRalbetoDrSite = Nothing

        Try

            'Initialize the sql statement
            Dim strSql As String = _
                "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] " & _
                "FROM [Site]"

            'Initialize the command
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                'Initialize the data adapter
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Initialize the data table
                    Using dtSite As New clsRalbetoDtSite
                        'Fill the dataset
                        sdaAdapter.Fill(dtSite)
                        ' Only the first row is kept. With no ORDER BY, the server decides which
                        ' row comes first when several match.
                        If dtSite.Rows.Count > 0 Then
                            'Get the dataset row
                            drSite = CType(dtSite.Rows(0), clsRalbetoDbSite.clsRalbetoDrSite)
                        End If
                    End Using

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'This is often thrown from Response.End
            'We need to throw it back out again, otherwise it will get caught
            'by the following catch statement
            Throw

        Catch ex As Exception
            'An error has occured
            Throw New ApplicationException( _
                "clsRalbetoDbSite.GetDataRow: Error retrieving data from table " & _
                """Site"": " & ex.Message, ex)

        End Try

        ' Reached both when a row was found and when none was. Errors never get here because both
        ' catch blocks rethrow.
        Return drSite

    End Function

    ''' <summary>
    ''' Exact-match filter on the caller's connection, with the same parameter rules as
    ''' GetDataSet(ParamArray). Returns the first matching row, or Nothing when none match.
    ''' </summary>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsRalbetoDrSite

        Dim drSite As clsRalbetoDrSite = Nothing

        Try

            'Initialize the sql statement
            Dim strSql As String = _
                "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] " & _
                "FROM [Site]"

            'Build up the WHERE clause
            Dim alWhere As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & spParam.ParameterName)
            Next
            If alWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            'Initialize the command
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' The caller's parameters are attached here and cannot be added to another command
                ' afterwards.
                scCommand.Parameters.AddRange(aspParams)

                'Initialize the data adapter
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Initialize the data table
                    Using dtSite As New clsRalbetoDtSite
                        'Fill the dataset
                        sdaAdapter.Fill(dtSite)
                        If dtSite.Rows.Count > 0 Then
                            'Get the dataset row
                            drSite = CType(dtSite.Rows(0), clsRalbetoDbSite.clsRalbetoDrSite)
                        End If
                    End Using

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'This is often thrown from Response.End
            'We need to throw it back out again, otherwise it will get caught
            'by the following catch statement
            Throw

        Catch ex As Exception
            'An error has occured
            Throw New ApplicationException( _
                "clsRalbetoDbSite.GetDataRow: Error retrieving data from table " & _
                """Site"": " & ex.Message, ex)

        End Try

        Return drSite

    End Function

    ''' <summary>
    ''' Pattern version of GetDataRow(connection, ParamArray). String values use LIKE and other
    ''' values use =. Returns the first match, or Nothing.
    ''' </summary>
    Friend Shared Function GetDataRowLike( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsRalbetoDrSite

        Dim drSite As clsRalbetoDrSite = Nothing

        Try

            'Initialize the sql statement
            Dim strSql As String = _
                "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] " & _
                "FROM [Site]"

            'Build up the WHERE clause
            Dim alWhere As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                ' As in GetDataSetLike, the type of Value is checked at run time, and DBNull falls
                ' through to "=".
                If TypeOf spParam.Value Is String Then
                    alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParam.ParameterName)
                Else
                    alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
                End If
            Next
            If alWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            'Initialize the command
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' The same SqlParameter objects cannot be passed into a later call once attached
                ' here.
                scCommand.Parameters.AddRange(aspParams)

                'Initialize the data adapter
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Initialize the data table
                    Using dtSite As New clsRalbetoDtSite
                        'Fill the dataset
                        sdaAdapter.Fill(dtSite)
                        If dtSite.Rows.Count > 0 Then
                            'Get the dataset row
                            drSite = CType(dtSite.Rows(0), clsRalbetoDbSite.clsRalbetoDrSite)
                        End If
                    End Using

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'This is often thrown from Response.End
            'We need to throw it back out again, otherwise it will get caught
            'by the following catch statement
            Throw

        Catch ex As Exception
            'An error has occured
            Throw New ApplicationException( _
                "clsRalbetoDbSite.GetDataRow: Error retrieving data from table " & _
                """Site"": " & ex.Message, ex)

        End Try

        Return drSite

    End Function

#End Region

#Region " Get Data Row By ..."

    ''' <summary>
    ''' Looks up a single row by SiteID on the caller's connection. Returns Nothing when the ID is
    ''' absent.
    ''' </summary>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection, _
            ByVal intSiteID As Integer) _
            As clsRalbetoDrSite

        Dim drSite As clsRalbetoDrSite = Nothing

        Try

            'Initialize the sql statement
            Dim strSql As String = _
                "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] " & _
                "FROM [Site] " & _
                "WHERE [SiteID] = @SiteID"

            'Initialize the command
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@SiteID", intSiteID)

                'Initialize the data adapter
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Initialize the data table
                    Using dtSite As New clsRalbetoDtSite
                        'Fill the dataset
                        sdaAdapter.Fill(dtSite)
                        ' If more than one row has this SiteID, only the first one returned is
                        ' kept.
                        If dtSite.Rows.Count > 0 Then
                            'Get the dataset row
                            drSite = CType(dtSite.Rows(0), clsRalbetoDbSite.clsRalbetoDrSite)
                        End If
                    End Using

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'This is often thrown from Response.End
            'We need to throw it back out again, otherwise it will get caught
            'by the following catch statement
            Throw

        Catch ex As Exception
            'An error has occured
            Throw New ApplicationException( _
                "clsRalbetoDbSite.GetDataRow: Error retrieving data from table " & _
                """Site"": " & ex.Message, ex)

        End Try

        Return drSite

    End Function

#End Region

#End Region

End Class
