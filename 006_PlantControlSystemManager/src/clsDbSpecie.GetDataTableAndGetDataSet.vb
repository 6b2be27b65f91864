Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSpecie

#Region "Methods"

#Region "GetDataTable"
    ''' <summary>
    ''' Returns every Specie row, sorted by strOrderBy. The text goes into the statement as it
    ''' stands after "ORDER BY", so it must be a valid sort list, e.g. "[fldSpecieDescription] DESC,
    ''' [fldSpecieCode]".
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtSpecie
        Dim dtData As clsDtSpecie
        '
        Try
            '
            Dim strSelect As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie] " _
                                    & "ORDER BY " & OrderByTerm(strOrderBy)
            '
            Using cnnConnection As New SqlConnection(Connection.PcsConnectionString)
                '
                'Open Connection.
                cnnConnection.Open()
                '
                'Create Command.
                Using cmdToExecute As New SqlCommand(strSelect, cnnConnection)
                    '
                    'Set Command timeout.
                    cmdToExecute.CommandTimeout = 30
                    '
                    'Execute command, fill table, and close connection.
                    Using adpFiller As New SqlDataAdapter(cmdToExecute)
                        ' A new typed table is built on each call. When no rows match, Fill leaves
                        ' it empty, so callers get an empty table, not Nothing.
                        dtData = New clsDtSpecie
                        adpFiller.Fill(dtData)
                    End Using
                End Using
                '
                'Close connection.
                cnnConnection.Close()
                '
            End Using
            '
        Catch ThreadEx As Threading.ThreadAbortException
            'Because this exception is raised by a Response.Redirect terminating the current thread,
            'it is not handled in this procedure.
            Throw
            '
        Catch Ex As Exception
            ' Every failure except a thread abort reaches the caller as an ApplicationException.
            ' The first exception is kept as InnerException, so a caller looking for a
            ' SqlException must check InnerException.
            Throw New ApplicationException("clsDbSpecie.GetDataTable: Error retrieving data " _
                                            & "from table ""Specie"": " & Ex.Message, Ex)
            '
        End Try
        '
        Return dtData
    End Function

    ''' <summary>
    ''' Filters by equality. Each parameter name without its "@" is used as the column name, and all
    ''' conditions are joined with AND. With no parameters, no WHERE is added and every row is
    ''' returned.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtSpecie
        Dim dtData As clsDtSpecie
        '
        Try
            '
            'Create declarations.
            Dim colStrWhere As New Generic.List(Of String)
            Dim spParameter As SqlParameter
            '
            'Prepare statement.
            Dim strSelect As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie]"
            '
            'Set parameters.
            For Each spParameter In aspParams
                '
                'Ensure proper naming.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    ' This throw is inside the Try, so the Catch below wraps it in a second
                    ' ApplicationException. The caller sees the "Error retrieving data" text, and
                    ' this message sits in InnerException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                                    & spParameter.ParameterName)
                End If
                'Build WHERE clause "fieldname = @paramname".
                colStrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) _
                                    & "] = " & spParameter.ParameterName)
                '
            Next
            'Build WHERE Clause.
            If colStrWhere.Count > 0 Then
                ' Trim removes "@" from both ends of the name. For example, @fldSpecieActive and
                ' @fldAdditionCode give " WHERE [fldSpecieActive] = @fldSpecieActive AND
                ' [fldAdditionCode] = @fldAdditionCode". Each name must therefore match a column
                ' of Specie.
                strSelect &= " WHERE " & Join(colStrWhere.ToArray, " AND ")
            End If
            '
            Using cnnConnection As New SqlConnection(Connection.PcsConnectionString)
                '
                'Open Connection.
                cnnConnection.Open()
                '
                'Create Command.
                Using cmdToExecute As New SqlCommand(strSelect, cnnConnection)
                    '
                    'Set Command timeout.
                    cmdToExecute.CommandTimeout = 30
                    '
                    'Add parameters and execute command, fill table, and close connection.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    ' The caller's SqlParameter objects were just added to this command's
                    ' collection. An SqlParameter can belong to only one collection at a time, so
                    ' callers should pass new parameter objects on each call.
                    Using adpFiller As New SqlDataAdapter(cmdToExecute)
                        dtData = New clsDtSpecie
                        adpFiller.Fill(dtData)
                    End Using
                End Using
                '
                'Close connection.
                cnnConnection.Close()
                '
            End Using
            '
        Catch ThreadEx As Threading.ThreadAbortException
            'Because this exception is raised by a Response.Redirect terminating the current thread,
            'it is not handled in this procedure.
            Throw
            '
        Catch Ex As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataTable: Error retrieving data " _
                                            & "from table ""Specie"": " & Ex.Message, Ex)
            '
        End Try
        '
        Return dtData
    End Function

    ''' <summary>
    ''' Same equality filter as GetDataTable(ParamArray), with the rows then sorted by strOrderBy.
    ''' If only strOrderBy is passed, the query matches GetDataTableSort(strOrderBy).
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtSpecie
        Dim dtData As clsDtSpecie
        '
        Try
            '
            'Create declarations.
            Dim colStrWhere As New Generic.List(Of String)
            Dim spParameter As SqlParameter
            '
            'Prepare statement.
            Dim strSelect As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie]"
            '
            'Set parameters.
            For Each spParameter In aspParams
                '
                'Ensure proper naming.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                                    & spParameter.ParameterName)
                End If
                'Build WHERE clause "fieldname = @paramname".
                colStrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) _
                                    & "] = " & spParameter.ParameterName)
                '
            Next
            'Build WHERE Clause.
            If colStrWhere.Count > 0 Then
                ' The WHERE clause must be added before the ORDER BY below, because SQL requires
                ' that order. With no parameters, only the sort is applied.
                strSelect &= " WHERE " & Join(colStrWhere.ToArray, " AND ")
            End If
            '
            'Add ORDER BY clause.
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)
            '
            Using cnnConnection As New SqlConnection(Connection.PcsConnectionString)
                '
                'Open Connection.
                cnnConnection.Open()
                '
                'Create Command.
                Using cmdToExecute As New SqlCommand(strSelect, cnnConnection)
                    '
                    'Set Command timeout.
                    cmdToExecute.CommandTimeout = 30
                    '
                    'Add parameters and execute command, fill table, and close connection.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    ' The parameters added above must still be attached when the adapter runs the
                    ' command, because the statement refers to them by name.
                    Using adpFiller As New SqlDataAdapter(cmdToExecute)
                        dtData = New clsDtSpecie
                        adpFiller.Fill(dtData)
                    End Using
                End Using
                '
                'Close connection.
                cnnConnection.Close()
                '
            End Using
            '
        Catch ThreadEx As Threading.ThreadAbortException
            'Because this exception is raised by a Response.Redirect terminating the current thread,
            'it is not handled in this procedure.
            Throw
            '
        Catch Ex As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataTable: Error retrieving data " _
                                            & "from table ""Specie"": " & Ex.Message, Ex)
            '
        End Try
        '
        Return dtData
    End Function

    ''' <summary>
    ''' Filters by pattern. A parameter whose Value is a String is compared with LIKE. Any other
    ''' value, including Nothing, DBNull, Int16 or Boolean, is compared with "=". All conditions are
    ''' joined with AND.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtSpecie
        Dim dtData As clsDtSpecie
        '
        Try
            '
            'Create declarations.
            Dim colStrWhere As New Generic.List(Of String)
            Dim spParameter As SqlParameter
            '
            'Prepare statement.
            Dim strSelect As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie]"
            '
            'Set parameters.
            For Each spParameter In aspParams
                '
                'Ensure proper naming.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                                    & spParameter.ParameterName)
                End If
                'Build WHERE clause "fieldname LIKE @paramname" or "fieldname = @paramname".
                If TypeOf spParameter.Value Is String Then
                    ' The caller supplies the wildcards in the value. For example, "Oak%" matches
                    ' descriptions that start with "Oak". A value with no wildcard matches like an
                    ' equality test. A literal "%" or "_" must be written as "[%]" or "[_]".
                    colStrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) _
                                        & "] LIKE " & spParameter.ParameterName)
                Else
                    ' For example, an Int16 value 5 in @fldSpecieCode gives "[fldSpecieCode] =
                    ' @fldSpecieCode", so numeric and flag columns are never pattern-matched.
                    colStrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) _
                                        & "] = " & spParameter.ParameterName)
                End If
            Next
            'Build WHERE Clause.
            If colStrWhere.Count > 0 Then
                ' The LIKE and "=" conditions are combined with AND, so a row must satisfy every
                ' pattern and every exact value.
                strSelect &= " WHERE " & Join(colStrWhere.ToArray, " AND ")
            End If
            '
            Using cnnConnection As New SqlConnection(Connection.PcsConnectionString)
                '
                'Open Connection.
                cnnConnection.Open()
                '
                'Create Command.
                Using cmdToExecute As New SqlCommand(strSelect, cnnConnection)
                    '
                    'Set Command timeout.
                    cmdToExecute.CommandTimeout = 30
                    '
                    'Add parameters and execute command, fill table, and close connection.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using adpFiller As New SqlDataAdapter(cmdToExecute)
                        dtData = New clsDtSpecie
                        adpFiller.Fill(dtData)
                    End Using
                End Using
                '
                'Close connection.
                cnnConnection.Close()
                '
            End Using
            '
        Catch ThreadEx As Threading.ThreadAbortException
            'Because this exception is raised by a Response.Redirect terminating the current thread,
            'it is not handled in this procedure.
            Throw
            '
        Catch Ex As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataTable: Error retrieving data " _
                                            & "from table ""Specie"": " & Ex.Message, Ex)
            '
        End Try
        '
        Return dtData
    End Function

    ''' <summary>
    ''' Same pattern filter as GetDataTableLike, with the sort added after the WHERE clause.
    ''' strOrderBy goes into the statement unchanged, so it must be a valid sort list.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtSpecie
        Dim dtData As clsDtSpecie
        '
        Try
            '
            'Create declarations.
            Dim colStrWhere As New Generic.List(Of String)
            Dim spParameter As SqlParameter
            '
            'Prepare statement.
            Dim strSelect As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie]"
            '
            'Set parameters.
            For Each spParameter In aspParams
                '
                'Ensure proper naming.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                                    & spParameter.ParameterName)
                End If
                'Build WHERE clause "fieldname LIKE @paramname" or "fieldname = @paramname".
                If TypeOf spParameter.Value Is String Then
                    colStrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) _
                                        & "] LIKE " & spParameter.ParameterName)
                Else
                    colStrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) _
                                        & "] = " & spParameter.ParameterName)
                End If
            Next
            'Build WHERE Clause.
            If colStrWhere.Count > 0 Then
                ' The WHERE clause is placed ahead of the ORDER BY that follows, as SQL requires.
                ' With no parameters, only the sort remains.
                strSelect &= " WHERE " & Join(colStrWhere.ToArray, " AND ")
            End If
            '
            'Add ORDER BY clause.
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)
            '
            Using cnnConnection As New SqlConnection(Connection.PcsConnectionString)
                '
                'Open Connection.
                cnnConnection.Open()
                '
                'Create Command.
                Using cmdToExecute As New SqlCommand(strSelect, cnnConnection)
                    '
                    'Set Command timeout.
                    cmdToExecute.CommandTimeout = 30
                    '
                    'Add parameters and execute command, fill table, and close connection.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using adpFiller As New SqlDataAdapter(cmdToExecute)
                        dtData = New clsDtSpecie
                        adpFiller.Fill(dtData)
                    End Using
                End Using
                '
                'Close connection.
                cnnConnection.Close()
                '
            End Using
            '
        Catch ThreadEx As Threading.ThreadAbortException
            'Because this exception is raised by a Response.Redirect terminating the current thread,
            'it is not handled in this procedure.
            Throw
            '
        Catch Ex As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataTable: Error retrieving data " _
                                            & "from table ""Specie"": " & Ex.Message, Ex)
            '
        End Try
        '
        Return dtData
    End Function

    ''' <summary>
    ''' Returns the rows whose fldSpecieCode equals the given code. The result is an empty table
    ''' when there is no such code.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal shtfldSpecieCode As Int16) As clsDtSpecie
        Dim dtData As clsDtSpecie
        '
        Try
            '
            Dim strSelect As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie] " _
                                    & "WHERE [fldSpecieCode] = @fldSpecieCode"
            '
            Using cnnConnection As New SqlConnection(Connection.PcsConnectionString)
                '
                'Open Connection.
                cnnConnection.Open()
                '
                'Create Command.
                Using cmdToExecute As New SqlCommand(strSelect, cnnConnection)
                    '
                    'Set Command timeout.
                    cmdToExecute.CommandTimeout = 30
                    '
                    'Add parameters and execute command, fill table, and close connection.
                    cmdToExecute.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                    ' AddWithValue infers SqlDbType.SmallInt from the Int16 argument, so the code
                    ' is sent as a 16-bit integer.
                    Using adpFiller As New SqlDataAdapter(cmdToExecute)
                        dtData = New clsDtSpecie
                        adpFiller.Fill(dtData)
                    End Using
                End Using
                '
                'Close connection.
                cnnConnection.Close()
                '
            End Using
            '
        Catch ThreadEx As Threading.ThreadAbortException
            'Because this exception is raised by a Response.Redirect terminating the current thread,
            'it is not handled in this procedure.
            Throw
            '
        Catch Ex As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataTable: Error retrieving data " _
                                            & "from table ""Specie"": " & Ex.Message, Ex)
            '
        End Try
        '
        Return dtData
    End Function

    ''' <summary>
    ''' Filters by code and then sorts. The sort text follows the fixed WHERE clause with a space
    ''' between them, so strOrderBy needs no leading space.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal shtfldSpecieCode As Int16) As clsDtSpecie
        Dim dtData As clsDtSpecie
        '
        Try
            '
            Dim strSelect As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie] " _
                                    & "WHERE [fldSpecieCode] = @fldSpecieCode " _
                                    & "ORDER BY " & OrderByTerm(strOrderBy)
            '
            Using cnnConnection As New SqlConnection(Connection.PcsConnectionString)
                '
                'Open Connection.
                cnnConnection.Open()
                '
                'Create Command.
                Using cmdToExecute As New SqlCommand(strSelect, cnnConnection)
                    '
                    'Set Command timeout.
                    cmdToExecute.CommandTimeout = 30
                    '
                    'Add parameters and execute command, fill table, and close connection.
                    cmdToExecute.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                    ' As in the other variants, the adapter opens no connection of its own here.
                    ' It uses the one opened above, which the Using block closes even if Fill
                    ' fails.
                    Using adpFiller As New SqlDataAdapter(cmdToExecute)
                        dtData = New clsDtSpecie
                        adpFiller.Fill(dtData)
                    End Using
                End Using
                '
                'Close connection.
                cnnConnection.Close()
                '
            End Using
            '
        Catch ThreadEx As Threading.ThreadAbortException
            'Because this exception is raised by a Response.Redirect terminating the current thread,
            'it is not handled in this procedure.
            Throw
            '
        Catch Ex As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataTable: Error retrieving data " _
                                            & "from table ""Specie"": " & Ex.Message, Ex)
            '
        End Try
        '
        Return dtData
    End Function

#End Region

#Region "GetDataSet"

    ''' <summary>
    ''' Returns every Specie row in a new typed dataset. There is no filter and no sort, so row
    ''' order is whatever the server returns.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsSpecie
        Dim dsData As clsDsSpecie
        '
        Try
            '
            Dim strSelect As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie]"
            '
            Using cnnConnection As New SqlConnection(Connection.PcsConnectionString)
                '
                'Open Connection.
                cnnConnection.Open()
                '
                'Create Command.
                Using cmdToExecute As New SqlCommand(strSelect, cnnConnection)
                    '
                    'Set Command timeout.
                    cmdToExecute.CommandTimeout = 30
                    '
                    'Execute command, fill dataset, and close connection.
                    Using adpFiller As New SqlDataAdapter(cmdToExecute)
                        dsData = New clsDsSpecie
                        ' The source table name "Specie" decides which DataTable in the dataset
                        ' receives the rows. If the dataset has no table of that name, Fill
                        ' creates a new one, so this name must stay in line with the typed
                        ' dataset's table.
                        adpFiller.Fill(dsData, "Specie")
                    End Using
                End Using
                '
                'Close connection.
                cnnConnection.Close()
                '
            End Using
            '
        Catch ThreadEx As Threading.ThreadAbortException
            'Because this exception is raised by a Response.Redirect terminating the current thread,
            'it is not handled in this procedure.
            Throw
            '
        Catch Ex As Exception
            ' Wrapped as in the table methods. The message names GetDataSet, and the first
            ' exception stays in InnerException.
            Throw New ApplicationException("clsDbSpecie.GetDataSet: Error retrieving data " _
                                            & "from table ""Specie"": " & Ex.Message, Ex)
            '
        End Try
        '
        Return dsData
    End Function

    ''' <summary>
    ''' Returns every row in a typed dataset, sorted by strOrderBy. The sort text is placed into the
    ''' statement unchanged after "ORDER BY".
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsSpecie
        Dim dsData As clsDsSpecie
        '
        Try
            '
            Dim strSelect As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie] " _
                                    & "ORDER BY " & OrderByTerm(strOrderBy)
            '
            Using cnnConnection As New SqlConnection(Connection.PcsConnectionString)
                '
                'Open Connection.
                cnnConnection.Open()
                '
                'Create Command.
                Using cmdToExecute As New SqlCommand(strSelect, cnnConnection)
                    '
                    'Set Command timeout.
                    cmdToExecute.CommandTimeout = 30
                    '
                    'Execute command, fill dataset, and close connection.
                    Using adpFiller As New SqlDataAdapter(cmdToExecute)
                        dsData = New clsDsSpecie
                        ' Filled into the dataset table named "Specie", the same target as every
                        ' other GetDataSet variant.
                        adpFiller.Fill(dsData, "Specie")
                    End Using
                End Using
                '
                'Close connection.
                cnnConnection.Close()
                '
            End Using
            '
        Catch ThreadEx As Threading.ThreadAbortException
            'Because this exception is raised by a Response.Redirect terminating the current thread,
            'it is not handled in this procedure.
            Throw
            '
        Catch Ex As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataSet: Error retrieving data " _
                                            & "from table ""Specie"": " & Ex.Message, Ex)
            '
        End Try
        '
        Return dsData
    End Function

    ''' <summary>
    ''' Equality filter as in GetDataTable(ParamArray), but the rows go into the dataset's "Specie"
    ''' table. With no parameters, every row is returned.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsSpecie
        Dim dsData As clsDsSpecie
        '
        Try
            '
            'Create declarations.
            Dim colStrWhere As New Generic.List(Of String)
            Dim spParameter As SqlParameter
            '
            'Prepare statement.
            Dim strSelect As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie]"
            '
            'Set parameters.
            For Each spParameter In aspParams
                '
                'Ensure proper naming.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    ' Thrown inside the Try, so the caller receives it wrapped in the outer
                    ' ApplicationException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                                    & spParameter.ParameterName)
                End If
                'Build WHERE clause "fieldname = @paramname".
                colStrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) _
                                    & "] = " & spParameter.ParameterName)
                '
            Next
            'Build WHERE Clause.
            If colStrWhere.Count > 0 Then
                ' For example, a single parameter @fldSpecieCode gives " WHERE [fldSpecieCode] =
                ' @fldSpecieCode".
                strSelect &= " WHERE " & Join(colStrWhere.ToArray, " AND ")
            End If
            '
            Using cnnConnection As New SqlConnection(Connection.PcsConnectionString)
                '
                'Open Connection.
                cnnConnection.Open()
                '
                'Create Command.
                Using cmdToExecute As New SqlCommand(strSelect, cnnConnection)
                    '
                    'Set Command timeout.
                    cmdToExecute.CommandTimeout = 30
                    '
                    'Add parameters and execute command, fill dataset, and close connection.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    ' The parameters are attached to this command before Fill runs. Callers should
                    ' build new SqlParameter objects for each call, because an SqlParameter can
                    ' belong to only one collection.
                    Using adpFiller As New SqlDataAdapter(cmdToExecute)
                        dsData = New clsDsSpecie
                        adpFiller.Fill(dsData, "Specie")
                    End Using
                End Using
                '
                'Close connection.
                cnnConnection.Close()
                '
            End Using
            '
        Catch ThreadEx As Threading.ThreadAbortException
            'Because this exception is raised by a Response.Redirect terminating the current thread,
            'it is not handled in this procedure.
            Throw
            '
        Catch Ex As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataSet: Error retrieving data " _
                                            & "from table ""Specie"": " & Ex.Message, Ex)
            '
        End Try
        '
        Return dsData
    End Function

    ''' <summary>
    ''' Equality filter followed by a sort, loaded into the dataset. If only strOrderBy is passed,
    ''' the query matches GetDataSetSort(strOrderBy).
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsSpecie
        Dim dsData As clsDsSpecie
        '
        Try
            '
            'Create declarations.
            Dim colStrWhere As New Generic.List(Of String)
            Dim spParameter As SqlParameter
            '
            'Prepare statement.
            Dim strSelect As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie]"
            '
            'Set parameters.
            For Each spParameter In aspParams
                '
                'Ensure proper naming.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                                    & spParameter.ParameterName)
                End If
                'Build WHERE clause "fieldname = @paramname".
                colStrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) _
                                    & "] = " & spParameter.ParameterName)
                '
            Next
            'Build WHERE Clause.
            If colStrWhere.Count > 0 Then
                ' WHERE comes first and ORDER BY is appended after it. Reversing the two appends
                ' would produce invalid SQL.
                strSelect &= " WHERE " & Join(colStrWhere.ToArray, " AND ")
            End If
            '
            'Add ORDER BY clause.
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)
            '
            Using cnnConnection As New SqlConnection(Connection.PcsConnectionString)
                '
                'Open Connection.
                cnnConnection.Open()
                '
                'Create Command.
                Using cmdToExecute As New SqlCommand(strSelect, cnnConnection)
                    '
                    'Set Command timeout.
                    cmdToExecute.CommandTimeout = 30
                    '
                    'Add parameters and execute command, fill dataset, and close connection.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using adpFiller As New SqlDataAdapter(cmdToExecute)
                        dsData = New clsDsSpecie
                        adpFiller.Fill(dsData, "Specie")
                    End Using
                End Using
                '
                'Close connection.
                cnnConnection.Close()
                '
            End Using
            '
        Catch ThreadEx As Threading.ThreadAbortException
            'Because this exception is raised by a Response.Redirect terminating the current thread,
            'it is not handled in this procedure.
            Throw
            '
        Catch Ex As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataSet: Error retrieving data " _
                                            & "from table ""Specie"": " & Ex.Message, Ex)
            '
        End Try
        '
        Return dsData
    End Function

    ''' <summary>
    ''' Pattern filter loaded into the dataset. String values use LIKE with caller-supplied
    ''' wildcards, and all other values, including Nothing and DBNull, use "=".
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsSpecie
        Dim dsData As clsDsSpecie
        '
        Try
            '
            'Create declarations.
            Dim colStrWhere As New Generic.List(Of String)
            Dim spParameter As SqlParameter
            '
            'Prepare statement.
            Dim strSelect As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie]"
            '
            'Set parameters.
            For Each spParameter In aspParams
                '
                'Ensure proper naming.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                                    & spParameter.ParameterName)
                End If
                'Build WHERE clause "fieldname LIKE @paramname" or "fieldname = @paramname".
                If TypeOf spParameter.Value Is String Then
                    ' For example, @fldSpecieDescription = "%pine%" gives "[fldSpecieDescription]
                    ' LIKE @fldSpecieDescription" and matches any description containing "pine".
                    colStrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) _
                                        & "] LIKE " & spParameter.ParameterName)
                Else
                    colStrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) _
                                        & "] = " & spParameter.ParameterName)
                End If
                '
            Next
            'Build WHERE Clause.
            If colStrWhere.Count > 0 Then
                ' Pattern and exact conditions are combined with AND, so each extra parameter
                ' narrows the result.
                strSelect &= " WHERE " & Join(colStrWhere.ToArray, " AND ")
            End If
            '
            Using cnnConnection As New SqlConnection(Connection.PcsConnectionString)
                '
                'Open Connection.
                cnnConnection.Open()
                '
                'Create Command.
                Using cmdToExecute As New SqlCommand(strSelect, cnnConnection)
                    '
                    'Set Command timeout.
                    cmdToExecute.CommandTimeout = 30
                    '
                    'Add parameters and execute command, fill dataset, and close connection.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using adpFiller As New SqlDataAdapter(cmdToExecute)
                        dsData = New clsDsSpecie
                        adpFiller.Fill(dsData, "Specie")
                    End Using
                End Using
                '
                'Close connection.
                cnnConnection.Close()
                '
            End Using
            '
        Catch ThreadEx As Threading.ThreadAbortException
            'Because this exception is raised by a Response.Redirect terminating the current thread,
            'it is not handled in this procedure.
            Throw
            '
        Catch Ex As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataSet: Error retrieving data " _
                                            & "from table ""Specie"": " & Ex.Message, Ex)
            '
        End Try
        '
        Return dsData
    End Function

    ''' <summary>
    ''' Pattern filter with a sort, loaded into the dataset. strOrderBy is appended after the WHERE
    ''' clause exactly as given.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsSpecie
        Dim dsData As clsDsSpecie
        '
        Try
            '
            'Create declarations.
            Dim colStrWhere As New Generic.List(Of String)
            Dim spParameter As SqlParameter
            '
            'Prepare statement.
            Dim strSelect As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie]"
            '
            'Set parameters.
            For Each spParameter In aspParams
                '
                'Ensure proper naming.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                                    & spParameter.ParameterName)
                End If
                'Build WHERE clause "fieldname LIKE @paramname" or "fieldname = @paramname".
                If TypeOf spParameter.Value Is String Then
                    colStrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) _
                                        & "] LIKE " & spParameter.ParameterName)
                Else
                    colStrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) _
                                        & "] = " & spParameter.ParameterName)
                End If
                '
            Next
            'Build WHERE Clause.
            If colStrWhere.Count > 0 Then
                ' WHERE must precede the ORDER BY added next. With no parameters, the statement is
                ' just the SELECT plus the sort.
                strSelect &= " WHERE " & Join(colStrWhere.ToArray, " AND ")
            End If
            '
            'Add ORDER BY clause.
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)
            '
            Using cnnConnection As New SqlConnection(Connection.PcsConnectionString)
                '
                'Open Connection.
                cnnConnection.Open()
                '
                'Create Command.
                Using cmdToExecute As New SqlCommand(strSelect, cnnConnection)
                    '
                    'Set Command timeout.
                    cmdToExecute.CommandTimeout = 30
                    '
                    'Add parameters and execute command, fill dataset, and close connection.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using adpFiller As New SqlDataAdapter(cmdToExecute)
                        dsData = New clsDsSpecie
                        adpFiller.Fill(dsData, "Specie")
                    End Using
                End Using
                '
                'Close connection.
                cnnConnection.Close()
                '
            End Using
            '
        Catch ThreadEx As Threading.ThreadAbortException
            'Because this exception is raised by a Response.Redirect terminating the current thread,
            'it is not handled in this procedure.
            Throw
            '
        Catch Ex As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataSet: Error retrieving data " _
                                            & "from table ""Specie"": " & Ex.Message, Ex)
            '
        End Try
        '
        Return dsData
    End Function

    ''' <summary>
    ''' Loads the rows with the given code into the dataset. The "Specie" table is empty when the
    ''' code does not exist.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal shtfldSpecieCode As Int16) As clsDsSpecie
        Dim dsData As clsDsSpecie
        '
        Try
            '
            Dim strSelect As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie] " _
                                    & "WHERE [fldSpecieCode] = @fldSpecieCode"
            '
            Using cnnConnection As New SqlConnection(Connection.PcsConnectionString)
                '
                'Open Connection.
                cnnConnection.Open()
                '
                'Create Command.
                Using cmdToExecute As New SqlCommand(strSelect, cnnConnection)
                    '
                    'Set Command timeout.
                    cmdToExecute.CommandTimeout = 30
                    '
                    'Add parameters and execute command, fill dataset, and close connection.
                    cmdToExecute.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                    ' The code is bound as an Int16, which AddWithValue maps to SmallInt. It is
                    ' never placed into the SQL text.
                    Using adpFiller As New SqlDataAdapter(cmdToExecute)
                        dsData = New clsDsSpecie
                        adpFiller.Fill(dsData, "Specie")
                    End Using
                End Using
                '
                'Close connection.
                cnnConnection.Close()
                '
            End Using
            '
        Catch ThreadEx As Threading.ThreadAbortException
            'Because this exception is raised by a Response.Redirect terminating the current thread,
            'it is not handled in this procedure.
            Throw
            '
        Catch Ex As Exception
            Throw New ApplicationException("clsDbSpecie.GetDataSet: Error retrieving data " _
                                            & "from table ""Specie"": " & Ex.Message, Ex)
            '
        End Try
        '
        Return dsData
    End Function

    ''' <summary>
    ''' Filters by code and then sorts, loaded into the dataset. The sort text follows the fixed
    ''' WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                            ByVal shtfldSpecieCode As Int16) As clsDsSpecie
        Dim dsData As clsDsSpecie
        '
        Try
            '
            Dim strSelect As String = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] FROM [Specie] " _
                                    & "WHERE [fldSpecieCode] = @fldSpecieCode " _
                                    & "ORDER BY " & OrderByTerm(strOrderBy)
            '
            Using cnnConnection As New SqlConnection(Connection.PcsConnectionString)
                '
                'Open Connection.
                cnnConnection.Open()
                '
                'Create Command.
                Using cmdToExecute As New SqlCommand(strSelect, cnnConnection)
                    '
                    'Set Command timeout.
                    cmdToExecute.CommandTimeout = 30
                    '
                    'Add parameters and execute command, fill dataset, and close connection.
                    cmdToExecute.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                    Using adpFiller As New SqlDataAdapter(cmdToExecute)
                        dsData = New clsDsSpecie
                        adpFiller.Fill(dsData, "Specie")
                    End Using
                End Using
                '
                'Close connection.
                cnnConnection.Close()
                '
            End Using
            '
        Catch ThreadEx As Threading.ThreadAbortException
            'Because this exception is raised by a Response.Redirect terminating the current thread,
            'it is not handled in this procedure.
            Throw
            '
        Catch Ex As Exception
            ' Wrapped as in the other dataset methods, with the first exception kept in
            ' InnerException.
            Throw New ApplicationException("clsDbSpecie.GetDataSet: Error retrieving data " _
                                            & "from table ""Specie"": " & Ex.Message, Ex)
            '
        End Try
        '
        Return dsData
    End Function

#End Region

#End Region

End Class
