Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSupplier

#Region "Public Records-Only Filling Methods"

    ''' <summary>
    ''' Retrieves a dataset supplier containing a particular record from the Supplier table.
    ''' </summary>
    ''' <param name="scConnection">An open <see cref="SqlConnection"/> object.</param>
    ''' <param name="stTransaction">A <see cref="SqlTransaction"/> object with which to execute the database query
    ''' within.</param>
    ''' <param name="aspParams">One or more <see cref="SqlParameter"/> objects used to filter the data being 
    ''' selected.</param>
    ''' <returns>A <see cref="clsDsSupplier"/> dataset containing all records that meet a certain criteria
    ''' specified by the filter parameters.</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection,
                                     ByVal stTransaction As SqlTransaction,
                                     ByVal ParamArray aspParams As SqlParameter()) As clsDsSupplier

        Dim strSQLCommand As String                    ' The SQL command to run.
        ' Each entry becomes one "[column] = @column" condition.
        Dim strWhereElements As New List(Of String)    ' Collection of strings specifying search criteria.
        Dim psParam As SqlParameter                    ' Allows iteration through search parameters.

        Try

            ' Build the query.
            strSQLCommand = _
                "SELECT " & _
                    "[fldSupplierCode]," & _
                    " [fldSupplierName]," & _
                    " [fldSupplierAddress]," & _
                    " [fldSupplierCity]," & _
                    " [fldSupplierPostCode]," & _
                    " [fldSupplierTel]," & _
                    " [fldSupplierFax]," & _
                    " [fldSupplierEmail]," & _
                    " [fldSupplierWeb]," & _
                    " [fldSupplierABN]," & _
                    " [fldSupplierContact1]," & _
                    " [fldSupplierContact2]," & _
                    " [fldSupplierActive]," & _
                    " [fldSupplierState]," & _
                    " [fldSupplierTerms]" & _
                " FROM [Supplier]"

            For Each psParam In aspParams
                ' The '@' is required because the same name is used as the SQL placeholder.
                ' The check runs for every parameter before the command is created, so one bad
                ' name fails the whole call and no query is sent.
                If Not psParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & psParam.ParameterName)
                ' The parameter name doubles as the column name: "@fldSupplierCity" gives
                ' "[fldSupplierCity] = @fldSupplierCity". Trim strips every leading and
                ' trailing '@', so the rest of the name must spell a Supplier column exactly.
                strWhereElements.Add("[" & psParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & psParam.ParameterName)
            Next psParam
            ' Conditions are joined with AND, so a row must satisfy every parameter. With no
            ' parameters the WHERE clause is left off and every supplier row is returned.
            If strWhereElements.Count > 0 _
                Then strSQLCommand &= " WHERE " & Join(strWhereElements.ToArray, " AND ")

            ' Create record and data adapter objects.
            Using cmdSupplier As New SqlCommand(strSQLCommand, scConnection, stTransaction)
                ' The command runs on the caller's connection and inside stTransaction. When
                ' that connection has an open local transaction, stTransaction must be that
                ' transaction or execution throws. Nothing is accepted only when no
                ' transaction is open. The query is abandoned after 30 seconds, the SqlCommand
                ' default.
                cmdSupplier.CommandTimeout = 30
                ' This method never clears the command's parameters, so SqlParameter objects
                ' passed to one call cannot be passed to another. A parameter that already
                ' belongs to another collection makes AddRange throw ArgumentException, which
                ' the handler below wraps.
                cmdSupplier.Parameters.AddRange(aspParams)
                Using adpSupplier As New SqlDataAdapter(cmdSupplier)

                    ' Create supplier data set object and populate using data adapter.
                    GetRecord = New clsDsSupplier
                    ' Fill opens scConnection itself if it is closed and closes it again
                    ' afterwards; an open connection is left open for the caller. A new
                    ' dataset is created on every call, so results never mix between calls,
                    ' and a filter matching no rows still returns the dataset rather than
                    ' Nothing.
                    adpSupplier.Fill(GetRecord, "Supplier")

                End Using
            End Using

        Catch thrEx As Threading.ThreadAbortException

            ' Thread aborts are rethrown unchanged so the general handler below does not turn
            ' them into ApplicationException.
            Throw

        Catch excError As Exception

            ' Every other failure is wrapped, including the '@' check above, and the original
            ' exception is kept as InnerException. Callers that catch SqlException directly
            ' will therefore not see it at this level.
            Throw New ApplicationException( _
                "clsDbSupplier.GetRecord: Error retrieving data" & _
                " from table ""Supplier"": " & excError.Message, excError)

        End Try

    End Function 'GetRecord (Partial Adaptations)

    ''' <summary>
    ''' Retrieves a dataset supplier containing a particular record from the Supplier table.
    ''' </summary>
    ''' <param name="scConnection">An open <see cref="SqlConnection"/> object.</param>
    ''' <param name="stTransaction">A <see cref="SqlTransaction"/> object with which to execute the database query
    ''' within.</param>
    ''' <param name="aspParams">One or more <see cref="SqlParameter"/> objects used to filter the data being 
    ''' selected.</param>
    ''' <returns>A <see cref="clsDsSupplier"/> dataset containing all records that meet a certain criteria
    ''' specified by the filter parameters.</returns>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection,
                                     ByVal stTransaction As SqlTransaction,
                                     ByVal ParamArray aspParams As SqlParameter()) As clsDsSupplier

        ' Same query as GetRecord, except that string-valued parameters filter with LIKE. The
        ' caller's connection and transaction are used in the same way.
        Dim strSQLCommand As String                    ' The SQL command to run.
        ' Each entry becomes one LIKE or "=" condition, depending on the type of the
        ' parameter's value.
        Dim strWhereElements As New List(Of String)    ' Collection of strings specifying search criteria.
        Dim psParam As SqlParameter                    ' Allows iteration through search parameters.

        Try

            ' Build the query.
            strSQLCommand = _
                "SELECT " & _
                    "[fldSupplierCode]," & _
                    " [fldSupplierName]," & _
                    " [fldSupplierAddress]," & _
                    " [fldSupplierCity]," & _
                    " [fldSupplierPostCode]," & _
                    " [fldSupplierTel]," & _
                    " [fldSupplierFax]," & _
                    " [fldSupplierEmail]," & _
                    " [fldSupplierWeb]," & _
                    " [fldSupplierABN]," & _
                    " [fldSupplierContact1]," & _
                    " [fldSupplierContact2]," & _
                    " [fldSupplierActive]," & _
                    " [fldSupplierState]," & _
                    " [fldSupplierTerms]" & _
                " FROM [Supplier]"

            For Each psParam In aspParams
                If Not psParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & psParam.ParameterName)

                ' String values are compared with LIKE, so the caller supplies the wildcards.
                ' For example, "Smi%" on @fldSupplierName matches names starting with "Smi",
                ' and a value with no wildcard behaves much like equality. Values of every
                ' other type, including Nothing and DBNull, take the "=" branch. DBNull yields
                ' "= NULL", which matches no rows under SQL Server's default ANSI_NULLS
                ' setting.
                If TypeOf psParam.Value Is String Then
                    strWhereElements.Add("[" & psParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] LIKE " & psParam.ParameterName)
                Else
                    strWhereElements.Add("[" & psParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & psParam.ParameterName)
                End If
            Next psParam
            If strWhereElements.Count > 0 _
                Then strSQLCommand &= " WHERE " & Join(strWhereElements.ToArray, " AND ")

            ' Create record and data adapter objects.
            Using cmdSupplier As New SqlCommand(strSQLCommand, scConnection, stTransaction)
                ' Same 30 second limit and transaction rule as GetRecord.
                cmdSupplier.CommandTimeout = 30
                ' The same rule as GetRecord applies: parameter objects cannot be reused
                ' across calls.
                cmdSupplier.Parameters.AddRange(aspParams)
                Using adpSupplier As New SqlDataAdapter(cmdSupplier)

                    ' Create supplier data set object and populate using data adapter.
                    GetRecordLike = New clsDsSupplier
                    ' The new dataset is returned even when nothing matches; Fill leaves an
                    ' open connection open.
                    adpSupplier.Fill(GetRecordLike, "Supplier")

                End Using
            End Using

        Catch thrEx As Threading.ThreadAbortException

            ' Thread aborts pass through unwrapped.
            Throw

        Catch excError As Exception

            ' The original exception is kept as InnerException.
            Throw New ApplicationException( _
                "clsDbSupplier.GetRecord: Error retrieving data" & _
                " from table ""Supplier"": " & excError.Message, excError)

        End Try

    End Function 'GetRecordLike (Partial Adaptations)


#Region "Pre-defined Filtering Methods"

    ''' <summary>
    ''' Overload. Fills the passed dataset with data from the Supplier table.
    ''' </summary>
    ''' <param name="dsDataSet">The untyped <see cref="DataSet"/> to be filled with data. The calling
    ''' routine is responsible for instantiating the object and for calling all
    ''' necessary methods and properties.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

        ' Reads every supplier row on a connection of its own. Rows are added to any existing
        ' "Supplier" table in dsDataSet; where that table has a primary key, rows with a
        ' matching key are refreshed instead of duplicated.
        Dim strSQLCommand As String                 ' The SQL command to run.

        Try

            ' Build the query.
            strSQLCommand = _
                "SELECT" & _
                " [fldSupplierCode]," & _
                " [fldSupplierName]," & _
                " [fldSupplierAddress]," & _
                " [fldSupplierCity]," & _
                " [fldSupplierPostCode]," & _
                " [fldSupplierTel]," & _
                " [fldSupplierFax]," & _
                " [fldSupplierEmail]," & _
                " [fldSupplierWeb]," & _
                " [fldSupplierABN]," & _
                " [fldSupplierContact1]," & _
                " [fldSupplierContact2]," & _
                " [fldSupplierActive]," & _
                " [fldSupplierState]," & _
                " [fldSupplierTerms]" & _
                " FROM [Supplier]"

            ' Create a new connection and open it.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection comes from modGlobals.Connection.PcsConnectionString. The
                ' Using block releases it even when Fill throws, so a failed read does not
                ' hold a pooled connection.
                scConnection.Open()

                ' Create record and data adapter objects.
                Using cmdSupplier As New SqlCommand(strSQLCommand, scConnection)
                    ' A query running past 30 seconds raises a SqlException, which reaches the
                    ' caller wrapped below.
                    cmdSupplier.CommandTimeout = 30
                    Using adpSupplier As New SqlDataAdapter(cmdSupplier)

                        ' Populate the tblSupplier data set object using the adapter created above.
                        adpSupplier.Fill(dsDataSet, "Supplier")

                    End Using
                End Using

                ' Close the connection.
                scConnection.Close()
            End Using

        Catch thrEx As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException( _
                "clsDbSupplier.Fill: Error retrieving data" & _
                " from table ""Supplier"": " & excError.Message, excError)

        End Try

    End Sub 'Fill (Pre-defined)


    ''' <summary>
    ''' Overload. Fills the passed dataset with data from the Supplier table sorted
    ''' in a specified way.
    ''' </summary>
    ''' <param name="dsDataSet">The untyped <see cref="DataSet"/> to be filled with data. The calling
    ''' routine is responsible for instantiating the object and for calling all
    ''' necessary methods and properties.</param>
    ''' <param name="strOrderBy">A string that specifies the fields used to sort the
    ''' returned records.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

        ' strOrderBy is spliced into the SQL text rather than sent as a parameter, which is
        ' why it goes through SafeOrderBy first. A clause that fails the check throws before
        ' any connection is opened.
        Dim strSQLCommand As String                 ' The SQL command to run.

        Try

            ' Build the query.
            strSQLCommand = _
                "SELECT" & _
                " [fldSupplierCode]," & _
                " [fldSupplierName]," & _
                " [fldSupplierAddress]," & _
                " [fldSupplierCity]," & _
                " [fldSupplierPostCode]," & _
                " [fldSupplierTel]," & _
                " [fldSupplierFax]," & _
                " [fldSupplierEmail]," & _
                " [fldSupplierWeb]," & _
                " [fldSupplierABN]," & _
                " [fldSupplierContact1]," & _
                " [fldSupplierContact2]," & _
                " [fldSupplierActive]," & _
                " [fldSupplierState]," & _
                " [fldSupplierTerms]" & _
                " FROM [Supplier]" & _
                " ORDER BY " & SafeOrderBy(strOrderBy)

            ' Create a new connection and open it.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' Create record and data adapter objects.
                Using cmdSupplier As New SqlCommand(strSQLCommand, scConnection)
                    cmdSupplier.CommandTimeout = 30
                    Using adpSupplier As New SqlDataAdapter(cmdSupplier)

                        ' Populate the tblSupplier data set object using the adapter created above.
                        adpSupplier.Fill(dsDataSet, "Supplier")

                    End Using
                End Using

                ' Close the connection.
                scConnection.Close()
            End Using

        Catch thrEx As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException( _
                "clsDbSupplier.Fill: Error retrieving data" & _
                " from table ""Supplier"": " & excError.Message, excError)

        End Try

    End Sub 'FillSort (Pre-defined)


#End Region 'Pre-defined Filtering Methods

#Region "Parameterised Filtering Methods"

    ''' <summary>
    ''' Overload. Fills the passed dataset with selected data from the Supplier table.
    ''' </summary>
    ''' <param name="dsDataSet">The untyped <see cref="DataSet"/> to be filled with data. The calling
    ''' routine is responsible for instantiating the object and for calling all
    ''' necessary methods and properties.</param>
    ''' <param name="aspParams">One or more <see cref="SqlParameter"/> objects used to filter the data being 
    ''' selected.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet,
                    ByVal ParamArray aspParams As SqlParameter())

        ' Same equality filtering and '@' rule as GetRecord, but on a connection of its own
        ' and with no transaction. With no parameters it behaves like the unfiltered Fill.
        Dim strSQLCommand As String                 ' The SQL command to run.
        Dim strWhereElements As New List(Of String)    ' Collection of strings specifying search criteria.
        Dim psParam As SqlParameter                 ' Allows iteration through search parameters.

        Try

            ' Build the query.
            strSQLCommand = _
                "SELECT" & _
                " [fldSupplierCode]," & _
                " [fldSupplierName]," & _
                " [fldSupplierAddress]," & _
                " [fldSupplierCity]," & _
                " [fldSupplierPostCode]," & _
                " [fldSupplierTel]," & _
                " [fldSupplierFax]," & _
                " [fldSupplierEmail]," & _
                " [fldSupplierWeb]," & _
                " [fldSupplierABN]," & _
                " [fldSupplierContact1]," & _
                " [fldSupplierContact2]," & _
                " [fldSupplierActive]," & _
                " [fldSupplierState]," & _
                " [fldSupplierTerms]" & _
                " FROM [Supplier]"

            For Each psParam In aspParams
                If Not psParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & psParam.ParameterName)
                strWhereElements.Add("[" & psParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & psParam.ParameterName)
            Next psParam
            If strWhereElements.Count > 0 _
                Then strSQLCommand &= " WHERE " & Join(strWhereElements.ToArray, " AND ")

            ' Create a new connection and open it.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' Create record and data adapter objects.
                Using cmdSupplier As New SqlCommand(strSQLCommand, scConnection)
                    cmdSupplier.CommandTimeout = 30
                    ' Parameter objects become owned by this command, so each call needs
                    ' freshly created ones.
                    cmdSupplier.Parameters.AddRange(aspParams)
                    Using adpSupplier As New SqlDataAdapter(cmdSupplier)

                        ' Populate the tblSupplier data set object using the adapter created above.
                        adpSupplier.Fill(dsDataSet, "Supplier")

                    End Using
                End Using

                ' Close the connection.
                scConnection.Close()
            End Using

        Catch thrEx As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException( _
                "clsDbSupplier.Fill: Error retrieving data" & _
                " from table ""Supplier"": " & excError.Message, excError)

        End Try

    End Sub 'Fill (Parameterised)


    ''' <summary>
    ''' Overload. Fills the passed dataset with selected data from the Supplier table sorted
    ''' in a specified way.
    ''' </summary>
    ''' <param name="dsDataSet">The untyped <see cref="DataSet"/> to be filled with data. The calling
    ''' routine is responsible for instantiating the object and for calling all
    ''' necessary methods and properties.</param>
    ''' <param name="strOrderBy">A string that specifies the fields used to sort the
    ''' returned records.</param>
    ''' <param name="aspParams">One or more <see cref="SqlParameter"/> objects used to filter the data being 
    ''' selected.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String,
                    ByVal ParamArray aspParams As SqlParameter())

        ' Combines the equality filter with a checked sort clause on a connection of its own.
        ' An invalid sort clause throws before the connection is opened.
        Dim strSQLCommand As String                 ' The SQL command to run.
        Dim strWhereElements As New List(Of String)    ' Collection of strings specifying search criteria.
        Dim psParam As SqlParameter                 ' Allows iteration through search parameters.

        Try

            ' Build the query.
            strSQLCommand = _
                "SELECT" & _
                " [fldSupplierCode]," & _
                " [fldSupplierName]," & _
                " [fldSupplierAddress]," & _
                " [fldSupplierCity]," & _
                " [fldSupplierPostCode]," & _
                " [fldSupplierTel]," & _
                " [fldSupplierFax]," & _
                " [fldSupplierEmail]," & _
                " [fldSupplierWeb]," & _
                " [fldSupplierABN]," & _
                " [fldSupplierContact1]," & _
                " [fldSupplierContact2]," & _
                " [fldSupplierActive]," & _
                " [fldSupplierState]," & _
                " [fldSupplierTerms]" & _
                " FROM [Supplier]"

            For Each psParam In aspParams
                If Not psParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & psParam.ParameterName)
                strWhereElements.Add("[" & psParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & psParam.ParameterName)
            Next psParam
            If strWhereElements.Count > 0 _
                Then strSQLCommand &= " WHERE " & Join(strWhereElements.ToArray, " AND ")
            ' ORDER BY must follow the WHERE clause, so it is appended only after the filter
            ' conditions have been joined.
            strSQLCommand &= " ORDER BY " & SafeOrderBy(strOrderBy)

            ' Create a new connection and open it.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' Create record and data adapter objects.
                Using cmdSupplier As New SqlCommand(strSQLCommand, scConnection)
                    cmdSupplier.CommandTimeout = 30
                    cmdSupplier.Parameters.AddRange(aspParams)
                    Using adpSupplier As New SqlDataAdapter(cmdSupplier)

                        ' Populate the tblSupplier data set object using the adapter created above.
                        adpSupplier.Fill(dsDataSet, "Supplier")

                    End Using
                End Using

                ' Close the connection.
                scConnection.Close()
            End Using

        Catch thrEx As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException( _
                "clsDbSupplier.Fill: Error retrieving data" & _
                " from table ""Supplier"": " & excError.Message, excError)

        End Try

    End Sub 'FillSort (Parameterised)

    ''' <summary>
    ''' Fills dsDataSet on a connection of its own. String-valued parameters are filtered with
    ''' LIKE and all others with "=". With no parameters every row is read.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet,
                    ByVal ParamArray aspParams As SqlParameter())

        Dim strSQLCommand As String                 ' The SQL command to run.
        Dim strWhereElements As New List(Of String)    ' Collection of strings specifying search criteria.
        Dim psParam As SqlParameter                 ' Allows iteration through search parameters.

        Try

            ' Build the query.
            strSQLCommand = _
                "SELECT" & _
                " [fldSupplierCode]," & _
                " [fldSupplierName]," & _
                " [fldSupplierAddress]," & _
                " [fldSupplierCity]," & _
                " [fldSupplierPostCode]," & _
                " [fldSupplierTel]," & _
                " [fldSupplierFax]," & _
                " [fldSupplierEmail]," & _
                " [fldSupplierWeb]," & _
                " [fldSupplierABN]," & _
                " [fldSupplierContact1]," & _
                " [fldSupplierContact2]," & _
                " [fldSupplierActive]," & _
                " [fldSupplierState]," & _
                " [fldSupplierTerms]" & _
                " FROM [Supplier]"

            For Each psParam In aspParams
                If Not psParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & psParam.ParameterName)

                ' Only the runtime type of Value decides between LIKE and "="; the parameter's
                ' SqlDbType plays no part.
                If TypeOf psParam.Value Is String Then
                    strWhereElements.Add("[" & psParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] LIKE " & psParam.ParameterName)
                Else
                    strWhereElements.Add("[" & psParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & psParam.ParameterName)
                End If

            Next psParam
            If strWhereElements.Count > 0 _
                Then strSQLCommand &= " WHERE " & Join(strWhereElements.ToArray, " AND ")

            ' Create a new connection and open it.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' Create record and data adapter objects.
                Using cmdSupplier As New SqlCommand(strSQLCommand, scConnection)
                    cmdSupplier.CommandTimeout = 30
                    cmdSupplier.Parameters.AddRange(aspParams)
                    Using adpSupplier As New SqlDataAdapter(cmdSupplier)

                        ' Populate the tblSupplier data set object using the adapter created above.
                        adpSupplier.Fill(dsDataSet, "Supplier")

                    End Using
                End Using

                ' Close the connection.
                scConnection.Close()
            End Using

        Catch thrEx As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException( _
                "clsDbSupplier.Fill: Error retrieving data" & _
                " from table ""Supplier"": " & excError.Message, excError)

        End Try

    End Sub 'FillLike (Parameterised)

    ''' <summary>
    ''' LIKE filtering as in FillLike, followed by a sort clause checked by SafeOrderBy.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String,
                   ByVal ParamArray aspParams As SqlParameter())

        Dim strSQLCommand As String                 ' The SQL command to run.
        Dim strWhereElements As New List(Of String)    ' Collection of strings specifying search criteria.
        Dim psParam As SqlParameter                 ' Allows iteration through search parameters.

        Try

            ' Build the query.
            strSQLCommand = _
                "SELECT" & _
                " [fldSupplierCode]," & _
                " [fldSupplierName]," & _
                " [fldSupplierAddress]," & _
                " [fldSupplierCity]," & _
                " [fldSupplierPostCode]," & _
                " [fldSupplierTel]," & _
                " [fldSupplierFax]," & _
                " [fldSupplierEmail]," & _
                " [fldSupplierWeb]," & _
                " [fldSupplierABN]," & _
                " [fldSupplierContact1]," & _
                " [fldSupplierContact2]," & _
                " [fldSupplierActive]," & _
                " [fldSupplierState]," & _
                " [fldSupplierTerms]" & _
                " FROM [Supplier]"

            For Each psParam In aspParams
                If Not psParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & psParam.ParameterName)

                If TypeOf psParam.Value Is String Then
                    strWhereElements.Add("[" & psParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] LIKE " & psParam.ParameterName)
                Else
                    strWhereElements.Add("[" & psParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & psParam.ParameterName)
                End If

            Next psParam
            If strWhereElements.Count > 0 _
                Then strSQLCommand &= " WHERE " & Join(strWhereElements.ToArray, " AND ")
            ' The sort clause is appended after the WHERE clause and is checked before the
            ' connection is opened.
            strSQLCommand &= " ORDER BY " & SafeOrderBy(strOrderBy)

            ' Create a new connection and open it.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' Create record and data adapter objects.
                Using cmdSupplier As New SqlCommand(strSQLCommand, scConnection)
                    cmdSupplier.CommandTimeout = 30
                    cmdSupplier.Parameters.AddRange(aspParams)
                    Using adpSupplier As New SqlDataAdapter(cmdSupplier)

                        ' Populate the tblSupplier data set object using the adapter created above.
                        adpSupplier.Fill(dsDataSet, "Supplier")

                    End Using
                End Using

                ' Close the connection.
                scConnection.Close()
            End Using

        Catch thrEx As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException(
                "clsDbSupplier.Fill: Error retrieving data" &
                " from table ""Supplier"": " & excError.Message, excError)

        End Try

    End Sub 'FillLikeSort (Parameterised)


#End Region 'Parameterised Filtering Methods

#Region "Delegated Connection Filling Methods"

#Region "Pre-defined Filtering Methods - Delegated Connection"

    ''' <summary>
    ''' Overload. Fills the passed dataset with data from the Supplier table based on a particular strfldSupplierCode field.
    ''' </summary>
    ''' <param name="dsDataSet">The untyped <see cref="DataSet"/> to be filled with data. The calling
    ''' routine is responsible for instantiating the object and for calling all
    ''' necessary methods and properties.</param>
    ''' <param name="strfldSupplierCode">A <see cref="String"/>.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal strfldSupplierCode As String)

        ' Reads only the rows whose code equals strfldSupplierCode, on a connection of its
        ' own. A String second argument selects this overload; a SqlParameter array or a
        ' SqlConnection selects a different Fill.
        Dim strSQLCommand As String                 ' The SQL command to run.

        Try

            ' Build the query.
            strSQLCommand = _
                "SELECT" & _
                " [fldSupplierCode]," & _
                " [fldSupplierName]," & _
                " [fldSupplierAddress]," & _
                " [fldSupplierCity]," & _
                " [fldSupplierPostCode]," & _
                " [fldSupplierTel]," & _
                " [fldSupplierFax]," & _
                " [fldSupplierEmail]," & _
                " [fldSupplierWeb]," & _
                " [fldSupplierABN]," & _
                " [fldSupplierContact1]," & _
                " [fldSupplierContact2]," & _
                " [fldSupplierActive]," & _
                " [fldSupplierState]," & _
                " [fldSupplierTerms]" & _
                " FROM [Supplier]" & _
                " WHERE [fldSupplierCode] = @fldSupplierCode"

            ' Create a new connection and open it.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' Create record and data adapter objects.
                Using cmdSupplier As New SqlCommand(strSQLCommand, scConnection)
                    cmdSupplier.CommandTimeout = 30
                    ' AddWithValue infers the parameter type from the String value. A Nothing
                    ' code leaves the parameter without a value, so the server rejects the
                    ' query and the error reaches the caller wrapped in ApplicationException.
                    cmdSupplier.Parameters.AddWithValue("@fldSupplierCode", strfldSupplierCode)
                    Using adpSupplier As New SqlDataAdapter(cmdSupplier)

                        ' Populate the tblSupplier data set object using the adapter created above.
                        adpSupplier.Fill(dsDataSet, "Supplier")

                    End Using
                End Using

                ' Close the connection.
                scConnection.Close()
            End Using

        Catch thrEx As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException(
                "clsDbSupplier.Fill: Error retrieving data" &
                " from table ""Supplier"": " & excError.Message, excError)

        End Try

    End Sub 'Fill (Pre-defined)


    ''' <summary>
    ''' Overload. Fills the passed dataset with data from the Supplier table based on a particular strfldSupplierCode field
    ''' sorted in a specified way.
    ''' </summary>
    ''' <param name="dsDataSet">The untyped <see cref="DataSet"/> to be filled with data. The calling
    ''' routine is responsible for instantiating the object and for calling all
    ''' necessary methods and properties.</param>
    ''' <param name="strOrderBy">A string that specifies the fields used to sort the
    ''' returned records.</param>
    ''' <param name="strfldSupplierCode">A <see cref="String"/>.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal strfldSupplierCode As String)

        ' The sort clause is the second argument and the supplier code the third. Both are
        ' String, so swapped arguments still compile and only fail or misbehave at run time.
        Dim strSQLCommand As String                 ' The SQL command to run.

        Try

            ' Build the query.
            strSQLCommand = _
                "SELECT" & _
                " [fldSupplierCode]," & _
                " [fldSupplierName]," & _
                " [fldSupplierAddress]," & _
                " [fldSupplierCity]," & _
                " [fldSupplierPostCode]," & _
                " [fldSupplierTel]," & _
                " [fldSupplierFax]," & _
                " [fldSupplierEmail]," & _
                " [fldSupplierWeb]," & _
                " [fldSupplierABN]," & _
                " [fldSupplierContact1]," & _
                " [fldSupplierContact2]," & _
                " [fldSupplierActive]," & _
                " [fldSupplierState]," & _
                " [fldSupplierTerms]" & _
                " FROM [Supplier]" & _
                " WHERE [fldSupplierCode] = @fldSupplierCode" & _
                " ORDER BY " & SafeOrderBy(strOrderBy)

            ' Create a new connection and open it.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' Create record and data adapter objects.
                Using cmdSupplier As New SqlCommand(strSQLCommand, scConnection)
                    cmdSupplier.CommandTimeout = 30
                    cmdSupplier.Parameters.AddWithValue("@fldSupplierCode", strfldSupplierCode)
                    Using adpSupplier As New SqlDataAdapter(cmdSupplier)

                        ' Populate the tblSupplier data set object using the adapter created above.
                        adpSupplier.Fill(dsDataSet, "Supplier")

                    End Using
                End Using

                ' Close the connection.
                scConnection.Close()
            End Using

        Catch thrEx As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException(
                "clsDbSupplier.Fill: Error retrieving data" &
                " from table ""Supplier"": " & excError.Message, excError)

        End Try

    End Sub 'FillSort (Pre-defined)


#End Region 'Pre-defined Filtering Methods - Delegated Connection

#Region "Parameterised Filtering Methods - Delegated Connection"

    ''' <summary>
    ''' Overload. Fills the passed dataset with data from the Supplier table.
    ''' </summary>
    ''' <param name="dsDataSet">The untyped <see cref="DataSet"/> to be filled with data. The calling
    ''' routine is responsible for instantiating the object and for calling all
    ''' necessary methods and properties.</param>
    ''' <param name="scConnection">An open <see cref="SqlConnection"/> object.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        ' Uses the caller's connection with no transaction, so execution throws if that
        ' connection has an open local transaction. Fill opens a closed connection for the
        ' duration of the call and closes it again. An open connection stays open, and the
        ' connection is never disposed here.
        Dim strSQLCommand As String                 ' The SQL command to run.

        Try

            ' Build the query.
            strSQLCommand = _
                "SELECT" & _
                " [fldSupplierCode]," & _
                " [fldSupplierName]," & _
                " [fldSupplierAddress]," & _
                " [fldSupplierCity]," & _
                " [fldSupplierPostCode]," & _
                " [fldSupplierTel]," & _
                " [fldSupplierFax]," & _
                " [fldSupplierEmail]," & _
                " [fldSupplierWeb]," & _
                " [fldSupplierABN]," & _
                " [fldSupplierContact1]," & _
                " [fldSupplierContact2]," & _
                " [fldSupplierActive]," & _
                " [fldSupplierState]," & _
                " [fldSupplierTerms]" & _
                " FROM [Supplier]"

            ' Create record and data adapter objects.
            Using cmdSupplier As New SqlCommand(strSQLCommand, scConnection)
                cmdSupplier.CommandTimeout = 30
                Using adpSupplier As New SqlDataAdapter(cmdSupplier)

                    ' Populate the tblSupplier data set object using the adapter created above.
                    adpSupplier.Fill(dsDataSet, "Supplier")

                End Using
            End Using

        Catch thrEx As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException(
                "clsDbSupplier.Fill: Error retrieving data" &
                " from table ""Supplier"": " & excError.Message, excError)

        End Try

    End Sub 'Fill (Parameterised)


    ''' <summary>
    ''' Overload. Fills the passed dataset with data from the Supplier table
    ''' sorted in a specified way.
    ''' </summary>
    ''' <param name="dsDataSet">The untyped <see cref="DataSet"/> to be filled with data. The calling
    ''' routine is responsible for instantiating the object and for calling all
    ''' necessary methods and properties.</param>
    ''' <param name="strOrderBy">A string that specifies the fields used to sort the
    ''' returned records.</param>
    ''' <param name="scConnection">An open <see cref="SqlConnection"/> object.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

        ' Sorts all rows on the caller's connection. The sort clause is checked before the
        ' command is created.
        Dim strSQLCommand As String                 ' The SQL command to run.

        Try

            ' Build the query.
            strSQLCommand = _
                "SELECT" & _
                " [fldSupplierCode]," & _
                " [fldSupplierName]," & _
                " [fldSupplierAddress]," & _
                " [fldSupplierCity]," & _
                " [fldSupplierPostCode]," & _
                " [fldSupplierTel]," & _
                " [fldSupplierFax]," & _
                " [fldSupplierEmail]," & _
                " [fldSupplierWeb]," & _
                " [fldSupplierABN]," & _
                " [fldSupplierContact1]," & _
                " [fldSupplierContact2]," & _
                " [fldSupplierActive]," & _
                " [fldSupplierState]," & _
                " [fldSupplierTerms]" & _
                " FROM [Supplier]" & _
                " ORDER BY " & SafeOrderBy(strOrderBy)

            ' Create record and data adapter objects.
            Using cmdSupplier As New SqlCommand(strSQLCommand, scConnection)
                cmdSupplier.CommandTimeout = 30
                Using adpSupplier As New SqlDataAdapter(cmdSupplier)

                    ' Populate the tblSupplier data set object using the adapter created above.
                    adpSupplier.Fill(dsDataSet, "Supplier")

                End Using
            End Using

        Catch thrEx As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException(
                "clsDbSupplier.Fill: Error retrieving data" &
                " from table ""Supplier"": " & excError.Message, excError)

        End Try

    End Sub 'FillSort (Parameterised)


    ''' <summary>
    ''' Overload. Fills the passed dataset with selected data from the Supplier table.
    ''' </summary>
    ''' <param name="dsDataSet">The untyped <see cref="DataSet"/> to be filled with data. The calling
    ''' routine is responsible for instantiating the object and for calling all
    ''' necessary methods and properties.</param>
    ''' <param name="scConnection">An open <see cref="SqlConnection"/> object.</param>
    ''' <param name="aspParams">One or more <see cref="SqlParameter"/> objects used to filter the data being 
    ''' selected.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
                    ByVal ParamArray aspParams As SqlParameter())

        ' Equality filtering on the caller's connection, with no transaction. The caller's
        ' connection state is preserved as in the other delegated Fill.
        Dim strSQLCommand As String                 ' The SQL command to run.
        Dim strWhereElements As New List(Of String)    ' Collection of strings specifying search criteria.
        Dim psParam As SqlParameter                 ' Allows iteration through search parameters.

        Try

            ' Build the query.
            strSQLCommand = _
                "SELECT" & _
                " [fldSupplierCode]," & _
                " [fldSupplierName]," & _
                " [fldSupplierAddress]," & _
                " [fldSupplierCity]," & _
                " [fldSupplierPostCode]," & _
                " [fldSupplierTel]," & _
                " [fldSupplierFax]," & _
                " [fldSupplierEmail]," & _
                " [fldSupplierWeb]," & _
                " [fldSupplierABN]," & _
                " [fldSupplierContact1]," & _
                " [fldSupplierContact2]," & _
                " [fldSupplierActive]," & _
                " [fldSupplierState]," & _
                " [fldSupplierTerms]" & _
                " FROM [Supplier]"

            For Each psParam In aspParams
                If Not psParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & psParam.ParameterName)
                strWhereElements.Add("[" & psParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & psParam.ParameterName)
            Next psParam
            If strWhereElements.Count > 0 _
                Then strSQLCommand &= " WHERE " & Join(strWhereElements.ToArray, " AND ")

            ' Create record and data adapter objects.
            Using cmdSupplier As New SqlCommand(strSQLCommand, scConnection)
                cmdSupplier.CommandTimeout = 30
                cmdSupplier.Parameters.AddRange(aspParams)
                Using adpSupplier As New SqlDataAdapter(cmdSupplier)

                    ' Populate the tblSupplier data set object using the adapter created above.
                    adpSupplier.Fill(dsDataSet, "Supplier")

                End Using
            End Using

        Catch thrEx As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException(
                "clsDbSupplier.Fill: Error retrieving data" &
                " from table ""Supplier"": " & excError.Message, excError)

        End Try

    End Sub 'Fill (Parameterised)


    ''' <summary>
    ''' Overload. Fills the passed dataset with selected data from the Supplier table sorted
    ''' in a specified way.
    ''' </summary>
    ''' <param name="dsDataSet">The untyped <see cref="DataSet"/> to be filled with data. The calling
    ''' routine is responsible for instantiating the object and for calling all
    ''' necessary methods and properties.</param>
    ''' <param name="strOrderBy">A string that specifies the fields used to sort the
    ''' returned records.</param>
    ''' <param name="scConnection">An open <see cref="SqlConnection"/> object.</param>
    ''' <param name="aspParams">One or more <see cref="SqlParameter"/> objects used to filter the data being 
    ''' selected.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                    ByVal ParamArray aspParams As SqlParameter())

        ' Equality filtering and a checked sort clause, both on the caller's connection.
        Dim strSQLCommand As String                 ' The SQL command to run.
        Dim strWhereElements As New List(Of String)    ' Collection of strings specifying search criteria.
        Dim psParam As SqlParameter                 ' Allows iteration through search parameters.

        Try

            ' Build the query.
            strSQLCommand = _
                "SELECT" & _
                " [fldSupplierCode]," & _
                " [fldSupplierName]," & _
                " [fldSupplierAddress]," & _
                " [fldSupplierCity]," & _
                " [fldSupplierPostCode]," & _
                " [fldSupplierTel]," & _
                " [fldSupplierFax]," & _
                " [fldSupplierEmail]," & _
                " [fldSupplierWeb]," & _
                " [fldSupplierABN]," & _
                " [fldSupplierContact1]," & _
                " [fldSupplierContact2]," & _
                " [fldSupplierActive]," & _
                " [fldSupplierState]," & _
                " [fldSupplierTerms]" & _
                " FROM [Supplier]"

            For Each psParam In aspParams
                If Not psParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & psParam.ParameterName)
                strWhereElements.Add("[" & psParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & psParam.ParameterName)
            Next psParam
            If strWhereElements.Count > 0 _
                Then strSQLCommand &= " WHERE " & Join(strWhereElements.ToArray, " AND ")
            ' ORDER BY is appended after WHERE, as in the other sorted overloads.
            strSQLCommand &= " ORDER BY " & SafeOrderBy(strOrderBy)

            ' Create record and data adapter objects.
            Using cmdSupplier As New SqlCommand(strSQLCommand, scConnection)
                cmdSupplier.CommandTimeout = 30
                cmdSupplier.Parameters.AddRange(aspParams)
                Using adpSupplier As New SqlDataAdapter(cmdSupplier)

                    ' Populate the tblSupplier data set object using the adapter created above.
                    adpSupplier.Fill(dsDataSet, "Supplier")

                End Using
            End Using

        Catch thrEx As Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException(
                "clsDbSupplier.Fill: Error retrieving data" &
                " from table ""Supplier"": " & excError.Message, excError)

        End Try

    End Sub 'FillSort (Parameterised)


#End Region 'Parameterised Filtering Methods - Delegated Connection

#End Region 'Delegated Connection Filling Methods

#End Region 'Public Records-Only Filling Methods

#Region "Private Methods"

    ''' <summary>
    ''' Checks that a sort clause holds only column names, separators and sort directions.
    ''' </summary>
    ''' <param name="strOrderBy">A string that specifies the fields used to sort the
    ''' returned records.</param>
    ''' <returns>The unchanged sort clause, or (SELECT NULL) for a blank one.</returns>
    Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String

        ' The pattern admits only a comma-separated list of column names, each optionally
        ' bracketed or dotted and followed by at most one ASC or DESC. So
        ' "[fldSupplierName] DESC, fldSupplierCity" passes, while any clause
        ' containing a semicolon, quote, parenthesis or hyphen throws before any SQL is built.
        ' Nothing and an empty string both pass the check and leave the rows unsorted. Column
        ' names are not checked here, so an unknown column also fails only at the server.
        If strOrderBy IsNot Nothing AndAlso _
            Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then _
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)

        ' The clause is returned exactly as passed. Brackets, case and spacing are not
        ' normalised, so the server sees the caller's text verbatim.
        Return OrderByTerm(strOrderBy)

    End Function 'SafeOrderBy

#End Region 'Private Methods

End Class 'clsDbSupplier
