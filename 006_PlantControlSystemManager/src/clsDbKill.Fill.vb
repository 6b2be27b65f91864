' Loads rows of the SQL Server table [Kill] into a DataSet, always into a DataTable named "Kill",
' through shared overloads that differ only in how the query is filtered, sorted and connected.
' Each method builds a SELECT over the same fixed column list. It then adds a WHERE clause for a
' key value, for caller-supplied SqlParameter objects (equality, or LIKE for string values), or
' for nothing, and the sorting overloads append an ORDER BY from OrderByTerm. The finished
' SqlCommand is handed to a SqlDataAdapter. One overload opens and closes its own connection from
' Connection.PcsConnectionString; the others run on a connection the caller owns, and one of them
' also enlists the command in the caller's transaction. Every failure other than a thread abort
' comes back as an ApplicationException that carries the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbKill

#Region " DataAdapter Fill Methods: Kill "
    '==========================================================================
    ' Kill Table
    '==========================================================================
    ''' <summary>Fills a DataTable.</summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="strOrderBy">The order in which the records are to be 
    ''' retrieved, in the form of the "order by" clause of a SQL statement.</param>
    ''' <param name="lngfldKillNumber">Key field.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldKillNumber As Long)
        ' Returns the rows whose fldKillNumber equals the key, sorted by the OrderByTerm result,
        ' using a connection this method opens and closes itself, so the caller needs no
        ' connection of its own. The key is sent as the @fldKillNumber parameter and only the sort
        ' text is spliced into the SQL. For example, key 1042 gives SELECT ... FROM [Kill] WHERE
        ' [fldKillNumber] = @fldKillNumber ORDER BY followed by the sort term. The adapter adds
        ' the rows to the DataSet table "Kill" and creates that table if it is missing.
        Try
            ' Build the SQL SELECT statement.
            Dim strSQL As String = "SELECT " _
                     & "[fldKillNumber], " _
                     & "[fldKillNLISNo], " _
                     & "[fldKillDate], " _
                     & "[fldKillWeight], " _
                     & "[fldKillFatScore], " _
                     & "[fldOperatorCode], " _
                     & "[fldKillNLISExported], " _
                     & "[fldRFID], " _
                     & "[fldGradeCode], " _
                     & "[fldBruiseRight], " _
                     & "[fldBruiseLeft], " _
                     & "[fldBodyNo], " _
                     & "[fldMSAOSS], " _
                     & "[fldMSAFatDist], " _
                     & "[fldMSAHumpHeight], " _
                     & "[fldMSADNABarcode], " _
                     & "[fldMSAMeatColour], " _
                     & "[fldMSAPHU], " _
                     & "[fldMSAAUSMB], " _
                     & "[fldMSAMB], " _
                     & "[fldKillTrim], " _
                     & "[fldKillDentition], " _
                     & "[fldKillNote], " _
                     & "[fldPriceAdjust], " _
                     & "[fldMuscleScore], " _
                     & "[fldLotID], " _
                     & "[fldKillRightSideWeight], " _
                     & "[fldKillLeftSideWeight], [fldMSABoningGroup], " _
                     & "[fldEarTag], " _
                     & "[fldKillNLISUploadNo], " _
                     & "[fldKillLeftCondemedReason], " _
                     & "[fldKillLeftCondemed], " _
                     & "[fldKillRightCondemedReason], " _
                     & "[fldKillRightCondemed], " _
                     & "[fldKillTailtag], " _
                     & "[fldKillTareWeight], " _
                     & "[fldKillDataModified], " _
                     & "[fldMSAGradeCode], " _
                     & "[fldMSARib], " _
                     & "[fldMSARibFat], " _
                     & "[fldMSAEMA], " _
                     & "[fldMSAFatColour], " _
                     & "[fldMSALoinTemp], " _
                     & "[fldMSAGrader], " _
                     & "[fldKillSex], " _
                     & "[fldMSAChainNo], " _
                     & "[fldMSAHidePullerDamage], " _
                     & "[fldMSAFailMisc], " _
                     & "[fldMSAButtShape], " _
                     & "[fldMSAWeightClass], " _
                     & "[fldMSAIndex], " _
                     & "[fldMSAFatClass], " _
                     & "[fldKillDamageNote], " _
                     & "[fldKillDestinationID], " _
                     & "[fldKillLiveWgt], " _
                       & "[KillRFIDRight], " _
                       & "[KillRFIDLeft], " _
                       & "[fldKillStampHalal], " _
                       & "[fldKillStampAA], " _
                       & "[fldKillGroupCode] " _
                     & "FROM [Kill] " _
                     & "WHERE [fldKillNumber] = @fldKillNumber " _
                     & "ORDER BY " & OrderByTerm(strOrderBy)

            ' Open a SQL connection.
            Using cnSQLConnection As New SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened before the adapter runs. Because it is already open,
                ' the adapter leaves it open after Fill instead of closing it, which is why an
                ' explicit Close follows.
                cnSQLConnection.Open()
                ' Create a SQL command object and specify the SQL command and the connection object.
                Using cmSQLCommand As New SqlCommand(strSQL, cnSQLConnection)
                    ' 30 seconds matches the SqlCommand default, so this only makes the limit
                    ' explicit. A query that runs longer raises a SqlException, which the general
                    ' Catch below wraps.
                    cmSQLCommand.CommandTimeout = 30
                    ' Create parameters for the SQL statement and set initial values.

                    cmSQLCommand.Parameters.AddWithValue("@fldKillNumber", lngfldKillNumber)

                    ' Create a data adapter for the SQL command object.
                    Using adSQLAdapter As New SqlDataAdapter(cmSQLCommand)
                        ' Fill the DataSet.
                        adSQLAdapter.Fill(dsDataSet, "Kill")
                    End Using
                End Using
                ' Releases the connection as soon as the rows are loaded. The enclosing Using
                ' would close and dispose it anyway, including when an exception skips this
                ' statement.
                cnSQLConnection.Close()
            End Using
            ' Catch any error.
        Catch ex As System.Threading.ThreadAbortException
            ' Catching ThreadAbortException ahead of the general Exception clause lets a thread
            ' abort pass out unwrapped. If the two clauses were swapped, the abort would be
            ' wrapped in ApplicationException like any other error.
            Throw
        Catch ex As Exception
            ' Connection, timeout and SQL errors all surface as ApplicationException with the
            ' original kept as InnerException. Callers that need SqlException details such as the
            ' error number must read InnerException rather than catching SqlException.
            Throw New System.ApplicationException( _
                "clsDbKill.Fill: Error retrieving data from table ""Kill"": " _
                & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Fills a DataTable.</summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="scConnection">An SQL connection to use in filling the DataSet.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        ' Loads every row of [Kill], unfiltered and in no defined order, on a connection the
        ' caller supplies and keeps ownership of; nothing here closes or disposes scConnection. If
        ' the connection is closed, the adapter opens it for the Fill and closes it again; if it
        ' is open, it is left open. Rows are added to the DataSet table "Kill", which the adapter
        ' creates when it does not exist yet.
        Try
            ' Build the SQL SELECT statement.
            Dim strSQL As String = "SELECT " _
                     & "[fldKillNumber], " _
                     & "[fldKillNLISNo], " _
                     & "[fldKillDate], " _
                     & "[fldKillWeight], " _
                     & "[fldKillFatScore], " _
                     & "[fldOperatorCode], " _
                     & "[fldKillNLISExported], " _
                     & "[fldRFID], " _
                     & "[fldGradeCode], " _
                     & "[fldBruiseRight], " _
                     & "[fldBruiseLeft], " _
                     & "[fldBodyNo], " _
                     & "[fldMSAOSS], " _
                     & "[fldMSAFatDist], " _
                     & "[fldMSAHumpHeight], " _
                     & "[fldMSADNABarcode], " _
                     & "[fldMSAMeatColour], " _
                     & "[fldMSAPHU], " _
                     & "[fldMSAAUSMB], " _
                     & "[fldMSAMB], " _
                     & "[fldKillTrim], " _
                     & "[fldKillDentition], " _
                     & "[fldKillNote], " _
                     & "[fldPriceAdjust], " _
                     & "[fldMuscleScore], " _
                     & "[fldLotID], " _
                     & "[fldKillRightSideWeight], " _
                     & "[fldKillLeftSideWeight], [fldMSABoningGroup], " _
                     & "[fldEarTag], " _
                     & "[fldKillNLISUploadNo], " _
                     & "[fldKillLeftCondemedReason], " _
                     & "[fldKillLeftCondemed], " _
                     & "[fldKillRightCondemedReason], " _
                     & "[fldKillRightCondemed], " _
                     & "[fldKillTailtag], " _
                     & "[fldKillTareWeight], " _
                     & "[fldKillDataModified], " _
                     & "[fldMSAGradeCode], " _
                     & "[fldMSARib], " _
                     & "[fldMSARibFat], " _
                     & "[fldMSAEMA], " _
                     & "[fldMSAFatColour], " _
                     & "[fldMSALoinTemp], " _
                     & "[fldMSAGrader], " _
                     & "[fldKillSex], " _
                     & "[fldMSAChainNo], " _
                     & "[fldMSAHidePullerDamage], " _
                     & "[fldMSAFailMisc], " _
                     & "[fldMSAButtShape], " _
                     & "[fldMSAWeightClass], " _
                     & "[fldMSAIndex], " _
                     & "[fldMSAFatClass], " _
                     & "[fldKillDamageNote], " _
                     & "[fldKillDestinationID], " _
                     & "[fldKillLiveWgt], " _
                       & "[KillRFIDRight], " _
                       & "[KillRFIDLeft], " _
                       & "[fldKillStampHalal], " _
                       & "[fldKillStampAA], " _
                       & "[fldKillGroupCode] " _
                     & "FROM [Kill]"

            ' Create a SQL command object and specify the SQL command and the connection object.
            Using cmSQLCommand As New SqlCommand(strSQL, scConnection)
                ' The 30-second limit covers reading the whole table. Exceeding it fails the call
                ' through the Catch below, not with a partial result reported as success.
                cmSQLCommand.CommandTimeout = 30
                ' Create a data adapter for the SQL command object.
                Using adSQLAdapter As New SqlDataAdapter(cmSQLCommand)
                    ' Fill the DataSet.
                    adSQLAdapter.Fill(dsDataSet, "Kill")
                End Using
            End Using

            ' Catch any error.
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not disguised as a data error.
            Throw
        Catch ex As Exception
            ' The message prefix reads clsDbKill.Fill in every method of this file, including
            ' FillSort, FillLike and FillLikeSort. The stack trace, not the message, identifies
            ' which overload failed.
            Throw New System.ApplicationException( _
                "clsDbKill.Fill: Error retrieving data from table ""Kill"": " _
                & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Fills a DataTable.</summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="strOrderBy">The order in which the records are to be 
    ''' retrieved, in the form of the "order by" clause of a SQL statement.</param>
    ''' <param name="scConnection">An SQL connection to use in filling the DataSet.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        ' Loads all rows of [Kill] in the order given by the OrderByTerm result, on the caller's
        ' connection, which is left open or closed as it was found. With no WHERE clause, ORDER BY
        ' follows FROM [Kill] directly, as in SELECT ... FROM [Kill] ORDER BY followed by the sort
        ' term.
        Try
            ' Build the SQL SELECT statement.
            Dim strSQL As String = "SELECT " _
                     & "[fldKillNumber], " _
                     & "[fldKillNLISNo], " _
                     & "[fldKillDate], " _
                     & "[fldKillWeight], " _
                     & "[fldKillFatScore], " _
                     & "[fldOperatorCode], " _
                     & "[fldKillNLISExported], " _
                     & "[fldRFID], " _
                     & "[fldGradeCode], " _
                     & "[fldBruiseRight], " _
                     & "[fldBruiseLeft], " _
                     & "[fldBodyNo], " _
                     & "[fldMSAOSS], " _
                     & "[fldMSAFatDist], " _
                     & "[fldMSAHumpHeight], " _
                     & "[fldMSADNABarcode], " _
                     & "[fldMSAMeatColour], " _
                     & "[fldMSAPHU], " _
                     & "[fldMSAAUSMB], " _
                     & "[fldMSAMB], " _
                     & "[fldKillTrim], " _
                     & "[fldKillDentition], " _
                     & "[fldKillNote], " _
                     & "[fldPriceAdjust], " _
                     & "[fldMuscleScore], " _
                     & "[fldLotID], " _
                     & "[fldKillRightSideWeight], " _
                     & "[fldKillLeftSideWeight], [fldMSABoningGroup], " _
                     & "[fldEarTag], " _
                     & "[fldKillNLISUploadNo], " _
                     & "[fldKillLeftCondemedReason], " _
                     & "[fldKillLeftCondemed], " _
                     & "[fldKillRightCondemedReason], " _
                     & "[fldKillRightCondemed], " _
                     & "[fldKillTailtag], " _
                     & "[fldKillTareWeight], " _
                     & "[fldKillDataModified], " _
                     & "[fldMSAGradeCode], " _
                     & "[fldMSARib], " _
                     & "[fldMSARibFat], " _
                     & "[fldMSAEMA], " _
                     & "[fldMSAFatColour], " _
                     & "[fldMSALoinTemp], " _
                     & "[fldMSAGrader], " _
                     & "[fldKillSex], " _
                     & "[fldMSAChainNo], " _
                     & "[fldMSAHidePullerDamage], " _
                     & "[fldMSAFailMisc], " _
                     & "[fldMSAButtShape], " _
                     & "[fldMSAWeightClass], " _
                     & "[fldMSAIndex], " _
                     & "[fldMSAFatClass], " _
                     & "[fldKillDamageNote], " _
                     & "[fldKillDestinationID], " _
                     & "[fldKillLiveWgt], " _
                       & "[KillRFIDRight], " _
                       & "[KillRFIDLeft], " _
                       & "[fldKillStampHalal], " _
                       & "[fldKillStampAA], " _
                       & "[fldKillGroupCode] " _
                     & "FROM [Kill] " _
                     & "ORDER BY " & OrderByTerm(strOrderBy)

            ' Create a SQL command object and specify the SQL command and the connection object.
            Using cmSQLCommand As New SqlCommand(strSQL, scConnection)
                ' The server sorts the full table before returning it, and that sort counts
                ' against the same 30-second limit.
                cmSQLCommand.CommandTimeout = 30
                ' Create a data adapter for the SQL command object.
                Using adSQLAdapter As New SqlDataAdapter(cmSQLCommand)
                    ' Fill the DataSet.
                    adSQLAdapter.Fill(dsDataSet, "Kill")
                End Using
            End Using

            ' Catch any error.
        Catch ex As System.Threading.ThreadAbortException
            ' Passes a thread abort through without wrapping it.
            Throw
        Catch ex As Exception
            ' Sort-term problems that SQL Server rejects arrive here too, wrapped with the
            ' original SqlException as InnerException.
            Throw New System.ApplicationException( _
                "clsDbKill.Fill: Error retrieving data from table ""Kill"": " _
                & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Fills a DataTable.</summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="scConnection">An SQL connection to use in filling the DataSet.</param>
    ''' <param name="aspParams">SqlParameter objects for the select filter.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter)
        ' Builds an equality filter from the parameters themselves: each parameter's name without
        ' its @ is used as the column name, so a parameter named @fldLotID filters [fldLotID].
        ' Conditions are joined with AND, so a row must match every parameter. Called with no
        ' parameters, aspParams is an empty array and the query reads the whole table, just as the
        ' two-argument Fill does.
        Try
            ' Build the SQL SELECT statement.
            Dim strSQL As String
            ' Receives each element of aspParams in turn in the scan below.
            Dim spParam As SqlParameter
            ' Holds one condition per parameter, in the order the parameters were passed, which is
            ' also their order in the WHERE clause.
            Dim strWhereItems As New List(Of String)

            ' Keep this column list identical to the other overloads. All of them fill the same
            ' DataSet table "Kill", and the DataTable column names come from this SELECT,
            ' including the ones written without the fld prefix such as [KillRFIDRight] and
            ' [KillRFIDLeft].
            strSQL = "SELECT " _
                     & "[fldKillNumber], " _
                     & "[fldKillNLISNo], " _
                     & "[fldKillDate], " _
                     & "[fldKillWeight], " _
                     & "[fldKillFatScore], " _
                     & "[fldOperatorCode], " _
                     & "[fldKillNLISExported], " _
                     & "[fldRFID], " _
                     & "[fldGradeCode], " _
                     & "[fldBruiseRight], " _
                     & "[fldBruiseLeft], " _
                     & "[fldBodyNo], " _
                     & "[fldMSAOSS], " _
                     & "[fldMSAFatDist], " _
                     & "[fldMSAHumpHeight], " _
                     & "[fldMSADNABarcode], " _
                     & "[fldMSAMeatColour], " _
                     & "[fldMSAPHU], " _
                     & "[fldMSAAUSMB], " _
                     & "[fldMSAMB], " _
                     & "[fldKillTrim], " _
                     & "[fldKillDentition], " _
                     & "[fldKillNote], " _
                     & "[fldPriceAdjust], " _
                     & "[fldMuscleScore], " _
                     & "[fldLotID], " _
                     & "[fldKillRightSideWeight], " _
                     & "[fldKillLeftSideWeight], [fldMSABoningGroup], " _
                     & "[fldEarTag], " _
                     & "[fldKillNLISUploadNo], " _
                     & "[fldKillLeftCondemedReason], " _
                     & "[fldKillLeftCondemed], " _
                     & "[fldKillRightCondemedReason], " _
                     & "[fldKillRightCondemed], " _
                     & "[fldKillTailtag], " _
                     & "[fldKillTareWeight], " _
                     & "[fldKillDataModified], " _
                     & "[fldMSAGradeCode], " _
                     & "[fldMSARib], " _
                     & "[fldMSARibFat], " _
                     & "[fldMSAEMA], " _
                     & "[fldMSAFatColour], " _
                     & "[fldMSALoinTemp], " _
                     & "[fldMSAGrader], " _
                     & "[fldKillSex], " _
                     & "[fldMSAChainNo], " _
                     & "[fldMSAHidePullerDamage], " _
                     & "[fldMSAFailMisc], " _
                     & "[fldMSAButtShape], " _
                     & "[fldMSAWeightClass], " _
                     & "[fldMSAIndex], " _
                     & "[fldMSAFatClass], " _
                     & "[fldKillDamageNote], " _
                     & "[fldKillDestinationID], " _
                     & "[fldKillLiveWgt], " _
                       & "[KillRFIDRight], " _
                       & "[KillRFIDLeft], " _
                       & "[fldKillStampHalal], " _
                       & "[fldKillStampAA], " _
                       & "[fldKillGroupCode] " _
                     & "FROM [Kill]"
            ' Every parameter is checked before the command is created, so a bad name stops the
            ' call before any database work.
            For Each spParam In aspParams
                ' The name does double duty, as column name and as placeholder, and a placeholder
                ' needs the leading @. A name without @ would leave the WHERE clause referring to
                ' something that is not a parameter.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This is thrown inside the Try, so the general handler catches it and the
                    ' caller receives it wrapped once more, with this message in InnerException.
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " _
                        & spParam.ParameterName)
                End If
                ' Trim removes @ from both ends of the name, so @fldKillSex becomes [fldKillSex] =
                ' @fldKillSex. The value itself is never written into the SQL; it travels by name
                ' once the parameters are added to the command.
                strWhereItems.Add("[" & spParam.ParameterName.Trim("@"c) _
                        & "] = " & spParam.ParameterName)
            Next
            ' Only a non-empty list adds WHERE. For example, @fldLotID and @fldKillSex produce
            ' WHERE [fldLotID] = @fldLotID AND [fldKillSex] = @fldKillSex, while no parameters
            ' leave the statement unfiltered.
            If strWhereItems.Count > 0 Then
                ' Insert a WHERE clause.
                strSQL &= " WHERE " & Join(strWhereItems.ToArray(), " AND ")
            End If

            ' Create a SQL command object and specify the SQL command and the connection object.
            Using cmSQLCommand As New SqlCommand(strSQL, scConnection)
                ' AddRange attaches the caller's own SqlParameter objects, not copies. A
                ' SqlParameter can sit in only one parameter collection at a time, so each call
                ' needs parameter objects that are not already held by another command.
                cmSQLCommand.CommandTimeout = 30
                ' Load the parameters.
                cmSQLCommand.Parameters.AddRange(aspParams)

                ' Create a data adapter for the SQL command object.
                Using adSQLAdapter As New SqlDataAdapter(cmSQLCommand)
                    ' Fill the DataSet.
                    adSQLAdapter.Fill(dsDataSet, "Kill")
                End Using
            End Using

            ' Catch any error.
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort leaves as it arrived.
            Throw
        Catch ex As Exception
            ' The @ check above also ends up here, so a caller sees its message only through
            ' InnerException.
            Throw New System.ApplicationException( _
                "clsDbKill.Fill: Error retrieving data from table ""Kill"": " _
                & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Fills a DataTable.</summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="strOrderBy">The order in which the records are to be 
    ''' retrieved, in the form of the "order by" clause of a SQL statement.</param>
    ''' <param name="scConnection">An SQL connection to use in filling the DataSet.</param>
    ''' <param name="aspParams">SqlParameter objects for the select filter.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter)
        ' Combines the equality filter of the parameterised Fill with a sort. The WHERE conditions
        ' are built from parameter names exactly as there, and ORDER BY with the OrderByTerm
        ' result is added at the end. For example, @fldLotID with a date sort gives ... FROM
        ' [Kill] WHERE [fldLotID] = @fldLotID ORDER BY followed by the sort term; with no
        ' parameters only the ORDER BY is added.
        Try
            ' Build the SQL SELECT statement.
            Dim strSQL As String
            ' Receives each element of aspParams in turn.
            Dim spParam As SqlParameter
            ' One "[column] = @name" condition per parameter, kept in the order the parameters
            ' were passed.
            Dim strWhereItems As New List(Of String)

            ' Must stay the same column list as the other overloads, since every overload fills
            ' the one DataSet table "Kill".
            strSQL = "SELECT " _
                     & "[fldKillNumber], " _
                     & "[fldKillNLISNo], " _
                     & "[fldKillDate], " _
                     & "[fldKillWeight], " _
                     & "[fldKillFatScore], " _
                     & "[fldOperatorCode], " _
                     & "[fldKillNLISExported], " _
                     & "[fldRFID], " _
                     & "[fldGradeCode], " _
                     & "[fldBruiseRight], " _
                     & "[fldBruiseLeft], " _
                     & "[fldBodyNo], " _
                     & "[fldMSAOSS], " _
                     & "[fldMSAFatDist], " _
                     & "[fldMSAHumpHeight], " _
                     & "[fldMSADNABarcode], " _
                     & "[fldMSAMeatColour], " _
                     & "[fldMSAPHU], " _
                     & "[fldMSAAUSMB], " _
                     & "[fldMSAMB], " _
                     & "[fldKillTrim], " _
                     & "[fldKillDentition], " _
                     & "[fldKillNote], " _
                     & "[fldPriceAdjust], " _
                     & "[fldMuscleScore], " _
                     & "[fldLotID], " _
                     & "[fldKillRightSideWeight], " _
                     & "[fldKillLeftSideWeight], [fldMSABoningGroup], " _
                     & "[fldEarTag], " _
                     & "[fldKillNLISUploadNo], " _
                     & "[fldKillLeftCondemedReason], " _
                     & "[fldKillLeftCondemed], " _
                     & "[fldKillRightCondemedReason], " _
                     & "[fldKillRightCondemed], " _
                     & "[fldKillTailtag], " _
                     & "[fldKillTareWeight], " _
                     & "[fldKillDataModified], " _
                     & "[fldMSAGradeCode], " _
                     & "[fldMSARib], " _
                     & "[fldMSARibFat], " _
                     & "[fldMSAEMA], " _
                     & "[fldMSAFatColour], " _
                     & "[fldMSALoinTemp], " _
                     & "[fldMSAGrader], " _
                     & "[fldKillSex], " _
                     & "[fldMSAChainNo], " _
                     & "[fldMSAHidePullerDamage], " _
                     & "[fldMSAFailMisc], " _
                     & "[fldMSAButtShape], " _
                     & "[fldMSAWeightClass], " _
                     & "[fldMSAIndex], " _
                     & "[fldMSAFatClass], " _
                     & "[fldKillDamageNote], " _
                     & "[fldKillDestinationID], " _
                     & "[fldKillLiveWgt], " _
                       & "[KillRFIDRight], " _
                       & "[KillRFIDLeft], " _
                       & "[fldKillStampHalal], " _
                       & "[fldKillStampAA], " _
                       & "[fldKillGroupCode] " _
                     & "FROM [Kill]"
            ' All names are validated before the command exists, so a bad parameter costs no round
            ' trip to the server.
            For Each spParam In aspParams
                ' The leading @ is required because the same name is reused unchanged as the
                ' placeholder in the condition built below.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Raised inside the Try, so the caller gets it wrapped in the general
                    ' ApplicationException with this text as InnerException's message.
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " _
                        & spParam.ParameterName)
                End If
                ' For example, @fldOperatorCode yields [fldOperatorCode] = @fldOperatorCode. The
                ' column must exist in [Kill] under exactly that name, or SQL Server rejects the
                ' statement when the adapter runs it.
                strWhereItems.Add("[" & spParam.ParameterName.Trim("@"c) _
                        & "] = " & spParam.ParameterName)
            Next
            ' An empty parameter list skips WHERE entirely, so the statement goes straight from
            ' FROM [Kill] to ORDER BY.
            If strWhereItems.Count > 0 Then
                ' Insert a WHERE clause.
                strSQL &= " WHERE " & Join(strWhereItems.ToArray(), " AND ")
            End If
            ' ORDER BY must follow the WHERE clause, so this is appended last. strOrderBy is added
            ' as written and must be a complete sort list such as "[fldKillDate] DESC,
            ' [fldKillNumber]".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create a SQL command object and specify the SQL command and the connection object.
            Using cmSQLCommand As New SqlCommand(strSQL, scConnection)
                ' Filtering and sorting together must finish within 30 seconds or the call fails
                ' through the Catch below.
                cmSQLCommand.CommandTimeout = 30
                ' Load the parameters.
                cmSQLCommand.Parameters.AddRange(aspParams)

                ' Create a data adapter for the SQL command object.
                Using adSQLAdapter As New SqlDataAdapter(cmSQLCommand)
                    ' Fill the DataSet.
                    adSQLAdapter.Fill(dsDataSet, "Kill")
                End Using
            End Using

            ' Catch any error.
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown so a thread abort is not reported as a data error.
            Throw
        Catch ex As Exception
            ' Same wrapping as the other overloads; the original exception stays available as
            ' InnerException.
            Throw New System.ApplicationException( _
                "clsDbKill.Fill: Error retrieving data from table ""Kill"": " _
                & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>Fills a DataTable.</summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="scConnection">An SQL connection to use in filling the DataSet.</param>
    ''' <param name="aspParams">SqlParameter objects for the select filter.</param>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter)
        ' Works like the parameterised Fill, but each parameter picks its operator from the
        ' runtime type of its Value. A String value is compared with LIKE, so the caller puts any
        ' % or _ wildcards in the value; every other value is compared with =. For example,
        ' @fldEarTag holding "AB%" and @fldLotID holding 7 give WHERE [fldEarTag] LIKE @fldEarTag
        ' AND [fldLotID] = @fldLotID.
        Try
            ' Build the SQL SELECT statement.
            Dim strSQL As String
            ' Receives each element of aspParams in turn.
            Dim spParam As SqlParameter
            ' One condition per parameter, LIKE or =, in the order passed.
            Dim strWhereItems As New List(Of String)

            ' Same column list as every other overload, so rows from this search land in the same
            ' "Kill" DataTable shape.
            strSQL = "SELECT " _
                     & "[fldKillNumber], " _
                     & "[fldKillNLISNo], " _
                     & "[fldKillDate], " _
                     & "[fldKillWeight], " _
                     & "[fldKillFatScore], " _
                     & "[fldOperatorCode], " _
                     & "[fldKillNLISExported], " _
                     & "[fldRFID], " _
                     & "[fldGradeCode], " _
                     & "[fldBruiseRight], " _
                     & "[fldBruiseLeft], " _
                     & "[fldBodyNo], " _
                     & "[fldMSAOSS], " _
                     & "[fldMSAFatDist], " _
                     & "[fldMSAHumpHeight], " _
                     & "[fldMSADNABarcode], " _
                     & "[fldMSAMeatColour], " _
                     & "[fldMSAPHU], " _
                     & "[fldMSAAUSMB], " _
                     & "[fldMSAMB], " _
                     & "[fldKillTrim], " _
                     & "[fldKillDentition], " _
                     & "[fldKillNote], " _
                     & "[fldPriceAdjust], " _
                     & "[fldMuscleScore], " _
                     & "[fldLotID], " _
                     & "[fldKillRightSideWeight], " _
                     & "[fldKillLeftSideWeight], [fldMSABoningGroup], " _
                     & "[fldEarTag], " _
                     & "[fldKillNLISUploadNo], " _
                     & "[fldKillLeftCondemedReason], " _
                     & "[fldKillLeftCondemed], " _
                     & "[fldKillRightCondemedReason], " _
                     & "[fldKillRightCondemed], " _
                     & "[fldKillTailtag], " _
                     & "[fldKillTareWeight], " _
                     & "[fldKillDataModified], " _
                     & "[fldMSAGradeCode], " _
                     & "[fldMSARib], " _
                     & "[fldMSARibFat], " _
                     & "[fldMSAEMA], " _
                     & "[fldMSAFatColour], " _
                     & "[fldMSALoinTemp], " _
                     & "[fldMSAGrader], " _
                     & "[fldKillSex], " _
                     & "[fldMSAChainNo], " _
                     & "[fldMSAHidePullerDamage], " _
                     & "[fldMSAFailMisc], " _
                     & "[fldMSAButtShape], " _
                     & "[fldMSAWeightClass], " _
                     & "[fldMSAIndex], " _
                     & "[fldMSAFatClass], " _
                     & "[fldKillDamageNote], " _
                     & "[fldKillDestinationID], " _
                     & "[fldKillLiveWgt], " _
                       & "[KillRFIDRight], " _
                       & "[KillRFIDLeft], " _
                       & "[fldKillStampHalal], " _
                       & "[fldKillStampAA], " _
                       & "[fldKillGroupCode] " _
                     & "FROM [Kill]"
            ' Each parameter is validated and turned into a condition in a single pass.
            For Each spParam In aspParams
                ' The leading @ is needed because the name is also the placeholder written into
                ' the condition.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Caught by the general handler below and rewrapped, so this text reaches the
                    ' caller as InnerException's message.
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " _
                        & spParam.ParameterName)
                End If
                ' The test is on Value, not on the declared SqlDbType, so a parameter typed as a
                ' character column but holding a number still gets =. A Nothing or DBNull.Value
                ' also takes the = branch, because neither is a String.
                If TypeOf (spParam.Value) Is String Then
                    ' A string without wildcards behaves under LIKE much as it would under
                    ' equality. To match a literal % or _, the value itself must escape it in SQL
                    ' Server LIKE syntax.
                    strWhereItems.Add("[" & spParam.ParameterName.Trim("@"c) _
                        & "] LIKE " & spParam.ParameterName)
                Else
                    ' Numbers, dates, booleans and other non-string values land here and must
                    ' match exactly.
                    strWhereItems.Add("[" & spParam.ParameterName.Trim("@"c) _
                        & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters there is no WHERE, and every row of [Kill] is returned.
            If strWhereItems.Count > 0 Then
                ' Insert a WHERE clause.
                strSQL &= " WHERE " & Join(strWhereItems.ToArray(), " AND ")
            End If

            ' Create a SQL command object and specify the SQL command and the connection object.
            Using cmSQLCommand As New SqlCommand(strSQL, scConnection)
                ' Pattern matches with a leading wildcard must scan rows, and that scan counts
                ' against this 30-second limit.
                cmSQLCommand.CommandTimeout = 30
                ' Load the parameters.
                cmSQLCommand.Parameters.AddRange(aspParams)

                ' Create a data adapter for the SQL command object.
                Using adSQLAdapter As New SqlDataAdapter(cmSQLCommand)
                    ' Fill the DataSet.
                    adSQLAdapter.Fill(dsDataSet, "Kill")
                End Using
            End Using

            ' Catch any error.
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is passed on unwrapped.
            Throw
        Catch ex As Exception
            ' Wrapped with the shared clsDbKill.Fill prefix even though this is FillLike; the
            ' original error is kept as InnerException.
            Throw New System.ApplicationException( _
                "clsDbKill.Fill: Error retrieving data from table ""Kill"": " _
                & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Fills a DataTable.</summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="strOrderBy">The order in which the records are to be 
    ''' retrieved, in the form of the "order by" clause of a SQL statement.</param>
    ''' <param name="scConnection">An SQL connection to use in filling the DataSet.</param>
    ''' <param name="aspParams">SqlParameter objects for the select filter.</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter)
        ' Pattern search plus sort. Conditions are built per parameter as in FillLike (LIKE for
        ' String values, = otherwise), joined with AND, and the OrderByTerm result is appended
        ' last. For example, @fldEarTag holding "AB%" gives ... FROM [Kill] WHERE [fldEarTag] LIKE
        ' @fldEarTag ORDER BY followed by the sort term. The caller's connection is used and left
        ' open or closed as it was found.
        Try
            ' Build the SQL SELECT statement.
            Dim strSQL As String
            ' Receives each element of aspParams in turn.
            Dim spParam As SqlParameter
            ' Conditions in parameter order; each becomes one AND term.
            Dim strWhereItems As New List(Of String)

            ' Must stay in step with the other column lists so every overload yields the same
            ' "Kill" DataTable columns.
            strSQL = "SELECT " _
                     & "[fldKillNumber], " _
                     & "[fldKillNLISNo], " _
                     & "[fldKillDate], " _
                     & "[fldKillWeight], " _
                     & "[fldKillFatScore], " _
                     & "[fldOperatorCode], " _
                     & "[fldKillNLISExported], " _
                     & "[fldRFID], " _
                     & "[fldGradeCode], " _
                     & "[fldBruiseRight], " _
                     & "[fldBruiseLeft], " _
                     & "[fldBodyNo], " _
                     & "[fldMSAOSS], " _
                     & "[fldMSAFatDist], " _
                     & "[fldMSAHumpHeight], " _
                     & "[fldMSADNABarcode], " _
                     & "[fldMSAMeatColour], " _
                     & "[fldMSAPHU], " _
                     & "[fldMSAAUSMB], " _
                     & "[fldMSAMB], " _
                     & "[fldKillTrim], " _
                     & "[fldKillDentition], " _
                     & "[fldKillNote], " _
                     & "[fldPriceAdjust], " _
                     & "[fldMuscleScore], " _
                     & "[fldLotID], " _
                     & "[fldKillRightSideWeight], " _
                     & "[fldKillLeftSideWeight], [fldMSABoningGroup], " _
                     & "[fldEarTag], " _
                     & "[fldKillNLISUploadNo], " _
                     & "[fldKillLeftCondemedReason], " _
                     & "[fldKillLeftCondemed], " _
                     & "[fldKillRightCondemedReason], " _
                     & "[fldKillRightCondemed], " _
                     & "[fldKillTailtag], " _
                     & "[fldKillTareWeight], " _
                     & "[fldKillDataModified], " _
                     & "[fldMSAGradeCode], " _
                     & "[fldMSARib], " _
                     & "[fldMSARibFat], " _
                     & "[fldMSAEMA], " _
                     & "[fldMSAFatColour], " _
                     & "[fldMSALoinTemp], " _
                     & "[fldMSAGrader], " _
                     & "[fldKillSex], " _
                     & "[fldMSAChainNo], " _
                     & "[fldMSAHidePullerDamage], " _
                     & "[fldMSAFailMisc], " _
                     & "[fldMSAButtShape], " _
                     & "[fldMSAWeightClass], " _
                     & "[fldMSAIndex], " _
                     & "[fldMSAFatClass], " _
                     & "[fldKillDamageNote], " _
                     & "[fldKillDestinationID], " _
                     & "[fldKillLiveWgt], " _
                       & "[KillRFIDRight], " _
                       & "[KillRFIDLeft], " _
                       & "[fldKillStampHalal], " _
                       & "[fldKillStampAA], " _
                       & "[fldKillGroupCode] " _
                     & "FROM [Kill]"
            ' Names are checked and conditions built before any command exists.
            For Each spParam In aspParams
                ' Without the leading @, the condition would not reference a parameter, since the
                ' name is reused as the placeholder.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Rewrapped by the general handler, so the caller sees this message as
                    ' InnerException's message.
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " _
                        & spParam.ParameterName)
                End If
                ' The operator is chosen from Value's runtime type; Nothing and DBNull.Value are
                ' not Strings and fall to =.
                If TypeOf (spParam.Value) Is String Then
                    ' The caller supplies the wildcards in the value, for example "AB%" for values
                    ' starting with AB.
                    strWhereItems.Add("[" & spParam.ParameterName.Trim("@"c) _
                        & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, such as a numeric lot or a date, must match exactly.
                    strWhereItems.Add("[" & spParam.ParameterName.Trim("@"c) _
                        & "] = " & spParam.ParameterName)
                End If
            Next
            ' Skipped when no parameters were given, leaving only the sort.
            If strWhereItems.Count > 0 Then
                ' Insert a WHERE clause.
                strSQL &= " WHERE " & Join(strWhereItems.ToArray(), " AND ")
            End If
            ' Added after the WHERE clause because SQL Server requires ORDER BY to follow it. This
            ' overload always appends the sort term, whether or not any parameters were given.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create a SQL command object and specify the SQL command and the connection object.
            Using cmSQLCommand As New SqlCommand(strSQL, scConnection)
                ' The filter, pattern matching and sort all run within the one 30-second limit.
                cmSQLCommand.CommandTimeout = 30
                ' Load the parameters.
                cmSQLCommand.Parameters.AddRange(aspParams)

                ' Create a data adapter for the SQL command object.
                Using adSQLAdapter As New SqlDataAdapter(cmSQLCommand)
                    ' Fill the DataSet.
                    adSQLAdapter.Fill(dsDataSet, "Kill")
                End Using
            End Using

            ' Catch any error.
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as is.
            Throw
        Catch ex As Exception
            ' Any failure, including SQL Server rejecting a parameter name as a column, reaches
            ' the caller here with the original as InnerException.
            Throw New System.ApplicationException( _
                "clsDbKill.Fill: Error retrieving data from table ""Kill"": " _
                & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>Fills a DataTable.</summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="scConnection">An SQL connection to use in filling the DataSet.</param>
    ''' <param name="lngfldKillNumber">Key field.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngfldKillNumber As Long)
        ' Returns the rows matching one fldKillNumber on the caller's connection, in no defined
        ' order, leaving the connection as it was found. The key is bound as @fldKillNumber, and
        ' AddWithValue infers SqlDbType.BigInt from the Long, so key 1042 is sent as a bigint
        ' parameter rather than as text in the SQL.
        Try
            ' Build the SQL SELECT statement.
            Dim strSQL As String = "SELECT " _
                     & "[fldKillNumber], " _
                     & "[fldKillNLISNo], " _
                     & "[fldKillDate], " _
                     & "[fldKillWeight], " _
                     & "[fldKillFatScore], " _
                     & "[fldOperatorCode], " _
                     & "[fldKillNLISExported], " _
                     & "[fldRFID], " _
                     & "[fldGradeCode], " _
                     & "[fldBruiseRight], " _
                     & "[fldBruiseLeft], " _
                     & "[fldBodyNo], " _
                     & "[fldMSAOSS], " _
                     & "[fldMSAFatDist], " _
                     & "[fldMSAHumpHeight], " _
                     & "[fldMSADNABarcode], " _
                     & "[fldMSAMeatColour], " _
                     & "[fldMSAPHU], " _
                     & "[fldMSAAUSMB], " _
                     & "[fldMSAMB], " _
                     & "[fldKillTrim], " _
                     & "[fldKillDentition], " _
                     & "[fldKillNote], " _
                     & "[fldPriceAdjust], " _
                     & "[fldMuscleScore], " _
                     & "[fldLotID], " _
                     & "[fldKillRightSideWeight], " _
                     & "[fldKillLeftSideWeight], [fldMSABoningGroup], " _
                     & "[fldEarTag], " _
                     & "[fldKillNLISUploadNo], " _
                     & "[fldKillLeftCondemedReason], " _
                     & "[fldKillLeftCondemed], " _
                     & "[fldKillRightCondemedReason], " _
                     & "[fldKillRightCondemed], " _
                     & "[fldKillTailtag], " _
                     & "[fldKillTareWeight], " _
                     & "[fldKillDataModified], " _
                     & "[fldMSAGradeCode], " _
                     & "[fldMSARib], " _
                     & "[fldMSARibFat], " _
                     & "[fldMSAEMA], " _
                     & "[fldMSAFatColour], " _
                     & "[fldMSALoinTemp], " _
                     & "[fldMSAGrader], " _
                     & "[fldKillSex], " _
                     & "[fldMSAChainNo], " _
                     & "[fldMSAHidePullerDamage], " _
                     & "[fldMSAFailMisc], " _
                     & "[fldMSAButtShape], " _
                     & "[fldMSAWeightClass], " _
                     & "[fldMSAIndex], " _
                     & "[fldMSAFatClass], " _
                     & "[fldKillDamageNote], " _
                     & "[fldKillDestinationID], " _
                     & "[fldKillLiveWgt], " _
                       & "[KillRFIDRight], " _
                       & "[KillRFIDLeft], " _
                       & "[fldKillStampHalal], " _
                       & "[fldKillStampAA], " _
                       & "[fldKillGroupCode] " _
                     & "FROM [Kill] " _
                     & "WHERE [fldKillNumber] = @fldKillNumber"

            ' Create a SQL command object and specify the SQL command and the connection object.
            Using cmSQLCommand As New SqlCommand(strSQL, scConnection)
                ' Single-key reads are subject to the same 30-second limit as the whole-table
                ' ones.
                cmSQLCommand.CommandTimeout = 30
                ' Create parameters for the SQL statement and set initial values.

                cmSQLCommand.Parameters.AddWithValue("@fldKillNumber", lngfldKillNumber)

                ' Create a data adapter for the SQL command object.
                Using adSQLAdapter As New SqlDataAdapter(cmSQLCommand)
                    ' Fill the DataSet.
                    adSQLAdapter.Fill(dsDataSet, "Kill")
                End Using
            End Using

            ' Catch any error.
        Catch ex As System.Threading.ThreadAbortException
            ' Keeps a thread abort distinct from a data error.
            Throw
        Catch ex As Exception
            ' A missing key is not an error: the adapter simply adds no rows, so callers detect it
            ' by checking the row count.
            Throw New System.ApplicationException( _
                "clsDbKill.Fill: Error retrieving data from table ""Kill"": " _
                & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Fills a DataTable.</summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="strOrderBy">The order in which the records are to be 
    ''' retrieved, in the form of the "order by" clause of a SQL statement.</param>
    ''' <param name="scConnection">An SQL connection to use in filling the DataSet.</param>
    ''' <param name="lngfldKillNumber">Key field.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldKillNumber As Long)
        ' Same key lookup as the previous overload, with ORDER BY and the OrderByTerm result
        ' appended after the WHERE clause. For example, key 1042 gives WHERE [fldKillNumber] =
        ' @fldKillNumber ORDER BY followed by the sort term. It runs on the caller's connection,
        ' which is not closed or disposed here.
        Try
            ' Build the SQL SELECT statement.
            Dim strSQL As String = "SELECT " _
                     & "[fldKillNumber], " _
                     & "[fldKillNLISNo], " _
                     & "[fldKillDate], " _
                     & "[fldKillWeight], " _
                     & "[fldKillFatScore], " _
                     & "[fldOperatorCode], " _
                     & "[fldKillNLISExported], " _
                     & "[fldRFID], " _
                     & "[fldGradeCode], " _
                     & "[fldBruiseRight], " _
                     & "[fldBruiseLeft], " _
                     & "[fldBodyNo], " _
                     & "[fldMSAOSS], " _
                     & "[fldMSAFatDist], " _
                     & "[fldMSAHumpHeight], " _
                     & "[fldMSADNABarcode], " _
                     & "[fldMSAMeatColour], " _
                     & "[fldMSAPHU], " _
                     & "[fldMSAAUSMB], " _
                     & "[fldMSAMB], " _
                     & "[fldKillTrim], " _
                     & "[fldKillDentition], " _
                     & "[fldKillNote], " _
                     & "[fldPriceAdjust], " _
                     & "[fldMuscleScore], " _
                     & "[fldLotID], " _
                     & "[fldKillRightSideWeight], " _
                     & "[fldKillLeftSideWeight], [fldMSABoningGroup], " _
                     & "[fldEarTag], " _
                     & "[fldKillNLISUploadNo], " _
                     & "[fldKillLeftCondemedReason], " _
                     & "[fldKillLeftCondemed], " _
                     & "[fldKillRightCondemedReason], " _
                     & "[fldKillRightCondemed], " _
                     & "[fldKillTailtag], " _
                     & "[fldKillTareWeight], " _
                     & "[fldKillDataModified], " _
                     & "[fldMSAGradeCode], " _
                     & "[fldMSARib], " _
                     & "[fldMSARibFat], " _
                     & "[fldMSAEMA], " _
                     & "[fldMSAFatColour], " _
                     & "[fldMSALoinTemp], " _
                     & "[fldMSAGrader], " _
                     & "[fldKillSex], " _
                     & "[fldMSAChainNo], " _
                     & "[fldMSAHidePullerDamage], " _
                     & "[fldMSAFailMisc], " _
                     & "[fldMSAButtShape], " _
                     & "[fldMSAWeightClass], " _
                     & "[fldMSAIndex], " _
                     & "[fldMSAFatClass], " _
                     & "[fldKillDamageNote], " _
                     & "[fldKillDestinationID], " _
                     & "[fldKillLiveWgt], " _
                       & "[KillRFIDRight], " _
                       & "[KillRFIDLeft], " _
                       & "[fldKillStampHalal], " _
                       & "[fldKillStampAA], " _
                       & "[fldKillGroupCode] " _
                     & "FROM [Kill] " _
                     & "WHERE [fldKillNumber] = @fldKillNumber " _
                     & "ORDER BY " & OrderByTerm(strOrderBy)

            ' Create a SQL command object and specify the SQL command and the connection object.
            Using cmSQLCommand As New SqlCommand(strSQL, scConnection)
                ' Same 30-second limit as every other overload.
                cmSQLCommand.CommandTimeout = 30
                ' Create parameters for the SQL statement and set initial values.

                cmSQLCommand.Parameters.AddWithValue("@fldKillNumber", lngfldKillNumber)

                ' Create a data adapter for the SQL command object.
                Using adSQLAdapter As New SqlDataAdapter(cmSQLCommand)
                    ' Fill the DataSet.
                    adSQLAdapter.Fill(dsDataSet, "Kill")
                End Using
            End Using

            ' Catch any error.
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw
        Catch ex As Exception
            ' Errors from the statement, including a sort term SQL Server rejects, are wrapped
            ' with the original kept as InnerException.
            Throw New System.ApplicationException( _
                "clsDbKill.Fill: Error retrieving data from table ""Kill"": " _
                & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>Fills a DataTable.</summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="scConnection">An SQL connection to use in filling the DataSet.</param>
    ''' <param name="stTransaction">An SQL transaction to use in filling the DataSet.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' Reads every row of [Kill] through the caller's connection inside the caller's
        ' transaction, so changes made earlier in that same transaction are visible to this read.
        ' The connection is expected to be open, since a transaction exists only on an open
        ' connection. The adapter therefore leaves it open, and committing or rolling back remains
        ' the caller's job.
        Try
            ' Build the SQL SELECT statement.
            Dim strSQL As String = "SELECT " _
                     & "[fldKillNumber], " _
                     & "[fldKillNLISNo], " _
                     & "[fldKillDate], " _
                     & "[fldKillWeight], " _
                     & "[fldKillFatScore], " _
                     & "[fldOperatorCode], " _
                     & "[fldKillNLISExported], " _
                     & "[fldRFID], " _
                     & "[fldGradeCode], " _
                     & "[fldBruiseRight], " _
                     & "[fldBruiseLeft], " _
                     & "[fldBodyNo], " _
                     & "[fldMSAOSS], " _
                     & "[fldMSAFatDist], " _
                     & "[fldMSAHumpHeight], " _
                     & "[fldMSADNABarcode], " _
                     & "[fldMSAMeatColour], " _
                     & "[fldMSAPHU], " _
                     & "[fldMSAAUSMB], " _
                     & "[fldMSAMB], " _
                     & "[fldKillTrim], " _
                     & "[fldKillDentition], " _
                     & "[fldKillNote], " _
                     & "[fldPriceAdjust], " _
                     & "[fldMuscleScore], " _
                     & "[fldLotID], " _
                     & "[fldKillRightSideWeight], " _
                     & "[fldKillLeftSideWeight], [fldMSABoningGroup], " _
                     & "[fldEarTag], " _
                     & "[fldKillNLISUploadNo], " _
                     & "[fldKillLeftCondemedReason], " _
                     & "[fldKillLeftCondemed], " _
                     & "[fldKillRightCondemedReason], " _
                     & "[fldKillRightCondemed], " _
                     & "[fldKillTailtag], " _
                     & "[fldKillTareWeight], " _
                     & "[fldKillDataModified], " _
                     & "[fldMSAGradeCode], " _
                     & "[fldMSARib], " _
                     & "[fldMSARibFat], " _
                     & "[fldMSAEMA], " _
                     & "[fldMSAFatColour], " _
                     & "[fldMSALoinTemp], " _
                     & "[fldMSAGrader], " _
                     & "[fldKillSex], " _
                     & "[fldMSAChainNo], " _
                     & "[fldMSAHidePullerDamage], " _
                     & "[fldMSAFailMisc], " _
                     & "[fldMSAButtShape], " _
                     & "[fldMSAWeightClass], " _
                     & "[fldMSAIndex], " _
                     & "[fldMSAFatClass], " _
                     & "[fldKillDamageNote], " _
                     & "[fldKillDestinationID], " _
                     & "[fldKillLiveWgt], " _
                       & "[KillRFIDRight], " _
                       & "[KillRFIDLeft], " _
                       & "[fldKillStampHalal], " _
                       & "[fldKillStampAA], " _
                       & "[fldKillGroupCode] " _
                     & "FROM [Kill]"

            ' Create a SQL command object and specify the SQL command and the connection object.
            Using cmSQLCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The command carries stTransaction because SqlClient refuses to run a command on
                ' a connection with a pending local transaction unless the command is enlisted in
                ' it. The 30-second limit then applies within that transaction.
                cmSQLCommand.CommandTimeout = 30
                ' Create a data adapter for the SQL command object.
                Using adSQLAdapter As New SqlDataAdapter(cmSQLCommand)
                    ' Fill the DataSet.
                    adSQLAdapter.Fill(dsDataSet, "Kill")
                End Using
            End Using

            ' Catch any error.
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it came, without wrapping.
            Throw
        Catch ex As Exception
            ' Wrapping here does not roll back the caller's transaction; the caller decides what
            ' happens to it.
            Throw New System.ApplicationException( _
                "clsDbKill.Fill: Error retrieving data from table ""Kill"": " _
                & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
