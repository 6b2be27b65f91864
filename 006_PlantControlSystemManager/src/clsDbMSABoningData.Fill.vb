' Loads rows of the MSABoningData table into a caller's DataSet, always into a DataTable named
' MSABoningData and always with the same eleven-column SELECT. The overloads differ in three ways.
' The first is how rows are filtered: no filter, equality or LIKE conditions generated from
' SqlParameter names, or a fixed match on fldMSABoningGroupID, fldMSAMuscleCode and
' fldMSAMuscleHangType. The second is whether an ORDER BY built by OrderByTerm is appended. The
' third is whether the method opens its own connection from Connection.PcsConnectionString or uses
' one the caller passes in. Every method wraps any failure except a thread abort in an
' ApplicationException that keeps the original as InnerException.
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbMSABoningData
    ''' <summary>
    ''' Builds its WHERE clause from the parameters themselves. Each parameter name without its '@'
    ''' is used as a column name, so one SqlParameter chooses both the filter column and its value.
    ''' Passing no parameters leaves out the WHERE and loads the whole table over a connection this
    ''' method opens and disposes.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim aspParam As SqlParameter
            ' Holds one condition string per parameter, in the order the parameters were passed;
            ' they are joined with AND below.
            Dim aliConditions As New List(Of String)
            strSql = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"
            For Each aspParam In aspParams
                ' Rejects names without the leading '@' before any SQL runs. This exception is
                ' thrown inside the Try, so the general Catch below wraps it in a second
                ' ApplicationException carrying the table prefix.
                If Not (aspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Example: a parameter named "@fldMSAMuscleCode" yields "[fldMSAMuscleCode] =
                ' @fldMSAMuscleCode". Trim strips '@' from both ends of the name, and the rest
                ' goes into the SQL text as written, so it has to match a column of MSABoningData
                ' or the server rejects the query.
                aliConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            ' Example: parameters @fldMSABoningGroupID and @fldMSAMuscleHangType give " WHERE
            ' [fldMSABoningGroupID] = @fldMSABoningGroupID AND [fldMSAMuscleHangType] =
            ' @fldMSAMuscleHangType". With no parameters the statement stays unfiltered.
            If (aliConditions.Count > 0) Then strSql &= " WHERE " & Join(aliConditions.ToArray, " AND ")
            ' This overload owns its connection: it is created from the shared connection string,
            ' opened here and disposed at End Using, even when Fill throws.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    ' A query running longer than 30 seconds fails with a timeout, which the Catch
                    ' below wraps like any other error.
                    scCommand.CommandTimeout = 30
                    ' Attaches the same SqlParameter objects whose names produced the WHERE text,
                    ' so each placeholder has its value. AddRange throws if any of them already
                    ' belongs to another command's parameter collection.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        ' SqlDataAdapter.Fill creates the MSABoningData table in the DataSet if it
                        ' is absent; otherwise it adds rows to the existing table. Without a
                        ' primary key on that table, repeated calls without clearing it stack up
                        ' duplicate rows. With a key, matching rows are updated instead.
                        sdaDataAdapter.Fill(dsDataSet, "MSABoningData")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is caught first and rethrown unchanged, so a thread abort is
            ' not turned into an ApplicationException by the general handler below.
            Throw
        Catch ex As Exception
            ' Callers see one exception type for every failure here, whether from a bad parameter
            ' name, the connection, the SQL or the fill. The original is kept as InnerException
            ' and its message is appended.
            Throw New ApplicationException("clsDbMSABoningData.Fill: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same name-derived equality filter as the ParamArray Fill, then adds a sort, on a
    ''' connection it opens itself.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim aliConditions As New List(Of String)
            strSql = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"
            For Each aspParam In aspParams
                If Not (aspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                aliConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            ' The WHERE is appended before the ORDER BY because SQL requires that order. With no
            ' parameters the text becomes "SELECT ... FROM [MSABoningData] ORDER BY ...", so the
            ' whole table comes back sorted.
            If (aliConditions.Count > 0) Then strSql &= " WHERE " & Join(aliConditions.ToArray, " AND ")
            ' strOrderBy goes into the SQL text as given, not as a parameter. It must be a valid
            ' ORDER BY list such as "[fldMSAMuscleCode], [fldMSAMuscleHangType] DESC".
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            ' Opens and disposes its own connection, exactly as the first Fill does.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        ' Fills the same MSABoningData table as the unsorted overloads. The ORDER
                        ' BY fixes the order in which rows are appended to it.
                        sdaDataAdapter.Fill(dsDataSet, "MSABoningData")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoningData.Fill: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Works like the ParamArray Fill, but picks the operator for each parameter from the runtime
    ''' type of its Value: String values are compared with LIKE and everything else with =. The
    ''' caller must put any wildcards into the string value itself; a string without wildcards then
    ''' behaves as an equality test.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim aliConditions As New List(Of String)
            strSql = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"
            For Each aspParam In aspParams
                If Not (aspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' TypeOf checks the Value currently held, not the parameter's SqlDbType. A
                ' parameter declared as a text type but holding Nothing or DBNull therefore gets =
                ' rather than LIKE.
                If (TypeOf aspParam.Value Is String) Then
                    ' Example: @fldMSAMuscleCode with Value "AB%" gives "[fldMSAMuscleCode] LIKE
                    ' @fldMSAMuscleCode", which matches every code starting with AB.
                    aliConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' Example: @fldMSABoningGroupID with the Integer Value 7 gives
                    ' "[fldMSABoningGroupID] = @fldMSABoningGroupID".
                    aliConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            ' Mixed operators are still joined with AND, so a row must satisfy every LIKE and
            ' every equality to be loaded.
            If (aliConditions.Count > 0) Then strSql &= " WHERE " & Join(aliConditions.ToArray, " AND ")
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        ' Rows land in the same MSABoningData table as the exact-match overloads,
                        ' so the merge rules described for the first Fill apply here too.
                        sdaDataAdapter.Fill(dsDataSet, "MSABoningData")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoningData.Fill: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Combines FillLike's per-type operator choice with FillSort's ORDER BY, on a connection this
    ''' method opens itself. The WHERE is built first and the ORDER BY is appended after it.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim aliConditions As New List(Of String)
            strSql = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"
            For Each aspParam In aspParams
                If Not (aspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If (TypeOf aspParam.Value Is String) Then
                    aliConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    aliConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If (aliConditions.Count > 0) Then strSql &= " WHERE " & Join(aliConditions.ToArray, " AND ")
            ' Appended even when no parameters were given, so an unfiltered LIKE call still
            ' returns rows in the requested order.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "MSABoningData")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoningData.Fill: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Loads only rows equal to all three given values. The WHERE is fixed in the SQL text rather
    ''' than derived from parameter names, so the '@' check is not needed.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intfldMSABoningGroupID As Integer, ByVal strfldMSAMuscleCode As String, ByVal strfldMSAMuscleHangType As String)
        Try
            Dim strSql As String
            strSql = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID AND [fldMSAMuscleCode] = @fldMSAMuscleCode AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the .NET value: Integer maps to int
                    ' and String to nvarchar.
                    scCommand.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
                    ' A string argument of Nothing leaves this parameter's Value null, which
                    ' SqlClient treats as a parameter not supplied, and the query fails. Callers
                    ' therefore need to pass actual strings for both text arguments.
                    scCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
                    scCommand.Parameters.AddWithValue("@fldMSAMuscleHangType", strfldMSAMuscleHangType)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "MSABoningData")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoningData.Fill: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Sorted form of the three-value Fill; the ORDER BY follows the fixed WHERE in a single
    ''' concatenation.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intfldMSABoningGroupID As Integer, ByVal strfldMSAMuscleCode As String, ByVal strfldMSAMuscleHangType As String)
        Try
            Dim strSql As String
            ' OrderByTerm runs while the string is built inside the Try, so any exception it
            ' raises is wrapped by the Catch below just like a database error.
            strSql = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID AND [fldMSAMuscleCode] = @fldMSAMuscleCode AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The three parameters are created fresh on each call, so no caller-owned
                    ' SqlParameter objects are tied to this command.
                    scCommand.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
                    scCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
                    scCommand.Parameters.AddWithValue("@fldMSAMuscleHangType", strfldMSAMuscleHangType)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "MSABoningData")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoningData.Fill: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the whole table, unfiltered, over a connection the caller supplies and keeps ownership
    ''' of: this method does not open the connection explicitly and does not dispose it.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        Try
            Dim strSql As String
            strSql = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"
            ' The command gets no Transaction. If the caller's connection has a pending local
            ' SqlTransaction, SqlClient rejects the command.
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    ' The caller's connection can be open or closed. DataAdapter.Fill opens a
                    ' closed connection for the fill and closes it again, and it leaves an already
                    ' open connection open.
                    sdaDataAdapter.Fill(dsDataSet, "MSABoningData")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoningData.Fill: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Unfiltered, sorted read over the caller's connection; with no WHERE clause, the ORDER BY
    ''' follows FROM directly.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        Try
            Dim strSql As String
            strSql = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData] ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    ' As in the unsorted connection overload, the caller's connection is returned
                    ' in the open or closed state it was in before the call.
                    sdaDataAdapter.Fill(dsDataSet, "MSABoningData")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoningData.Fill: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Applies the same name-derived equality filter as the first Fill, but over the caller's
    ''' connection, which stays in the caller's hands after return.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim aliConditions As New List(Of String)
            strSql = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"
            For Each aspParam In aspParams
                If Not (aspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                aliConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            ' Example: a single parameter @fldMSAMuscleHangType gives " WHERE
            ' [fldMSAMuscleHangType] = @fldMSAMuscleHangType"; none leaves the table unfiltered.
            If (aliConditions.Count > 0) Then strSql &= " WHERE " & Join(aliConditions.ToArray, " AND ")
            ' Only the command and adapter are disposed here, so the caller can run more reads on
            ' the same connection afterwards.
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "MSABoningData")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoningData.Fill: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Caller-connection form of FillSort: it builds the equality filter from parameter names, then
    ''' appends the sort.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim aliConditions As New List(Of String)
            strSql = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"
            For Each aspParam In aspParams
                If Not (aspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                aliConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            If (aliConditions.Count > 0) Then strSql &= " WHERE " & Join(aliConditions.ToArray, " AND ")
            ' Follows the WHERE for the same reason as in FillSort: reversing the two would
            ' produce invalid SQL.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "MSABoningData")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoningData.Fill: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Caller-connection counterpart of FillLike: it makes the same per-value choice between LIKE
    ''' and =, and leaves the caller's connection as it found it.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim aliConditions As New List(Of String)
            strSql = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"
            For Each aspParam In aspParams
                If Not (aspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Only the Value's type decides the operator. An Integer 7 gives =, while the
                ' string "7" gives LIKE against the same column.
                If (TypeOf aspParam.Value Is String) Then
                    aliConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    aliConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If (aliConditions.Count > 0) Then strSql &= " WHERE " & Join(aliConditions.ToArray, " AND ")
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "MSABoningData")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoningData.Fill: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Caller-connection counterpart of FillLikeSort: it builds the LIKE or = conditions first,
    ''' then appends the ORDER BY from OrderByTerm.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim aliConditions As New List(Of String)
            strSql = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"
            For Each aspParam In aspParams
                If Not (aspParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If (TypeOf aspParam.Value Is String) Then
                    aliConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    aliConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If (aliConditions.Count > 0) Then strSql &= " WHERE " & Join(aliConditions.ToArray, " AND ")
            ' Placed after the WHERE so the filter and the sort both apply; with no parameters
            ' only the sort remains.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "MSABoningData")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoningData.Fill: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Three-value exact match over the caller's connection. The parameters are created here from
    ''' typed arguments, so a text argument of Nothing fails the same way as in the three-value Fill
    ''' above.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal intfldMSABoningGroupID As Integer, ByVal strfldMSAMuscleCode As String, ByVal strfldMSAMuscleHangType As String)
        Try
            Dim strSql As String
            strSql = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID AND [fldMSAMuscleCode] = @fldMSAMuscleCode AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType"
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
                scCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
                scCommand.Parameters.AddWithValue("@fldMSAMuscleHangType", strfldMSAMuscleHangType)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    ' Adds the matching rows to the DataSet's MSABoningData table under the same
                    ' merge rules as every other overload.
                    sdaDataAdapter.Fill(dsDataSet, "MSABoningData")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSABoningData.Fill: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
        End Try
    End Sub
End Class
