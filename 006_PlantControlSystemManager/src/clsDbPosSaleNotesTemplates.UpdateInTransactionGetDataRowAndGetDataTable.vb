Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosSaleNotesTemplates
    '**
    '** Partial class definition
    '**
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '** Constants
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '**
    '** Field name constants
    '**

    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '** Update() - Passing SaleNotesTemplateID and value update method
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '''<summary>
    '''This method updates the requested record in table PosSaleNotesTemplates, based on the passed SaleNotesTemplateID.
    '''</summary>
    Friend Overloads Shared Sub Update(
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction,
        ByVal intSaleNotesTemplateID As System.Int32,
        ByVal strSaleNotesTemplateText As System.String)
        Try
            Dim strSql As String = "UPDATE [PosSaleNotesTemplates]" &
                                   " SET" &
                                   " [SaleNotesTemplateText] = @SaleNotesTemplateText" &
                                   " WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID"
            ' This runs on the caller's connection and transaction: the connection must already be
            ' open, and the transaction, if given, must belong to it. Nothing here opens, commits
            ' or closes either of them.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                ' Seconds. A statement running longer raises a timeout error, which the handler
                ' below wraps.
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.Add("@SaleNotesTemplateID", SqlDbType.Int).Value = intSaleNotesTemplateID
                ' Size is not set, so it is taken from the value. Nothing as the text leaves the
                ' parameter without a value and the statement fails; DBNull.Value stores NULL.
                cmdToExecute.Parameters.Add("@SaleNotesTemplateText", SqlDbType.NVarChar).Value = strSaleNotesTemplateText

                ' The affected row count is ignored: an ID with no matching row changes nothing
                ' and raises no error.
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not turned into an ApplicationException
            ' by the general handler below.
            Throw
        Catch exc As Exception
            ' Every other failure, SqlException and timeouts included, reaches the caller as
            ' ApplicationException with this prefix; the original is kept as InnerException.
            Throw New System.ApplicationException( _
                "clsDbPosSaleNotesTemplates.Update: " &
                "Error updating record in table ""PosSaleNotesTemplates"": " & exc.Message, exc)
        End Try
    End Sub

    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '** Update() - Passing a typed data row
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '''<summary>
    '''This method updates the requested record in table PosSaleNotesTemplates, based on the passed typed data row.
    '''</summary>
    Friend Overloads Shared Sub Update(
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction,
        ByVal drRow As clsDbPosSaleNotesTemplates.clsDrPosSaleNotesTemplates)
        Try
            Dim strSql As String = "UPDATE [PosSaleNotesTemplates]" &
                                   " SET" &
                                   " [SaleNotesTemplateText] = @SaleNotesTemplateText" &
                                   " WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID"
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' Item returns the row's current values, so an ID edited in memory selects the row
                ' with the new ID. DBNull in the text column writes NULL.
                cmdToExecute.Parameters.Add("@SaleNotesTemplateID", SqlDbType.Int).Value = drRow.Item(FieldNameSaleNotesTemplateID)
                cmdToExecute.Parameters.Add("@SaleNotesTemplateText", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSaleNotesTemplateText)

                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException( _
                "clsDbPosSaleNotesTemplates.Update: " &
                "Error updating record in table ""PosSaleNotesTemplates"": " & exc.Message, exc)
        End Try
    End Sub

    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '** Update() - Passing SaleNotesTemplateID and dynamic set of SqlParameters
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '''<summary>
    '''This method updates the requested record in table PosSaleNotesTemplates, based on the passed values.
    '''</summary>
    Friend Overloads Shared Sub Update(
        ByVal scConnection As SqlConnection,
        ByVal stTransaction As SqlTransaction,
        ByVal intSaleNotesTemplateID As System.Int32,
        ByVal ParamArray aspParams() As SqlParameter)
        Dim strSql As String
        Dim aryParamStrings As New List(Of String)

        Try
            '** Construct the list of parameters from the passed parameter set
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This throw sits inside the Try, so the caller receives it wrapped in a
                    ' second ApplicationException with the "Update:" prefix and this one as
                    ' InnerException. Nothing has been sent to the server at this point.
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Each parameter name becomes a column name, so names must match columns of
                    ' PosSaleNotesTemplates. For example, "@SaleNotesTemplateText" yields
                    ' "[SaleNotesTemplateText] = @SaleNotesTemplateText". At least one parameter
                    ' is needed: with none, the SET list is empty and the statement fails on
                    ' execute.
                    aryParamStrings.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            strSql = "UPDATE [PosSaleNotesTemplates]" &
                     " SET " & String.Join(", ", aryParamStrings.ToArray) &
                     " WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.Add("@SaleNotesTemplateID", SqlDbType.Int).Value = intSaleNotesTemplateID
                ' A SqlParameter can belong to only one parameter collection at a time, and this
                ' command keeps these objects in its collection. Passing the same parameter
                ' objects to a later call therefore fails, so new ones must be built each time.
                ' The list must not carry @SaleNotesTemplateID, since this method adds that
                ' parameter itself.
                cmdToExecute.Parameters.AddRange(aspParams)

                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException( _
                "clsDbPosSaleNotesTemplates.Update: " &
                "Error updating record in table ""PosSaleNotesTemplates"": " & exc.Message, exc)
        End Try
    End Sub

    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '** GetDataRow() - Get one typed data row in a typed data table based on field value equals.
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '''<summary>
    '''This method gets a single typed data row based on field value equals.
    '''</summary>
    Friend Overloads Shared Function GetDataRow() As clsDbPosSaleNotesTemplates.clsDrPosSaleNotesTemplates
        Dim drReturn As clsDbPosSaleNotesTemplates.clsDrPosSaleNotesTemplates = Nothing

        Try
            Dim strSql As String = "SELECT [SaleNotesTemplateID]," &
                                   " [SaleNotesTemplateText]" &
                                   " FROM [PosSaleNotesTemplates]"

            ' Each read opens its own connection and closes it on leaving the Using block, so
            ' reads are not part of a SqlTransaction the caller holds for Update.
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        Using dtToReturn As clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates = New clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
                            ' Fill matches result columns to the typed table's columns by name, so
                            ' the SELECT list must keep the same names as those columns.
                            daAdapter.Fill(dtToReturn)
                            If (dtToReturn.Rows.Count > 0) Then
                                ' With no WHERE and no ORDER BY this returns whichever row the
                                ' server delivers first, or Nothing for an empty table.
                                drReturn = dtToReturn.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException( _
                "clsDbPosSaleNotesTemplates.GetDataRow: " &
                "Error retrieving data from table ""PosSaleNotesTemplates"": " & exc.Message, exc)
        End Try

        Return drReturn
    End Function

    '''<summary>
    '''This method gets a single typed data row based on field value equals.
    '''</summary>
    Friend Overloads Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDbPosSaleNotesTemplates.clsDrPosSaleNotesTemplates
        Dim drReturn As clsDbPosSaleNotesTemplates.clsDrPosSaleNotesTemplates = Nothing

        Try
            Dim strSql As String
            Dim aryParamStrings As New List(Of String)

            '** Construct the basic SQL
            strSql = "SELECT [SaleNotesTemplateID]," &
                     " [SaleNotesTemplateText]" &
                     " FROM [PosSaleNotesTemplates]"

            '** Construct the list of parameters from the passed parameter set
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Same name-to-column mapping as in Update: "@SaleNotesTemplateID" becomes
                    ' "[SaleNotesTemplateID] = @SaleNotesTemplateID". Several parameters are
                    ' joined with AND, so a row must satisfy all of them.
                    aryParamStrings.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            '** Add our built-up WHERE clause to the coded SQL.
            If (aryParamStrings.Count > 0) Then
                ' With no parameters no WHERE is added and the query reads the whole table.
                strSql &= " WHERE " & Join(aryParamStrings.ToArray, " AND ")
            End If

            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        Using dtToReturn As clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates = New clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
                            daAdapter.Fill(dtToReturn)
                            If (dtToReturn.Rows.Count > 0) Then
                                ' Only the first row is kept. Without ORDER BY the server decides
                                ' which matching row comes first; Nothing is returned when none
                                ' match.
                                drReturn = dtToReturn.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException( _
                "clsDbPosSaleNotesTemplates.GetDataRow: " &
                "Error retrieving data from table ""PosSaleNotesTemplates"": " & exc.Message, exc)
        End Try

        Return drReturn
    End Function

    '''<summary>
    '''This method gets a single typed data row based on field value like.
    '''</summary>
    Friend Overloads Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDbPosSaleNotesTemplates.clsDrPosSaleNotesTemplates
        Dim drReturn As clsDbPosSaleNotesTemplates.clsDrPosSaleNotesTemplates = Nothing

        Try
            Dim strSql As String
            Dim aryParamStrings As New List(Of String)

            '** Construct the basic SQL
            strSql = "SELECT [SaleNotesTemplateID]," &
                     " [SaleNotesTemplateText]" &
                     " FROM [PosSaleNotesTemplates]"

            '** Construct the list of parameters from the passed parameter set
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The choice is made by the .NET type of Value, not by SqlDbType. A String
                    ' gets LIKE, so the caller supplies the wildcards, e.g. "%cash%" for a partial
                    ' match. Without % or _ it acts as a plain equality test, and any %, _ or [ in
                    ' the text acts as a wildcard. Any other value, DBNull.Value included, gets
                    ' "=", and a comparison with NULL matches no row under ANSI_NULLS.
                    If TypeOf spParam.Value Is String Then
                        aryParamStrings.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        aryParamStrings.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            '** Add our built-up WHERE clause to the coded SQL.
            If (aryParamStrings.Count > 0) Then
                strSql &= " WHERE " & Join(aryParamStrings.ToArray, " AND ")
            End If

            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        Using dtToReturn As clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates = New clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
                            daAdapter.Fill(dtToReturn)
                            If (dtToReturn.Rows.Count > 0) Then
                                drReturn = dtToReturn.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException( _
                "clsDbPosSaleNotesTemplates.GetDataRow: " &
                "Error retrieving data from table ""PosSaleNotesTemplates"": " & exc.Message, exc)
        End Try

        Return drReturn
    End Function

    '''<summary>
    '''This method gets a single typed data row based on field value equals.
    '''</summary>
    Friend Overloads Shared Function GetDataRow(
        ByVal intSaleNotesTemplateID As System.Int32) As clsDbPosSaleNotesTemplates.clsDrPosSaleNotesTemplates
        Dim drReturn As clsDbPosSaleNotesTemplates.clsDrPosSaleNotesTemplates = Nothing

        Try
            Dim strSql As String = "SELECT [SaleNotesTemplateID]," &
                                   " [SaleNotesTemplateText]" &
                                   " FROM [PosSaleNotesTemplates]" &
                                   " WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID"

            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' AddWithValue infers SqlDbType.Int from the Int32 argument.
                    cmdToExecute.Parameters.AddWithValue("@SaleNotesTemplateID", intSaleNotesTemplateID)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        Using dtToReturn As clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates = New clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
                            daAdapter.Fill(dtToReturn)
                            If (dtToReturn.Rows.Count > 0) Then
                                ' Nothing when no row has this ID; if several do, only the first
                                ' is returned.
                                drReturn = dtToReturn.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException( _
                "clsDbPosSaleNotesTemplates.GetDataRow: " &
                "Error retrieving data from table ""PosSaleNotesTemplates"": " & exc.Message, exc)
        End Try

        Return drReturn
    End Function

    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '** GetDataTable() - Get data in a typed data table but don't specify the order by.
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '''<summary>
    '''This method gets all rows in table PosSaleNotesTemplates, ordered as per the default sort, and places the result set in a typed data 
    '''table.
    '''</summary>
    Friend Overloads Shared Function GetDataTable() As clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
        Dim dtToReturn As clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates

        Try
            Dim strSql As String = "SELECT [SaleNotesTemplateID]," &
                                   " [SaleNotesTemplateText]" &
                                   " FROM [PosSaleNotesTemplates]"

            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        ' The table is created before Fill, so an empty result returns an empty
                        ' table, never Nothing.
                        dtToReturn = New clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
                        daAdapter.Fill(dtToReturn)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException( _
                "clsDbPosSaleNotesTemplates.GetDataTable: " &
                "Error retrieving data from table ""PosSaleNotesTemplates"": " & exc.Message, exc)
        End Try

        ' dtToReturn is assigned only inside the Try, and every failure throws, so this return
        ' always sees a filled table.
        Return dtToReturn
    End Function

    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '** GetDataTableSort() - Get data in a typed data table passing a literal for the order by.
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '''<summary>
    '''This method gets all rows in table PosSaleNotesTemplates, ordered by the passed field list ordering, and places the result set in a 
    '''typed data table.
    '''</summary>
    Friend Overloads Shared Function GetDataTableSort(
        ByVal strOrderBy As String) As clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
        Dim dtToReturn As clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates

        Try
            ' strOrderBy is SQL text placed after ORDER BY as written, e.g.
            ' "[SaleNotesTemplateText], [SaleNotesTemplateID] DESC".
            Dim strSql As String = "SELECT [SaleNotesTemplateID]," &
                                   " [SaleNotesTemplateText]" &
                                   " FROM [PosSaleNotesTemplates]" &
                                   " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        dtToReturn = New clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
                        daAdapter.Fill(dtToReturn)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException( _
                "clsDbPosSaleNotesTemplates.GetDataTable: " &
                "Error retrieving data from table ""PosSaleNotesTemplates"": " & exc.Message, exc)
        End Try

        Return dtToReturn
    End Function

    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '** GetDataTable() - Get data in a typed data table with a WHERE clause of field equals.
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '''<summary>
    '''This method gets all rows in table PosSaleNotesTemplates, ordered as per the default sort, and places the result set in a typed data 
    '''table. The data table will contain only those rows that match the WHERE clause of field equals.
    '''</summary>
    Friend Overloads Shared Function GetDataTable(
        ByVal ParamArray aspParams() As SqlParameter) As clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
        Dim dtToReturn As clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates

        Try
            Dim strSql As String
            Dim aryParamStrings As New List(Of String)

            '** Construct the basic SQL
            strSql = "SELECT [SaleNotesTemplateID]," &
                     " [SaleNotesTemplateText]" &
                     " FROM [PosSaleNotesTemplates]"

            '** Construct the list of parameters from the passed parameter set
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' DBNull.Value as a value gives "= NULL", which matches no row under
                    ' ANSI_NULLS.
                    aryParamStrings.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            '** Add our built-up WHERE clause to the coded SQL.
            If (aryParamStrings.Count > 0) Then
                strSql &= " WHERE " & Join(aryParamStrings.ToArray, " AND ")
            End If

            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        dtToReturn = New clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
                        daAdapter.Fill(dtToReturn)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException( _
                "clsDbPosSaleNotesTemplates.GetDataTable: " &
                "Error retrieving data from table ""PosSaleNotesTemplates"": " & exc.Message, exc)
        End Try

        Return dtToReturn
    End Function

    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '** GetDataTableSort() - Get data in a typed data table with a WHERE clause of field equals passing a literal for the order by.
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '''<summary>
    '''This method gets all rows in table PosSaleNotesTemplates, ordered by the passed field list ordering, and places the result set in a typed 
    '''data table. The data table will contain only those rows that match the WHERE clause of field equals.
    '''</summary>
    Friend Overloads Shared Function GetDataTableSort(
        ByVal strOrderBy As String,
        ByVal ParamArray aspParams() As SqlParameter) As clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
        Dim dtToReturn As clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates

        Try
            Dim strSql As String
            Dim aryParamStrings As New List(Of String)

            '** Construct the basic SQL
            strSql = "SELECT [SaleNotesTemplateID]," &
                     " [SaleNotesTemplateText]" &
                     " FROM [PosSaleNotesTemplates]"

            '** Construct the list of parameters from the passed parameter set
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    aryParamStrings.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            '** Add our built-up WHERE clause to the coded SQL.
            If (aryParamStrings.Count > 0) Then
                strSql &= " WHERE " & Join(aryParamStrings.ToArray, " AND ")
            End If

            ' ORDER BY has to follow the WHERE clause, so it is appended only after the filter is
            ' built; strOrderBy follows the same rules as in the single-argument GetDataTableSort.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        dtToReturn = New clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
                        daAdapter.Fill(dtToReturn)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException( _
                "clsDbPosSaleNotesTemplates.GetDataTable: " &
                "Error retrieving data from table ""PosSaleNotesTemplates"": " & exc.Message, exc)
        End Try

        Return dtToReturn
    End Function

    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '** GetDataTableLike() - Get data in a typed data table with a WHERE clause of field like.
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '''<summary>
    '''This method gets all rows in table PosSaleNotesTemplates, ordered as per the default sort, and places the result set in a typed data 
    '''table. The data table will contain only those rows that match the WHERE clause of field like.
    '''</summary>
    Friend Overloads Shared Function GetDataTableLike(
        ByVal ParamArray aspParams() As SqlParameter) As clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
        Dim dtToReturn As clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates

        Try
            Dim strSql As String
            Dim aryParamStrings As New List(Of String)

            '** Construct the basic SQL
            strSql = "SELECT [SaleNotesTemplateID]," &
                     " [SaleNotesTemplateText]" &
                     " FROM [PosSaleNotesTemplates]"

            '** Construct the list of parameters from the passed parameter set
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Same rule as in GetDataRowLike: String values get LIKE with caller-supplied
                    ' wildcards, e.g. "%cash%"; every other value, DBNull.Value included, gets
                    ' "=".
                    If TypeOf spParam.Value Is String Then
                        aryParamStrings.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        aryParamStrings.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            '** Add our built-up WHERE clause to the coded SQL.
            If (aryParamStrings.Count > 0) Then
                strSql &= " WHERE " & Join(aryParamStrings.ToArray, " AND ")
            End If

            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        dtToReturn = New clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
                        daAdapter.Fill(dtToReturn)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException( _
                "clsDbPosSaleNotesTemplates.GetDataTable: " &
                "Error retrieving data from table ""PosSaleNotesTemplates"": " & exc.Message, exc)
        End Try

        Return dtToReturn
    End Function

    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '** GetDataTableLikeSort() - Get data in a typed data table with a WHERE clause of field like passing a literal for the order by.
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '''<summary>
    '''This method gets all rows in table PosSaleNotesTemplates, ordered by the passed field list ordering, and places the result set in a 
    '''typed data table. The data table will contain only those rows that match the WHERE clause of field like.
    '''</summary>
    Friend Overloads Shared Function GetDataTableLikeSort(
        ByVal strOrderBy As String,
        ByVal ParamArray aspParams() As SqlParameter) As clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
        Dim dtToReturn As clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates

        Try
            Dim strSql As String
            Dim aryParamStrings As New List(Of String)

            '** Construct the basic SQL
            strSql = "SELECT [SaleNotesTemplateID]," &
                     " [SaleNotesTemplateText]" &
                     " FROM [PosSaleNotesTemplates]"

            '** Construct the list of parameters from the passed parameter set
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Same rule as in GetDataTableLike. The ORDER BY below is appended after this
                    ' WHERE clause.
                    If TypeOf spParam.Value Is String Then
                        aryParamStrings.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        aryParamStrings.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            '** Add our built-up WHERE clause to the coded SQL.
            If (aryParamStrings.Count > 0) Then
                strSql &= " WHERE " & Join(aryParamStrings.ToArray, " AND ")
            End If

            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        dtToReturn = New clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
                        daAdapter.Fill(dtToReturn)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException( _
                "clsDbPosSaleNotesTemplates.GetDataTable: " &
                "Error retrieving data from table ""PosSaleNotesTemplates"": " & exc.Message, exc)
        End Try

        Return dtToReturn
    End Function

    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '** GetDataTable() - Get data in a typed data table with a WHERE clause based on field equals.
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '''<summary>
    '''This method gets all rows in table PosSaleNotesTemplates, ordered as per the default sort, and places the result set in a typed data 
    '''table. The data table will contain only those rows that match the WHERE clause of field equals.
    '''</summary>
    Friend Overloads Shared Function GetDataTable(
        ByVal intSaleNotesTemplateID As System.Int32) As clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
        Dim dtToReturn As clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates

        Try
            ' Returns an empty table, not Nothing, when no row has this ID.
            Dim strSql As String = "SELECT [SaleNotesTemplateID]," &
                                   " [SaleNotesTemplateText]" &
                                   " FROM [PosSaleNotesTemplates]" &
                                   " WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID"

            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddWithValue("@SaleNotesTemplateID", intSaleNotesTemplateID)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        dtToReturn = New clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
                        daAdapter.Fill(dtToReturn)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New System.ApplicationException( _
                "clsDbPosSaleNotesTemplates.GetDataTable: " &
                "Error retrieving data from table ""PosSaleNotesTemplates"": " & exc.Message, exc)
        End Try

        Return dtToReturn
    End Function

End Class
