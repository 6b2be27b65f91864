Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Runtime.Serialization
Imports System.Threading

Partial Friend NotInheritable Class clsRalbetoDbPhotos

    '----------------------------------------------------------------------------
    '	Accessor:	INTERNAL
    '	Aggregate:	MULTIPLE
    '	Arity:		MANY
    ' (describes the data access code in terms of UML-like relationships with the underlying database structure)
    '----------------------------------------------------------------------------

#Region " Fill Methods "

    '----------------------------------------------------------------------------
    '	Purpose:	Loads the records matching the supplied parameters into the supplied DataSet
    '	Accessor:	INTERNAL
    '	Aggregate:	SINGLE
    '	Arity:		MANY
    ' (describes the data access code in terms of UML-like relationships with the underlying database structure)
    '----------------------------------------------------------------------------
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' Rows are added to the table named "Photos" in dsDataSet, one test per parameter joined
        ' with AND. If stTransaction is set, scConnection must be open and own that transaction. A
        ' command on a connection with a pending local transaction must carry it.
        Try

            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim aiCriteria As New List(Of String)

            strSQL = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], " & _
                     "[Image], [DeliveryEventID], [ReturnID], [CompanyName] " & _
                     "FROM [Photos]"

            ' Setup the WHERE clause for each parameter
            For Each aspParam In aspParams
                ' Names are checked before any SQL is built, so a bad name stops the call before
                ' the database is touched.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    ' A string value becomes a LIKE test and any other value an equality test, so
                    ' a value from ParamInvoiceNo is still matched as a pattern and any % in it
                    ' acts as a wildcard. The column name is the parameter name with the @
                    ' removed. For example, @InvoiceNo yields "[InvoiceNo] LIKE @InvoiceNo", so
                    ' each parameter name must equal a column of Photos.
                    aiCriteria.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    aiCriteria.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next

            ' With no parameters there is no WHERE clause, and every row of Photos is loaded,
            ' Image column included.
            If (aiCriteria.Count > 0) Then strSQL &= " WHERE " & Join(aiCriteria.ToArray, " AND ")

            ' Create the command object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Fifteen seconds replaces the SqlCommand default of thirty. A load that runs
                ' longer, such as one returning many Image values, fails with a timeout that is
                ' wrapped below.
                scCommand.CommandTimeout = 15 ' 15 seconds
                ' Add the parameters we want to search by
                scCommand.Parameters.AddRange(aspParams)

                ' Create the data adapter
                Using dataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Activate the data adapter and populate the data table
                    dataAdapter.Fill(dsDataSet, "Photos")

                End Using

            End Using

        Catch ex As ThreadAbortException

            ' Rethrow the ThreadAbortException - This is caused by ASP.NET
            '  when it kills threads which don't terminate within the timeout period
            Throw

        Catch ex As Exception

            ' Some other error occured. Package it up and re-throw it so we can see it in the browser
            Throw New ApplicationException("clsRalbetoDbPhotos.Fill: Error retrieving data from table ""Photos"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Applies the same filter rules as FillLike, then appends strOrderBy after ORDER BY as raw SQL
    ''' text. It must be a column list such as "[TimeStamp] DESC". An empty strOrderBy leaves the
    ''' rows unsorted.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim aiCriteria As New List(Of String)

            strSQL = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], " & _
                     "[Image], [DeliveryEventID], [ReturnID], [CompanyName] " & _
                     "FROM [Photos]"

            ' Setup the WHERE clause for each parameter
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    aiCriteria.Add("[" + aspParam.ParameterName.Trim("@"c) + "] LIKE " + aspParam.ParameterName)
                Else
                    aiCriteria.Add("[" + aspParam.ParameterName.Trim("@"c) + "] = " + aspParam.ParameterName)
                End If
            Next

            If (aiCriteria.Count > 0) Then strSQL &= " WHERE " & Join(aiCriteria.ToArray, " AND ")

            ' Reject ORDER BY text that is not a list of column names, each with an optional ASC or DESC
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' ORDER BY must follow WHERE in the statement. The check above runs first, so a
            ' rejected clause never reaches the server.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            ' Create the command object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15 ' 15 seconds
                ' Add the parameters we want to search by
                scCommand.Parameters.AddRange(aspParams)

                ' Create the data adapter
                Using dataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Activate the data adapter and populate the data table
                    dataAdapter.Fill(dsDataSet, "Photos")

                End Using

            End Using

        Catch ex As ThreadAbortException

            ' Rethrow the ThreadAbortException - This is caused by ASP.NET
            '  when it kills threads which don't terminate within the timeout period
            Throw

        Catch ex As Exception

            ' Some other error occured. Package it up and re-throw it so we can see it in the browser
            Throw New ApplicationException("clsRalbetoDbPhotos.Fill: Error retrieving data from table ""Photos"": " & ex.Message, ex)

        End Try

    End Sub

    '----------------------------------------------------------------------------
    '	Purpose:	Loads a single record from the database into the supplied DataSet
    '	Accessor:	INTERNAL
    '	Aggregate:	SINGLE
    '	Arity:		SINGLE
    ' (describes the data access code in terms of UML-like relationships with the underlying database structure)
    '----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intPhotoID As Integer)

        ' The filter is on the primary key, so at most one row is loaded. If the "Photos" table in
        ' dsDataSet has a primary key, a row with the same PhotoID is updated rather than added
        ' twice.
        Try

            Dim strSQL As String

            strSQL = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], " & _
                     "[DeliveryEventID], [ReturnID], [CompanyName] " & _
                     "FROM [Photos] " & _
                     "WHERE [PhotoID] = @PhotoID"

            ' Create the command object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15 ' 15 seconds
                scCommand.Parameters.AddWithValue("@PhotoID", intPhotoID)

                ' Create the data adapter
                Using dataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Activate the data adapter and populate the data table
                    dataAdapter.Fill(dsDataSet, "Photos")

                End Using

            End Using

        Catch ex As ThreadAbortException

            ' Rethrow the ThreadAbortException - This is caused by ASP.NET
            '  when it kills threads which don't terminate within the timeout period
            Throw

        Catch ex As Exception

            ' Some other error occured. Package it up and re-throw it so we can see it in the browser
            Throw New ApplicationException("clsRalbetoDbPhotos.Fill: Error retrieving data from table ""Photos"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " Delete Methods "

    '----------------------------------------------------------------------------
    '	Purpose:	Delete a specific record from the database
    '	Accessor:	INTERNAL
    '	Aggregate:	SINGLE
    '	Arity:		SINGLE
    ' (describes the data access code in terms of UML-like relationships with the underlying database structure)
    '----------------------------------------------------------------------------
    Friend Shared Sub Delete(ByVal intPhotoID As Integer)

        ' This overload opens its own connection, so the delete commits by itself and is not part
        ' of any transaction the caller holds on another connection. A PhotoID with no row deletes
        ' nothing and raises no error.
        Try

            Dim strSQL As String

            strSQL = "DELETE FROM [Photos] " & _
                     "WHERE [PhotoID] = @PhotoID"

            ' Create the database connection
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                ' Create the command object
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 15 ' 15 seconds
                    scCommand.Parameters.AddWithValue("@PhotoID", intPhotoID)
                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch ex As ThreadAbortException

            ' Rethrow the ThreadAbortException - This is caused by ASP.NET
            '  when it kills threads which don't terminate within the timeout period
            Throw

        Catch ex As Exception

            ' Some other error occured. Package it up and re-throw it so we can see it in the browser
            Throw New ApplicationException("clsRalbetoDbPhotos.Delete: Error deleting data from table ""Photos"": " & ex.Message, ex)

        End Try

    End Sub

    '----------------------------------------------------------------------------
    '	Purpose:	Delete one or more records from the database
    '	Accessor:	INTERNAL
    '	Aggregate:	SINGLE
    '	Arity:		MANY
    ' (describes the data access code in terms of UML-like relationships with the underlying database structure)
    '----------------------------------------------------------------------------
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        ' All criteria here use equality, even for strings, unlike FillLike. A value from
        ' LikeParamInvoiceNo is therefore compared literally, including its surrounding %
        ' characters. With no parameters the statement has no WHERE clause and removes every row
        ' in Photos.
        Try

            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim aiCriteria As New List(Of String)

            strSQL = "DELETE FROM [Photos]"

            ' Create the database connection
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                ' The connection is open before the names are checked. If a name is rejected, the
                ' Using block still closes it as the exception leaves.
                scConnection.Open()

                ' Setup the WHERE clause for each parameter
                For Each aspParam In aspParams
                    If Not aspParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                    End If
                    aiCriteria.Add("[" + aspParam.ParameterName.Trim("@"c) + "] = " + aspParam.ParameterName)
                Next

                If (aiCriteria.Count > 0) Then strSQL &= " WHERE " & Join(aiCriteria.ToArray, " AND ")

                ' Create the command object
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 15 ' 15 seconds
                    ' A SqlParameter can sit in only one command's collection at a time, so
                    ' callers pass fresh instances from the Param functions for each call rather
                    ' than ones already added to another command.
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch ex As ThreadAbortException

            ' Rethrow the ThreadAbortException - This is caused by ASP.NET
            '  when it kills threads which don't terminate within the timeout period
            Throw

        Catch ex As Exception

            ' Some other error occured. Package it up and re-throw it so we can see it in the browser
            Throw New ApplicationException("clsRalbetoDbPhotos.Delete: Error deleting data from table ""Photos"": " & ex.Message, ex)

        End Try

    End Sub

    '----------------------------------------------------------------------------
    '	Purpose:	Delete a specific record from the database
    '	Accessor:	INTERNAL
    '	Aggregate:	SINGLE
    '	Arity:		SINGLE
    ' (describes the data access code in terms of UML-like relationships with the underlying database structure)
    '----------------------------------------------------------------------------
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intPhotoID As Integer)

        ' scConnection must already be open. No transaction is set on the command, so this
        ' overload fails on a connection that has a pending local transaction.
        Try

            Dim strSQL As String

            strSQL = "DELETE FROM [Photos] " & _
                     "WHERE [PhotoID] = @PhotoID"

            ' Create the command object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 15 ' 15 seconds
                scCommand.Parameters.AddWithValue("@PhotoID", intPhotoID)
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As ThreadAbortException

            ' Rethrow the ThreadAbortException - This is caused by ASP.NET
            '  when it kills threads which don't terminate within the timeout period
            Throw

        Catch ex As Exception

            ' Some other error occured. Package it up and re-throw it so we can see it in the browser
            Throw New ApplicationException("clsRalbetoDbPhotos.Delete: Error deleting data from table ""Photos"": " & ex.Message, ex)

        End Try

    End Sub

    '----------------------------------------------------------------------------
    '	Purpose:	Delete one or more records from the database
    '	Accessor:	INTERNAL
    '	Aggregate:	SINGLE
    '	Arity:		MANY
    ' (describes the data access code in terms of UML-like relationships with the underlying database structure)
    '----------------------------------------------------------------------------
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' scConnection must already be open and have no pending local transaction. Equality
        ' criteria only. With no parameters every row in Photos is removed.
        Try

            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim aiCriteria As New List(Of String)

            strSQL = "DELETE FROM [Photos]"

            ' Setup the WHERE clause for each parameter
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                aiCriteria.Add("[" + aspParam.ParameterName.Trim("@"c) + "] = " + aspParam.ParameterName)
            Next

            If (aiCriteria.Count > 0) Then strSQL &= " WHERE " & Join(aiCriteria.ToArray, " AND ")

            ' Create the command object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 15 ' 15 seconds
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As ThreadAbortException

            ' Rethrow the ThreadAbortException - This is caused by ASP.NET
            '  when it kills threads which don't terminate within the timeout period
            Throw

        Catch ex As Exception

            ' Some other error occured. Package it up and re-throw it so we can see it in the browser
            Throw New ApplicationException("clsRalbetoDbPhotos.Delete: Error deleting data from table ""Photos"": " & ex.Message, ex)

        End Try

    End Sub

    '----------------------------------------------------------------------------
    '	Purpose:	Delete a specific record from the database
    '	Accessor:	INTERNAL
    '	Aggregate:	SINGLE
    '	Arity:		SINGLE
    ' (describes the data access code in terms of UML-like relationships with the underlying database structure)
    '----------------------------------------------------------------------------
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intPhotoID As Integer)

        ' Runs inside stTransaction, so the delete is undone if the caller rolls back.
        ' scConnection must be open and be the connection that owns stTransaction.
        Try

            Dim strSQL As String

            strSQL = "DELETE FROM [Photos] " & _
                     "WHERE [PhotoID] = @PhotoID"

            ' Create the command object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15 ' 15 seconds
                scCommand.Parameters.AddWithValue("@PhotoID", intPhotoID)
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As ThreadAbortException

            ' Rethrow the ThreadAbortException - This is caused by ASP.NET
            '  when it kills threads which don't terminate within the timeout period
            Throw

        Catch ex As Exception

            ' Some other error occured. Package it up and re-throw it so we can see it in the browser
            Throw New ApplicationException("clsRalbetoDbPhotos.Delete: Error deleting data from table ""Photos"": " & ex.Message, ex)

        End Try

    End Sub

    '----------------------------------------------------------------------------
    '	Purpose:	Delete one or more records from the database
    '	Accessor:	INTERNAL
    '	Aggregate:	SINGLE
    '	Arity:		MANY
    ' (describes the data access code in terms of UML-like relationships with the underlying database structure)
    '----------------------------------------------------------------------------
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' Runs inside stTransaction with equality criteria only. With no parameters every row in
        ' Photos is removed, and a rollback restores them.
        Try

            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim aiCriteria As New List(Of String)

            strSQL = "DELETE FROM [Photos]"

            ' Setup the WHERE clause for each parameter
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                aiCriteria.Add("[" + aspParam.ParameterName.Trim("@"c) + "] = " + aspParam.ParameterName)
            Next

            If (aiCriteria.Count > 0) Then strSQL &= " WHERE " & Join(aiCriteria.ToArray, " AND ")

            ' Create the command object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15 ' 15 seconds
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As ThreadAbortException

            ' Rethrow the ThreadAbortException - This is caused by ASP.NET
            '  when it kills threads which don't terminate within the timeout period
            Throw

        Catch ex As Exception

            ' Some other error occured. Package it up and re-throw it so we can see it in the browser
            Throw New ApplicationException("clsRalbetoDbPhotos.Delete: Error deleting data from table ""Photos"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " Lookup Methods "

    '----------------------------------------------------------------------------
    '	Purpose:	Return a DataRow object from a DataTable containing the requested fields
    '	Accessor:	INTERNAL
    '	Aggregate:	SINGLE
    '	Arity:		MANY
    ' (describes the data access code in terms of UML-like relationships with the underlying database structure)
    '----------------------------------------------------------------------------
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtPhotos, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrPhotos

        ' Filters rows already held in dtTable in memory; the database is not queried. Returns the
        ' first row Select yields, or Nothing when none match. With no parameters the filter is
        ' empty, so the first row of the table is returned.
        Dim alCriteria As New List(Of String)

        Try

            ' Setup the DataFilter property of the DataTable
            For Each aspParam As SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' The order of these type tests matters. A numeric string such as "12" is caught
                ' by the String branch and compared as the text '12'. Boolean and Date values get
                ' their own literal forms before IsNumeric is asked.
                If TypeOf aspParam.Value Is String Then
                    ' Strings are compared with =, not LIKE, and a single quote is doubled for the
                    ' filter expression syntax. For example, A'B is written as 'A''B'.
                    alCriteria.Add(aspParam.ParameterName.Substring(1) & " = '" & CType(aspParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf aspParam.Value Is Boolean Then
                    alCriteria.Add(aspParam.ParameterName.Substring(1) & " = " & CType(aspParam.Value, Boolean).ToString)
                ElseIf TypeOf aspParam.Value Is Date Then
                    ' Invariant formatting gives the month-first general pattern inside #
                    ' delimiters, which the filter parser reads the same way whatever the machine
                    ' culture.
                    alCriteria.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
                ElseIf IsNumeric(aspParam.Value) Then
                    ' Invariant number format keeps '.' as the decimal separator. For example, 2.5
                    ' is written as 2.5 and never as 2,5, which the filter parser would misread.
                    alCriteria.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
                ElseIf TypeOf aspParam.Value Is System.Guid Then
                    alCriteria.Add(aspParam.ParameterName.Substring(1) & " = '" & aspParam.Value.ToString & "'")
                Else
                    ' A DBNull value, which ParamSource, ParamDeliveryEventID, ParamReturnID and
                    ' ParamCompanyName produce for a missing value, ends up here and raises this
                    ' error.
                    Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' Apply the filter and return the selected DataRows
            Dim adrPhotoss() As clsRalbetoDrPhotos = CType(dtTable.Select(String.Join(" AND ", alCriteria.ToArray)), clsRalbetoDrPhotos())
            If adrPhotoss Is Nothing OrElse adrPhotoss.Length = 0 Then Return Nothing
            Return adrPhotoss(0)

        Catch ex As ThreadAbortException

            ' Rethrow the ThreadAbortException - This is caused by ASP.NET
            '  when it kills threads which don't terminate within the timeout period
            Throw

        Catch ex As Exception

            ' Some other error occured. Package it up and re-throw it so we can see it in the browser
            Throw New ApplicationException("clsRalbetoDbPhotos.LookupDataRowFromTable: Error filtering data in table ""Photos"": " & ex.Message, ex)

        End Try

    End Function

    '----------------------------------------------------------------------------
    '	Purpose:	Return a DataTable object from a DataTable containing the requested fields
    '				This is useful when we want to create multiple search criteria,
    '				or do more complex searching than the DataView Find() method suppports
    '	Accessor:	INTERNAL
    '	Aggregate:	SINGLE
    '	Arity:		MANY
    ' (describes the data access code in terms of UML-like relationships with the underlying database structure)
    '----------------------------------------------------------------------------
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtPhotos, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPhotos

        ' Uses the same criteria rules as LookupDataRowFromTable. The result is always a new
        ' table. With no matches it has no rows, and with no parameters it holds a copy of every
        ' row.
        Dim alCriteria As New List(Of String)

        Try

            ' Setup the DataFilter property of the DataTable
            For Each aspParam As SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If TypeOf aspParam.Value Is String Then
                    alCriteria.Add(aspParam.ParameterName.Substring(1) & " = '" & CType(aspParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf aspParam.Value Is Boolean Then
                    alCriteria.Add(aspParam.ParameterName.Substring(1) & " = " & CType(aspParam.Value, Boolean).ToString)
                ElseIf TypeOf aspParam.Value Is Date Then
                    alCriteria.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
                ElseIf IsNumeric(aspParam.Value) Then
                    alCriteria.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
                ElseIf TypeOf aspParam.Value Is System.Guid Then
                    alCriteria.Add(aspParam.ParameterName.Substring(1) & " = '" & aspParam.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' Select the matching rows
            Dim adrPhotoss() As clsRalbetoDrPhotos = CType(dtTable.Select(String.Join(" AND ", alCriteria.ToArray)), clsRalbetoDrPhotos())

            ' Copy the rows to a new DataTable
            Dim dtResult As New clsRalbetoDtPhotos
            If Not adrPhotoss Is Nothing Then
                Dim drPhotos As clsRalbetoDrPhotos
                For Each drPhotos In adrPhotoss
                    ' ImportRow copies values and row state into dtResult, so edits to the
                    ' returned rows do not reach the rows of dtTable.
                    dtResult.ImportRow(drPhotos)
                Next
            End If

            ' Return the filtered DataTable to the caller
            Return dtResult

        Catch ex As ThreadAbortException

            ' Rethrow the ThreadAbortException - This is caused by ASP.NET
            '  when it kills threads which don't terminate within the timeout period
            Throw

        Catch ex As Exception

            ' Some other error occured. Package it up and re-throw it so we can see it in the browser
            Throw New ApplicationException("clsRalbetoDbPhotos.LookupDataTableFromTable: Error filtering data in table ""Photos"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region " Input Parameter Methods "

    '----------------------------------------------------------------------------
    ' Purpose:	Provides an @PhotoID SqlParameter instance
    ' Notes:	The PhotoID column is the primary key in the Photos table
    '----------------------------------------------------------------------------
    Friend Shared Function ParamPhotoID(ByVal intPhotoID As Integer) As SqlParameter
        Dim sqlParam As New SqlParameter
        sqlParam.ParameterName = "@PhotoID"
        sqlParam.SqlDbType = SqlDbType.Int
        sqlParam.Value = intPhotoID
        Return sqlParam
    End Function

    '----------------------------------------------------------------------------
    ' Purpose:	Provides an @VehicleID SqlParameter instance
    ' Notes:	The VehicleID column refers to a vehicle
    '----------------------------------------------------------------------------
    Friend Shared Function ParamVehicleID(ByVal intVehicleID As Integer) As SqlParameter
        Dim sqlParam As New SqlParameter
        sqlParam.ParameterName = "@VehicleID"
        sqlParam.SqlDbType = SqlDbType.Int
        sqlParam.Value = intVehicleID
        Return sqlParam
    End Function

    '----------------------------------------------------------------------------
    ' Purpose:	Provides an @EmployeeID SqlParameter instance
    ' Notes:	The EmployeeID column refers to an employee
    '----------------------------------------------------------------------------
    Friend Shared Function ParamEmployeeID(ByVal intEmployeeID As Integer) As SqlParameter
        Dim sqlParam As New SqlParameter
        sqlParam.ParameterName = "@EmployeeID"
        sqlParam.SqlDbType = SqlDbType.Int
        sqlParam.Value = intEmployeeID
        Return sqlParam
    End Function

    ''' <summary>
    ''' Purpose:	Provides an @Source SqlParameter instance
    ''' Notes:	The Source column indicates what the image is associated with.
    ''' A missing value is passed to the database as NULL.
    ''' </summary>
    Friend Shared Function ParamSource(ByVal intSource As Integer?) As SqlParameter
        Dim sqlParam As New SqlParameter
        sqlParam.ParameterName = "@Source"
        sqlParam.SqlDbType = SqlDbType.Int
        ' A parameter whose Value is Nothing counts as not supplied, so a missing value is sent as
        ' DBNull instead.
        If Not intSource.HasValue Then
            sqlParam.Value = DBNull.Value
        Else
            ' HasValue is true here, so boxing stores a plain Integer, which the numeric branch of
            ' the lookup filters accepts.
            sqlParam.Value = intSource
        End If
        Return sqlParam
    End Function

    ''' <summary>
    ''' Purpose:	Provides an @InvoiceNo SqlParameter instance
    ''' Notes:	The InvoiceNo column holds the invoice number associated with the delivery event. 
    '''			This type is a string field and maps to an underlying varchar type in the database.
    ''' </summary>
    Friend Shared Function ParamInvoiceNo(ByVal strInvoiceNo As String) As SqlParameter
        Dim sqlParam As New SqlParameter
        sqlParam.ParameterName = "@InvoiceNo"
        sqlParam.SqlDbType = SqlDbType.VarChar
        sqlParam.Value = strInvoiceNo
        Return sqlParam
    End Function

    '----------------------------------------------------------------------------
    ' Purpose:	Provides an @InvoiceNo SqlParameter instance intended to be used as part of a Like statement
    ' Notes:	The InvoiceNo column holds the invoice number associated with the delivery event. 
    '			This type is a string field and maps to an underlying varchar type in the database.
    '----------------------------------------------------------------------------
    Friend Shared Function LikeParamInvoiceNo(ByVal strInvoiceNo As String) As SqlParameter
        Dim sqlParam As New SqlParameter
        sqlParam.ParameterName = "@InvoiceNo"
        sqlParam.SqlDbType = SqlDbType.VarChar
        ' The value is wrapped in % on both sides to match anywhere, and a literal %, _ or [ is
        ' escaped as [%], [_] or [[]. For example, "A%1" becomes "%A[%]1%". An empty string gives
        ' "%%", which matches every non-NULL value. strInvoiceNo must not be Nothing, since
        ' Replace is called on it.
        sqlParam.Value = "%" & EscapeLikeWildcards(strInvoiceNo) & "%"
        Return sqlParam
    End Function

    ''' <summary>
    ''' Purpose:	Provides an @TimeStamp SqlParameter instance
    ''' Notes:	The TimeStamp column is the date and time of the image
    '''			This type is a date/time type and maps to an underlying datetime type in the database.
    ''' </summary>
    Friend Shared Function ParamTimeStamp(ByVal dtTimeStamp As DateTime) As SqlParameter
        Dim sqlParam As New SqlParameter
        sqlParam.ParameterName = "@TimeStamp"
        ' The SQL datetime type covers a narrower range than DateTime. An uninitialised
        ' DateTime.MinValue falls outside it and is rejected when the command runs.
        sqlParam.SqlDbType = SqlDbType.DateTime
        sqlParam.Value = dtTimeStamp
        Return sqlParam
    End Function

    '----------------------------------------------------------------------------
    ' Purpose:	Provides an @Image SqlParameter instance
    ' Notes:	The Image column holds the photo as a byte array.
    '			This type maps to an underlying image type in the database.
    '----------------------------------------------------------------------------
    Friend Shared Function ParamImage(ByVal abytImage As Byte()) As SqlParameter
        Dim sqlParam As New SqlParameter
        sqlParam.ParameterName = "@Image"
        sqlParam.SqlDbType = SqlDbType.Image
        sqlParam.Value = abytImage
        Return sqlParam
    End Function

    '----------------------------------------------------------------------------
    ' Purpose:	Provides an @DeliveryEventID SqlParameter instance
    ' Notes:	The DeliveryEventID column refers to a delivery event
    '			A missing value is passed to the database as NULL.
    '----------------------------------------------------------------------------
    Friend Shared Function ParamDeliveryEventID(ByVal intDeliveryEventID As Integer?) As SqlParameter
        Dim sqlParam As New SqlParameter
        sqlParam.ParameterName = "@DeliveryEventID"
        sqlParam.SqlDbType = SqlDbType.Int
        ' A Value of Nothing would leave the parameter unsupplied, so a missing ID is sent as
        ' DBNull.
        If Not intDeliveryEventID.HasValue Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = intDeliveryEventID
        End If
        Return sqlParam
    End Function

    ''' <summary>
    ''' Purpose:	Provides an @ReturnID SqlParameter instance
    ''' Notes:	The ReturnID column refers to a product return
    ''' A missing value is passed to the database as NULL.
    ''' </summary>
    Friend Shared Function ParamReturnID(ByVal intReturnID As Integer?) As SqlParameter
        Dim sqlParam As New SqlParameter
        sqlParam.ParameterName = "@ReturnID"
        sqlParam.SqlDbType = SqlDbType.Int
        ' A Value of Nothing would leave the parameter unsupplied, so a missing ID is sent as
        ' DBNull.
        If Not intReturnID.HasValue Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = intReturnID
        End If
        Return sqlParam
    End Function

    '----------------------------------------------------------------------------
    ' Purpose:	Provides an @CompanyName SqlParameter instance
    ' Notes:	The CompanyName column can either be null or a company name.
    '			This type is a string field and maps to an underlying varchar type in the database.
    '----------------------------------------------------------------------------
    Friend Shared Function ParamCompanyName(ByVal strCompanyName As String) As SqlParameter
        Dim sqlParam As New SqlParameter
        sqlParam.ParameterName = "@CompanyName"
        sqlParam.SqlDbType = SqlDbType.VarChar
        ' Nothing is mapped to DBNull so the column can be written as NULL. A Value of Nothing
        ' would leave the parameter unsupplied.
        If strCompanyName Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strCompanyName
        End If
        Return sqlParam
    End Function

    '----------------------------------------------------------------------------
    ' Purpose:	Provides an @CompanyName SqlParameter instance intended to be used as part of a Like statement
    ' Notes:	The CompanyName column can either be null or a company name.
    '			This type is a string field and maps to an underlying varchar type in the database.
    '----------------------------------------------------------------------------
    Friend Shared Function LikeParamCompanyName(ByVal strCompanyName As String) As SqlParameter
        Dim sqlParam As New SqlParameter
        sqlParam.ParameterName = "@CompanyName"
        sqlParam.SqlDbType = SqlDbType.VarChar
        ' Same wrapping as LikeParamInvoiceNo: "A%1" becomes "%A[%]1%" and "" becomes "%%".
        ' strCompanyName must not be Nothing, since Replace is called on it.
        sqlParam.Value = "%" & EscapeLikeWildcards(strCompanyName) & "%"
        Return sqlParam
    End Function
#End Region

#Region " Typed DataTable "

    Partial Friend Class clsRalbetoDtPhotos
        Inherits TypedTableBase(Of clsRalbetoDrPhotos)

        Public Event PhotosRowChanging As PhotosRowChangeEventHandler

        Public Sub New()
            Me.TableName = "Photos"
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' table.DataSet must not be Nothing, since its settings are read. CaseSensitive, Locale
        ''' and Namespace are set only when they differ from the DataSet's, so matching settings
        ''' keep following the DataSet. Locales are compared by culture name.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            Me.TableName = table.TableName
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If table.Locale.ToString() <> table.DataSet.Locale.ToString() Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        Public ReadOnly Property PhotoIDColumn() As DataColumn
            Get
                Return m_dcPhotoID
            End Get
        End Property

        Public ReadOnly Property VehicleIDColumn() As DataColumn
            Get
                Return m_dcVehicleID
            End Get
        End Property

        Public ReadOnly Property EmployeeIDColumn() As DataColumn
            Get
                Return m_dcEmployeeID
            End Get
        End Property

        Public ReadOnly Property SourceColumn() As DataColumn
            Get
                Return m_dcSource
            End Get
        End Property

        Public ReadOnly Property InvoiceNoColumn() As DataColumn
            Get
                Return m_dcInvoiceNo
            End Get
        End Property

        Public ReadOnly Property TimeStampColumn() As DataColumn
            Get
                Return m_dcTimeStamp
            End Get
        End Property

        Public ReadOnly Property ImageColumn() As DataColumn
            Get
                Return m_dcImage
            End Get
        End Property

        Public ReadOnly Property DeliveryEventIDColumn() As DataColumn
            Get
                Return m_dcDeliveryEventID
            End Get
        End Property

        Public ReadOnly Property ReturnIDColumn() As DataColumn
            Get
                Return m_dcReturnID
            End Get
        End Property

        Public ReadOnly Property CompanyNameColumn() As DataColumn
            Get
                Return m_dcCompanyName
            End Get
        End Property

        ''' <summary>
        ''' Rows.Count includes rows marked Deleted until their changes are accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' index follows the order of Rows. An index outside 0 to Count - 1 throws from Rows.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrPhotos
            Get
                Return CType(Me.Rows(index), clsRalbetoDrPhotos)
            End Get
        End Property

    End Class

#End Region

End Class
