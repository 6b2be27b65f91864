Option Explicit On
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbMSABoningData

#Region "Fill, FillBy, and FillByWithPaging"

    ''' -------------------------------------------------------------------------
    ''' <summary>
    ''' This routine fills a MSABoningData data set passed in as an argument using a
    ''' WHERE clause built in the code using passed-in key values and a passed-in
    ''' ORDER BY clause.
    ''' Must be passed:
    ''' - the data set to be filled,
    ''' - the ORDER BY clause to be used,
    ''' - an open SqlConnection to the database, and
    ''' - the key fields used to specify the WHERE clause.
    ''' </summary>
    ''' -------------!!!<revision-history>-----------------------------------------
    ''' <para>
    ''' Table Version:	V15
    ''' Last Revision: 	Before 6/17/2014
    ''' </para>
    '''
    ''' -------------!!!</revision-history>----------------------------------------
    Friend Shared Sub FillSort( _
                    ByVal dsDataSet As DataSet, _
                    ByVal strOrderBy As String, _
                    ByVal scConnection As SqlConnection, _
                    ByVal intfldMSABoningGroupID As Integer, _
                    ByVal strfldMSAMuscleCode As String, _
                    ByVal strfldMSAMuscleHangType As String)

        Try
            ' ORDER BY cannot be sent as a parameter, so it is pasted into the SQL text. Only
            ' column names, each with an optional ASC or DESC, pass, e.g. "[fldMSAMuscleCode]
            ' DESC, [fldMSAMuscleHangType]". Quotes, semicolons, dashes and parentheses are
            ' rejected. An empty string fails because the pattern needs at least one character.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then _
                    Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            ' This column list is repeated in every SELECT in this class. A column added to or
            ' removed from the table has to be changed in each copy, or the overloads will fill
            ' different shapes into the same "MSABoningData" table.
            Dim strSQL As String = _
                    "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], " & _
                    "[fldMSABoningDataMuscleGRL], " & _
                    "[fldMSABoningDataMuscleRST], " & _
                    "[fldMSABoningDataMuscleSFR], " & _
                    "[fldMSABoningDataMuscleTSL], " & _
                    "[fldMSABoningDataMuscleSC], " & _
                    "[fldMSABoningDataMuscleCN], " & _
                    "[fldMSABoningDataMuscleSSB], " & _
                    "[fldMSABoningDataMuscleYAK] " & _
                    "FROM [MSABoningData] " & _
                    "WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID " & _
                        "AND [fldMSAMuscleCode] = @fldMSAMuscleCode " & _
                        "AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType " & _
                    "ORDER BY " & strOrderBy

            ' This command has no transaction. If the supplied connection has a pending local
            ' transaction, SqlClient refuses to run the command, so callers in a transaction must
            ' use an overload that takes one.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                ' The timeout is in seconds and applies to this one command.
                cmdToExecute.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET value: Integer maps to int and
                ' String to nvarchar. A Nothing string leaves the parameter without a value, and
                ' SQL Server then reports it as not supplied, which surfaces here as the wrapped
                ' ApplicationException.
                cmdToExecute.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
                cmdToExecute.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
                cmdToExecute.Parameters.AddWithValue("@fldMSAMuscleHangType", strfldMSAMuscleHangType)

                ' Fill adds rows to the "MSABoningData" table of the data set, creating it if
                ' absent. Filling the same data set twice appends rows, or updates matching rows
                ' when the table has a primary key. Clear the table first if a fresh result is
                ' wanted.
                Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'Fill the DataSet.
                    adpAdapter.Fill(dsDataSet, "MSABoningData")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so it is not wrapped below. Wrapping
            ' would hide the abort behind an ApplicationException from callers that test for it.
            Throw
        Catch ex As Exception
            ' Every other failure, including a rejected ORDER BY, reaches callers as an
            ' ApplicationException with the original exception kept as InnerException.
            Throw New ApplicationException("clsDbMSABoningData.Fill: Error retrieving data from table " & _
                    """MSABoningData"": " & _
                    ex.Message, ex)
        End Try
    End Sub

    ''' -------------------------------------------------------------------------
    ''' <summary>
    ''' This routine fills a supplied data set with all rows from the
    ''' MSABoningData data table filled.
    ''' Must be passed:
    ''' - the data set to be filled,
    ''' - an open SqlConnection to the database,
    ''' - an open transaction
    ''' </summary>
    ''' -------------!!!<revision-history>-----------------------------------------
    ''' <para>
    ''' Table Version:	V15
    ''' Last Revision: 	Before 6/17/2014
    ''' </para>
    '''
    ''' -------------!!!</revision-history>----------------------------------------
    Friend Shared Sub Fill( _
                    ByVal dsDataSet As DataSet, _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction)

        Try

            ' With no WHERE clause this returns every row in the table.
            Dim strSQL As String = _
                    "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], " & _
                    "[fldMSABoningDataMuscleGRL], " & _
                    "[fldMSABoningDataMuscleRST], " & _
                    "[fldMSABoningDataMuscleSFR], " & _
                    "[fldMSABoningDataMuscleTSL], " & _
                    "[fldMSABoningDataMuscleSC], " & _
                    "[fldMSABoningDataMuscleCN], " & _
                    "[fldMSABoningDataMuscleSSB], " & _
                    "[fldMSABoningDataMuscleYAK] " & _
                    "FROM [MSABoningData]"

            ' The transaction must belong to scConnection. SqlClient rejects a command whose
            ' transaction is on another connection, or one left without a transaction while the
            ' connection has one open.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30

                Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'Fill the DataSet.
                    adpAdapter.Fill(dsDataSet, "MSABoningData")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoningData.Fill: Error retrieving data from table " & _
                    """MSABoningData"": " & _
                    ex.Message, ex)
        End Try
    End Sub

    ''' -------------------------------------------------------------------------
    ''' <summary>
    ''' This routine fills an MSABoningData data set passed in as an argument using a
    ''' passed-in ORDER BY clause.
    ''' Must be passed:
    ''' - the data set to be filled,
    ''' - the ORDER BY clause to be used,
    ''' - an open SqlConnection to the database, and
    ''' - an open transaction
    ''' </summary>
    ''' -------------!!!<revision-history>-----------------------------------------
    ''' <para>
    ''' Table Version:	V15
    ''' Last Revision: 	Before 6/17/2014
    ''' </para>
    '''
    ''' -------------!!!</revision-history>----------------------------------------
    Friend Shared Sub FillSort( _
                    ByVal dsDataSet As DataSet, _
                    ByVal strOrderBy As String, _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction)

        Try
            ' The clause is checked before any SQL is built, so a rejected value never reaches the
            ' server.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then _
                    Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            Dim strSQL As String = _
                "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], " & _
                "[fldMSABoningDataMuscleGRL], " & _
                "[fldMSABoningDataMuscleRST], " & _
                "[fldMSABoningDataMuscleSFR], " & _
                "[fldMSABoningDataMuscleTSL], " & _
                "[fldMSABoningDataMuscleSC], " & _
                "[fldMSABoningDataMuscleCN], " & _
                "[fldMSABoningDataMuscleSSB], " & _
                "[fldMSABoningDataMuscleYAK] " & _
                "FROM [MSABoningData] " & _
                "ORDER BY " & strOrderBy

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30

                Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'Fill the DataSet.
                    adpAdapter.Fill(dsDataSet, "MSABoningData")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoningData.Fill: Error retrieving data from table " & _
                    """MSABoningData"": " & _
                    ex.Message, ex)
        End Try
    End Sub

    ''' -------------------------------------------------------------------------
    ''' <summary>
    ''' This routine fills a MSABoningData data set passed in as an argument using a
    ''' WHERE clause built in the code using passed-in values.
    ''' Must be passed:
    ''' - the data set to be filled,
    ''' - an open SqlConnection to the database,
    ''' - an open transaction, and
    ''' - The parameters used to specify the WHERE clause.
    ''' </summary>
    ''' -------------!!!<revision-history>-----------------------------------------
    ''' <para>
    ''' Table Version:	V15
    ''' Last Revision: 	Before 6/17/2014
    ''' </para>
    '''
    ''' -------------!!!</revision-history>----------------------------------------
    Friend Shared Sub Fill( _
                    ByVal dsDataSet As DataSet, _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = _
                    "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], " & _
                    "[fldMSABoningDataMuscleGRL], " & _
                    "[fldMSABoningDataMuscleRST], " & _
                    "[fldMSABoningDataMuscleSFR], " & _
                    "[fldMSABoningDataMuscleTSL], " & _
                    "[fldMSABoningDataMuscleSC], " & _
                    "[fldMSABoningDataMuscleCN], " & _
                    "[fldMSABoningDataMuscleSSB], " & _
                    "[fldMSABoningDataMuscleYAK] " & _
                    "FROM [MSABoningData]"

            ' add the where clause - parameter names are the same as the field names
            For Each spParam In aspParams
                ' The parameter name is used twice: with the '@' as the SQL placeholder, and
                ' without it as the column name. A name lacking '@' would produce a column name
                ' and placeholder that are the same text, so it is rejected here.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing " & _
                            "leading '@'. Parameter: " & spParam.ParameterName)

                ' Trim removes '@' from both ends of the name. For example "@fldMSAMuscleCode"
                ' gives "[fldMSAMuscleCode] = @fldMSAMuscleCode". The name must therefore match a
                ' column of MSABoningData exactly, or the server reports an invalid column.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
            Next
            ' With no parameters there is no WHERE clause, and every row is returned. Conditions
            ' are joined with AND, so each added parameter narrows the result.
            If lstWhere.Count > 0 Then _
                    strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The caller's SqlParameter objects are placed into this command's collection. A
                ' SqlParameter already held by another command's collection is refused, so pass
                ' new instances on each call rather than reusing them.
                cmdToExecute.Parameters.AddRange(aspParams)

                Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'Fill the DataSet.
                    adpAdapter.Fill(dsDataSet, "MSABoningData")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoningData.Fill: Error retrieving data from table " & _
                    """MSABoningData"": " & _
                    ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the data set with rows matching every supplied parameter (column = value, joined with
    ''' AND), sorted by the given ORDER BY clause. Must be passed the data set, the ORDER BY clause,
    ''' an open connection, its transaction, and zero or more parameters named "@" plus a column
    ''' name. With no parameters, all rows are returned, sorted.
    ''' </summary>
    Friend Shared Sub FillSort( _
                    ByVal dsDataSet As DataSet, _
                    ByVal strOrderBy As String, _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = _
                "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], " & _
                "[fldMSABoningDataMuscleGRL], " & _
                "[fldMSABoningDataMuscleRST], " & _
                "[fldMSABoningDataMuscleSFR], " & _
                "[fldMSABoningDataMuscleTSL], " & _
                "[fldMSABoningDataMuscleSC], " & _
                "[fldMSABoningDataMuscleCN], " & _
                "[fldMSABoningDataMuscleSSB], " & _
                "[fldMSABoningDataMuscleYAK] " & _
                "FROM [MSABoningData]"

            ' add the where clause - parameter names are the same as the field names
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing " & _
                            "leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then _
                    strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Here the ORDER BY check runs after the WHERE clause is built. A bad parameter name
            ' is therefore reported before a bad ORDER BY clause, and neither reaches the server.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then _
                    Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            ' The clause is appended last because ORDER BY must follow WHERE in the statement.
            strSQL = strSQL & " ORDER BY " & strOrderBy

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)

                Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'Fill the DataSet.
                    adpAdapter.Fill(dsDataSet, "MSABoningData")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoningData.Fill: Error retrieving data from table " & _
                    """MSABoningData"": " & _
                    ex.Message, ex)
        End Try
    End Sub

    ''' -------------------------------------------------------------------------
    ''' <summary>
    ''' This routine fills an MSABoningData data set passed in as an argument using a
    ''' LIKE clause built in the code using passed-in values.
    ''' Must be passed:
    ''' - the data set to be filled,
    ''' - an open SqlConnection to the database,
    ''' - an open transaction, and
    ''' - The parameters used to specify the WHERE clause.
    ''' </summary>
    ''' -------------!!!<revision-history>-----------------------------------------
    ''' <para>
    ''' Table Version:	V15
    ''' Last Revision: 	Before 6/17/2014
    ''' </para>
    '''
    ''' -------------!!!</revision-history>----------------------------------------
    Friend Shared Sub FillLike( _
                ByVal dsDataSet As DataSet, _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = _
                    "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], " & _
                    "[fldMSABoningDataMuscleGRL], " & _
                    "[fldMSABoningDataMuscleRST], " & _
                    "[fldMSABoningDataMuscleSFR], " & _
                    "[fldMSABoningDataMuscleTSL], " & _
                    "[fldMSABoningDataMuscleSC], " & _
                    "[fldMSABoningDataMuscleCN], " & _
                    "[fldMSABoningDataMuscleSSB], " & _
                    "[fldMSABoningDataMuscleYAK] " & _
                    "FROM [MSABoningData]"

            ' add the where clause - parameter names are the same as the field names
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing " & _
                            "leading '@'. Parameter: " & spParam.ParameterName)

                ' Only String values get LIKE, so the caller supplies the wildcards, e.g. "B%" or
                ' "_X". A string with no '%' or '_' behaves as an equality test. Every other type,
                ' including DBNull, falls through to "=".
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                            "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values such as the Integer group ID are matched exactly.
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                            "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then _
                    strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)

                Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'Fill the DataSet.
                    adpAdapter.Fill(dsDataSet, "MSABoningData")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoningData.Fill: Error retrieving data from table " & _
                    """MSABoningData"": " & _
                    ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The same as FillLike, plus a sort. String parameters are matched with LIKE and all others
    ''' with "=". All conditions are joined with AND, and the result is ordered by the checked ORDER
    ''' BY clause. With no parameters, every row is returned, sorted.
    ''' </summary>
    Friend Shared Sub FillLikeSort( _
                ByVal dsDataSet As DataSet, _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = _
                    "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], " & _
                    "[fldMSABoningDataMuscleGRL], " & _
                    "[fldMSABoningDataMuscleRST], " & _
                    "[fldMSABoningDataMuscleSFR], " & _
                    "[fldMSABoningDataMuscleTSL], " & _
                    "[fldMSABoningDataMuscleSC], " & _
                    "[fldMSABoningDataMuscleCN], " & _
                    "[fldMSABoningDataMuscleSSB], " & _
                    "[fldMSABoningDataMuscleYAK] " & _
                    "FROM [MSABoningData]"

            ' add the where clause - parameter names are the same as the field names
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing " & _
                            "leading '@'. Parameter: " & spParam.ParameterName)

                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                            "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                            "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then _
                    strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' The same check as in the other sorting overloads. It runs after the filter loop, so
            ' parameter-name errors are reported first.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then _
                    Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            strSQL = strSQL & " ORDER BY " & strOrderBy

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)

                Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'Fill the DataSet.
                    adpAdapter.Fill(dsDataSet, "MSABoningData")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoningData.Fill: Error retrieving data from table " & _
                    """MSABoningData"": " & _
                    ex.Message, ex)
        End Try
    End Sub

    ''' -------------------------------------------------------------------------
    ''' <summary>
    ''' This routine fills a supplied data set with the information from
    ''' the singular row from the MSABoningData data table that matches the
    ''' passed in arguments.
    ''' Must be passed:
    ''' - the data set to be filled,
    ''' - an open SqlConnection to the database,
    ''' - an open SqlTransaction to the database,
    ''' - The key field(s) (passed ByVal).
    ''' </summary>
    ''' -------------!!!<revision-history>-----------------------------------------
    ''' <para>
    ''' Table Version:	V15
    ''' Last Revision: 	Before 6/17/2014
    ''' </para>
    '''
    ''' -------------!!!</revision-history>----------------------------------------
    Friend Shared Sub Fill( _
                    ByVal dsDataSet As DataSet, _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal intfldMSABoningGroupID As Integer, _
                    ByVal strfldMSAMuscleCode As String, _
                    ByVal strfldMSAMuscleHangType As String)

        Try
            Dim strSQL As String

            strSQL = _
                    "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], " & _
                    "[fldMSABoningDataMuscleGRL], " & _
                    "[fldMSABoningDataMuscleRST], " & _
                    "[fldMSABoningDataMuscleSFR], " & _
                    "[fldMSABoningDataMuscleTSL], " & _
                    "[fldMSABoningDataMuscleSC], " & _
                    "[fldMSABoningDataMuscleCN], " & _
                    "[fldMSABoningDataMuscleSSB], " & _
                    "[fldMSABoningDataMuscleYAK] " & _
                    "FROM [MSABoningData] " & _
                    "WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID " & _
                        "AND [fldMSAMuscleCode] = @fldMSAMuscleCode " & _
                        "AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType"

            ' This is the three-part key of the table, so at most one row is expected. A key with
            ' no match leaves the table empty, or unchanged if it already existed, and raises no
            ' error.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The parameter names must stay identical to the placeholders in strSQL above. A
                ' mismatch leaves a placeholder undeclared, and the server rejects the statement.
                cmdToExecute.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
                cmdToExecute.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
                cmdToExecute.Parameters.AddWithValue("@fldMSAMuscleHangType", strfldMSAMuscleHangType)

                Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'Fill the DataSet.
                    adpAdapter.Fill(dsDataSet, "MSABoningData")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoningData.Fill: Error retrieving data from table " & _
                    """MSABoningData"": " & _
                    ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Delete and DeleteBy"

    ''' <summary>
    ''' This routine deletes the record matching the supplied key fields from the
    ''' database, using its own connection.
    ''' Must be passed:
    ''' - The key field(s) (passed ByVal).
    ''' </summary>
    ''' <revision-history>
    ''' <para>
    ''' Table Version:	V15
    ''' Last Revision: 	Before 6/17/2014
    ''' </para>
    '''
    ''' </revision-history>
    Friend Shared Sub Delete( _
                    ByVal intfldMSABoningGroupID As Integer, _
                    ByVal strfldMSAMuscleCode As String, _
                    ByVal strfldMSAMuscleHangType As String)

        Try
            Dim strSQL As String

            strSQL = _
                "DELETE FROM [MSABoningData] " & _
                "WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID " & _
                    "AND [fldMSAMuscleCode] = @fldMSAMuscleCode " & _
                    "AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType"

            ' This overload opens and closes its own connection, so the delete is committed on its
            ' own. It cannot take part in a caller's transaction.
            Using cnDatabaseConnection As SqlConnection = _
                    New SqlConnection(Connection.PcsConnectionString)
                cnDatabaseConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnDatabaseConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
                    cmdToExecute.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
                    cmdToExecute.Parameters.AddWithValue("@fldMSAMuscleHangType", strfldMSAMuscleHangType)
                    ' The affected-row count is discarded. A key that matches nothing deletes
                    ' nothing and raises no error.
                    cmdToExecute.ExecuteNonQuery()
                End Using

                ' The Using block also disposes the connection. If an exception is thrown before
                ' this line, the connection is still released.
                cnDatabaseConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoningData.Delete: Error deleting data from table " & _
                    """MSABoningData"": " & _
                    ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' This routine deletes records from the database using the supplied filters,
    ''' using its own connection.
    ''' Must be passed:
    ''' - The parameters used to specify the WHERE clause(passed ByVal).
    ''' Deletes all rows that match the WHERE condition.
    ''' </summary>
    ''' <revision-history>
    ''' <para>
    ''' Table Version:	V15
    ''' Last Revision: 	Before 6/17/2014
    ''' </para>
    '''
    ''' </revision-history>
    Friend Shared Sub Delete( _
                    ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter

            ' Note that without parameters this statement has no WHERE clause.
            strSQL = _
                "DELETE FROM [MSABoningData]"

            Using cnDatabaseConnection As SqlConnection = _
                    New SqlConnection(Connection.PcsConnectionString)
                cnDatabaseConnection.Open()

                ' add the where clause - parameter names are the same as the field names
                For Each spParam In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException("Parameter name missing " & _
                                "leading '@'. Parameter: " & spParam.ParameterName)
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                            "] = " & spParam.ParameterName)
                Next
                ' With no parameters this overload deletes every row in MSABoningData. Callers
                ' must always pass at least one filter unless that is intended.
                If lstWhere.Count > 0 Then _
                        strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray, " AND ")

                Using cmdToExecute As SqlCommand = _
                            New SqlCommand(strSQL, cnDatabaseConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    ' As with the key delete, the number of rows removed is not reported back.
                    cmdToExecute.ExecuteNonQuery()
                End Using
                cnDatabaseConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoningData.Delete: Error deleting data from table " & _
                    """MSABoningData"": " & _
                    ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This overloaded routine deletes a record from the database, using a supplied
    ''' connection.
    ''' Must be passed:
    ''' - An open SqlConnection to the database, and
    ''' - The key field(s) (passed ByVal).
    ''' </summary>
    ''' <revision-history>
    ''' <para>
    ''' Table Version:	V15
    ''' Last Revision: 	Before 6/17/2014
    ''' </para>
    '''
    ''' </revision-history>
    Friend Shared Sub Delete( _
                    ByVal scConnection As SqlConnection, _
                    ByVal intfldMSABoningGroupID As Integer, _
                    ByVal strfldMSAMuscleCode As String, _
                    ByVal strfldMSAMuscleHangType As String)

        Try
            Dim strSQL As String

            strSQL = _
                "DELETE FROM [MSABoningData] " & _
                "WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID " & _
                    "AND [fldMSAMuscleCode] = @fldMSAMuscleCode " & _
                    "AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType"

            ' This command has no transaction. If scConnection has a transaction open, SqlClient
            ' refuses to run it, and the transaction overload must be used instead.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
                cmdToExecute.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
                cmdToExecute.Parameters.AddWithValue("@fldMSAMuscleHangType", strfldMSAMuscleHangType)
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoningData.Delete: Error deleting data from table " & _
                    """MSABoningData"": " & _
                    ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' This overloaded routine deletes records from the database using the supplied filters and a supplied connection.
    ''' Must be passed:
    ''' - An open SqlConnection to the database, and
    ''' - The parameters used to specify the WHERE clause(passed ByVal).
    ''' </summary>
    ''' <revision-history>
    ''' <para>
    ''' Table Version:	V15
    ''' Last Revision: 	Before 6/17/2014
    ''' </para>
    '''
    ''' </revision-history>
    Friend Shared Sub Delete( _
                    ByVal scConnection As SqlConnection, _
                    ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter

            ' As in the other filter deletes, an empty parameter list leaves this statement as a
            ' delete of the whole table.
            strSQL = _
                "DELETE FROM [MSABoningData]"

            ' add the where clause - parameter names are the same as the field names
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing " & _
                            "leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
            Next
            ' Every condition is an equality test joined with AND. No LIKE is used for deletes, so
            ' string values are matched exactly.
            If lstWhere.Count > 0 Then _
                    strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' The supplied connection must already be open. It is not opened or closed here, and
            ' the caller keeps ownership of it.
            Using cmdToExecute As SqlCommand = _
                        New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoningData.Delete: Error deleting data from table " & _
                    """MSABoningData"": " & _
                    ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This overloaded routine deletes a record from the database, using a supplied
    ''' transaction, and a supplied connection. This is done in case the record is
    ''' required to be deleted as part of a larger transaction.
    ''' Must be passed:
    ''' - An open SqlConnection to the database,
    ''' - An open SqlTransaction to the database, and
    ''' - The key field(s) (passed ByVal).
    ''' </summary>
    ''' <revision-history>
    ''' <para>
    ''' Table Version:	V15
    ''' Last Revision: 	Before 6/17/2014
    ''' </para>
    '''
    ''' </revision-history>
    Friend Shared Sub Delete( _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal intfldMSABoningGroupID As Integer, _
                    ByVal strfldMSAMuscleCode As String, _
                    ByVal strfldMSAMuscleHangType As String)

        Try
            Dim strSQL As String

            strSQL = _
                "DELETE FROM [MSABoningData] " & _
                "WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID " & _
                    "AND [fldMSAMuscleCode] = @fldMSAMuscleCode " & _
                    "AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType"

            ' The delete becomes permanent only when the caller commits stTransaction. A rollback
            ' restores the row.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
                cmdToExecute.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
                cmdToExecute.Parameters.AddWithValue("@fldMSAMuscleHangType", strfldMSAMuscleHangType)
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoningData.Delete: Error deleting data from table " & _
                    """MSABoningData"": " & _
                    ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' This overloaded routine deletes records from the database using the supplied filters,
    ''' a supplied connection and a supplied transaction.
    ''' Must be passed:
    ''' - An open SqlConnection to the database,
    ''' - An open SqlTransaction to the database, and
    ''' - The parameters used to specify the WHERE clause(passed ByVal).
    ''' </summary>
    ''' <revision-history>
    ''' <para>
    ''' Table Version:	V15
    ''' Last Revision: 	Before 6/17/2014
    ''' </para>
    '''
    ''' </revision-history>
    Friend Shared Sub Delete( _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = _
                "DELETE FROM [MSABoningData]"

            ' add the where clause - parameter names are the same as the field names
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing " & _
                            "leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
            Next
            ' An empty parameter list deletes every row inside the caller's transaction. A
            ' rollback still undoes it.
            If lstWhere.Count > 0 Then _
                    strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmdToExecute As SqlCommand = _
                        New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The same ownership rule for SqlParameter instances applies here. Build fresh
                ' parameters for each call.
                cmdToExecute.Parameters.AddRange(aspParams)
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoningData.Delete: Error deleting data from table " & _
                    """MSABoningData"": " & _
                    ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "LookupDataRowFromTable"

    ''' -------------------------------------------------------------------------
    ''' <summary>
    ''' This function returns a single table row from a bound set of the table data
    ''' which matches the supplied parameters.
    ''' </summary>
    ''' -------------!!!<revision-history>-----------------------------------------
    ''' <para>
    ''' Table Version:	V15
    ''' Last Revision: 	Before 6/17/2014
    ''' </para>
    '''
    ''' -------------!!!</revision-history>----------------------------------------
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtMSABoningData, _
                    ByVal ParamArray aspParams As SqlParameter()) As clsDrMSABoningData
        ' drData is declared outside the Try so the final Return can reach it. It is only assigned
        ' when a row is found.
        Dim drData As clsDrMSABoningData
        Dim lstFilter As New List(Of String)

        Try
            Dim spParam As SqlParameter
            Dim drList() As clsDrMSABoningData

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException("Parameter name missing " & _
                                "leading '@'. Parameter: " & spParam.ParameterName)

                ' This builds a DataTable.Select filter expression, not SQL. Substring(1) drops
                ' only the leading '@', and the column name goes in without brackets, so it must
                ' match a column name of dtTable exactly.
                If TypeOf spParam.Value Is String Then
                    ' Single quotes are doubled because the filter syntax uses them as string
                    ' delimiters. For example O'Neil becomes 'O''Neil'.
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & _
                            CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' Concatenating a Boolean yields "True" or "False", which the filter syntax
                    ' accepts as Boolean literals.
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = " & _
                            CBool(spParam.Value))
                ElseIf TypeOf spParam.Value Is Date Then
                    lstFilter.Add(String.Format( _
                            System.Globalization.CultureInfo.InvariantCulture. _
                                DateTimeFormat, _
                            spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", _
                            spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' The invariant number format keeps '.' as the decimal separator. For example
                    ' 1.5 stays "1.5" rather than "1,5", which the filter parser would split at
                    ' the comma. Numeric strings never reach this branch because the String test
                    ' comes first.
                    lstFilter.Add(String.Format( _
                            System.Globalization.CultureInfo.InvariantCulture. _
                                NumberFormat, _
                            spParam.ParameterName.Substring(1) & " = {0}", _
                            spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    ' A Guid is compared as a quoted string literal.
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & _
                            spParam.Value.ToString & "'")
                Else
                    ' Any other type ends here, DBNull included. A Nothing value also fails,
                    ' because GetType cannot be called on it. Both surface as the wrapped
                    ' ApplicationException below.
                    Throw New ApplicationException("Cannot select by data type '" & _
                            spParam.Value.GetType.ToString & "' on field [" & _
                            spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            ' With no parameters the filter is empty, and Select returns every row.
            drList = dtTable.Select(String.Join(" AND ", lstFilter.ToArray))
            ' No match returns Nothing rather than throwing, so callers must test the result.
            If drList Is Nothing OrElse drList.Length = 0 Then _
                    Return Nothing
            ' Only the first row that Select returns is used. Any further matches are ignored.
            drData = drList(0)

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoningData.LookupDataRowFromTable: Error " & _
                    "filtering data in table ""MSABoningData"": " & _
                    ex.Message, ex)
        End Try
        Return drData
    End Function

#End Region


End Class
