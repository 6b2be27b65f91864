' Reads rows of the LotSchedule table through SqlClient and returns them as the typed DataSet
' clsDsLotSchedule, the typed table clsDtLotSchedule, or the first typed row clsDrLotSchedule.
' Every method selects the same sixteen columns. Where a method filters at all, it uses either a
' fixed @fldLotScheduleID parameter or a WHERE clause built from the names of caller-supplied
' SqlParameter objects, joined with AND. In the Like variants, string values are compared with
' LIKE. The DataSet methods open and dispose their own connection from
' modGlobals.Connection.PcsConnectionString, while the DataRow and DataTable methods run on a
' connection the caller owns. Any failure except a thread abort is rethrown as an
' ApplicationException that keeps the original as its inner exception.
Partial Friend NotInheritable Class clsDbLotSchedule

#Region " GetDataSet Methods "

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsDsLotSchedule

        ' Assigned only after the connection opens and the adapter is built; any earlier failure
        ' leaves through the Catch below, so the Return at the end is reached only once Fill has
        ' run.
        Dim dsLocal As clsDsLotSchedule

        Try

            Dim strSQL As String
            ' The column list fixes which fields come back; Fill matches them by name to the
            ' columns of the typed table, so a renamed column here would land in a new untyped
            ' column instead.
            strSQL = "SELECT " & _
                            "[fldLotScheduleID], " & _
                            "[fldLotScheduleDeliveryDate], " & _
                            "[fldLotScheduleKillDate], " & _
                            "[fldLotScheduleBoneDate], " & _
                            "[fldLotScheduleClosed], " & _
                            "[fldProducerID], " & _
                            "[fldAgentID], " & _
                            "[fldProcessorID], " & _
                            "[fldLotScheduleNote], " & _
                            "[fldLotScheduleCount], " & _
                            "[fldLotScheduleMalePrice], " & _
                            "[fldLotScheduleFemalePrice], " & _
                            "[fldLotScheduleBone], " & _
                            "[fldLotScheduleOver], " & _
                            "[fldSpecieCode], " & _
                            "[fldGradeFedCode] " & _
                            "FROM [LotSchedule]"
            ' Holds one "[column] = @name" condition per parameter, in the order the caller passed
            ' them.
            Dim strWhere As New List(Of String)
            Dim aspParam As SqlClient.SqlParameter
            For Each aspParam In aspParams
                ' The check runs inside the Try, so a bad name reaches the caller wrapped by the
                ' general Catch, with "clsDbLotSchedule.GetDataSet:" ahead of this message.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Trim strips "@" from both ends of the name, so "@fldAgentID" yields
                ' "[fldAgentID] = @fldAgentID"; only the placeholder goes into the SQL text, and
                ' the value travels separately as a parameter.
                strWhere.Add( _
                    "[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
            Next aspParam
            ' Two parameters @fldProducerID and @fldLotScheduleClosed give " WHERE [fldProducerID]
            ' = @fldProducerID AND [fldLotScheduleClosed] = @fldLotScheduleClosed"; an empty
            ' parameter list adds nothing.
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            ' Only a comma-separated list of column names, each optionally followed by ASC or
            ' DESC, is let through and pasted into the query as written, such as
            ' "[fldLotScheduleKillDate] DESC, [fldProducerID]".
            If strOrderBy IsNot Nothing AndAlso _
                    Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' A Nothing strOrderBy skips the pattern test and goes straight to OrderByTerm. A
                ' rejected value is thrown inside the Try and so reaches the caller wrapped like
                ' every other failure here.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' The syntax error reaches the caller as the wrapped ApplicationException.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' The connection is opened here and disposed at End Using, even when Fill throws.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' Thirty seconds; a longer-running query fails with a SqlException that the
                    ' Catch turns into an ApplicationException.
                    scCommand.CommandTimeout = 30
                    ' The caller's own SqlParameter objects join this command's collection. One
                    ' that already sits in another command's collection makes AddRange throw,
                    ' which also surfaces wrapped.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dsLocal = New clsDsLotSchedule
                        ' Rows go into the DataSet's table named "LotSchedule", which Fill creates
                        ' if the DataSet has none by that name; no matches leave that table empty
                        ' rather than the result Nothing.
                        sdaAdapter.Fill(dsLocal, "LotSchedule")
                    End Using
                End Using
                ' End Using would close the connection as well; this explicit Close only runs on
                ' the success path.
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' This clause is listed ahead of the general Catch so a thread abort propagates as
            ' itself instead of being wrapped by the next clause.
            Throw
        Catch ex As Exception
            ' The message names GetDataSet for this and the other Sort and Like DataSet methods
            ' alike. The original exception stays reachable as InnerException, with its stack
            ' trace and any SQL Server error details.
            Throw New ApplicationException( _
                String.Format("clsDbLotSchedule.GetDataSet: " & _
                    "Error retrieving data from table ""LotSchedule"": {0}", _
                    ex.Message), ex)
        End Try

        ' Always a filled DataSet at this point, possibly with an empty LotSchedule table.
        Return dsLocal

    End Function

    ''' <summary>
    ''' Filters like GetDataSetSort but without sorting, so row order is whatever the server
    ''' returns. A parameter whose Value is a String is compared with LIKE, so the caller writes
    ''' wildcards into the value, for example "Smi%" for values starting with "Smi". A string
    ''' without wildcards matches only the whole value.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsDsLotSchedule

        ' Set only after Fill runs; every failure path leaves through the Catch instead.
        Dim dsLocal As clsDsLotSchedule

        Try

            Dim strSQL As String
            ' Same sixteen columns as every other read in this class, so all return shapes stay
            ' interchangeable with clsDsLotSchedule.
            strSQL = "SELECT " & _
                            "[fldLotScheduleID], " & _
                            "[fldLotScheduleDeliveryDate], " & _
                            "[fldLotScheduleKillDate], " & _
                            "[fldLotScheduleBoneDate], " & _
                            "[fldLotScheduleClosed], " & _
                            "[fldProducerID], " & _
                            "[fldAgentID], " & _
                            "[fldProcessorID], " & _
                            "[fldLotScheduleNote], " & _
                            "[fldLotScheduleCount], " & _
                            "[fldLotScheduleMalePrice], " & _
                            "[fldLotScheduleFemalePrice], " & _
                            "[fldLotScheduleBone], " & _
                            "[fldLotScheduleOver], " & _
                            "[fldSpecieCode], " & _
                            "[fldGradeFedCode] " & _
                            "FROM [LotSchedule]"
            ' Conditions may mix "=" and LIKE, depending on each parameter's value type.
            Dim strWhere As New List(Of String)
            Dim aspParam As SqlClient.SqlParameter
            For Each aspParam In aspParams
                ' The name check runs inside the Try, so a missing "@" comes back wrapped with the
                ' GetDataSet prefix.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' TypeOf tests the runtime type of Value: a String takes LIKE, while numbers,
                ' dates, Booleans and DBNull.Value take "=".
                If TypeOf aspParam.Value Is String Then
                    ' With @fldLotScheduleNote set to "%late%", this yields "[fldLotScheduleNote]
                    ' LIKE @fldLotScheduleNote", matching notes that contain "late" anywhere.
                    strWhere.Add( _
                        "[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' Non-string values keep exact equality, so an Int64 @fldProducerID still
                    ' yields "[fldProducerID] = @fldProducerID".
                    strWhere.Add( _
                        "[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
                End If
            Next aspParam
            ' With a string @fldSpecieCode and an Int64 @fldProducerID, the result is " WHERE
            ' [fldSpecieCode] LIKE @fldSpecieCode AND [fldProducerID] = @fldProducerID".
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' The connection is opened here and disposed at End Using, whether or not Fill
            ' succeeds.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The placeholders in the WHERE text resolve against these same objects by
                    ' name, so each name must appear exactly as it was written above.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dsLocal = New clsDsLotSchedule
                        ' Fill creates or fills the DataSet table named "LotSchedule"; no matches
                        ' give an empty table.
                        sdaAdapter.Fill(dsLocal, "LotSchedule")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' This clause comes before the general Catch so a thread abort is not wrapped.
            Throw
        Catch ex As Exception
            ' This method reports under the GetDataSet name too, so the text alone does not tell
            ' the three DataSet query methods apart.
            Throw New ApplicationException( _
                String.Format("clsDbLotSchedule.GetDataSet: " & _
                    "Error retrieving data from table ""LotSchedule"": {0}", _
                    ex.Message), ex)
        End Try

        ' Returned only after a successful Fill.
        Return dsLocal

    End Function

    ''' <summary>
    ''' Combines the LIKE filtering of GetDataSetLike with the ORDER BY handling of GetDataSetSort,
    ''' where an empty strOrderBy leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsDsLotSchedule

        ' Assigned only after Fill runs; failures leave through the Catch.
        Dim dsLocal As clsDsLotSchedule

        Try

            Dim strSQL As String
            ' The same column list as the other reads; editing one copy means editing all of them
            ' to keep the typed results alike.
            strSQL = "SELECT " & _
                            "[fldLotScheduleID], " & _
                            "[fldLotScheduleDeliveryDate], " & _
                            "[fldLotScheduleKillDate], " & _
                            "[fldLotScheduleBoneDate], " & _
                            "[fldLotScheduleClosed], " & _
                            "[fldProducerID], " & _
                            "[fldAgentID], " & _
                            "[fldProcessorID], " & _
                            "[fldLotScheduleNote], " & _
                            "[fldLotScheduleCount], " & _
                            "[fldLotScheduleMalePrice], " & _
                            "[fldLotScheduleFemalePrice], " & _
                            "[fldLotScheduleBone], " & _
                            "[fldLotScheduleOver], " & _
                            "[fldSpecieCode], " & _
                            "[fldGradeFedCode] " & _
                            "FROM [LotSchedule]"
            ' Built exactly as in GetDataSetLike: LIKE for String values and "=" for everything
            ' else.
            Dim strWhere As New List(Of String)
            Dim aspParam As SqlClient.SqlParameter
            For Each aspParam In aspParams
                ' A name without "@" fails before any connection is opened, and it is wrapped by
                ' the Catch.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' This String test is the only place where the choice between LIKE and "=" is
                ' made.
                If TypeOf aspParam.Value Is String Then
                    strWhere.Add( _
                        "[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & aspParam.ParameterName)
                Else
                    strWhere.Add( _
                        "[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
                End If
            Next aspParam
            ' The conditions join with AND, so a row must satisfy every parameter to be returned.
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            ' The pattern test runs after the WHERE text is built but before anything is sent, so
            ' rejected sort text never reaches the server.
            If strOrderBy IsNot Nothing AndAlso _
                    Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' ORDER BY goes after WHERE because SQL requires it last in the statement.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' The connection is opened here and disposed at End Using, even on failure.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The caller's SqlParameter objects are attached to this command.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dsLocal = New clsDsLotSchedule
                        ' Fill creates or fills the "LotSchedule" table of the new DataSet.
                        sdaAdapter.Fill(dsLocal, "LotSchedule")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Placed ahead of the general Catch so a thread abort passes through unwrapped.
            Throw
        Catch ex As Exception
            ' The same GetDataSet prefix as the other DataSet methods, with the original exception
            ' as InnerException.
            Throw New ApplicationException( _
                String.Format("clsDbLotSchedule.GetDataSet: " & _
                    "Error retrieving data from table ""LotSchedule"": {0}", _
                    ex.Message), ex)
        End Try

        ' Reached only after Fill has run.
        Return dsLocal

    End Function

#End Region

#Region " GetDataSet Introduced 1.0.2 "

    ' Calls to these methods that don't explicity provide the
    '   ByVal type prefix rely on something called 'type 
    '   widening' that was introduced with .NET 2.0.  It is 
    '   possible that they will be removed some time in 
    '   the future.

    Friend Shared Function GetDataSet( _
            ByVal lngfldLotScheduleID As Int64 _
            ) As clsDsLotSchedule

        ' Creates a DataSet from database records based on
        '   the primary key.

        Dim dsLocal As clsDsLotSchedule

        ' Covers building the SQL, opening the connection and filling, so every failure comes back
        ' as one exception type.
        Try

            Dim strSQL As String
            ' Fixed primary-key query; the ID is never pasted into the text and is bound below
            ' through @fldLotScheduleID.
            strSQL = "SELECT " & _
                            "[fldLotScheduleID], " & _
                            "[fldLotScheduleDeliveryDate], " & _
                            "[fldLotScheduleKillDate], " & _
                            "[fldLotScheduleBoneDate], " & _
                            "[fldLotScheduleClosed], " & _
                            "[fldProducerID], " & _
                            "[fldAgentID], " & _
                            "[fldProcessorID], " & _
                            "[fldLotScheduleNote], " & _
                            "[fldLotScheduleCount], " & _
                            "[fldLotScheduleMalePrice], " & _
                            "[fldLotScheduleFemalePrice], " & _
                            "[fldLotScheduleBone], " & _
                            "[fldLotScheduleOver], " & _
                            "[fldSpecieCode], " & _
                            "[fldGradeFedCode] " & _
                            "FROM [LotSchedule] " & _
                            "WHERE [fldLotScheduleID] = @fldLotScheduleID"

            ' This method opens its own connection from the shared connection string and disposes
            ' it at End Using.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue with an Int64 gives a BigInt parameter; the name must equal the
                    ' placeholder in the WHERE text, or execution fails for the missing parameter.
                    scCommand.Parameters.AddWithValue("@fldLotScheduleID", lngfldLotScheduleID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dsLocal = New clsDsLotSchedule
                        ' An unknown ID leaves the LotSchedule table empty rather than raising an
                        ' error.
                        sdaAdapter.Fill(dsLocal, "LotSchedule")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Listed first so a thread abort is not wrapped by the next clause.
            Throw
        Catch ex As Exception
            ' The message keeps the original error as InnerException.
            Throw New ApplicationException( _
                String.Format("clsDbLotSchedule.GetDataSet: " & _
                    "Error retrieving data from table ""LotSchedule"": {0}", _
                    ex.Message), ex)
        End Try

        ' Returned only after a successful Fill.
        Return dsLocal

    End Function

    ''' <summary>
    ''' strOrderBy is validated before the SQL is built, and Nothing or an empty value leaves the
    ''' rows unsorted. Ordering only has an effect if several
    ''' rows share the ID.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal lngfldLotScheduleID As Int64 _
            ) As clsDsLotSchedule

        ' Creates a DataSet from database records based on
        '   the primary key.

        Dim dsLocal As clsDsLotSchedule

        ' Covers the sort validation as well, so an invalid strOrderBy reaches the caller wrapped
        ' with the GetDataSet prefix.
        Try

            ' Here the check comes before the SQL is built, whereas GetDataSetSort with parameters
            ' builds the WHERE first; either way the text is vetted before it is sent.
            If strOrderBy IsNot Nothing AndAlso _
                    Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            Dim strSQL As String
            ' ORDER BY is appended directly after the key condition, with a space separating it
            ' from the placeholder.
            strSQL = "SELECT " & _
                            "[fldLotScheduleID], " & _
                            "[fldLotScheduleDeliveryDate], " & _
                            "[fldLotScheduleKillDate], " & _
                            "[fldLotScheduleBoneDate], " & _
                            "[fldLotScheduleClosed], " & _
                            "[fldProducerID], " & _
                            "[fldAgentID], " & _
                            "[fldProcessorID], " & _
                            "[fldLotScheduleNote], " & _
                            "[fldLotScheduleCount], " & _
                            "[fldLotScheduleMalePrice], " & _
                            "[fldLotScheduleFemalePrice], " & _
                            "[fldLotScheduleBone], " & _
                            "[fldLotScheduleOver], " & _
                            "[fldSpecieCode], " & _
                            "[fldGradeFedCode] " & _
                            "FROM [LotSchedule] " & _
                            "WHERE [fldLotScheduleID] = @fldLotScheduleID " & _
                            "ORDER BY " & OrderByTerm(strOrderBy)

            ' This method opens its own connection and disposes it at End Using.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The BigInt parameter matches the @fldLotScheduleID placeholder above.
                    scCommand.Parameters.AddWithValue("@fldLotScheduleID", lngfldLotScheduleID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dsLocal = New clsDsLotSchedule
                        ' Fill creates or fills the "LotSchedule" table; an unknown ID gives an
                        ' empty table.
                        sdaAdapter.Fill(dsLocal, "LotSchedule")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Kept ahead of the general Catch so a thread abort is not wrapped.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException.
            Throw New ApplicationException( _
                String.Format("clsDbLotSchedule.GetDataSet: " & _
                    "Error retrieving data from table ""LotSchedule"": {0}", _
                    ex.Message), ex)
        End Try

        ' Returned only after Fill has run.
        Return dsLocal

    End Function

#End Region

#Region " GetRecord Methods Introduced 1.0.2 "

    ''' <summary>
    ''' Runs the same query as GetDataSet(Int64) and returns a DataSet, not a row; only the error
    ''' prefix differs, naming GetRecord. An unknown ID gives an empty LotSchedule table.
    ''' </summary>
    Friend Shared Function GetRecord( _
            ByVal lngfldLotScheduleID As Int64 _
            ) As clsDsLotSchedule

        ' Creates a DataSet containing a single record from the
        '   database based on the primary key.

        Dim dsLocal As clsDsLotSchedule

        ' Every failure below is caught and rewrapped with the GetRecord prefix.
        Try

            Dim strSQL As String
            ' The ID is bound through the parameter, never concatenated into the text.
            strSQL = "SELECT " & _
                            "[fldLotScheduleID], " & _
                            "[fldLotScheduleDeliveryDate], " & _
                            "[fldLotScheduleKillDate], " & _
                            "[fldLotScheduleBoneDate], " & _
                            "[fldLotScheduleClosed], " & _
                            "[fldProducerID], " & _
                            "[fldAgentID], " & _
                            "[fldProcessorID], " & _
                            "[fldLotScheduleNote], " & _
                            "[fldLotScheduleCount], " & _
                            "[fldLotScheduleMalePrice], " & _
                            "[fldLotScheduleFemalePrice], " & _
                            "[fldLotScheduleBone], " & _
                            "[fldLotScheduleOver], " & _
                            "[fldSpecieCode], " & _
                            "[fldGradeFedCode] " & _
                            "FROM [LotSchedule] " & _
                            "WHERE [fldLotScheduleID] = @fldLotScheduleID"

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Int64 maps to a BigInt parameter whose name must equal the placeholder.
                    scCommand.Parameters.AddWithValue("@fldLotScheduleID", lngfldLotScheduleID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dsLocal = New clsDsLotSchedule
                        ' Fill creates or fills the "LotSchedule" table of the new DataSet.
                        sdaAdapter.Fill(dsLocal, "LotSchedule")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Listed first so a thread abort passes through unwrapped.
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                String.Format("clsDbLotSchedule.GetRecord: " & _
                    "Error retrieving data from table ""LotSchedule"": {0}", _
                    ex.Message), ex)
        End Try

        Return dsLocal

    End Function

    ''' <summary>
    ''' Builds the same equality-only WHERE as GetDataSetSort but sends no ORDER BY, and errors
    ''' carry the GetRecord prefix. The full sixteen-column list is selected whichever parameters
    ''' are given, and all matching rows come back, not just one.
    ''' </summary>
    Friend Shared Function GetRecord( _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsDsLotSchedule

        ' Creates a record DataSet from database records.  Rather
        '    than accepting a SQL statement, this method creates a 
        '    SQL statement from parameter names and values.  For example,
        '    GetRecord(New SqlClient.SqlParameter("@fldName", strName))
        '
        '    will generate the SQL statement...
        '    SELECT [fldName] FROM [Employee]
        '       WEHRE [fldName] = '<strName>'
        '
        '    For this to work, the parameter name must match the
        '       database field name.

        Dim dsLocal As clsDsLotSchedule

        ' A name without "@" is thrown inside this block and wrapped like every other failure.
        Try

            Dim strSQL As String
            strSQL = "SELECT " & _
                            "[fldLotScheduleID], " & _
                            "[fldLotScheduleDeliveryDate], " & _
                            "[fldLotScheduleKillDate], " & _
                            "[fldLotScheduleBoneDate], " & _
                            "[fldLotScheduleClosed], " & _
                            "[fldProducerID], " & _
                            "[fldAgentID], " & _
                            "[fldProcessorID], " & _
                            "[fldLotScheduleNote], " & _
                            "[fldLotScheduleCount], " & _
                            "[fldLotScheduleMalePrice], " & _
                            "[fldLotScheduleFemalePrice], " & _
                            "[fldLotScheduleBone], " & _
                            "[fldLotScheduleOver], " & _
                            "[fldSpecieCode], " & _
                            "[fldGradeFedCode] " & _
                            "FROM [LotSchedule]"
            Dim strWhere As New List(Of String)
            Dim aspParam As SqlClient.SqlParameter
            ' Zero parameters leave the query without a WHERE, so every row in the table is
            ' returned.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The column name comes from the parameter name with the "@" trimmed, so
                ' "@fldClosed" would query a [fldClosed] column that must exist in LotSchedule.
                strWhere.Add( _
                    "[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
            Next aspParam
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Attaches the caller's SqlParameter objects themselves to this command.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dsLocal = New clsDsLotSchedule
                        ' All matches go into the "LotSchedule" table, in the server's order.
                        sdaAdapter.Fill(dsLocal, "LotSchedule")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                String.Format("clsDbLotSchedule.GetRecord: " & _
                    "Error retrieving data from table ""LotSchedule"": {0}", _
                    ex.Message), ex)
        End Try

        Return dsLocal

    End Function

    ''' <summary>
    ''' Same query shape as GetDataSetLike, with String values compared with LIKE and all other
    ''' values with "=". Errors carry the GetRecord prefix.
    ''' </summary>
    Friend Shared Function GetRecordLike( _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsDsLotSchedule

        ' Creates a record DataSet from database records.  Rather
        '    than accepting a SQL statement, this method creates a 
        '    SQL statement from parameter names and values.  For example,
        '    GetRecord(New SqlClient.SqlParameter("@fldName", strName))
        '
        '    will generate the SQL statement...
        '    SELECT [fldName] FROM [Employee]
        '       WEHRE [fldName] = '<strName>'
        '
        '    For this to work, the parameter name must match the
        '       database field name.

        Dim dsLocal As clsDsLotSchedule

        Try

            Dim strSQL As String
            strSQL = "SELECT " & _
                            "[fldLotScheduleID], " & _
                            "[fldLotScheduleDeliveryDate], " & _
                            "[fldLotScheduleKillDate], " & _
                            "[fldLotScheduleBoneDate], " & _
                            "[fldLotScheduleClosed], " & _
                            "[fldProducerID], " & _
                            "[fldAgentID], " & _
                            "[fldProcessorID], " & _
                            "[fldLotScheduleNote], " & _
                            "[fldLotScheduleCount], " & _
                            "[fldLotScheduleMalePrice], " & _
                            "[fldLotScheduleFemalePrice], " & _
                            "[fldLotScheduleBone], " & _
                            "[fldLotScheduleOver], " & _
                            "[fldSpecieCode], " & _
                            "[fldGradeFedCode] " & _
                            "FROM [LotSchedule]"
            Dim strWhere As New List(Of String)
            Dim aspParam As SqlClient.SqlParameter
            For Each aspParam In aspParams
                ' A missing "@" fails before the connection opens and is wrapped by the Catch.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The decision depends on the runtime type of Value, not on the parameter's
                ' declared SqlDbType.
                If TypeOf aspParam.Value Is String Then
                    ' A String value such as "B%" selects every row whose column starts with "B".
                    strWhere.Add( _
                        "[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' Non-string values keep exact equality.
                    strWhere.Add( _
                        "[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
                End If
            Next aspParam
            ' Joined with AND, so every condition must hold for a row to be returned.
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' These objects resolve the placeholders built above, by name.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dsLocal = New clsDsLotSchedule
                        ' Fill creates or fills the "LotSchedule" table of the new DataSet.
                        sdaAdapter.Fill(dsLocal, "LotSchedule")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                String.Format("clsDbLotSchedule.GetRecord: " & _
                    "Error retrieving data from table ""LotSchedule"": {0}", _
                    ex.Message), ex)
        End Try

        Return dsLocal

    End Function

#End Region

#Region " GetDataRow Methods "

    ''' <summary>
    ''' Reads the entire table on the caller's connection and returns only its first row, or Nothing
    ''' when the table is empty. There is no ORDER BY, so which row comes first is the server's
    ''' choice.
    ''' </summary>
    Friend Shared Function GetDataRow( _
             ByVal scConnection As SqlClient.SqlConnection) _
             As clsDbLotSchedule.clsDrLotSchedule
        ' Stays Nothing unless at least one row is read.
        Dim drReturn As clsDbLotSchedule.clsDrLotSchedule = Nothing

        Try

            Dim strSQL As String = "SELECT " & _
                                            "[fldLotScheduleID], " & _
                                            "[fldLotScheduleDeliveryDate], " & _
                                            "[fldLotScheduleKillDate], " & _
                                            "[fldLotScheduleBoneDate], " & _
                                            "[fldLotScheduleClosed], " & _
                                            "[fldProducerID], " & _
                                            "[fldAgentID], " & _
                                            "[fldProcessorID], " & _
                                            "[fldLotScheduleNote], " & _
                                            "[fldLotScheduleCount], " & _
                                            "[fldLotScheduleMalePrice], " & _
                                            "[fldLotScheduleFemalePrice], " & _
                                            "[fldLotScheduleBone], " & _
                                            "[fldLotScheduleOver], " & _
                                            "[fldSpecieCode], " & _
                                            "[fldGradeFedCode] " & _
                                            "FROM [LotSchedule]"
            ' The connection is neither opened nor closed here. Fill opens a closed connection and
            ' closes it again afterward, but leaves an already open one open; the caller keeps
            ' ownership and disposes it.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' A typed table makes each row a clsDrLotSchedule, which is what lets the
                    ' DirectCast below succeed.
                    Using dtLocal As New clsDbLotSchedule.clsDtLotSchedule
                        sdaAdapter.Fill(dtLocal)
                        ' Every row is loaded into memory, though only Rows(0) is kept.
                        If dtLocal.Rows.Count > 0 Then
                            drReturn = DirectCast(dtLocal.Rows(0), clsDbLotSchedule.clsDrLotSchedule)
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Placed first so a thread abort is not wrapped.
            Throw
        Catch ex As Exception
            ' Errors from a closed, broken or busy caller connection also arrive here, prefixed
            ' with GetDataRow.
            Throw New ApplicationException( _
                String.Format("clsDbLotSchedule.GetDataRow: " & _
                    "Error retrieving data from table ""LotSchedule"": {0}", _
                    ex.Message), ex)
        End Try

        ' Nothing means the table had no rows.
        Return drReturn

    End Function

    ''' <summary>
    ''' Filters by equality on each parameter, as GetRecord(params) does, but returns only the first
    ''' matching row or Nothing. Further matches are read and then dropped, and with no parameters
    ''' the result is the same as the single-argument overload.
    ''' </summary>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsDbLotSchedule.clsDrLotSchedule

        ' Stays Nothing when nothing matches.
        Dim drReturn As clsDbLotSchedule.clsDrLotSchedule = Nothing

        ' SqlParameter object names must correspond to the
        '   database field names used in WHERE evaluations.
        '   For example, New SqlClient.SqlParameter("@fldID",
        '   lngID).
        Try

            ' Get the record
            Dim strSQL As String
            ' The same sixteen columns are selected, so the typed row has every field filled.
            strSQL = "SELECT " & _
                            "[fldLotScheduleID], " & _
                            "[fldLotScheduleDeliveryDate], " & _
                            "[fldLotScheduleKillDate], " & _
                            "[fldLotScheduleBoneDate], " & _
                            "[fldLotScheduleClosed], " & _
                            "[fldProducerID], " & _
                            "[fldAgentID], " & _
                            "[fldProcessorID], " & _
                            "[fldLotScheduleNote], " & _
                            "[fldLotScheduleCount], " & _
                            "[fldLotScheduleMalePrice], " & _
                            "[fldLotScheduleFemalePrice], " & _
                            "[fldLotScheduleBone], " & _
                            "[fldLotScheduleOver], " & _
                            "[fldSpecieCode], " & _
                            "[fldGradeFedCode] " & _
                            "FROM [LotSchedule]"
            Dim strWhere As New List(Of String)
            Dim aspParam As SqlClient.SqlParameter
            For Each aspParam In aspParams
                ' A missing "@" is thrown here, before any SQL runs, and is then wrapped.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' "@fldProducerID" yields "[fldProducerID] = @fldProducerID"; the "@" is trimmed
                ' from both ends to form the column name.
                strWhere.Add( _
                    "[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
            Next aspParam
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' Runs on the caller's connection; Fill handles opening and closing it if it is
            ' closed.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The caller's parameter objects are attached to this command.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtLocal As New clsDbLotSchedule.clsDtLotSchedule
                        sdaAdapter.Fill(dtLocal)
                        If dtLocal.Rows.Count > 0 Then
                            ' With several matches, only the first in the server's order is kept.
                            drReturn = DirectCast(dtLocal.Rows(0), clsDbLotSchedule.clsDrLotSchedule)
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Kept ahead of the general Catch so a thread abort is not wrapped.
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                String.Format("clsDbLotSchedule.GetDataRow: " & _
                    "Error retrieving data from table ""LotSchedule"": {0}", _
                    ex.Message), ex)
        End Try

        ' Nothing when no row matched.
        Return drReturn

    End Function

    ''' <summary>
    ''' Returns the first row that matches, with LIKE for String values and "=" otherwise, or
    ''' Nothing when none match. The caller's connection is used and left in the state it was passed
    ''' in.
    ''' </summary>
    Friend Shared Function GetDataRowLike( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsDbLotSchedule.clsDrLotSchedule

        ' Stays Nothing when no row matches.
        Dim drReturn As clsDbLotSchedule.clsDrLotSchedule = Nothing

        ' SqlParameter object names must correspond to the
        '   database field names used in WHERE evaluations.
        '   For example, New SqlClient.SqlParameter("@fldID",
        '   lngID).
        Try

            ' Get the record
            Dim strSQL As String
            strSQL = "SELECT " & _
                            "[fldLotScheduleID], " & _
                            "[fldLotScheduleDeliveryDate], " & _
                            "[fldLotScheduleKillDate], " & _
                            "[fldLotScheduleBoneDate], " & _
                            "[fldLotScheduleClosed], " & _
                            "[fldProducerID], " & _
                            "[fldAgentID], " & _
                            "[fldProcessorID], " & _
                            "[fldLotScheduleNote], " & _
                            "[fldLotScheduleCount], " & _
                            "[fldLotScheduleMalePrice], " & _
                            "[fldLotScheduleFemalePrice], " & _
                            "[fldLotScheduleBone], " & _
                            "[fldLotScheduleOver], " & _
                            "[fldSpecieCode], " & _
                            "[fldGradeFedCode] " & _
                            "FROM [LotSchedule]"
            Dim strWhere As New List(Of String)
            Dim aspParam As SqlClient.SqlParameter
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' With @fldSpecieCode set to "B%", the first row whose code starts with "B" is
                ' returned, in whatever order the server produces.
                If TypeOf aspParam.Value Is String Then
                    strWhere.Add( _
                        "[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' Non-string values are matched exactly.
                    strWhere.Add( _
                        "[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
                End If
            Next aspParam
            ' Joined with AND, so every condition must hold.
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' These parameters supply the values for the placeholders built above.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtLocal As New clsDbLotSchedule.clsDtLotSchedule
                        sdaAdapter.Fill(dtLocal)
                        If dtLocal.Rows.Count > 0 Then
                            ' Only Rows(0) is kept; any other matches are discarded.
                            drReturn = DirectCast(dtLocal.Rows(0), clsDbLotSchedule.clsDrLotSchedule)
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Errors carry the GetDataRow prefix, the same as the equality overloads.
            Throw New ApplicationException( _
                String.Format("clsDbLotSchedule.GetDataRow: " & _
                    "Error retrieving data from table ""LotSchedule"": {0}", _
                    ex.Message), ex)
        End Try

        Return drReturn

    End Function

#End Region

#Region " GetDataRow Methods Introduced 1.0.2 "

    ''' <summary>
    ''' Looks up one row by primary key on the caller's connection and returns Nothing if no row has
    ''' that ID.
    ''' </summary>
    Friend Shared Function GetDataRow( _
             ByVal scConnection As SqlClient.SqlConnection, _
             ByVal lngfldLotScheduleID As Int64 _
             ) As clsDbLotSchedule.clsDrLotSchedule

        ' Stays Nothing for an unknown ID.
        Dim drReturn As clsDbLotSchedule.clsDrLotSchedule = Nothing

        ' Gets a single record by a unique key.

        Try

            Dim strSQL As String
            ' The key comparison uses a placeholder bound below, never the ID value pasted into
            ' the text.
            strSQL = "SELECT " & _
                            "[fldLotScheduleID], " & _
                            "[fldLotScheduleDeliveryDate], " & _
                            "[fldLotScheduleKillDate], " & _
                            "[fldLotScheduleBoneDate], " & _
                            "[fldLotScheduleClosed], " & _
                            "[fldProducerID], " & _
                            "[fldAgentID], " & _
                            "[fldProcessorID], " & _
                            "[fldLotScheduleNote], " & _
                            "[fldLotScheduleCount], " & _
                            "[fldLotScheduleMalePrice], " & _
                            "[fldLotScheduleFemalePrice], " & _
                            "[fldLotScheduleBone], " & _
                            "[fldLotScheduleOver], " & _
                            "[fldSpecieCode], " & _
                            "[fldGradeFedCode] " & _
                            "FROM [LotSchedule] " & _
                            "WHERE [fldLotScheduleID] = @fldLotScheduleID"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The Int64 value binds as BigInt under the exact placeholder name.
                scCommand.Parameters.AddWithValue("@fldLotScheduleID", lngfldLotScheduleID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtLocal As New clsDbLotSchedule.clsDtLotSchedule
                        sdaAdapter.Fill(dtLocal)
                        If dtLocal.Rows.Count > 0 Then
                            ' The cast holds because the table is the typed clsDtLotSchedule.
                            drReturn = DirectCast(dtLocal.Rows(0), clsDbLotSchedule.clsDrLotSchedule)
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Listed first so a thread abort propagates unwrapped.
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                String.Format("clsDbLotSchedule.GetDataRow: " & _
                    "Error retrieving data from table ""LotSchedule"": {0}", _
                    ex.Message), ex)
        End Try

        ' Nothing when the ID is not found.
        Return drReturn

    End Function

#End Region

#Region " GetDataTable Methods "

    ''' <summary>
    ''' Returns every row of LotSchedule, unfiltered and unsorted, as a typed table read on the
    ''' caller's connection. An empty table comes back as a table with no rows, never Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable( _
             ByVal scConnection As SqlClient.SqlConnection) _
             As clsDbLotSchedule.clsDtLotSchedule

        ' Assigned just before Fill; every failure path leaves through the Catch.
        Dim dtReturn As clsDbLotSchedule.clsDtLotSchedule

        Try

            Dim strSQL As String
            strSQL = "SELECT " & _
                            "[fldLotScheduleID], " & _
                            "[fldLotScheduleDeliveryDate], " & _
                            "[fldLotScheduleKillDate], " & _
                            "[fldLotScheduleBoneDate], " & _
                            "[fldLotScheduleClosed], " & _
                            "[fldProducerID], " & _
                            "[fldAgentID], " & _
                            "[fldProcessorID], " & _
                            "[fldLotScheduleNote], " & _
                            "[fldLotScheduleCount], " & _
                            "[fldLotScheduleMalePrice], " & _
                            "[fldLotScheduleFemalePrice], " & _
                            "[fldLotScheduleBone], " & _
                            "[fldLotScheduleOver], " & _
                            "[fldSpecieCode], " & _
                            "[fldGradeFedCode] " & _
                            "FROM [LotSchedule]"
            ' The connection stays owned by the caller; Fill opens a closed one and closes it
            ' again, and leaves an open one open.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Created immediately before Fill so that the rows arrive as typed
                    ' clsDrLotSchedule objects.
                    dtReturn = New clsDbLotSchedule.clsDtLotSchedule
                    sdaAdapter.Fill(dtReturn)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Kept ahead of the general Catch so a thread abort is not wrapped.
            Throw
        Catch ex As Exception
            ' Errors carry the GetDataTable prefix, with the original exception as InnerException.
            Throw New ApplicationException( _
                String.Format("clsDbLotSchedule.GetDataTable: " & _
                    "Error retrieving data from table ""LotSchedule"": {0}", _
                    ex.Message), ex)
        End Try

        ' The table is not disposed here, unlike in the DataRow methods, because the caller
        ' receives it.
        Return dtReturn

    End Function

#End Region

End Class
