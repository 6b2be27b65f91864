' Reads rows of the BatchLocation table (ID, description and active flag) and returns them as a
' typed table, a typed data set or a single typed row. Every query starts from the same
' three-column SELECT. Overloads add a WHERE clause built from caller-supplied SqlParameters,
' using equality tests or LIKE for string values. The Sort variants append an ORDER BY after
' checking the sort text against SortListOrBlankPattern. The table and data set readers open and
' dispose their own connection from Connection.PcsConnectionString, while the DataRow readers run
' on a connection the caller passes in and keep only the first row returned.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbBatchLocation
#Region "Select"
#Region "Typed"
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldBatchLocationID As Long) As clsDtBatchLocation
        ' Fills a typed table with the rows whose fldBatchLocationID equals the given ID, in the
        ' order the validated sort text asks for. The ID travels as a parameter; only the sort
        ' text becomes part of the SQL string.
        Try
            ' The sort expression is concatenated into the SQL text, so it may hold only
            ' column names, each with an optional ASC or DESC. "[fldBatchLocationDescription]
            ' DESC, fldBatchLocationID" passes. Anything with quotes, semicolons, dashes or
            ' parentheses is rejected.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' This throw sits inside the Try, so the general Catch below wraps it again. The
                ' caller gets an ApplicationException whose message starts with the method label,
                ' with this exception kept as its InnerException.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' The WHERE and ORDER BY parts are fixed in this string, and whatever OrderByTerm
            ' returns for the sort text forms the tail. A change to OrderByTerm therefore affects
            ' every Sort overload in this class.
            Dim strCommand As String = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
                                       "FROM [BatchLocation] " & _
                                       "WHERE [fldBatchLocationID] = @fldBatchLocationID " & _
                                       "ORDER BY " & OrderByTerm(strOrderBy)

            ' A new connection is created, opened and disposed on each call, so no connection
            ' state is shared between calls.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strCommand, scConnection)

                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long argument, so the ID is sent
                    ' as a bigint parameter.
                    scCommand.Parameters.AddWithValue("@fldBatchLocationID", lngfldBatchLocationID)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        Dim dtBatchLocation As New clsDtBatchLocation
                        ' Fill loads every returned row into the typed table. When no row matches,
                        ' the table comes back empty rather than Nothing.
                        sdaAdapter.Fill(dtBatchLocation)
                        ' Returning from inside the nested Using blocks disposes the adapter,
                        ' command and connection on the way out, which also closes the connection.
                        Return dtBatchLocation

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged so callers see the original exception type
            ' instead of an ApplicationException.
            Throw
        Catch ex As Exception
            ' Any other failure is wrapped with the original kept as InnerException: a failed
            ' Open, a command timeout or the invalid-sort exception above.
            Throw New ApplicationException("clsDbBatchLocation.GetDataTable: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try
    End Function
#End Region
#Region "Untyped"
#Region "DataSet"
    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' Returns data from the "BatchLocation" table in the form of one large DataSet.
    ''' </summary>
    '''--------------------------------------------------------------------------------
    Friend Shared Function GetDataSet() As clsDsBatchLocation
        ' No WHERE clause is added, so every row of the table is read into memory in one call.
        Try
            Dim strCommand As String = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
                                       "FROM [BatchLocation]"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strCommand, scConnection)

                    ' The command gets 30 seconds; a slower read fails and reaches the caller as
                    ' the wrapped ApplicationException below.
                    scCommand.CommandTimeout = 30

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        Dim dsBatchLocation As New clsDsBatchLocation
                        ' Passing the table name makes the adapter load the rows into the data set
                        ' table called BatchLocation instead of one named Table.
                        sdaAdapter.Fill(dsBatchLocation, "BatchLocation")
                        Return dsBatchLocation

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchLocation.GetDataSet: Error retrieving data from table ""BatchLocation"": " & _
                                           ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsBatchLocation
        ' Runs the same full-table read as GetDataSet, ordered. The sort text is checked before
        ' any SQL is built or any connection is opened.
        Try
            ' A Nothing sort text skips the pattern check and goes straight to OrderByTerm. Any
            ' other text must match SortListOrBlankPattern, or the call fails without touching the
            ' database.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            Dim strCommand As String = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
                                       "FROM [BatchLocation] " & _
                                       "ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strCommand, scConnection)

                    scCommand.CommandTimeout = 30

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        Dim dsBatchLocation As New clsDsBatchLocation
                        ' Fill writes into the BatchLocation table of the new typed data set, so
                        ' callers read the sorted rows from that table.
                        sdaAdapter.Fill(dsBatchLocation, "BatchLocation")
                        Return dsBatchLocation

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' This message uses the GetDataSet label that the other DataSet readers share, so the
            ' InnerException is what separates the causes.
            Throw New ApplicationException("clsDbBatchLocation.GetDataSet: Error retrieving data from table ""BatchLocation"": " & _
                                           ex.Message, ex)
        End Try
    End Function

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' Returns data from the "BatchLocation" table in the form of one large DataSet, applying
    ''' the specified Parameters.
    ''' </summary>
    '''--------------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchLocation
        ' Builds one equality test per parameter and joins them with AND. The query then runs with
        ' the same SqlParameter objects bound, so the caller's values never enter the SQL text.
        Try
            ' Collects one condition per parameter, in the order the parameters were passed.
            Dim lst As New List(Of String)
            Dim strCommand As String = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
                                       "FROM [BatchLocation]"

            ' With no parameters the loop adds nothing, no WHERE is appended and the whole table
            ' is returned.
            For Each sp As SqlParameter In aspParams

                ' The parameter name doubles as the column name, so it must be written as @
                ' followed by an existing column. A name such as fldBatchLocationID without the @
                ' is refused before any SQL runs.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                ' Example: @fldBatchLocationActive becomes [fldBatchLocationActive] =
                ' @fldBatchLocationActive. Trim strips @ from both ends of the name, so only the
                ' column part goes inside the brackets.
                lst.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)

            Next sp

            If lst.Count > 0 Then
                ' With two parameters the SQL ends in WHERE [fldBatchLocationID] =
                ' @fldBatchLocationID AND [fldBatchLocationActive] = @fldBatchLocationActive, so a
                ' row must satisfy every condition.
                strCommand = strCommand & " WHERE " & Join(lst.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strCommand, scConnection)

                    scCommand.CommandTimeout = 30
                    ' AddRange binds the caller's own SqlParameter objects. ADO.NET lets a
                    ' parameter belong to only one collection, so the same objects cannot be
                    ' passed to another call; callers create fresh parameters each time.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        Dim dsBatchLocation As New clsDsBatchLocation
                        sdaAdapter.Fill(dsBatchLocation, "BatchLocation")
                        Return dsBatchLocation

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchLocation.GetDataSet: Error retrieving data from table ""BatchLocation"": " & _
                                           ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchLocation
        ' Combines the parameter filter of GetDataSet with the ordering of GetDataSetSort. WHERE
        ' is built first, the sort text is checked next, and ORDER BY is appended last.
        Try
            Dim lst As New List(Of String)
            Dim strCommand As String = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
                                       "FROM [BatchLocation]"

            For Each sp As SqlParameter In aspParams

                ' This check runs before the sort check below, so a badly named parameter is
                ' reported even when the sort text is also invalid.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                lst.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)

            Next sp

            If lst.Count > 0 Then
                strCommand = strCommand & " WHERE " & Join(lst.ToArray(), " AND ")
            End If

            ' The sort check runs after the WHERE text is built but still before the connection
            ' opens, so a bad sort text costs no database round trip.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' ORDER BY must follow WHERE in SQL, hence it is appended last. With no parameters,
            ' the plain SELECT is followed directly by ORDER BY.
            strCommand = strCommand & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strCommand, scConnection)

                    scCommand.CommandTimeout = 30
                    ' The same caller-owned parameter objects are bound here as in the other
                    ' parameter overloads, with the same one-collection limit.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        Dim dsBatchLocation As New clsDsBatchLocation
                        sdaAdapter.Fill(dsBatchLocation, "BatchLocation")
                        Return dsBatchLocation

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchLocation.GetDataSet: Error retrieving data from table ""BatchLocation"": " & _
                                           ex.Message, ex)
        End Try
    End Function

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' Returns data from the "BatchLocation" table in the form of one large DataSet, applying
    ''' the specified Parameters.
    ''' </summary>
    '''--------------------------------------------------------------------------------
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchLocation
        ' Works like GetDataSet with parameters, except that string-valued parameters are compared
        ' with LIKE, so the caller can put wildcards into the value.
        Try
            Dim lst As New List(Of String)
            Dim strCommand As String = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
                                       "FROM [BatchLocation]"

            For Each sp As SqlParameter In aspParams

                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                ' Only the runtime type of Value decides the comparison: a String gets LIKE, and
                ' anything else, including DBNull.Value or Nothing, gets =.
                If TypeOf sp.Value Is String Then
                    ' The caller supplies any wildcards. A value of Tank% matches descriptions
                    ' that start with Tank, while Tank with no wildcard matches only that text.
                    lst.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    ' Example: @fldBatchLocationID holding the Long 5 gives [fldBatchLocationID] =
                    ' @fldBatchLocationID, even when mixed with LIKE conditions in the same call.
                    lst.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If

            Next sp

            If lst.Count > 0 Then
                ' LIKE and equality conditions are joined with AND alike, so every condition must
                ' hold for a row to be returned.
                strCommand = strCommand & " WHERE " & Join(lst.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strCommand, scConnection)

                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        Dim dsBatchLocation As New clsDsBatchLocation
                        sdaAdapter.Fill(dsBatchLocation, "BatchLocation")
                        Return dsBatchLocation

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchLocation.GetDataSet: Error retrieving data from table ""BatchLocation"": " & _
                                           ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchLocation
        ' Adds the validated ORDER BY of the Sort overloads to the LIKE filtering of
        ' GetDataSetLike, keeping the same order: WHERE first, then ORDER BY.
        Try
            Dim lst As New List(Of String)
            Dim strCommand As String = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
                                       "FROM [BatchLocation]"

            For Each sp As SqlParameter In aspParams

                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                ' In a string value, % and _ act as wildcards under LIKE. A caller looking for a
                ' literal underscore must escape it, for example as [_].
                If TypeOf sp.Value Is String Then
                    lst.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lst.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If

            Next sp

            If lst.Count > 0 Then
                strCommand = strCommand & " WHERE " & Join(lst.ToArray(), " AND ")
            End If

            ' A Nothing sort text passes this test and is handed to OrderByTerm unchanged, as in
            ' the other Sort overloads.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' The ORDER BY is appended even when no parameters were given, giving a sorted read of
            ' the whole table.
            strCommand = strCommand & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strCommand, scConnection)

                    scCommand.CommandTimeout = 30
                    ' Binds the caller's parameter objects to the command, so their names must
                    ' match the @ names written into the WHERE text above.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        Dim dsBatchLocation As New clsDsBatchLocation
                        sdaAdapter.Fill(dsBatchLocation, "BatchLocation")
                        Return dsBatchLocation

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchLocation.GetDataSet: Error retrieving data from table ""BatchLocation"": " & _
                                           ex.Message, ex)
        End Try
    End Function

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' Returns data from the "BatchLocation" table in the form of one large DataSet,
    ''' based on the fldBatchLocationID Primary Key.
    ''' </summary>
    '''--------------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal lngfldBatchLocationID As Long) As clsDsBatchLocation
        ' Filters on the ID through a bigint parameter, so only rows with exactly that ID come
        ' back. An ID with no row yields a data set whose BatchLocation table is empty.
        Try
            Dim strCommand As String = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
                                       "FROM [BatchLocation] " & _
                                       "WHERE [fldBatchLocationID] = @fldBatchLocationID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strCommand, scConnection)

                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldBatchLocationID", lngfldBatchLocationID)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        Dim dsBatchLocation As New clsDsBatchLocation
                        ' The result goes into the BatchLocation table of the typed data set, the
                        ' same place the other DataSet readers fill.
                        sdaAdapter.Fill(dsBatchLocation, "BatchLocation")
                        Return dsBatchLocation

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchLocation.GetDataSet: Error retrieving data from table ""BatchLocation"": " & _
                                           ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldBatchLocationID As Long) As clsDsBatchLocation
        ' Applies the same ID filter as GetDataSet(Long) with the validated sort appended. The
        ' ordering matters only when more than one row carries the ID.
        Try
            ' The sort text is validated before the SQL string is built, so a rejected sort never
            ' reaches the server.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            Dim strCommand As String = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
                                       "FROM [BatchLocation] " & _
                                       "WHERE [fldBatchLocationID] = @fldBatchLocationID " & _
                                       "ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strCommand, scConnection)

                    scCommand.CommandTimeout = 30
                    ' Only the ID is sent as a parameter; the sort text has already been placed
                    ' directly into the SQL string.
                    scCommand.Parameters.AddWithValue("@fldBatchLocationID", lngfldBatchLocationID)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        Dim dsBatchLocation As New clsDsBatchLocation
                        sdaAdapter.Fill(dsBatchLocation, "BatchLocation")
                        Return dsBatchLocation

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchLocation.GetDataSet: Error retrieving data from table ""BatchLocation"": " & _
                                           ex.Message, ex)
        End Try
    End Function

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' Returns data from the "BatchLocation" table in the form of one large DataSet,
    ''' based on the fldBatchLocationID Primary Key.
    ''' </summary>
    '''--------------------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal lngfldBatchLocationID As Long) As clsDsBatchLocation
        ' Runs the same ID query as GetDataSet(Long) and returns the whole typed data set, not a
        ' single row. Callers read the record from its BatchLocation table.
        Try
            Dim strCommand As String = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
                                       "FROM [BatchLocation] " & _
                                       "WHERE [fldBatchLocationID] = @fldBatchLocationID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strCommand, scConnection)

                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldBatchLocationID", lngfldBatchLocationID)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        Dim dsBatchLocation As New clsDsBatchLocation
                        sdaAdapter.Fill(dsBatchLocation, "BatchLocation")
                        Return dsBatchLocation

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Errors here carry the GetRecord label, which is what tells this path apart from
            ' GetDataSet(Long) in a logged message.
            Throw New ApplicationException("clsDbBatchLocation.GetRecord: Error retrieving data from table ""BatchLocation"": " & _
                                           ex.Message, ex)
        End Try
    End Function

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' Returns data from the "BatchLocation" table in the form of one large DataSet, applying
    ''' the specified Parameters.
    ''' </summary>
    '''--------------------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchLocation
        ' Uses the same equality filter as GetDataSet with parameters. Every matching row is
        ' returned in the data set, not only the first.
        Try
            Dim lst As New List(Of String)
            Dim strCommand As String = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
                                       "FROM [BatchLocation]"

            For Each sp As SqlParameter In aspParams

                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                ' Example: a single @fldBatchLocationID parameter gives WHERE [fldBatchLocationID]
                ' = @fldBatchLocationID, the same SQL as GetRecord(Long).
                lst.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)

            Next sp

            If lst.Count > 0 Then
                strCommand = strCommand & " WHERE " & Join(lst.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strCommand, scConnection)

                    scCommand.CommandTimeout = 30
                    ' The parameters are bound after the SQL text is fixed, so their names must
                    ' match what the loop wrote into the WHERE clause.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        Dim dsBatchLocation As New clsDsBatchLocation
                        sdaAdapter.Fill(dsBatchLocation, "BatchLocation")
                        Return dsBatchLocation

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchLocation.GetRecord: Error retrieving data from table ""BatchLocation"": " & _
                                           ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchLocation
        ' Applies the LIKE-for-strings rule of GetDataSetLike and returns every match in a data
        ' set, labelled GetRecord in errors.
        Try
            Dim lst As New List(Of String)
            Dim strCommand As String = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
                                       "FROM [BatchLocation]"

            For Each sp As SqlParameter In aspParams

                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                ' A String value is compared with LIKE and any other value with =, so a numeric ID
                ' filter stays exact while a description filter can use wildcards.
                If TypeOf sp.Value Is String Then
                    lst.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lst.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If

            Next sp

            If lst.Count > 0 Then
                strCommand = strCommand & " WHERE " & Join(lst.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strCommand, scConnection)

                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        Dim dsBatchLocation As New clsDsBatchLocation
                        sdaAdapter.Fill(dsBatchLocation, "BatchLocation")
                        Return dsBatchLocation

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchLocation.GetRecord: Error retrieving data from table ""BatchLocation"": " & _
                                           ex.Message, ex)
        End Try
    End Function
#End Region
#Region "DataRow"
    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves the first row from the "BatchLocation" table.
    ''' </summary>
    '''--------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrBatchLocation
        ' Stays Nothing unless a row is found, so Nothing is the not-found result the caller must
        ' test for.
        Dim drBatchLocation As clsDrBatchLocation = Nothing

        Try
            ' The query reads the whole table although only one row is kept. Without ORDER BY,
            ' which row comes first is up to the server.
            Dim strCommand As String = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
                                       "FROM [BatchLocation]"

            ' Uses the caller's connection and never opens, closes or disposes it.
            ' SqlDataAdapter.Fill opens a closed connection itself and closes it again afterwards,
            ' while an already open connection stays open.
            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Using dtBatchLocation As New clsDtBatchLocation
                        sdaAdapter.Fill(dtBatchLocation)

                        ' Only Rows(0) is kept; any further rows are dropped.
                        If dtBatchLocation.Rows.Count > 0 Then
                            ' CType raises InvalidCastException if the row is not a
                            ' clsDrBatchLocation, and that exception is wrapped by the Catch below
                            ' like any other failure.
                            drBatchLocation = CType(dtBatchLocation.Rows(0), clsDrBatchLocation)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchLocation.GetDataRow: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try
        ' Returned after the Try so that both the found and the not-found case leave through this
        ' single point.
        Return drBatchLocation
    End Function

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves one row from the "BatchLocation" table, based on the specified Parameters.
    ''' </summary>
    '''--------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrBatchLocation
        ' Applies the same parameter filter as GetDataSet with parameters, run on the caller's
        ' connection. Only the first matching row is returned, or Nothing when none match.
        Dim drBatchLocation As clsDrBatchLocation = Nothing

        Try
            Dim lst As New List(Of String)
            Dim strCommand As String = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
                                       "FROM [BatchLocation]"

            For Each sp As SqlParameter In aspParams

                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                ' As in the other readers, @fldBatchLocationID becomes [fldBatchLocationID] =
                ' @fldBatchLocationID, so every name must be @ followed by a column.
                lst.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)

            Next sp

            If lst.Count > 0 Then
                strCommand = strCommand & " WHERE " & Join(lst.ToArray(), " AND ")
            End If

            ' The command runs on the connection passed in, which keeps its open or closed state
            ' after the call.
            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Using dtBatchLocation As New clsDtBatchLocation
                        sdaAdapter.Fill(dtBatchLocation)

                        ' With several matches, only the first one the server returns is kept. A
                        ' filter on a single ID gives a predictable result.
                        If dtBatchLocation.Rows.Count > 0 Then
                            drBatchLocation = CType(dtBatchLocation.Rows(0), clsDrBatchLocation)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchLocation.GetDataRow: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try
        Return drBatchLocation
    End Function

    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrBatchLocation
        ' Combines the LIKE rule for string values with first-row-only selection. A pattern such
        ' as Tank% may match several rows, and with no ORDER BY which one is returned is not
        ' fixed.
        Dim drBatchLocation As clsDrBatchLocation = Nothing

        Try
            Dim lst As New List(Of String)
            Dim strCommand As String = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
                                       "FROM [BatchLocation]"

            For Each sp As SqlParameter In aspParams

                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                ' The runtime type of Value chooses LIKE for strings and = for everything else,
                ' the same rule as GetDataSetLike.
                If TypeOf sp.Value Is String Then
                    lst.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lst.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If

            Next sp

            If lst.Count > 0 Then
                strCommand = strCommand & " WHERE " & Join(lst.ToArray(), " AND ")
            End If

            ' The caller's connection is used as it is; Fill opens it for the read only if it
            ' arrives closed.
            Using scCommand As New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Using dtBatchLocation As New clsDtBatchLocation
                        sdaAdapter.Fill(dtBatchLocation)

                        ' An empty result leaves the return value as Nothing; otherwise only the
                        ' first row is kept.
                        If dtBatchLocation.Rows.Count > 0 Then
                            drBatchLocation = CType(dtBatchLocation.Rows(0), clsDrBatchLocation)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The failure is reported under the GetDataRow label with the original exception as
            ' InnerException, the same as the non-LIKE overload.
            Throw New ApplicationException("clsDbBatchLocation.GetDataRow: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try
        Return drBatchLocation
    End Function
#End Region
#End Region
#End Region

End Class
