Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbMSAUOSS

#Region "Methods To Select Data From The MSAUOSS Table"

#Region "Methods That Return A MSAUOSS DataSet"

    ''' <summary>Returns a "MSAUOSS" dataset containing the specified records from the MSAUOSS table that match specified selection criteria</summary>
    ''' <param name="intfldMSAUOSS">Field: fldMSAUOSS - MAILSTORMAUDITINGTABLE.MSAUOSS - Primary Key</param>
    ''' <returns>clsDsMSAUOSS</returns>
    ''' <exception cref="System.ApplicationException">Thrown when there is an error retrieving the requested data from the "MSAUOSS" table.</exception>
    Friend Shared Function GetDataSet(ByVal intfldMSAUOSS As Integer) As clsDsMSAUOSS

        Try

            Dim strSql As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS] WHERE [fldMSAUOSS] = @fldMSAUOSS"

            'Initialize the connection to the database
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection is released by End Using even though Return leaves the block
                ' early.
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    ' This is a limit of 30 seconds. A query still running after that fails with a
                    ' SqlException, which the handler below wraps.
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers SqlDbType.Int from the Integer argument, and the key is
                    ' sent as a parameter, never spliced into the SQL text.
                    scCommand.Parameters.AddWithValue("@fldMSAUOSS", intfldMSAUOSS)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        ' The dataset is created inside the Using blocks but is returned, so it
                        ' outlives them. The caller owns it and must dispose it.
                        Dim dsDataSet As New clsDsMSAUOSS

                        ' The source table name "MSAUOSS" makes Fill load rows into the dataset
                        ' table of that name. A different name would make Fill add a separate
                        ' untyped table and leave the typed one empty.
                        daAdapter.Fill(dsDataSet, "MSAUOSS")
                        Return dsDataSet
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            ' This is rethrown unchanged so the handler below does not turn a thread abort into an
            ' ApplicationException. A bare Throw keeps the original stack trace.
            Throw

        Catch exp As Exception
            ' Every other failure becomes an ApplicationException with the original as
            ' InnerException. This covers opening the connection, a timeout, a SQL error and the
            ' checks above. Callers catch one type and read InnerException for the detail.
            Throw New System.ApplicationException( _
                "clsDbMSAUOSS.GetDataSet: " & _
                "Error retrieving data from table ""MSAUOSS"": " & _
                exp.Message, exp)

        End Try

    End Function

    ''' <summary>Returns a "MSAUOSS" dataset containing the specified records from the MSAUOSS table that match specified selection criteria</summary>
    ''' <param name="intfldMSAUOSS">Field: fldMSAUOSS - MAILSTORMAUDITINGTABLE.MSAUOSS - Primary Key</param>
    ''' <returns>clsDsMSAUOSS</returns>
    ''' <exception cref="System.ApplicationException">Thrown when there is an error retrieving the requested data from the "MSAUOSS" table.</exception>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, ByVal intfldMSAUOSS As Integer) As clsDsMSAUOSS

        Try

            ' ORDER BY cannot take a SQL parameter, so the sort expression is checked against the
            ' table's column names before it is concatenated into the statement.
            Dim strSql As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS] WHERE [fldMSAUOSS] = @fldMSAUOSS ORDER BY " & _
                CheckSortExpression(strOrderBy)


            'Initialize the connection to the database
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The sort expression is checked before the connection is opened, so an invalid
                ' one never reaches the server.
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The key still filters to one primary key value, and the ORDER BY applies
                    ' only to the rows that match it.
                    scCommand.Parameters.AddWithValue("@fldMSAUOSS", intfldMSAUOSS)
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        Dim dsDataSet As New clsDsMSAUOSS

                        daAdapter.Fill(dsDataSet, "MSAUOSS")
                        Return dsDataSet
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException( _
                "clsDbMSAUOSS.GetDataSet: " & _
                "Error retrieving data from table ""MSAUOSS"": " & _
                exp.Message, exp)

        End Try

    End Function

    ''' <summary>Returns a "MSAUOSS" dataset containing the specified records from the MSAUOSS table that match specified selection criteria</summary>
    ''' <param name="intfldMSAUOSS">Field: fldMSAUOSS - MAILSTORMAUDITINGTABLE.MSAUOSS - Primary Key</param>
    ''' <returns>clsDsMSAUOSS</returns>
    ''' <exception cref="System.ApplicationException">Thrown when there is an error retrieving the requested data from the "MSAUOSS" table.</exception>
    Friend Shared Function GetRecord( _
            ByVal intfldMSAUOSS As Integer) As clsDsMSAUOSS

        Try

            ' This is the same query as GetDataSet. Keep the two in step if the column list
            ' changes.
            Dim strSql As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS] WHERE [fldMSAUOSS] = @fldMSAUOSS"

            'Initialize the connection to the database
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldMSAUOSS", intfldMSAUOSS)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        Dim dsDataSet As New clsDsMSAUOSS

                        daAdapter.Fill(dsDataSet, "MSAUOSS")
                        Return dsDataSet
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException( _
                "clsDbMSAUOSS.GetRecord: " & _
                "Error retrieving data from table ""MSAUOSS"": " & _
                exp.Message, exp)

        End Try

    End Function

    ''' <summary>Returns a "MSAUOSS" dataset containing the specified records from the MSAUOSS table that match specified selection criteria</summary>
    ''' <param name="aspParams">Array of SqlParameter objects containing the search criteria.</param>
    ''' <returns>clsDsMSAUOSS</returns>
    Friend Shared Function GetRecord( _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAUOSS

        Try
            'Construct the SQL SELECT command
            Dim strSql As String
            ' The SQL text is built first and the parameters are added afterwards. Every name
            ' written into the WHERE clause must have a matching parameter in the same array, or
            ' the server rejects the statement.
            Dim lstrParams As New List(Of String)
            strSql = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"
            'Build the WHERE statement
            For Each spParam As SqlParameter In aspParams
                ' Each parameter name also serves as the column name, so "@fldMSAOSSC" yields
                ' "[fldMSAOSSC] = @fldMSAOSSC". A name without a leading "@" is rejected here, and
                ' the generic handler below wraps that exception again.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips "@" from both ends of the name, not only the first character.
                lstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters there is no WHERE clause and every row of the table is returned.
            ' Conditions are joined with AND, so a row must satisfy all of them.
            If lstrParams.Count > 0 Then strSql &= " WHERE " & Join(lstrParams.ToArray, " AND ")

            'Initialize the connection to the database
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' The caller's SqlParameter objects are attached to this command as they are. A
                ' SqlParameter can belong to only one parameter collection at a time, so pass new
                ' parameter objects on each call.
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    'Add Params
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        Dim dsDataSet As New clsDsMSAUOSS

                        daAdapter.Fill(dsDataSet, "MSAUOSS")
                        Return dsDataSet
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException( _
                "clsDbMSAUOSS.GetRecord: " & _
                "Error retrieving data from table ""MSAUOSS"": " & _
                exp.Message, exp)

        End Try

    End Function

    ''' <summary>Returns a "MSAUOSS" dataset containing the specified records from the MSAUOSS table that match specified selection criteria</summary>
    ''' <param name="aspParams">Array of SqlParameter objects containing the search criteria, using LIKE comparison on any string parameters.</param>
    ''' <returns>clsDsMSAUOSS</returns>
    ''' <remarks>String parameters are compared using SQL LIKE rather than an equality comparison.  All non-string (other types as defined using .NET reflection) are
    ''' compared for equality as they are for specific field searches.
    ''' </remarks>
    Friend Shared Function GetRecordLike( _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAUOSS

        Try
            'Construct the SQL SELECT command
            Dim strSql As String
            Dim lstrParams As New List(Of String)
            strSql = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"
            'Build the WHERE statement
            For Each spParam As SqlParameter In aspParams
                ' The same "@" rule applies as in GetRecord. The name, without its "@", becomes
                ' the bracketed column name in the SQL text.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                'If a string value is used, compare against all similar records using LIKE, otherwise, use a strong equality test
                If TypeOf (spParam.Value) Is String Then
                    ' Only values whose runtime type is String get LIKE. A value of "AB%" matches
                    ' every value beginning with "AB", and any "%" or "_" in the caller's text
                    ' acts as a wildcard. Text without wildcards behaves like an equality test.
                    lstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' All other values, including DBNull, use "=". Under default SQL Server
                    ' settings "= NULL" matches no row, so a null value here returns nothing
                    ' rather than the null rows.
                    lstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters every row is returned. Otherwise each row must satisfy every LIKE
            ' and equality condition together.
            If lstrParams.Count > 0 Then strSql &= " WHERE " & Join(lstrParams.ToArray, " AND ")

            'Initialize the connection to the database
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    'Add Params
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        Dim dsDataSet As New clsDsMSAUOSS

                        daAdapter.Fill(dsDataSet, "MSAUOSS")
                        Return dsDataSet
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException( _
                "clsDbMSAUOSS.GetRecord: " & _
                "Error retrieving data from table ""MSAUOSS"": " & _
                exp.Message, exp)

        End Try

    End Function

#End Region

#Region "Methods That Return A MSAUOSS DataTable"

    ''' <summary>Returns a "MSAUOSS" data row containing the first record from the MSAUOSS table</summary>
    ''' <param name="scConnection">A SqlConnection object that specifies the connection string and instance of SQL Server to connect to.</param>
    ''' <returns>clsDbMSAUOSS.clsDrMSAUOSS</returns>
    ''' <remarks>This version assumes an active SqlConnection is provided.  NOTE: The clsDbMSAUOSS.clsDrMSAUOSS data row object is returned.</remarks>
    Friend Shared Overloads Function GetDataRow( _
            ByVal scConnection As SqlConnection) As clsDbMSAUOSS.clsDrMSAUOSS

        ' This stays Nothing when nothing matches, so callers must test the result for Nothing. An
        ' empty result is not reported as an exception.
        Dim drRow As clsDbMSAUOSS.clsDrMSAUOSS = Nothing

        Try

            ' There is no WHERE or ORDER BY here, so the "first" row is whichever the server
            ' returns first and may differ between calls.
            Dim strSql As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"

            'Initialize the command on the provided connection
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' The table is disposed when this block ends, and only the single row taken
                    ' from it is returned.
                    Using dtResults As New clsDtMSAUOSS

                        ' The connection belongs to the caller and is neither opened nor closed
                        ' here. Fill opens a closed connection and closes it again, but leaves an
                        ' open one open, so the caller's connection state is unchanged afterwards.
                        daAdapter.Fill(dtResults)
                        ' Only the first row is kept, and further rows are dropped without error.
                        ' If no row comes back, drRow stays Nothing.
                        If dtResults.Rows.Count > 0 Then drRow = CType(dtResults.Rows(0), clsDbMSAUOSS.clsDrMSAUOSS)
                    End Using
                End Using

            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException( _
                "clsDbMSAUOSS.GetDataRow: " & _
                "Error retrieving data from table ""MSAUOSS"": " & _
                exp.Message, exp)

        End Try

        ' The return sits after the Try block so the "not found" case returns Nothing instead of
        ' falling into a handler.
        Return drRow

    End Function

    ''' <summary>Returns a "MSAUOSS" data row containing the first record from the MSAUOSS table that matches specified selection criteria</summary>
    ''' <param name="scConnection">A SqlConnection object that specifies the connection string and instance of SQL Server to connect to.</param>
    ''' <param name="aspParams">Array of SqlParameter objects containing the search criteria.</param>
    ''' <returns>clsDbMSAUOSS.clsDrMSAUOSS</returns>
    ''' <remarks>This version assumes an active SqlConnection is provided.  NOTE: The clsDbMSAUOSS.clsDrMSAUOSS data row object is returned.</remarks>
    Friend Shared Overloads Function GetDataRow( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDbMSAUOSS.clsDrMSAUOSS

        Dim drRow As clsDbMSAUOSS.clsDrMSAUOSS = Nothing

        Try
            'Construct the SQL SELECT command
            Dim strSql As String
            Dim lstrParams As New List(Of String)
            strSql = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"
            'Build the WHERE statement
            For Each spParam As SqlParameter In aspParams
                ' The name check runs before anything is sent, so a bad name fails without using
                ' the caller's connection.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters this behaves like the parameterless overload and returns an
            ' arbitrary first row of the table.
            If lstrParams.Count > 0 Then strSql &= " WHERE " & Join(lstrParams.ToArray, " AND ")

            'Initialize the command on the provided connection
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                'Add Params
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtResults As New clsDtMSAUOSS

                        daAdapter.Fill(dtResults)
                        ' Several rows may match the filters, but only the first returned is kept,
                        ' and without an ORDER BY which one comes first is not fixed.
                        If dtResults.Rows.Count > 0 Then drRow = CType(dtResults.Rows(0), clsDbMSAUOSS.clsDrMSAUOSS)
                    End Using
                End Using

            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException( _
                "clsDbMSAUOSS.GetDataRow: " & _
                "Error retrieving data from table ""MSAUOSS"": " & _
                exp.Message, exp)

        End Try

        Return drRow

    End Function

    ''' <summary>Returns a "MSAUOSS" data row containing the first record from the MSAUOSS table that matches specified selection criteria</summary>
    ''' <param name="scConnection">A SqlConnection object that specifies the connection string and instance of SQL Server to connect to.</param>
    ''' <param name="aspParams">Array of SqlParameter objects containing the search criteria, using LIKE comparison on any string parameters.</param>
    ''' <returns>clsDbMSAUOSS.clsDrMSAUOSS</returns>
    ''' <remarks>This version assumes an active SqlConnection is provided.  NOTE: The clsDbMSAUOSS.clsDrMSAUOSS data row object is returned.
    ''' String parameters are compared using SQL LIKE rather than an equality comparison.  All non-string (other types as defined using .NET reflection) are
    ''' compared for equality as they are for specific field searches.
    ''' </remarks>
    Friend Shared Overloads Function GetDataRowLike( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDbMSAUOSS.clsDrMSAUOSS

        Dim drRow As clsDbMSAUOSS.clsDrMSAUOSS = Nothing

        Try
            'Construct the SQL SELECT command
            Dim strSql As String
            Dim lstrParams As New List(Of String)
            strSql = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"
            'Build the WHERE statement
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                'If a string object is used, perform comparison using LIKE
                If TypeOf (spParam.Value) Is String Then
                    ' String values are compared with LIKE, so wildcard characters in the value
                    ' widen the match. Other value types, including DBNull, use "=".
                    lstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrParams.Count > 0 Then strSql &= " WHERE " & Join(lstrParams.ToArray, " AND ")

            'Initialize the command on the provided connection
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                'Add Params
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtResults As New clsDtMSAUOSS

                        daAdapter.Fill(dtResults)
                        ' With LIKE filters several rows can match. Only the first returned is
                        ' kept, and that first row is not fixed without a sort.
                        If dtResults.Rows.Count > 0 Then drRow = CType(dtResults.Rows(0), clsDbMSAUOSS.clsDrMSAUOSS)
                    End Using
                End Using

            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException( _
                "clsDbMSAUOSS.GetDataRow: " & _
                "Error retrieving data from table ""MSAUOSS"": " & _
                exp.Message, exp)

        End Try

        Return drRow

    End Function

    ''' <summary>Returns a "MSAUOSS" data row containing the record from the MSAUOSS table with the specified primary key</summary>
    ''' <param name="scConnection">A SqlConnection object that specifies the connection string and instance of SQL Server to connect to.</param>
    ''' <param name="intfldMSAUOSS">Field: fldMSAUOSS - MAILSTORMAUDITINGTABLE.MSAUOSS - Primary Key</param>
    ''' <returns>clsDbMSAUOSS.clsDrMSAUOSS</returns>
    ''' <remarks>This version assumes an active SqlConnection is provided.  NOTE: The clsDbMSAUOSS.clsDrMSAUOSS data row object is returned.</remarks>
    Friend Shared Overloads Function GetDataRow( _
            ByVal scConnection As SqlConnection, _
            ByVal intfldMSAUOSS As Integer) As clsDbMSAUOSS.clsDrMSAUOSS

        Dim drRow As clsDbMSAUOSS.clsDrMSAUOSS = Nothing

        Try

            ' The filter is on the primary key, so at most one row comes back. A key with no
            ' record returns Nothing.
            Dim strSql As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS] WHERE [fldMSAUOSS] = @fldMSAUOSS"

            'Initialize the command on the provided connection
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The key is sent as an Int parameter, the same way as in the connection-owning
                ' overloads.
                scCommand.Parameters.AddWithValue("@fldMSAUOSS", intfldMSAUOSS)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtResults As New clsDtMSAUOSS

                        daAdapter.Fill(dtResults)
                        If dtResults.Rows.Count > 0 Then drRow = CType(dtResults.Rows(0), clsDbMSAUOSS.clsDrMSAUOSS)
                    End Using
                End Using

            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException( _
                "clsDbMSAUOSS.GetDataRow: " & _
                "Error retrieving data from table ""MSAUOSS"": " & _
                exp.Message, exp)

        End Try

        Return drRow

    End Function

    ''' <summary>Returns a "MSAUOSS" DataTable containing all records from the MSAUOSS table</summary>
    ''' <param name="scConnection">A SqlConnection object that specifies the connection string and instance of SQL Server to connect to.</param>
    ''' <returns>clsDbMSAUOSS.clsDtMSAUOSS</returns>
    ''' <remarks>This version assumes an active SqlConnection is provided.  NOTE: The clsDbMSAUOSS.clsDtMSAUOSS data table object is returned.</remarks>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection) As clsDbMSAUOSS.clsDtMSAUOSS

        Try

            Dim strSql As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"

            'Initialize the command on the provided connection
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' The table is not in a Using block because it is returned. The caller owns it
                    ' and must dispose it.
                    Dim dtTable As New clsDtMSAUOSS

                    daAdapter.Fill(dtTable)
                    ' Even with no rows, an empty table is returned, not Nothing.
                    Return dtTable
                End Using

            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException( _
                "clsDbMSAUOSS.GetDataTable: " & _
                "Error retrieving data from table ""MSAUOSS"": " & _
                exp.Message, exp)

        End Try

    End Function

    ''' <summary>Returns a "MSAUOSS" DataTable containing all records from the MSAUOSS table in the specified order</summary>
    ''' <param name="strOrderBy">Sort expression using the columns of the MSAUOSS table.</param>
    ''' <param name="scConnection">A SqlConnection object that specifies the connection string and instance of SQL Server to connect to.</param>
    ''' <returns>clsDbMSAUOSS.clsDtMSAUOSS</returns>
    ''' <remarks>This version assumes an active SqlConnection is provided.  NOTE: The clsDbMSAUOSS.clsDtMSAUOSS data table object is returned.</remarks>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection) As clsDbMSAUOSS.clsDtMSAUOSS

        Try

            ' The column names are checked before being joined to the statement, and the result
            ' covers the whole table with no filter.
            Dim strSql As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS] ORDER BY " & _
                CheckSortExpression(strOrderBy)

            'Initialize the command on the provided connection
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dtTable As New clsDtMSAUOSS


                    daAdapter.Fill(dtTable)
                    Return dtTable
                End Using

            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException( _
                "clsDbMSAUOSS.GetDataTable: " & _
                "Error retrieving data from table ""MSAUOSS"": " & _
                exp.Message, exp)

        End Try

    End Function

    ''' <summary>Returns a "MSAUOSS" DataTable containing the specified records from the MSAUOSS table that match specified selection criteria</summary>
    ''' <param name="scConnection">A SqlConnection object that specifies the connection string and instance of SQL Server to connect to.</param>
    ''' <param name="aspParams">Array of SqlParameter objects containing the search criteria.</param>
    ''' <returns>clsDbMSAUOSS.clsDtMSAUOSS</returns>
    ''' <remarks>This version assumes an active SqlConnection is provided.  NOTE: The clsDbMSAUOSS.clsDtMSAUOSS data table object is returned.</remarks>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDbMSAUOSS.clsDtMSAUOSS

        Try
            'Construct the SQL SELECT command
            Dim strSql As String
            Dim lstrParams As New List(Of String)
            strSql = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"
            'Build the WHERE statement
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the result is every row of the table, in whatever order the
            ' server returns them.
            If lstrParams.Count > 0 Then strSql &= " WHERE " & Join(lstrParams.ToArray, " AND ")

            'Initialize the command on the provided connection
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                'Add Params
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dtTable As New clsDtMSAUOSS

                    daAdapter.Fill(dtTable)
                    Return dtTable
                End Using

            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException( _
                "clsDbMSAUOSS.GetDataTable: " & _
                "Error retrieving data from table ""MSAUOSS"": " & _
                exp.Message, exp)

        End Try

    End Function

    ''' <summary>Returns a "MSAUOSS" DataTable containing the specified records from the MSAUOSS table that match specified selection criteria</summary>
    ''' <param name="strOrderBy">Sort expression using the columns of the MSAUOSS table.</param>
    ''' <param name="scConnection">A SqlConnection object that specifies the connection string and instance of SQL Server to connect to.</param>
    ''' <param name="aspParams">Array of SqlParameter objects containing the search criteria.</param>
    ''' <returns>clsDbMSAUOSS.clsDtMSAUOSS</returns>
    ''' <remarks>This version assumes an active SqlConnection is provided.  NOTE: The clsDbMSAUOSS.clsDtMSAUOSS data table object is returned.</remarks>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDbMSAUOSS.clsDtMSAUOSS

        Try
            'Construct the SQL SELECT command
            Dim strSql As String
            Dim lstrParams As New List(Of String)
            strSql = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"
            'Build the WHERE statement
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' WHERE must be appended before ORDER BY because SQL requires that clause order. With
            ' no parameters the sort applies to the whole table.
            If lstrParams.Count > 0 Then strSql &= " WHERE " & Join(lstrParams.ToArray, " AND ")
            'Add the Sort Expression
            strSql &= " ORDER BY " & CheckSortExpression(strOrderBy)


            'Initialize the command on the provided connection
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                'Add Params
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dtTable As New clsDtMSAUOSS


                    daAdapter.Fill(dtTable)
                    Return dtTable
                End Using

            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException( _
                "clsDbMSAUOSS.GetDataTable: " & _
                "Error retrieving data from table ""MSAUOSS"": " & _
                exp.Message, exp)

        End Try

    End Function

    ''' <summary>Returns a "MSAUOSS" DataTable containing the specified records from the MSAUOSS table that match specified selection criteria</summary>
    ''' <param name="scConnection">A SqlConnection object that specifies the connection string and instance of SQL Server to connect to.</param>
    ''' <param name="aspParams">Array of SqlParameter objects containing the search criteria, using LIKE comparison on any string parameters.</param>
    ''' <returns>clsDbMSAUOSS.clsDtMSAUOSS</returns>
    ''' <remarks>This version assumes an active SqlConnection is provided.  NOTE: The clsDbMSAUOSS.clsDtMSAUOSS data table object is returned.
    ''' String parameters are compared using SQL LIKE rather than an equality comparison.  All non-string (other types as defined using .NET reflection) are
    ''' compared for equality as they are for specific field searches.
    ''' </remarks>
    Friend Shared Function GetDataTableLike( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDbMSAUOSS.clsDtMSAUOSS

        Try
            'Construct the SQL SELECT command
            Dim strSql As String
            Dim lstrParams As New List(Of String)
            strSql = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"
            'Build the WHERE statement
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                'If a string value is used, compare against all similar records using LIKE, otherwise, use a strong equality test
                If TypeOf (spParam.Value) Is String Then
                    ' Only String values get LIKE. A value such as "AB%" returns every row whose
                    ' column begins with "AB".
                    lstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters the result is the whole table, and an empty table is returned
            ' when nothing matches.
            If lstrParams.Count > 0 Then strSql &= " WHERE " & Join(lstrParams.ToArray, " AND ")

            'Initialize the command on the provided connection
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                'Add Params
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dtTable As New clsDtMSAUOSS

                    daAdapter.Fill(dtTable)
                    Return dtTable
                End Using

            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException( _
                "clsDbMSAUOSS.GetDataTable: " & _
                "Error retrieving data from table ""MSAUOSS"": " & _
                exp.Message, exp)

        End Try

    End Function

    ''' <summary>Returns a "MSAUOSS" DataTable containing the specified records from the MSAUOSS table that match specified selection criteria</summary>
    ''' <param name="strOrderBy">Sort expression using the columns of the MSAUOSS table.</param>
    ''' <param name="scConnection">A SqlConnection object that specifies the connection string and instance of SQL Server to connect to.</param>
    ''' <param name="aspParams">Array of SqlParameter objects containing the search criteria, using LIKE comparison on any string parameters.</param>
    ''' <returns>clsDbMSAUOSS.clsDtMSAUOSS</returns>
    ''' <remarks>This version assumes an active SqlConnection is provided.  NOTE: The clsDbMSAUOSS.clsDtMSAUOSS data table object is returned.
    ''' String parameters are compared using SQL LIKE rather than an equality comparison.  All non-string (other types as defined using .NET reflection) are
    ''' compared for equality as they are for specific field searches.
    ''' </remarks>
    Friend Shared Function GetDataTableLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDbMSAUOSS.clsDtMSAUOSS

        Try
            'Construct the SQL SELECT command
            Dim strSql As String
            Dim lstrParams As New List(Of String)
            strSql = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"
            'Build the WHERE statement
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                'If a string value is used, compare against all similar records using LIKE, otherwise, use a strong equality test
                If TypeOf (spParam.Value) Is String Then
                    lstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' The filters are joined first and the sort is appended after them, keeping WHERE
            ' before ORDER BY.
            If lstrParams.Count > 0 Then strSql &= " WHERE " & Join(lstrParams.ToArray, " AND ")
            'Add the Sort Expression
            strSql &= " ORDER BY " & CheckSortExpression(strOrderBy)


            'Initialize the command on the provided connection
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                'Add Params
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dtTable As New clsDtMSAUOSS


                    daAdapter.Fill(dtTable)
                    Return dtTable
                End Using

            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException( _
                "clsDbMSAUOSS.GetDataTable: " & _
                "Error retrieving data from table ""MSAUOSS"": " & _
                exp.Message, exp)

        End Try

    End Function

    ''' <summary>Returns a "MSAUOSS" DataTable containing the record from the MSAUOSS table with the specified primary key</summary>
    ''' <param name="scConnection">A SqlConnection object that specifies the connection string and instance of SQL Server to connect to.</param>
    ''' <param name="intfldMSAUOSS">Field: fldMSAUOSS - MAILSTORMAUDITINGTABLE.MSAUOSS - Primary Key</param>
    ''' <returns>clsDbMSAUOSS.clsDtMSAUOSS</returns>
    ''' <remarks>This version assumes an active SqlConnection is provided.  NOTE: The clsDbMSAUOSS.clsDtMSAUOSS data table object is returned.</remarks>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection, _
            ByVal intfldMSAUOSS As Integer) As clsDbMSAUOSS.clsDtMSAUOSS

        Try

            Dim strSql As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS] WHERE [fldMSAUOSS] = @fldMSAUOSS"

            'Initialize the command on the provided connection
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The primary key filter means the table holds one row or none. It is never
                ' Nothing.
                scCommand.Parameters.AddWithValue("@fldMSAUOSS", intfldMSAUOSS)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dtTable As New clsDtMSAUOSS

                    daAdapter.Fill(dtTable)
                    Return dtTable
                End Using

            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException( _
                "clsDbMSAUOSS.GetDataTable: " & _
                "Error retrieving data from table ""MSAUOSS"": " & _
                exp.Message, exp)

        End Try

    End Function

    ''' <summary>Checks that a sort expression names only columns of the MSAUOSS table, each optionally followed by ASC or DESC.</summary>
    ''' <param name="strOrderBy">The sort expression to check.</param>
    ''' <returns>The unchanged sort expression, or (SELECT NULL) for Nothing.</returns>
    Private Shared Function CheckSortExpression(ByVal strOrderBy As String) As String

        ' A Nothing expression is not checked and leaves the rows unsorted. An empty string is
        ' checked: splitting it yields one empty part, and that part fails the pattern below.
        If strOrderBy Is Nothing Then Return "(SELECT NULL)"
        ' Each comma-separated part is trimmed and checked on its own. "fldMSAOSSC DESC,
        ' [MSAUOSS].[fldMSAUOSS]" passes as two parts, while a part such as "2" or "NEWID()" fails
        ' and rejects the whole expression.
        For Each strPart As String In strOrderBy.Split(","c)
            ' The pattern allows an optional table prefix, one of the two column names with or
            ' without brackets, and an optional ASC or DESC after whitespace. IgnoreCase lets
            ' "fldmsaossc asc" through as well.
            If Not Regex.IsMatch(strPart.Trim, _
                    "^(\[?MSAUOSS\]?\.)?\[?(fldMSAUOSS|fldMSAOSSC)\]?(\s+(ASC|DESC))?$", _
                    RegexOptions.IgnoreCase) Then
                ' This is raised inside the caller's Try block before any command runs, so it
                ' reaches the caller wrapped a second time in the caller's ApplicationException.
                Throw New System.ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
        Next
        ' The caller's text is returned as given, not rebuilt, so the ORDER BY clause holds
        ' exactly what was passed in.
        Return strOrderBy

    End Function

#End Region

#End Region

End Class
