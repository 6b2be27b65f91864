' Runs read-only SELECT queries against the UnitMeasure table, reading its two columns
' fldUnitMeasure and fldUnitMeasureActive, and returns the rows as a typed DataTable, a typed
' DataSet or a single typed DataRow. Each function builds its SQL text, creates a SqlCommand on
' the caller's connection, fills a fresh container through a SqlDataAdapter and returns it, so no
' state is shared between calls. Filters come either from one fldUnitMeasure key or from a
' ParamArray of SqlParameters whose names become column names, and are checked by
' ValidParameterName. Sort text goes through ValidOrderBy before it is joined into the query. The
' row and table functions at the end also take a SqlTransaction, and any failure other than a
' thread abort is rethrown as an ApplicationException that wraps the original.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsDbUnitMeasure


#Region " clsDtUnitMeasure functions "

    ''' <summary>
    ''' Returns the rows whose fldUnitMeasure equals strfldUnitMeasure as a typed clsDtUnitMeasure,
    ''' in the order given by strOrderBy. It works like GetDataSetSort with the same key but fills a
    ''' lone DataTable instead of a DataSet, and it passes no transaction.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal strfldUnitMeasure As String _
        ) As clsDtUnitMeasure

        Try
            Dim strSQL As String
            ' ValidOrderBy runs while the string is being built, before any command exists. A sort
            ' text it rejects therefore throws before the database is contacted, and the catch
            ' below wraps that exception like any other.
            strSQL = "SELECT " & _
                        "[fldUnitMeasure], " & _
                        "[fldUnitMeasureActive] " & _
                        "FROM [UnitMeasure] " & _
                        "WHERE " & _
                        "[fldUnitMeasure] = @fldUnitMeasure" & _
                        " ORDER BY " & ValidOrderBy(strOrderBy)
            ' The command is bound to the caller's connection and never opens or closes it.
            ' SqlDataAdapter.Fill opens a closed connection and closes it again afterwards, but
            ' leaves an open connection open, so the caller keeps control of the connection's
            ' lifetime.
            Using cmdToExecute As SqlCommand = _
                    New SqlCommand(strSQL, scConnection)
                ' CommandTimeout is in seconds. A query that runs past 30 seconds raises a
                ' SqlException, which the general catch turns into an ApplicationException.
                cmdToExecute.CommandTimeout = 30
                ' The key is sent as a parameter rather than joined into the SQL text.
                ' AddWithValue infers the SQL type from the .NET String and sends it as nvarchar.
                cmdToExecute.Parameters.AddWithValue("@fldUnitMeasure", strfldUnitMeasure)
                Using adpToFill As SqlDataAdapter = _
                   New SqlDataAdapter(cmdToExecute)
                    Dim dtToFill As New clsDtUnitMeasure
                    ' Fill with no table name loads the result straight into dtToFill. If no row
                    ' matches, the table comes back empty rather than Nothing.
                    adpToFill.Fill(dtToFill)
                    Return dtToFill
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' ThreadAbortException is caught first and rethrown unchanged, so that an aborted
            ' thread is not reported as a data error by the catch below.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped, with the original kept as InnerException and its
            ' message appended. Errors from the validation helpers are wrapped the same way, so a
            ' caller sees one exception type for every failure of this function.
            Throw New System.ApplicationException( _
                "clsDbUnitMeasure.GetDataTable: Error retrieving data " & _
                "from table ""UnitMeasure"": " & _
                    ex.Message, ex)
        End Try

    End Function

#End Region

#Region " clsDsUnitMeasure functions "

    ''' <summary>
    ''' Creates a dataset containing all records in the UnitMeasure table.
    ''' </summary>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection _
        ) As clsDsUnitMeasure

        Try
            Dim strSQL As String
            strSQL = "SELECT " & _
                        "[fldUnitMeasure], " & _
                        "[fldUnitMeasureActive] " & _
                        "FROM [UnitMeasure]"
            Using cmdToExecute As SqlCommand = _
                                        New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                Using adpToFill As SqlDataAdapter = _
                                        New SqlDataAdapter(cmdToExecute)
                    Dim dsToFill As New clsDsUnitMeasure()
                    ' The rows go into the table named "UnitMeasure" inside the typed DataSet.
                    ' Keeping that name the same in every DataSet function lets callers reach the
                    ' rows through the same table for each overload.
                    adpToFill.Fill(dsToFill, "UnitMeasure")
                    Return dsToFill
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbUnitMeasure.GetDataSet: Error retrieving data " & _
                "from table ""UnitMeasure"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns every row of UnitMeasure as a typed DataSet, with no filter, sorted by strOrderBy.
    ''' For example, "fldUnitMeasureActive DESC, fldUnitMeasure" passes ValidOrderBy and is appended
    ''' verbatim after ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection _
        ) As clsDsUnitMeasure

        Try
            Dim strSQL As String
            strSQL = "SELECT " & _
                        "[fldUnitMeasure], " & _
                        "[fldUnitMeasureActive] " & _
                        "FROM [UnitMeasure]" & _
                        " ORDER BY " & ValidOrderBy(strOrderBy)
            Using cmdToExecute As SqlCommand = _
                                        New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                Using adpToFill As SqlDataAdapter = _
                                        New SqlDataAdapter(cmdToExecute)
                    Dim dsToFill As New clsDsUnitMeasure()
                    adpToFill.Fill(dsToFill, "UnitMeasure")
                    Return dsToFill
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbUnitMeasure.GetDataSet: Error retrieving data " & _
                "from table ""UnitMeasure"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Returns the rows that match every supplied parameter exactly, combined with AND. Each
    ''' parameter name, minus its '@', is used as the column name, so the caller must name
    ''' parameters after the UnitMeasure columns.
    ''' </summary>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams As SqlParameter()) As clsDsUnitMeasure

        Try
            Dim lstrConditions As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT " & _
                        "[fldUnitMeasure], " & _
                        "[fldUnitMeasureActive] " & _
                        "FROM [UnitMeasure]"
            ' Each name is checked before any SQL is built, so that it can be copied into the
            ' query text. A name such as "fldUnitMeasure" without the '@' stops the whole call
            ' with the "missing leading '@'" exception.
            For Each spParameter As SqlParameter In aspParams
                If Not ValidParameterName(spParameter.ParameterName) Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                        "Parameter: " & spParameter.ParameterName)
                End If
                ' ValidParameterName allows only one leading '@', so Trim removes just that
                ' character. For example, @fldUnitMeasureActive produces the condition
                ' "[fldUnitMeasureActive] = @fldUnitMeasureActive", while the value itself travels
                ' in the parameter.
                lstrConditions.Add( _
                    "[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParameter.ParameterName)
            Next

            ' With no parameters the list is empty and no WHERE clause is added, so the call
            ' returns the whole table, just like the one-argument GetDataSet.
            If lstrConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrConditions.ToArray, _
                    " AND ")
            End If

            Using cmdToExecute As SqlCommand = _
                    New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' Add the parameters to the Select command.
                cmdToExecute.Parameters.AddRange(aspParams)
                ' The caller's own SqlParameter objects were added to this command's collection.
                ' SqlClient refuses to add a parameter that is still held by another command's
                ' collection, so callers should create new instances for each call.
                Using adpToFill As SqlDataAdapter = _
                            New SqlDataAdapter(cmdToExecute)
                    Dim dsToFill As New clsDsUnitMeasure()
                    adpToFill.Fill(dsToFill, "UnitMeasure")
                    Return dsToFill
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Note that the "missing leading '@'" exception is thrown inside this Try block. It
            ' therefore reaches the caller wrapped a second time, with the "Error retrieving data"
            ' prefix in front of its message.
            Throw New System.ApplicationException( _
                "clsDbUnitMeasure.GetDataSet: Error retrieving data " & _
                "from table ""UnitMeasure"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Builds the same exact-match filter as the ParamArray GetDataSet, then adds a validated ORDER
    ''' BY. Because strOrderBy comes before the ParamArray in the argument list, every argument
    ''' after scConnection is taken as a filter parameter.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams As SqlParameter()) As clsDsUnitMeasure

        Try
            Dim lstrConditions As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT " & _
                        "[fldUnitMeasure], " & _
                        "[fldUnitMeasureActive] " & _
                        "FROM [UnitMeasure]"
            For Each spParameter As SqlParameter In aspParams
                If Not ValidParameterName(spParameter.ParameterName) Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                        "Parameter: " & spParameter.ParameterName)
                End If
                lstrConditions.Add( _
                    "[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParameter.ParameterName)
            Next

            If lstrConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrConditions.ToArray, _
                    " AND ")
            End If

            ' ORDER BY has to come after the WHERE clause in SQL, so it is appended only once the
            ' conditions are in place. An empty ParamArray gives "SELECT ... FROM [UnitMeasure]
            ' ORDER BY ...".
            strSQL &= " ORDER BY " & ValidOrderBy(strOrderBy)
            Using cmdToExecute As SqlCommand = _
                    New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' Add the parameters to the Select command.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpToFill As SqlDataAdapter = _
                            New SqlDataAdapter(cmdToExecute)
                    Dim dsToFill As New clsDsUnitMeasure()
                    adpToFill.Fill(dsToFill, "UnitMeasure")
                    Return dsToFill
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbUnitMeasure.GetDataSet: Error retrieving data " & _
                "from table ""UnitMeasure"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Works like the ParamArray GetDataSet, except that parameters holding a String value are
    ''' compared with LIKE. The caller supplies any wildcards: a value of "kg%" matches every unit
    ''' beginning with kg, while "kg" with no wildcard matches only kg.
    ''' </summary>
    Friend Shared Function GetDataSetLike( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams As SqlParameter()) As clsDsUnitMeasure

        Try
            Dim lstrConditions As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT " & _
                        "[fldUnitMeasure], " & _
                        "[fldUnitMeasureActive] " & _
                        "FROM [UnitMeasure]"
            For Each spParameter As SqlParameter In aspParams
                If Not ValidParameterName(spParameter.ParameterName) Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                        "Parameter: " & spParameter.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on the column. A String
                ' value uses LIKE, while a Boolean, a number or DBNull.Value takes the '=' branch
                ' below.
                If TypeOf spParameter.Value Is String Then
                    lstrConditions.Add( _
                        "[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                            spParameter.ParameterName)
                Else
                    ' Values that are not strings, such as a Boolean for fldUnitMeasureActive,
                    ' keep an exact '=' comparison, since LIKE applies to text patterns.
                    lstrConditions.Add( _
                        "[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                            spParameter.ParameterName)
                End If
            Next

            If lstrConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrConditions.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlCommand = _
                    New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' Add the parameters to the Select command.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpToFill As SqlDataAdapter = _
                            New SqlDataAdapter(cmdToExecute)
                    Dim dsToFill As New clsDsUnitMeasure()
                    adpToFill.Fill(dsToFill, "UnitMeasure")
                    Return dsToFill
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbUnitMeasure.GetDataSet: Error retrieving data " & _
                "from table ""UnitMeasure"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Combines the LIKE/'=' filter of GetDataSetLike with a sort validated by ValidOrderBy. The
    ''' sort is checked only after all parameter names have passed their own check.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams As SqlParameter()) As clsDsUnitMeasure

        Try
            Dim lstrConditions As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT " & _
                        "[fldUnitMeasure], " & _
                        "[fldUnitMeasureActive] " & _
                        "FROM [UnitMeasure]"
            For Each spParameter As SqlParameter In aspParams
                If Not ValidParameterName(spParameter.ParameterName) Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                        "Parameter: " & spParameter.ParameterName)
                End If
                If TypeOf spParameter.Value Is String Then
                    lstrConditions.Add( _
                        "[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                            spParameter.ParameterName)
                Else
                    lstrConditions.Add( _
                        "[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                            spParameter.ParameterName)
                End If
            Next

            If lstrConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrConditions.ToArray, " AND ")
            End If

            ' The sort is appended after the optional WHERE clause. With @fldUnitMeasure = "m%"
            ' and sort "fldUnitMeasure", the query ends "WHERE [fldUnitMeasure] LIKE
            ' @fldUnitMeasure ORDER BY fldUnitMeasure".
            strSQL &= " ORDER BY " & ValidOrderBy(strOrderBy)
            Using cmdToExecute As SqlCommand = _
                    New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' Add the parameters to the Select command.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpToFill As SqlDataAdapter = _
                            New SqlDataAdapter(cmdToExecute)
                    Dim dsToFill As New clsDsUnitMeasure()
                    adpToFill.Fill(dsToFill, "UnitMeasure")
                    Return dsToFill
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbUnitMeasure.GetDataSet: Error retrieving data " & _
                "from table ""UnitMeasure"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a typed DataSet holding the rows whose fldUnitMeasure equals strfldUnitMeasure. When
    ''' nothing matches, the "UnitMeasure" table is simply left empty.
    ''' </summary>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal strfldUnitMeasure As String _
        ) As clsDsUnitMeasure

        Try
            Dim strSQL As String
            strSQL = "SELECT " & _
                        "[fldUnitMeasure], " & _
                        "[fldUnitMeasureActive] " & _
                        "FROM [UnitMeasure] " & _
                        "WHERE " & _
                        "[fldUnitMeasure] = @fldUnitMeasure"
            Using cmdToExecute As SqlCommand = _
                    New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldUnitMeasure", strfldUnitMeasure)
                Using adpToFill As SqlDataAdapter = _
                   New SqlDataAdapter(cmdToExecute)
                    Dim dsToFill As New clsDsUnitMeasure
                    adpToFill.Fill(dsToFill, "UnitMeasure")
                    Return dsToFill
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbUnitMeasure.GetDataSet: Error retrieving data " & _
                "from table ""UnitMeasure"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Runs the same key filter as the overload above, followed by a validated ORDER BY on the same
    ''' WHERE.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal strfldUnitMeasure As String) As clsDsUnitMeasure

        Try
            Dim strSQL As String
            strSQL = "SELECT " & _
                        "[fldUnitMeasure], " & _
                        "[fldUnitMeasureActive] " & _
                        "FROM [UnitMeasure] " & _
                        "WHERE " & _
                        "[fldUnitMeasure] = @fldUnitMeasure" & _
                        " ORDER BY " & ValidOrderBy(strOrderBy)
            Using cmdToExecute As SqlCommand = _
                    New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldUnitMeasure", strfldUnitMeasure)
                Using adpToFill As SqlDataAdapter = _
                   New SqlDataAdapter(cmdToExecute)
                    Dim dsToFill As New clsDsUnitMeasure
                    adpToFill.Fill(dsToFill, "UnitMeasure")
                    Return dsToFill
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbUnitMeasure.GetDataSet: Error retrieving data " & _
                "from table ""UnitMeasure"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Runs the same query as GetDataSet(scConnection, strfldUnitMeasure) and returns a whole
    ''' DataSet, not a single row. Only the prefix of its error message differs.
    ''' </summary>
    Friend Shared Function GetRecord( _
        ByVal scConnection As SqlConnection, _
        ByVal strfldUnitMeasure As String _
        ) As clsDsUnitMeasure

        Try
            Dim strSQL As String
            strSQL = "SELECT " & _
                        "[fldUnitMeasure], " & _
                        "[fldUnitMeasureActive] " & _
                        "FROM [UnitMeasure] " & _
                        "WHERE " & _
                        "[fldUnitMeasure] = @fldUnitMeasure"
            Using cmdToExecute As SqlCommand = _
                    New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldUnitMeasure", strfldUnitMeasure)
                Using adpToFill As SqlDataAdapter = _
                   New SqlDataAdapter(cmdToExecute)
                    Dim dsToFill As New clsDsUnitMeasure
                    adpToFill.Fill(dsToFill, "UnitMeasure")
                    Return dsToFill
                End Using ' Dispose adpToFill.
            End Using ' Dispose cmdToExecute together with its Parameters.
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbUnitMeasure.GetRecord: Error retrieving data " & _
                "from table ""UnitMeasure"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Runs the same exact-match filter as the ParamArray GetDataSet and returns a DataSet that can
    ''' hold any number of matching rows. Passing no parameters returns the whole table.
    ''' </summary>
    Friend Shared Function GetRecord( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams As SqlParameter() _
        ) As clsDsUnitMeasure

        Try
            Dim lstrConditions As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT " & _
                        "[fldUnitMeasure], " & _
                        "[fldUnitMeasureActive] " & _
                        "FROM [UnitMeasure]"
            For Each spParameter As SqlParameter In aspParams
                If Not ValidParameterName(spParameter.ParameterName) Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                        "Parameter: " & spParameter.ParameterName)
                End If
                lstrConditions.Add( _
                    "[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParameter.ParameterName)
            Next

            If lstrConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrConditions.ToArray, _
                    " AND ")
            End If

            Using cmdToExecute As SqlCommand = _
                    New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' Add the parameters to the Select command.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpToFill As SqlDataAdapter = _
                            New SqlDataAdapter(cmdToExecute)
                    Dim dsToFill As New clsDsUnitMeasure()
                    adpToFill.Fill(dsToFill, "UnitMeasure")
                    Return dsToFill
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbUnitMeasure.GetRecord: Error retrieving data " & _
                "from table ""UnitMeasure"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Builds the same LIKE-for-strings, '=' otherwise filter as GetDataSetLike and returns the
    ''' matches as a DataSet.
    ''' </summary>
    Friend Shared Function GetRecordLike( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams As SqlParameter() _
        ) As clsDsUnitMeasure

        Try
            Dim lstrConditions As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT " & _
                        "[fldUnitMeasure], " & _
                        "[fldUnitMeasureActive] " & _
                        "FROM [UnitMeasure]"
            For Each spParameter As SqlParameter In aspParams
                If Not ValidParameterName(spParameter.ParameterName) Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                        "Parameter: " & spParameter.ParameterName)
                End If
                ' As in the other LIKE functions, a String value containing % or _ is treated as a
                ' pattern, and any other value is compared for equality.
                If TypeOf spParameter.Value Is String Then
                    lstrConditions.Add( _
                        "[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                            spParameter.ParameterName)
                Else
                    lstrConditions.Add( _
                        "[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                            spParameter.ParameterName)
                End If
            Next

            If lstrConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrConditions.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlCommand = _
                    New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' Add the parameters to the Select command.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpToFill As SqlDataAdapter = _
                            New SqlDataAdapter(cmdToExecute)
                    Dim dsToFill As New clsDsUnitMeasure()
                    adpToFill.Fill(dsToFill, "UnitMeasure")
                    Return dsToFill
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbUnitMeasure.GetRecord: Error retrieving data " & _
                "from table ""UnitMeasure"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " clsDrUnitMeasure functions "

    ''' <summary>
    ''' Creates a datarow containing all fields
    ''' </summary>
    ''' <remarks>
    ''' This function expects to return ONE row, therefore it retrieves all
    ''' records that would fit the parameters then uses the first one. It ignores
    ''' any other records retrieved.
    ''' </remarks>
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
        ) As clsDrUnitMeasure

        ' drFound stays Nothing unless a row is found, so an empty result returns Nothing rather
        ' than throwing.
        Dim drFound As clsDrUnitMeasure = Nothing

        Try
            Dim strSQL As String
            strSQL = "SELECT " & _
                        "[fldUnitMeasure], " & _
                        "[fldUnitMeasureActive] " & _
                        "FROM [UnitMeasure]"
            ' Passing the transaction lets the read run on a connection that has a pending local
            ' transaction. SqlClient rejects a command on such a connection whose Transaction is
            ' not set, and a Nothing transaction is accepted when none is open.
            Using cmdToExecute As SqlCommand = _
                                        New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                Using adpToFill As SqlDataAdapter = _
                                        New SqlDataAdapter(cmdToExecute)
                    ' The table is disposed when the block ends, but the row returned from it
                    ' still belongs to that table object through its Table property.
                    Using dtToFill As New clsDtUnitMeasure()
                        adpToFill.Fill(dtToFill)
                        ' The query has no ORDER BY, so the row at index 0 is whichever row the
                        ' server returns first. That row is not guaranteed to be the same from
                        ' call to call.
                        If dtToFill.Rows.Count > 0 Then
                            ' The cast requires clsDtUnitMeasure to produce rows of type
                            ' clsDrUnitMeasure. If it did not, the InvalidCastException would be
                            ' wrapped by the catch below.
                            drFound = CType(dtToFill.Rows(0), Global.PlantControlSystemManager.clsDbUnitMeasure.clsDrUnitMeasure)
                        End If
                        Return drFound
                    End Using
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbUnitMeasure.GetDataRow: Error retrieving data " & _
                "from table ""UnitMeasure"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Creates a datarow containing all fields
    ''' </summary>
    ''' <remarks>
    ''' This function expects to return ONE row, therefore it retrieves all
    ''' records that would fit the parameters then uses the first one. It ignores
    ''' any other records retrieved.
    ''' </remarks>
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams As SqlParameter()) As clsDrUnitMeasure

        ' Returns the first row that matches all the parameters exactly, or Nothing when no row
        ' matches.
        Dim drFound As clsDrUnitMeasure = Nothing

        Try
            Dim lstrConditions As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT " & _
                        "[fldUnitMeasure], " & _
                        "[fldUnitMeasureActive] " & _
                        "FROM [UnitMeasure]"
            ' Each parameter name is validated and turned into a "[column] = @name" condition, in
            ' the same way as the ParamArray GetDataSet.
            For Each spParameter As SqlParameter In aspParams
                If Not ValidParameterName(spParameter.ParameterName) Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                        "Parameter: " & spParameter.ParameterName)
                End If
                lstrConditions.Add( _
                    "[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParameter.ParameterName)
            Next

            If lstrConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrConditions.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlCommand = _
                                        New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' Unlike the DataSet functions, this command is built with the transaction, so it
                ' can read rows that are not yet committed inside stTransaction.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpToFill As SqlDataAdapter = _
                                        New SqlDataAdapter(cmdToExecute)
                    Using dtToFill As New clsDtUnitMeasure()
                        adpToFill.Fill(dtToFill)
                        If dtToFill.Rows.Count > 0 Then
                            ' When several rows match, only the first is kept and the rest are
                            ' dropped with the table.
                            drFound = CType(dtToFill.Rows(0), Global.PlantControlSystemManager.clsDbUnitMeasure.clsDrUnitMeasure)
                        End If
                        Return drFound
                    End Using
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbUnitMeasure.GetDataRow: Error retrieving data " & _
                "from table ""UnitMeasure"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Creates a datarow containing all fields
    ''' </summary>
    ''' <remarks>
    ''' This function expects to return ONE row, therefore it retrieves all
    ''' records that would fit the parameters then uses the first one. It ignores
    ''' any other records retrieved.
    ''' </remarks>
    Friend Shared Function GetDataRowLike( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams As SqlParameter()) As clsDrUnitMeasure

        Dim drFound As clsDrUnitMeasure = Nothing

        Try
            Dim lstrConditions As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT " & _
                        "[fldUnitMeasure], " & _
                        "[fldUnitMeasureActive] " & _
                        "FROM [UnitMeasure]"
            For Each spParameter As SqlParameter In aspParams
                If Not ValidParameterName(spParameter.ParameterName) Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                        "Parameter: " & spParameter.ParameterName)
                End If
                ' String values become LIKE patterns. With a pattern such as "%", the function
                ' returns the first row of the whole result.
                If TypeOf spParameter.Value Is String Then
                    lstrConditions.Add( _
                        "[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                            spParameter.ParameterName)
                Else
                    lstrConditions.Add( _
                        "[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                            spParameter.ParameterName)
                End If
            Next

            If lstrConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrConditions.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlCommand = _
                                        New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpToFill As SqlDataAdapter = _
                                        New SqlDataAdapter(cmdToExecute)
                    Using dtToFill As New clsDtUnitMeasure()
                        adpToFill.Fill(dtToFill)
                        If dtToFill.Rows.Count > 0 Then
                            drFound = CType(dtToFill.Rows(0), Global.PlantControlSystemManager.clsDbUnitMeasure.clsDrUnitMeasure)
                        End If
                        Return drFound
                    End Using
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbUnitMeasure.GetDataRow: Error retrieving data " & _
                "from table ""UnitMeasure"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Creates a datarow containing all fields for the primary key.
    ''' </summary>
    ''' <remarks>
    ''' This function expects to return ONE row, therefore it retrieves all
    ''' records that would fit the parameters then uses the first one. It ignores
    ''' any other records retrieved.
    ''' </remarks>
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal strfldUnitMeasure As String _
        ) As clsDrUnitMeasure

        ' Looks up one row by its fldUnitMeasure key inside the given transaction, and returns
        ' Nothing when the key is absent.
        Dim drFound As clsDrUnitMeasure = Nothing

        Try
            Dim strSQL As String
            strSQL = "SELECT " & _
                        "[fldUnitMeasure], " & _
                        "[fldUnitMeasureActive] " & _
                        "FROM [UnitMeasure] " & _
                        "WHERE " & _
                        "[fldUnitMeasure] = @fldUnitMeasure"
            Using cmdToExecute As SqlCommand = _
                                        New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The key is bound as nvarchar through AddWithValue, in the same way as in the
                ' DataSet functions that take strfldUnitMeasure.
                cmdToExecute.Parameters.AddWithValue("@fldUnitMeasure", strfldUnitMeasure)
                Using adpToFill As SqlDataAdapter = _
                                        New SqlDataAdapter(cmdToExecute)
                    Using dtToFill As New clsDtUnitMeasure()
                        adpToFill.Fill(dtToFill)
                        ' A key that matches more than one row still yields only the first of
                        ' those rows.
                        If dtToFill.Rows.Count > 0 Then
                            drFound = CType(dtToFill.Rows(0), Global.PlantControlSystemManager.clsDbUnitMeasure.clsDrUnitMeasure)
                        End If
                        Return drFound
                    End Using
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbUnitMeasure.GetDataRow: Error retrieving data " & _
                "from table ""UnitMeasure"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " clsDtUnitMeasure functions "


    ''' <summary>
    ''' Returns every row of UnitMeasure as a typed DataTable, with no filter or sort, read through
    ''' the caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
        ) As clsDtUnitMeasure

        Try
            Dim strSQL As String
            strSQL = "SELECT " & _
                        "[fldUnitMeasure], " & _
                        "[fldUnitMeasureActive] " & _
                        "FROM [UnitMeasure]"
            Using cmdToExecute As SqlCommand = _
                        New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                Using adpToFill As SqlDataAdapter = _
                            New SqlDataAdapter(cmdToExecute)
                    Dim dtToFill As New clsDtUnitMeasure()
                    ' The table is not disposed here, because ownership passes to the caller along
                    ' with the loaded rows.
                    adpToFill.Fill(dtToFill)
                    Return dtToFill
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException( _
                "clsDbUnitMeasure.GetDataTable: Error retrieving data " & _
                "from table ""UnitMeasure"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " Validation helpers "

    ''' <summary>
    ''' Accepts only a sort order made of this table's columns, each optionally
    ''' followed by ASC or DESC.
    ''' </summary>
    Private Shared Function ValidOrderBy(ByVal strOrderBy As String) As String
        ' One allowed sort item is an optional "UnitMeasure." prefix, then fldUnitMeasure or
        ' fldUnitMeasureActive, each part optionally in square brackets, then optional whitespace
        ' and ASC or DESC. For example, "[UnitMeasure].[fldUnitMeasureActive] DESC" matches.
        Dim strColumn As String = _
            "(\[?UnitMeasure\]?\.)?\[?fldUnitMeasure(Active)?\]?(\s+(ASC|DESC))?"
        ' The pattern is anchored at both ends and needs at least one item, so an empty string, or
        ' any text beyond comma-separated items, fails the match. IgnoreCase accepts
        ' "fldunitmeasure asc". A Nothing value also throws, and its message ends after "Invalid
        ' sort order: ".
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, _
                "^\s*" & strColumn & "(\s*,\s*" & strColumn & ")*\s*$", _
                RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If
        ' The caller's text is returned unchanged, including its spacing and case, so the query
        ' uses exactly what passed the check.
        Return strOrderBy
    End Function

    ''' <summary>
    ''' Accepts only parameter names of the form @Name.
    ''' </summary>
    Private Shared Function ValidParameterName(ByVal strParameterName As String) As Boolean
        ' The pattern requires one '@' followed by one or more word characters, such as
        ' @fldUnitMeasure. It rejects Nothing, a bare "@", "@@x" and any name containing spaces,
        ' brackets or dots, which keeps the "[" & name & "]" text built from it limited to word
        ' characters.
        Return strParameterName IsNot Nothing AndAlso _
            Regex.IsMatch(strParameterName, "^@\w+$")
    End Function

#End Region

End Class
