Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbLotDestination

#Region "Get DataRow"

    ''' <summary>
    ''' Gets a clsDrLotDestination object
    ''' for use as one row in a clsDtLotDestination instance
    ''' and populates it with data from the
    ''' fields in the table or view "LotDestination".
    ''' <para>Returns Nothing if no row is found.</para>
    ''' </summary>
    ''' <returns>clsDrLotDestination object</returns>
    Friend Shared Function GetDataRow(ByVal lngfldLotID As Long, _
            ByVal lngDestfldKillDestinationID As Long) As clsDbLotDestination.clsDrLotDestination

        ' Stays Nothing when no row matches, so callers must test for Nothing. This method never
        ' returns an empty row.
        Dim drData As clsDbLotDestination.clsDrLotDestination = Nothing

        Try
            Dim strSql As String

            strSql = "SELECT " & _
                "[fldLotID], " & _
                "[DestfldKillDestinationID] " & _
                "FROM [LotDestination] " & _
                "WHERE [fldLotID] = @fldLotID " & _
                "AND [DestfldKillDestinationID] = @DestfldKillDestinationID"

            ' Each call opens its own connection and releases it at End Using, so no connection is
            ' held between calls.
            Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSql, cn)
                    cmd.CommandTimeout = 30

                    ' AddWithValue infers the SQL type from the Long argument. The key values
                    ' travel as parameters and are never written into the SQL text.
                    cmd.Parameters.AddWithValue("@fldLotID", lngfldLotID)
                    cmd.Parameters.AddWithValue("@DestfldKillDestinationID", lngDestfldKillDestinationID)

                    Using da As New SqlDataAdapter(cmd)
                        Using dt As New clsDbLotDestination.clsDtLotDestination
                            ' Fill finds the connection already open and leaves it open for the
                            ' Close below.
                            da.Fill(dt)


                            ' If more than one row matches, only the first is returned and the
                            ' rest are dropped.
                            If dt.Rows.Count > 0 Then
                                ' The row is read out before dt leaves its Using block. The cast
                                ' expects the typed table to hold clsDrLotDestination rows.
                                drData = CType(dt.Rows(0), clsDbLotDestination.clsDrLotDestination)
                            End If
                        End Using
                    End Using
                End Using


                ' Reached only on success. On any exception, End Using still closes the
                ' connection.
                cn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' This catch must stay ahead of the general one. A thread abort is rethrown unchanged
            ' rather than being wrapped in ApplicationException.
            Throw

        Catch ex As Exception
            ' Every other failure becomes an ApplicationException naming the method, with the
            ' original kept as InnerException. This covers open, timeout, SQL error and cast
            ' failures.
            Throw New ApplicationException( _
                "clsDbLotDestination.GetDataRow: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)

        End Try

        Return drData
    End Function

#End Region

#Region "Get DataTable"

    ''' <summary>
    ''' Returns a strongly typed DataTable object from the database
    ''' populated with all records from table "LotDestination".
    ''' </summary>
    ''' <returns>clsDtLotDestination object</returns>
    Friend Shared Function GetDataTable() As clsDbLotDestination.clsDtLotDestination

        ' Assigned only inside Try. Every path that reaches Return has set it, because any failure
        ' leaves by a throw.
        Dim dt As clsDbLotDestination.clsDtLotDestination
        Try
            Dim strSql As String

            strSql = "SELECT " & _
                "[fldLotID], " & _
                "[DestfldKillDestinationID] " & _
                "FROM [LotDestination]"

            Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSql, cn)
                    ' 30 seconds is the usual SqlCommand default. A slower query raises
                    ' SqlException, which is wrapped below.
                    cmd.CommandTimeout = 30


                    Using da As New SqlDataAdapter(cmd)
                        dt = New clsDbLotDestination.clsDtLotDestination()
                        ' There is no filter, so every row of LotDestination is loaded into
                        ' memory. An empty table yields an empty clsDtLotDestination, not Nothing.
                        da.Fill(dt)

                    End Using ' da As New SqlDataAdapter(cmd)
                End Using 'Using cmd As New SqlCommand(strSql, cn)

                cn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort is not reported as a data error.
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbLotDestination.GetDataTable: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)

        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Returns a strongly typed DataTable object from the database
    ''' populated with all records from table "LotDestination",
    ''' sorting the output by the string specified by the strOrderBy parameter.
    ''' </summary>
    ''' <param name="strOrderBy">The order by clause for the sql statement</param>
    ''' <returns>clsDtLotDestination object</returns>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String) As clsDbLotDestination.clsDtLotDestination

        Dim dt As clsDbLotDestination.clsDtLotDestination
        Try
            Dim strSql As String

            ' strOrderBy is appended as is after ORDER BY, so it must be a complete sort list such
            ' as "[fldLotID] DESC".
            strSql = "SELECT " & _
                "[fldLotID], " & _
                "[DestfldKillDestinationID] " & _
                "FROM [LotDestination] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSql, cn)
                    cmd.CommandTimeout = 30

                    Using da As New SqlDataAdapter(cmd)
                        dt = New clsDbLotDestination.clsDtLotDestination()
                        da.Fill(dt)

                    End Using ' da As New SqlDataAdapter(cmd)
                End Using 'Using cmd As New SqlCommand(strSql, cn)

                cn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbLotDestination.GetDataTable: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)

        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Returns a strongly typed DataTable object from the database
    ''' populated with all records from table "LotDestination".
    ''' Uses any parameters to construct a WHERE clause.
    ''' All values must match exactly to be returned.
    ''' To use multiple values for a column, use <see cref="GetDataTableLike"></see>.
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameter objects.
    ''' Use the ParamMake() helper function to create the parameters.</param>
    ''' <returns>clsDtLotDestination object</returns>
    Friend Shared Function GetDataTable( _
            ByVal ParamArray aspParams() As SqlParameter) As clsDbLotDestination.clsDtLotDestination

        Dim dt As clsDbLotDestination.clsDtLotDestination
        Try
            Dim strSql As String
            ' Holds one clause per parameter. The clauses are joined with AND, so a row must
            ' satisfy all of them.
            Dim listClauses As New List(Of String)

            strSql = "SELECT " & _
                "[fldLotID], " & _
                "[DestfldKillDestinationID] " & _
                "FROM [LotDestination]"
            ' With no parameters the loop does nothing and all rows are returned. A Nothing array
            ' passed explicitly fails here and is wrapped below.
            For Each sp As SqlParameter In aspParams
                ' Checked before any SQL is built, so a bad name fails without opening a
                ' connection.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' The parameter name doubles as the column name. For example, "@fldLotID" gives
                ' "[fldLotID] = @fldLotID". Trim strips every leading and trailing '@', so the
                ' rest of the name must match a column exactly or the server rejects the query.
                listClauses.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next
            If listClauses.Count > 0 Then
                ' With two parameters this gives " WHERE [fldLotID] = @fldLotID AND
                ' [DestfldKillDestinationID] = @DestfldKillDestinationID".
                strSql &= " WHERE " & Join(listClauses.ToArray, " AND ")
            End If

            Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSql, cn)
                    cmd.CommandTimeout = 30
                    ' A SqlParameter can belong to only one command's collection, so callers must
                    ' pass new parameter objects on every call; parameters already added to
                    ' another command make AddRange throw ArgumentException, which is wrapped
                    ' below.
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)

                        dt = New clsDbLotDestination.clsDtLotDestination()
                        ' An empty result yields an empty table, not Nothing.
                        da.Fill(dt)

                    End Using ' da As New SqlDataAdapter(cmd)
                End Using 'Using cmd As New SqlCommand(strSql, cn)

                cn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbLotDestination.GetDataTable: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)

        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Returns a strongly typed DataTable object from the database
    ''' populated with all records from table "LotDestination",
    ''' sorting the output by the string specified by the strOrderBy parameter.
    ''' Uses any parameters to construct a WHERE clause.
    ''' All values must match exactly to be returned.
    ''' To use multiple values for a column, use <see cref="GetDataTableLikeSort"></see>.
    ''' </summary>
    ''' <param name="strOrderBy">The order by clause for the sql statement</param>
    ''' <param name="aspParams">Array of SqlParameter objects.
    ''' Use the ParamMake() helper function to create the parameters.</param>
    ''' <returns>clsDtLotDestination object</returns>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDbLotDestination.clsDtLotDestination

        Dim dt As clsDbLotDestination.clsDtLotDestination
        Try
            Dim strSql As String
            Dim listClauses As New List(Of String)

            strSql = "SELECT " & _
                "[fldLotID], " & _
                "[DestfldKillDestinationID] " & _
                "FROM [LotDestination]"
            ' Same clause building as the unsorted overload. Each name must be '@' plus an exact
            ' column name.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                listClauses.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next
            If listClauses.Count > 0 Then
                strSql &= " WHERE " & Join(listClauses.ToArray, " AND ")
            End If
            ' The sort has to come after the WHERE clause, so it is appended last.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSql, cn)
                    cmd.CommandTimeout = 30
                    ' The same parameter objects that named the columns supply the values. They
                    ' must not already belong to another command.
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)

                        dt = New clsDbLotDestination.clsDtLotDestination()
                        da.Fill(dt)

                    End Using ' da As New SqlDataAdapter(cmd)
                End Using 'Using cmd As New SqlCommand(strSql, cn)

                cn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbLotDestination.GetDataTable: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)

        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Returns a strongly typed DataTable object from the database
    ''' populated with all records from table "LotDestination".
    ''' Uses any parameters to construct a WHERE clause.
    ''' LIKE is used for strings, allowing multiple values to be matched.
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameter objects.
    ''' Use the ParamMake() helper function to create the parameters.</param>
    ''' <returns>clsDtLotDestination object</returns>
    Friend Shared Function GetDataTableLike( _
            ByVal ParamArray aspParams() As SqlParameter) As clsDbLotDestination.clsDtLotDestination

        Dim dt As clsDbLotDestination.clsDtLotDestination
        Try
            Dim strSql As String
            Dim listClauses As New List(Of String)

            strSql = "SELECT " & _
                "[fldLotID], " & _
                "[DestfldKillDestinationID] " & _
                "FROM [LotDestination]"
            ' Names are checked and turned into columns as in GetDataTable. Only the operator
            ' depends on the value's type.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Only String values get LIKE. Numbers, DBNull and Nothing fail the TypeOf test
                ' and get an exact '=' match.
                If TypeOf sp.Value Is String Then
                    ' Wildcards come from the value itself. For example, "12%" matches any text
                    ' starting with "12", and "_" stands for exactly one character.
                    listClauses.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    listClauses.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next
            If listClauses.Count > 0 Then
                strSql &= " WHERE " & Join(listClauses.ToArray, " AND ")
            End If

            Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSql, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)

                        dt = New clsDbLotDestination.clsDtLotDestination()
                        da.Fill(dt)

                    End Using ' da As New SqlDataAdapter(cmd)
                End Using 'Using cmd As New SqlCommand(strSql, cn)

                cn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbLotDestination.GetDataTable: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)

        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Returns a strongly typed DataTable object from the database
    ''' populated with all records from table "LotDestination",
    ''' sorting the output by the string specified by the strOrderBy parameter.
    ''' Uses any parameters to construct a WHERE clause.
    ''' LIKE is used for strings, allowing multiple values to be matched.
    ''' </summary>
    ''' <param name="strOrderBy">The order by clause for the sql statement</param>
    ''' <param name="aspParams">Array of SqlParameter objects.
    ''' Use the ParamMake() helper function to create the parameters.</param>
    ''' <returns>clsDtLotDestination object</returns>
    Friend Shared Function GetDataTableLikeSort( _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDbLotDestination.clsDtLotDestination

        Dim dt As clsDbLotDestination.clsDtLotDestination
        Try
            Dim strSql As String
            Dim listClauses As New List(Of String)

            strSql = "SELECT " & _
                "[fldLotID], " & _
                "[DestfldKillDestinationID] " & _
                "FROM [LotDestination]"
            ' Same rules as GetDataTableLike. The type of each value picks between LIKE and '='.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                If TypeOf sp.Value Is String Then
                    listClauses.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    listClauses.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next
            If listClauses.Count > 0 Then
                strSql &= " WHERE " & Join(listClauses.ToArray, " AND ")
            End If
            ' Appended after the LIKE and '=' filters. strOrderBy must be a complete sort list.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSql, cn)
                    cmd.CommandTimeout = 30
                    ' Each call needs fresh parameter objects, because one SqlParameter cannot
                    ' join a second command.
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)

                        dt = New clsDbLotDestination.clsDtLotDestination()
                        da.Fill(dt)

                    End Using ' da As New SqlDataAdapter(cmd)
                End Using 'Using cmd As New SqlCommand(strSql, cn)

                cn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbLotDestination.GetDataTable: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)

        End Try

        Return dt
    End Function


    ''' <summary>
    ''' Returns a strongly typed DataTable object from the database
    ''' populated with filtered records from table "LotDestination".
    ''' </summary>
    ''' <returns>clsDtLotDestination object</returns>
    Friend Shared Function GetDataTable( _
            ByVal lngfldLotID As Long, _
            ByVal lngDestfldKillDestinationID As Long) As clsDbLotDestination.clsDtLotDestination

        Dim dt As clsDbLotDestination.clsDtLotDestination
        Try
            Dim strSql As String

            ' Both key columns must match. The result is a table with zero or more rows, unlike
            ' GetDataRow, which returns Nothing when nothing matches.
            strSql = "SELECT " & _
                "[fldLotID], " & _
                "[DestfldKillDestinationID] " & _
                "FROM [LotDestination] " & _
                "WHERE [fldLotID] = @fldLotID " & _
                "AND [DestfldKillDestinationID] = @DestfldKillDestinationID"

            Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSql, cn)
                    cmd.CommandTimeout = 30

                    ' The two values are bound by name to the placeholders in strSql. Each name
                    ' must match its placeholder exactly.
                    cmd.Parameters.AddWithValue("@fldLotID", lngfldLotID)
                    cmd.Parameters.AddWithValue("@DestfldKillDestinationID", lngDestfldKillDestinationID)

                    Using da As New SqlDataAdapter(cmd)

                        dt = New clsDbLotDestination.clsDtLotDestination()
                        da.Fill(dt)

                    End Using ' da As New SqlDataAdapter(cmd)
                End Using 'Using cmd As New SqlCommand(strSql, cn)

                cn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbLotDestination.GetDataTable: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)

        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Returns a strongly typed DataTable object from the database
    ''' populated with filtered records from table "LotDestination",
    ''' sorting the output by the string specified by the strOrderBy parameter.
    ''' </summary>
    ''' <param name="strOrderBy">The order by clause for the sql statement</param>
    ''' <returns>clsDtLotDestination object</returns>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal lngfldLotID As Long, _
            ByVal lngDestfldKillDestinationID As Long) As clsDbLotDestination.clsDtLotDestination

        Dim dt As clsDbLotDestination.clsDtLotDestination
        Try
            Dim strSql As String

            ' The fixed key filter comes first, and strOrderBy is appended after it as is.
            strSql = "SELECT " & _
                "[fldLotID], " & _
                "[DestfldKillDestinationID] " & _
                "FROM [LotDestination] " & _
                "WHERE [fldLotID] = @fldLotID " & _
                "AND [DestfldKillDestinationID] = @DestfldKillDestinationID" & _
                " ORDER BY " & OrderByTerm(strOrderBy)

            Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSql, cn)
                    cmd.CommandTimeout = 30

                    ' Bound by name, so the order of these two calls does not matter.
                    cmd.Parameters.AddWithValue("@fldLotID", lngfldLotID)
                    cmd.Parameters.AddWithValue("@DestfldKillDestinationID", lngDestfldKillDestinationID)

                    Using da As New SqlDataAdapter(cmd)

                        dt = New clsDbLotDestination.clsDtLotDestination()
                        da.Fill(dt)

                    End Using ' da As New SqlDataAdapter(cmd)
                End Using 'Using cmd As New SqlCommand(strSql, cn)

                cn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbLotDestination.GetDataTable: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)

        End Try

        Return dt
    End Function

#End Region

#Region "Get DataSet"

    ''' <summary>
    ''' Returns a strongly typed DataSet object from the database
    ''' populated with all records from tables
    ''' "LotDestination".
    ''' </summary>
    ''' <returns>clsDsLotDestination object</returns>
    Friend Shared Function GetDataSet() As clsDsLotDestination
        Dim ds As clsDsLotDestination
        Try
            Dim strSql As String

            ' Same unfiltered query as GetDataTable. The rows go into a data set instead of a
            ' single table.
            strSql = "SELECT " & _
                "[fldLotID], " & _
                "[DestfldKillDestinationID] " & _
                "FROM [LotDestination]"

            Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSql, cn)
                    cmd.CommandTimeout = 30
                    Using da As New SqlDataAdapter(cmd)
                        ds = New clsDsLotDestination()
                        ' Rows go into the data set's table named "LotDestination". If the typed
                        ' set has no table by that name, Fill adds a new untyped one.
                        da.Fill(ds, "LotDestination")
                    End Using 'Using da As New SqlDataAdapter(cmd)
                End Using 'Using cmd As New SqlCommand(strSql, cn)

                cn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLotDestination.GetDataSet: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)

        End Try

        Return ds
    End Function


    ''' <summary>
    ''' Returns a strongly typed DataSet object from the database
    ''' populated with all records from table "LotDestination",
    ''' sorting the output by the string specified by the strOrderBy parameter.
    ''' </summary>
    ''' <param name="strOrderBy">The order by clause for the sql statements</param>
    ''' <returns>clsDsLotDestination object</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsLotDestination
        Dim ds As clsDsLotDestination
        Try
            Dim strSql As String

            ' The space before ORDER BY is part of this literal, because the FROM text ends
            ' without one.
            strSql = "SELECT " & _
                "[fldLotID], " & _
                "[DestfldKillDestinationID] " & _
                "FROM [LotDestination]" & _
                " ORDER BY " & OrderByTerm(strOrderBy)

            Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSql, cn)
                    cmd.CommandTimeout = 30
                    Using da As New SqlDataAdapter(cmd)
                        ds = New clsDsLotDestination()
                        ' Fills the "LotDestination" table of the new data set, in the order given
                        ' by strOrderBy.
                        da.Fill(ds, "LotDestination")
                    End Using 'Using da As New SqlDataAdapter(cmd)
                End Using 'Using cmd As New SqlCommand(strSql, cn)

                cn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLotDestination.GetDataSet: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)

        End Try

        Return ds
    End Function

    ''' <summary>
    ''' Returns a strongly typed DataSet object from the database
    ''' populated with all records from tables "LotDestination".
    ''' Uses any parameters to construct a WHERE clause.
    ''' All values must match exactly to be returned.
    ''' To use multiple values for a column, use <see cref="GetDataSetLike"></see>.
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameter objects.
    ''' Use the ParamMake() helper function to create the parameters.</param>
    ''' <returns>clsDsLotDestination object</returns>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsLotDestination
        Dim ds As clsDsLotDestination
        Try
            Dim strSql As String
            Dim listClauses As New List(Of String)

            strSql = "SELECT " & _
                "[fldLotID], " & _
                "[DestfldKillDestinationID] " & _
                "FROM [LotDestination]"

            ' With no parameters, no WHERE clause is added and every row is loaded.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' The column name is the parameter name without its '@'. For example,
                ' "@DestfldKillDestinationID" gives "[DestfldKillDestinationID] =
                ' @DestfldKillDestinationID".
                listClauses.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next
            If listClauses.Count > 0 Then
                strSql &= " WHERE " & Join(listClauses.ToArray, " AND ")
            End If

            Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSql, cn)
                    cmd.CommandTimeout = 30
                    ' Parameters become part of this command and cannot be reused in another call.
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        ds = New clsDsLotDestination()
                        da.Fill(ds, "LotDestination")
                    End Using 'Using da As New SqlDataAdapter(cmd)
                End Using 'Using cmd As New SqlCommand(strSql, cn)

                cn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLotDestination.GetDataSet: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)

        End Try

        Return ds
    End Function


    ''' <summary>
    ''' Returns a strongly typed DataSet object from the database
    ''' populated with all records from tables "LotDestination",
    ''' sorting the output by the string specified by the strOrderBy parameter.
    ''' Uses any parameters to construct a WHERE clause.
    ''' All values must match exactly to be returned.
    ''' To use multiple values for a column, use <see cref="GetDataSetLikeSort"></see>.
    ''' </summary>
    ''' <param name="strOrderBy">The order by clause for the sql statements</param>
    ''' <param name="aspParams">Array of SqlParameter objects.
    ''' Use the ParamMake() helper function to create the parameters.</param>
    ''' <returns>clsDsLotDestination object</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsLotDestination
        Dim ds As clsDsLotDestination
        Try
            Dim strSql As String
            Dim listClauses As New List(Of String)

            strSql = "SELECT " & _
                "[fldLotID], " & _
                "[DestfldKillDestinationID] " & _
                "FROM [LotDestination]"

            ' Same clause building as GetDataSet. The sort is appended once all filters are in
            ' place.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                listClauses.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next
            If listClauses.Count > 0 Then
                strSql &= " WHERE " & Join(listClauses.ToArray, " AND ")
            End If
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSql, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        ds = New clsDsLotDestination()
                        da.Fill(ds, "LotDestination")
                    End Using 'Using da As New SqlDataAdapter(cmd)
                End Using 'Using cmd As New SqlCommand(strSql, cn)

                cn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLotDestination.GetDataSet: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)

        End Try

        Return ds
    End Function

    ''' <summary>
    ''' Returns a strongly typed DataSet object from the database
    ''' populated with all records from tables "LotDestination".
    ''' Uses any parameters to construct a WHERE clause.
    ''' LIKE is used for strings, allowing multiple values to be matched.
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameter objects.
    ''' Use the ParamMake() helper function to create the parameters.</param>
    ''' <returns>clsDsLotDestination object</returns>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsLotDestination
        Dim ds As clsDsLotDestination
        Try
            Dim strSql As String
            Dim listClauses As New List(Of String)

            strSql = "SELECT " & _
                "[fldLotID], " & _
                "[DestfldKillDestinationID] " & _
                "FROM [LotDestination]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Only String values get LIKE. Any other value, DBNull included, is matched with
                ' '='.
                If TypeOf sp.Value Is String Then
                    listClauses.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    listClauses.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next
            If listClauses.Count > 0 Then
                strSql &= " WHERE " & Join(listClauses.ToArray, " AND ")
            End If

            Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSql, cn)
                    cmd.CommandTimeout = 30
                    ' The values bound here are the same objects whose names became the column
                    ' names above.
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        ds = New clsDsLotDestination()
                        da.Fill(ds, "LotDestination")
                    End Using 'Using da As New SqlDataAdapter(cmd)
                End Using 'Using cmd As New SqlCommand(strSql, cn)

                cn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLotDestination.GetDataSet: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)

        End Try

        Return ds
    End Function

    ''' <summary>
    ''' Returns a strongly typed DataSet object from the database
    ''' populated with all records from tables "LotDestination",
    ''' sorting the output by the string specified by the strOrderBy parameter.
    ''' Uses any parameters to construct a WHERE clause.
    ''' LIKE is used for strings, allowing multiple values to be matched.
    ''' </summary>
    ''' <param name="strOrderBy">The order by clause for the sql statements</param>
    ''' <param name="aspParams">Array of SqlParameter objects.
    ''' Use the ParamMake() helper function to create the parameters.</param>
    ''' <returns>clsDsLotDestination object</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsLotDestination
        Dim ds As clsDsLotDestination
        Try
            Dim strSql As String
            Dim listClauses As New List(Of String)

            strSql = "SELECT " & _
                "[fldLotID], " & _
                "[DestfldKillDestinationID] " & _
                "FROM [LotDestination]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' The same LIKE or '=' choice as GetDataSetLike, followed by the sort.
                If TypeOf sp.Value Is String Then
                    listClauses.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    listClauses.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next
            If listClauses.Count > 0 Then
                strSql &= " WHERE " & Join(listClauses.ToArray, " AND ")
            End If
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSql, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        ds = New clsDsLotDestination()
                        ' Filtered, sorted rows land in the set's "LotDestination" table.
                        da.Fill(ds, "LotDestination")
                    End Using 'Using da As New SqlDataAdapter(cmd)
                End Using 'Using cmd As New SqlCommand(strSql, cn)

                cn.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLotDestination.GetDataSet: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)

        End Try

        Return ds
    End Function

#End Region

End Class
