Partial Friend NotInheritable Class clsDbProducer

#Region "GetDataRow"
    ''' <summary>
    ''' Returns the first producer row matching every supplied parameter, or Nothing when none
    ''' match. String values are compared with LIKE, so wildcards such as % in the value widen the
    ''' match, while other values need exact equality. With no parameters the whole table is read
    ''' and the first row the server sends is returned, since there is no ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrProducer
        ' Stays Nothing unless the fill produces at least one row, which is how callers tell "not
        ' found" from a result.
        Dim drTemp As clsDrProducer = Nothing

        Try
            ' Build sql SELECT statement
            Dim strSQL As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            ' in this routine we need to allow for strings to be compared with "LIKE"
            ' this is important for the name searches
            Dim colStrs As New List(Of String)
            ' Each parameter name without its '@' is used as the column name, so a parameter must
            ' be named after a [Producer] column; for example @fldProducerName holding "Smi%"
            ' becomes [fldProducerName] LIKE @fldProducerName. An unknown column fails only at the
            ' server and arrives as an ApplicationException.
            For Each sqlparam As SqlClient.SqlParameter In aspParams
                'Check to make sure param starts with '@'
                If Not sqlparam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlparam.ParameterName)
                'remove '@'
                If TypeOf sqlparam.Value Is String Then
                    ' Trim removes every '@' at either end, so the bracketed part is the bare
                    ' column name while the full '@' name stays in the text as the placeholder
                    ' that AddRange later binds.
                    colStrs.Add("[" & sqlparam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & " LIKE " & sqlparam.ParameterName)
                Else
                    ' The test is on the runtime type of Value, so a Nothing or DBNull value is
                    ' not a String and lands here; DBNull compared with '=' matches no rows under
                    ' the default ANSI_NULLS setting.
                    colStrs.Add("[" & sqlparam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & " = " & sqlparam.ParameterName)
                End If
            Next

            ' With no parameters no WHERE is added and every row qualifies; otherwise all
            ' conditions must hold, e.g. two parameters give "WHERE [fldProducerName] LIKE
            ' @fldProducerName AND [fldProducerActive] = @fldProducerActive".
            If colStrs.Count > 0 Then
                strSQL += " WHERE " & Join(colStrs.ToArray, " AND ")
            End If

            ' Open connection.
            Using objConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                ' A fresh connection per call; with SqlClient's default pooling this usually
                ' reuses a pooled physical connection rather than opening a new one each time.
                objConnection.Open()

                ' Create Adapter to handle datatable.
                Using objCommand As New SqlClient.SqlCommand(strSQL, objConnection)
                    ' Seconds; a query running longer raises a SqlException, which the outer Catch
                    ' wraps.
                    objCommand.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached to this command to supply
                    ' values for the placeholders written into the WHERE text; ADO.NET lets a
                    ' parameter belong to only one collection at a time, so each call needs
                    ' parameter objects not already held by another command.
                    objCommand.Parameters.AddRange(aspParams)

                    ' Fill datatable.
                    Using objDataAdapter As New SqlClient.SqlDataAdapter(objCommand)
                        Using dtTemp As New clsDtProducer
                            ' Fill adds one DataRow per result row, matching result columns to the
                            ' typed table's columns by name.
                            objDataAdapter.Fill(dtTemp)
                            ' Only the first row is kept; further matches are read but ignored,
                            ' and without ORDER BY which row comes first is not fixed.
                            If dtTemp.Rows.Count > 0 Then drTemp = dtTemp.Rows(0)
                        End Using
                    End Using
                End Using

                objConnection.Close()
            End Using

        Catch er As Threading.ThreadAbortException
            Throw

        Catch e As Exception
            ' All other errors, including the missing-'@' exception thrown inside this Try, a
            ' failed connection, a timeout or a bad column name, are rewrapped with the table name
            ' and the original kept as InnerException.
            Throw New ApplicationException("clsDbProducer.GetDataRow: Error retrieving data from table ""Producer"": " & e.Message, e)
        End Try

        ' Reached only on success, since every failure path throws; Nothing here means no matching
        ' row.
        Return drTemp
    End Function

    ''' <summary>
    ''' Looks up one producer by ID through a fixed parameterised query; if several rows share the
    ''' ID only the first is returned, and none leaves the result Nothing.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal lngfldProducerID As Long) As clsDrProducer
        Dim drTemp As clsDrProducer = Nothing

        Try
            ' Build sql SELECT statement
            Dim strSQL As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]" _
                & " WHERE [fldProducerID] = @fldProducerID"

            ' Open connection.
            Using objConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                objConnection.Open()

                ' Create Adapter to handle datatable.
                Using objCommand As New SqlClient.SqlCommand(strSQL, objConnection)
                    objCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long argument, so the ID travels
                    ' as bigint.
                    objCommand.Parameters.AddWithValue("@fldProducerID", lngfldProducerID)

                    ' Fill datatable.
                    Using objDataAdapter As New SqlClient.SqlDataAdapter(objCommand)
                        Using dtTemp As New clsDtProducer
                            objDataAdapter.Fill(dtTemp)
                            If dtTemp.Rows.Count > 0 Then drTemp = dtTemp.Rows(0)
                        End Using
                    End Using
                End Using

                objConnection.Close()
            End Using

        Catch er As Threading.ThreadAbortException
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsDbProducer.GetDataRow: Error retrieving data from table ""Producer"": " & e.Message, e)
        End Try

        Return drTemp
    End Function
#End Region

#Region "GetDataTable"

    ''' <summary>
    ''' Reads the whole [Producer] table with no filter or ordering into a new typed table; a call
    ''' with no arguments binds to this overload rather than the ParamArray one.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtProducer
        Dim dtTemp As clsDtProducer
        Try
            ' Build sql SELECT statement
            Dim strSQL As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            ' Open connection.
            Using objConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                objConnection.Open()

                ' Create Adapter to handle datatable.
                Using objCommand As New SqlClient.SqlCommand(strSQL, objConnection)
                    objCommand.CommandTimeout = 30

                    ' Fill datatable.
                    Using objDataAdapter As New SqlClient.SqlDataAdapter(objCommand)
                        dtTemp = New clsDtProducer
                        objDataAdapter.Fill(dtTemp)
                    End Using
                End Using

                ' The Using block still closes the connection when an exception leaves early, so
                ' this explicit Close only matters on the normal path.
                objConnection.Close()
            End Using

        Catch er As Threading.ThreadAbortException
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsDbProducer.GetDataTable: Error retrieving data from table ""Producer"": " & e.Message, e)
        End Try

        ' dtTemp is assigned only after the connection and command are ready, and every earlier
        ' failure throws from the Catch blocks, so this line never returns an unassigned variable;
        ' an empty table, not Nothing, means no producers.
        Return dtTemp
    End Function

    ''' <summary>
    ''' Returns every producer row sorted by strOrderBy. The text is placed verbatim after ORDER BY,
    ''' so it must be a valid column list such as "[fldProducerName], [fldProducerCode] DESC". An
    ''' empty string leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtProducer
        ' The ORDER BY text is whatever OrderByTerm returns for strOrderBy, spliced into the SQL
        ' string rather than bound as a parameter, so an unusable value fails at the server and
        ' comes back as ApplicationException.
        Dim dtTemp As clsDtProducer
        Try
            ' Build sql SELECT statement
            Dim strSQL As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]" _
                & " ORDER BY " & OrderByTerm(strOrderBy)

            ' Open connection.
            Using objConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                objConnection.Open()

                ' Create Adapter to handle datatable.
                Using objCommand As New SqlClient.SqlCommand(strSQL, objConnection)
                    objCommand.CommandTimeout = 30

                    ' Fill datatable.
                    Using objDataAdapter As New SqlClient.SqlDataAdapter(objCommand)
                        dtTemp = New clsDtProducer
                        ' The typed table keeps rows in the order the server delivers them for the
                        ' ORDER BY.
                        objDataAdapter.Fill(dtTemp)
                    End Using
                End Using

                objConnection.Close()
            End Using
        Catch er As Threading.ThreadAbortException
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsDbProducer.GetDataTable: Error retrieving data from table ""Producer"": " & e.Message, e)
        End Try

        Return dtTemp
    End Function

    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtProducer
        Dim dtTemp As clsDtProducer
        Try
            ' Build sql SELECT statement.
            Dim strSQL As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            ' Conditions are built in the order the parameters are given; that order changes only
            ' the SQL text, not which rows match.
            Dim colStrs As New List(Of String)
            For Each sqlparam As SqlClient.SqlParameter In aspParams
                'Check to make sure param starts with '@'
                If Not sqlparam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlparam.ParameterName)
                'remove '@'
                colStrs.Add("[" & sqlparam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & " = " & sqlparam.ParameterName)
            Next

            If colStrs.Count > 0 Then
                strSQL += " WHERE " & Join(colStrs.ToArray, " AND ")
            End If

            ' Open connection.
            Using objConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                objConnection.Open()

                ' Create Adapter to handle datatable.
                Using objCommand As New SqlClient.SqlCommand(strSQL, objConnection)
                    objCommand.CommandTimeout = 30
                    objCommand.Parameters.AddRange(aspParams)

                    ' Fill datatable.
                    Using objDataAdapter As New SqlClient.SqlDataAdapter(objCommand)
                        dtTemp = New clsDtProducer
                        objDataAdapter.Fill(dtTemp)
                    End Using
                End Using

                objConnection.Close()
            End Using

        Catch er As Threading.ThreadAbortException
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsDbProducer.GetDataTable: Error retrieving data from table ""Producer"": " & e.Message, e)
        End Try

        Return dtTemp
    End Function

    ''' <summary>
    ''' Filters with '=' exactly as the unsorted ParamArray overload, then sorts; strOrderBy comes
    ''' first because a ParamArray must be the last parameter in Visual Basic.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtProducer
        Dim dtTemp As clsDtProducer
        Try
            ' Build sql SELECT statement.
            Dim strSQL As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            Dim colStrs As New List(Of String)
            For Each sqlparam As SqlClient.SqlParameter In aspParams
                'Check to make sure param starts with '@'
                If Not sqlparam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlparam.ParameterName)
                'remove '@'
                colStrs.Add("[" & sqlparam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & " = " & sqlparam.ParameterName)
            Next

            If colStrs.Count > 0 Then
                strSQL += " WHERE " & Join(colStrs.ToArray, " AND ")
            End If

            ' ORDER BY has to follow WHERE in SQL, so it is appended only once the filter text is
            ' complete, e.g. "... WHERE [fldProducerActive] = @fldProducerActive ORDER BY "
            ' followed by OrderByTerm's text.
            strSQL += " ORDER BY " & OrderByTerm(strOrderBy)

            ' Open connection.
            Using objConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                objConnection.Open()

                ' Create Adapter to handle datatable.
                Using objCommand As New SqlClient.SqlCommand(strSQL, objConnection)
                    objCommand.CommandTimeout = 30
                    objCommand.Parameters.AddRange(aspParams)

                    ' Fill datatable.
                    Using objDataAdapter As New SqlClient.SqlDataAdapter(objCommand)
                        dtTemp = New clsDtProducer
                        objDataAdapter.Fill(dtTemp)
                    End Using
                End Using

                objConnection.Close()
            End Using

        Catch er As Threading.ThreadAbortException
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsDbProducer.GetDataTable: Error retrieving data from table ""Producer"": " & e.Message, e)
        End Try

        Return dtTemp
    End Function


    Friend Shared Overloads Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtProducer
        Dim dtTemp As clsDtProducer
        Try
            ' Build sql SELECT statement.
            Dim strSQL As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            Dim colStrs As New List(Of String)
            For Each sqlparam As SqlClient.SqlParameter In aspParams
                'Check to make sure param starts with '@'
                If Not sqlparam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlparam.ParameterName)
                'remove '@'
                If TypeOf sqlparam.Value Is String Then
                    ' A string without wildcards still goes through LIKE, so any %, _ or [ inside
                    ' it acts as a pattern character rather than a literal.
                    colStrs.Add("[" & sqlparam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & " LIKE " & sqlparam.ParameterName)
                Else
                    ' Numbers, Booleans and dates land here because the choice depends on the
                    ' runtime type of Value, not on the parameter's DbType.
                    colStrs.Add("[" & sqlparam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & " = " & sqlparam.ParameterName)
                End If
            Next

            If colStrs.Count > 0 Then
                strSQL += " WHERE " & Join(colStrs.ToArray, " AND ")
            End If

            ' Open connection.
            Using objConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                objConnection.Open()

                ' Create Adapter to handle datatable.
                Using objCommand As New SqlClient.SqlCommand(strSQL, objConnection)
                    objCommand.CommandTimeout = 30
                    objCommand.Parameters.AddRange(aspParams)

                    ' Fill datatable.
                    Using objDataAdapter As New SqlClient.SqlDataAdapter(objCommand)
                        dtTemp = New clsDtProducer
                        objDataAdapter.Fill(dtTemp)
                    End Using
                End Using

                objConnection.Close()
            End Using

        Catch er As Threading.ThreadAbortException
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsDbProducer.GetDataTable: Error retrieving data from table ""Producer"": " & e.Message, e)
        End Try

        Return dtTemp
    End Function

    ''' <summary>
    ''' Same matching as GetDataTableLike, with strOrderBy placed verbatim after ORDER BY. It must
    ''' therefore be valid SQL; empty text leaves the rows unsorted.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtProducer
        Dim dtTemp As clsDtProducer
        Try
            ' Build sql SELECT statement.
            Dim strSQL As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            Dim colStrs As New List(Of String)
            For Each sqlparam As SqlClient.SqlParameter In aspParams
                'Check to make sure param starts with '@'
                If Not sqlparam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlparam.ParameterName)
                'remove '@'
                If TypeOf sqlparam.Value Is String Then
                    colStrs.Add("[" & sqlparam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & " LIKE " & sqlparam.ParameterName)
                Else
                    colStrs.Add("[" & sqlparam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & " = " & sqlparam.ParameterName)
                End If
            Next

            If colStrs.Count > 0 Then
                strSQL += " WHERE " & Join(colStrs.ToArray, " AND ")
            End If

            ' Appended after the WHERE text built by the loop above, so the sort applies only to
            ' rows that passed the LIKE and '=' filters.
            strSQL += " ORDER BY " & OrderByTerm(strOrderBy)

            ' Open connection.
            Using objConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                objConnection.Open()

                ' Create Adapter to handle datatable.
                Using objCommand As New SqlClient.SqlCommand(strSQL, objConnection)
                    objCommand.CommandTimeout = 30
                    objCommand.Parameters.AddRange(aspParams)

                    ' Fill datatable.
                    Using objDataAdapter As New SqlClient.SqlDataAdapter(objCommand)
                        dtTemp = New clsDtProducer
                        objDataAdapter.Fill(dtTemp)
                    End Using
                End Using

                objConnection.Close()
            End Using

        Catch er As Threading.ThreadAbortException
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsDbProducer.GetDataTable: Error retrieving data from table ""Producer"": " & e.Message, e)
        End Try

        Return dtTemp
    End Function
#End Region

#Region "GetDataTable by Index"
    ''' <summary>
    ''' Returns a table rather than a row for one producer ID: no rows when the ID is absent,
    ''' otherwise every row whose fldProducerID equals it; a Long argument binds to this overload,
    ''' not the ParamArray one.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal lngfldProducerID As Long) As clsDtProducer
        Dim dtTemp As clsDtProducer
        Try
            ' Build sql SELECT statement.
            Dim strSQL As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]" _
                & " WHERE [fldProducerID] = @fldProducerID"

            ' Open connection.
            Using objConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                objConnection.Open()

                ' Create Adapter to handle datatable.
                Using objCommand As New SqlClient.SqlCommand(strSQL, objConnection)
                    objCommand.CommandTimeout = 30
                    objCommand.Parameters.AddWithValue("@fldProducerID", lngfldProducerID)

                    ' Fill datatable.
                    Using objDataAdapter As New SqlClient.SqlDataAdapter(objCommand)
                        dtTemp = New clsDtProducer
                        objDataAdapter.Fill(dtTemp)
                    End Using
                End Using

                objConnection.Close()
            End Using

        Catch er As Threading.ThreadAbortException
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsDbProducer.GetDataTable: Error retrieving data from table ""Producer"": " & e.Message, e)
        End Try

        Return dtTemp
    End Function

    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldProducerID As Long) As clsDtProducer
        Dim dtTemp As clsDtProducer
        Try
            ' Build sql SELECT statement.
            Dim strSQL As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]" _
                & " WHERE [fldProducerID] = @fldProducerID ORDER BY " & OrderByTerm(strOrderBy)

            ' Open connection.
            Using objConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                objConnection.Open()

                ' Create Adapter to handle datatable.
                Using objCommand As New SqlClient.SqlCommand(strSQL, objConnection)
                    objCommand.CommandTimeout = 30
                    objCommand.Parameters.AddWithValue("@fldProducerID", lngfldProducerID)

                    ' Fill datatable.
                    Using objDataAdapter As New SqlClient.SqlDataAdapter(objCommand)
                        dtTemp = New clsDtProducer
                        objDataAdapter.Fill(dtTemp)
                    End Using
                End Using

                objConnection.Close()
            End Using

        Catch er As Threading.ThreadAbortException
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsDbProducer.GetDataTable: Error retrieving data from table ""Producer"": " & e.Message, e)
        End Try

        Return dtTemp
    End Function
#End Region

#Region "GetDataSet"
    ''' <summary>
    ''' Fills a new typed dataset rather than a table, placing every producer row in its table named
    ''' "Producer".
    ''' </summary>
    Friend Shared Overloads Function GetDataSet() As clsDsProducer
        Dim dsTemp As clsDsProducer
        Try
            ' Build sql SELECT statement.
            Dim strSQL As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            ' Open connection.
            Using objConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                objConnection.Open()

                ' Create Adapter to handle datatable.
                Using objCommand As New SqlClient.SqlCommand(strSQL, objConnection)
                    objCommand.CommandTimeout = 30

                    ' Fill datatable.
                    Using objDataAdapter As New SqlClient.SqlDataAdapter(objCommand)
                        dsTemp = New clsDsProducer
                        ' The table name tells Fill which DataTable in the dataset receives the
                        ' rows; if the dataset had no table by that name, Fill would create one.
                        objDataAdapter.Fill(dsTemp, "Producer")
                    End Using
                End Using

                objConnection.Close()
            End Using

        Catch er As Threading.ThreadAbortException
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsDbProducer.GetDataSet: Error retrieving data from table ""Producer"": " & e.Message, e)
        End Try

        Return dsTemp
    End Function

    ''' <summary>
    ''' Whole table sorted by strOrderBy, inserted verbatim after ORDER BY, so an invalid
    ''' value fails as an ApplicationException; an empty one leaves the rows unsorted.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String) As clsDsProducer
        Dim dsTemp As clsDsProducer
        Try
            ' Build sql SELECT statement.
            Dim strSQL As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]" _
                & " ORDER BY " & OrderByTerm(strOrderBy)

            ' Open connection.
            Using objConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                objConnection.Open()

                ' Create Adapter to handle datatable.
                Using objCommand As New SqlClient.SqlCommand(strSQL, objConnection)
                    objCommand.CommandTimeout = 30

                    ' Fill datatable.
                    Using objDataAdapter As New SqlClient.SqlDataAdapter(objCommand)
                        dsTemp = New clsDsProducer
                        ' Rows go into the same "Producer" table as in GetDataSet, in the order
                        ' set by ORDER BY.
                        objDataAdapter.Fill(dsTemp, "Producer")
                    End Using
                End Using

                objConnection.Close()
            End Using

        Catch er As Threading.ThreadAbortException
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsDbProducer.GetDataSet: Error retrieving data from table ""Producer"": " & e.Message, e)
        End Try

        Return dsTemp
    End Function

    Friend Shared Overloads Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsProducer
        Dim dsTemp As clsDsProducer
        Try
            ' Build sql SELECT statement.
            Dim strSQL As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            Dim colStrs As New List(Of String)
            For Each sqlparam As SqlClient.SqlParameter In aspParams
                'Check to make sure param starts with '@'
                If Not sqlparam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlparam.ParameterName)
                'remove '@'
                colStrs.Add("[" & sqlparam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & " = " & sqlparam.ParameterName)
            Next

            If colStrs.Count > 0 Then
                strSQL += " WHERE " & Join(colStrs.ToArray, " AND ")
            End If

            ' Open connection.
            Using objConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                objConnection.Open()

                ' Create Adapter to handle datatable.
                Using objCommand As New SqlClient.SqlCommand(strSQL, objConnection)
                    objCommand.CommandTimeout = 30
                    objCommand.Parameters.AddRange(aspParams)

                    ' Fill datatable.
                    Using objDataAdapter As New SqlClient.SqlDataAdapter(objCommand)
                        dsTemp = New clsDsProducer
                        objDataAdapter.Fill(dsTemp, "Producer")
                    End Using
                End Using

                objConnection.Close()
            End Using

        Catch er As Threading.ThreadAbortException
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsDbProducer.GetDataSet: Error retrieving data from table ""Producer"": " & e.Message, e)
        End Try

        ' Returned only after a successful fill; a filter that matches nothing adds no rows rather
        ' than returning Nothing.
        Return dsTemp
    End Function

#End Region

End Class
