' Reads rows of the Kill table into a typed table (clsDtKill) or typed DataSet (clsDsKill) over a
' SqlConnection the caller supplies. Each function writes the same explicit column list, then adds
' an optional WHERE clause and an optional ORDER BY term, and runs the statement through a
' SqlDataAdapter with a 30-second timeout. Filter conditions come from the SqlParameter names: the
' text after '@' is taken as the column, and the parameter itself supplies the value. The Like
' variants choose LIKE or '=' from each value's runtime type. The functions keep no state between
' calls. Every failure except a thread abort reaches the caller as an ApplicationException that
' wraps the original.
Partial Friend NotInheritable Class clsDbKill



    ''' <summary>
    ''' Returns a typed DataTable containing records matching the WHERE clause (if supplied).
    ''' </summary>
    ''' <param name="strOrderBy">Order by clause</param>
    ''' <param name="scConnection">Connection to database</param>
    ''' <param name="aspParams">Parameters array to add to the command (optional)</param>
    ''' <returns>clsDtKill</returns>
    Friend Shared Function GetDataTableSort( _
                            ByVal strOrderBy As String, _
                            ByVal scConnection As SqlClient.SqlConnection, _
                            ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                            ) As clsDtKill
        ' The two catches at the end give callers one exception type for any failure in this
        ' function, while a thread abort passes through unchanged.
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter

            ' Holds one condition per supplied parameter; they are later joined with AND, so the
            ' conditions narrow the result together. With no parameters the list stays empty and
            ' no WHERE clause is written, so every row of Kill is returned.
            Dim astrWhere As New List(Of String)

            ' The columns are named one by one, and Fill matches them to the columns of clsDtKill
            ' by name. Under the adapter's default MissingSchemaAction.Add, a name here that the
            ' typed table lacks is added as an extra column instead of filling an existing one, so
            ' a rename must be made in both places. Note that KillRFIDRight and KillRFIDLeft carry
            ' no fld prefix.
            strSQL = "SELECT " & _
                        "[fldKillNumber], " & _
                        "[fldKillNLISNo], " & _
                        "[fldKillDate], " & _
                        "[fldKillWeight], " & _
                        "[fldKillFatScore], " & _
                        "[fldOperatorCode], " & _
                        "[fldKillNLISExported], " & _
                        "[fldRFID], " & _
                        "[fldGradeCode], " & _
                        "[fldBruiseRight], " & _
                        "[fldBruiseLeft], " & _
                        "[fldBodyNo], " & _
                        "[fldMSAOSS], " & _
                        "[fldMSAFatDist], " & _
                        "[fldMSAHumpHeight], " & _
                        "[fldMSADNABarcode], " & _
                        "[fldMSAMeatColour], " & _
                        "[fldMSAPHU], " & _
                        "[fldMSAAUSMB], " & _
                        "[fldMSAMB], " & _
                        "[fldKillTrim], " & _
                        "[fldKillDentition], " & _
                        "[fldKillNote], " & _
                        "[fldPriceAdjust], " & _
                        "[fldMuscleScore], " & _
                        "[fldLotID], " & _
                        "[fldKillRightSideWeight], " & _
                        "[fldKillLeftSideWeight], " & _
                        "[fldMSABoningGroup], " & _
                        "[fldEarTag], " & _
                        "[fldKillNLISUploadNo], " & _
                        "[fldKillLeftCondemedReason], " & _
                        "[fldKillLeftCondemed], " & _
                        "[fldKillRightCondemedReason], " & _
                        "[fldKillRightCondemed], " & _
                        "[fldKillTailtag], " & _
                        "[fldKillTareWeight], " & _
                        "[fldKillDataModified], " & _
                        "[fldMSAGradeCode], " & _
                        "[fldMSARib], " & _
                        "[fldMSARibFat], " & _
                        "[fldMSAEMA], " & _
                        "[fldMSAFatColour], " & _
                        "[fldMSALoinTemp], " & _
                        "[fldMSAGrader], " & _
                        "[fldKillSex], " & _
                        "[fldMSAChainNo], " & _
                        "[fldMSAHidePullerDamage], " & _
                        "[fldMSAFailMisc], " & _
                        "[fldMSAButtShape], " & _
                        "[fldMSAWeightClass], " & _
                        "[fldMSAIndex], " & _
                        "[fldMSAFatClass], " & _
                        "[fldKillDamageNote], " & _
                        "[fldKillDestinationID], " & _
                        "[fldKillLiveWgt], " & _
                        "[KillRFIDRight], " & _
                        "[KillRFIDLeft], " & _
                        "[fldKillStampHalal], " & _
                        "[fldKillStampAA], " & _
                        "[fldKillGroupCode] " & _
                      "FROM [Kill]"

            'Construct WHERE clause from supplied parameters
            For Each spParam In aspParams

                ' The column name is derived from the parameter name, so the name must be '@'
                ' followed by a column of Kill, e.g. '@fldLotID' for [fldLotID]. A Nothing element
                ' in aspParams fails here with a NullReferenceException, which the general catch
                ' wraps.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This is thrown inside the Try, so the caller receives it as the
                    ' InnerException of the ApplicationException built in the general catch, not
                    ' directly.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Trim removes '@' from both ends of the name, so '@fldLotID' gives the condition
                ' '[fldLotID] = @fldLotID'. The untrimmed name stays as the placeholder, and that
                ' is what ties the condition to the value bound by AddRange below.
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            ' Two parameters '@fldLotID' and '@fldKillSex' yield ' WHERE [fldLotID] = @fldLotID
            ' AND [fldKillSex] = @fldKillSex'. The leading space keeps WHERE apart from 'FROM
            ' [Kill]'.
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            ' strOrderBy is appended verbatim and must be the clause body without the ORDER BY
            ' keyword, e.g. "[fldKillDate] DESC, [fldKillNumber]". It has to come after the WHERE
            ' clause because SQL requires ORDER BY last.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' The command runs on the caller's connection, which this function neither opens nor
            ' disposes. Only the command and the adapter are disposed by the Using blocks, and
            ' that includes the early Return.
            Using scmdCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                ' If the statement has not finished after 30 seconds, it fails with a
                ' SqlException, which reaches the caller wrapped by the general catch.
                scmdCommand.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached, and SQL Server matches them
                ' by name to the placeholders written into the WHERE clause. Each object joins
                ' this command's collection, and AddRange refuses, with an ArgumentException, any
                ' object still held by another command's collection.
                scmdCommand.Parameters.AddRange(aspParams)
                ' The command becomes the adapter's SelectCommand. Fill opens the connection if it
                ' is closed and closes it again afterwards, but leaves an already open connection
                ' open.
                Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scmdCommand)
                    ' A new table is created on each call, so rows from earlier calls never mix
                    ' into the result.
                    Dim dtKill As New clsDtKill
                    ' Fill adds one row per record returned. When nothing matches, the table is
                    ' returned empty rather than Nothing.
                    sdaAdapter.Fill(dtKill)
                    Return dtKill
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Rethrown unchanged so a thread abort is not turned into the ApplicationException
            ' built below.
            Throw

        Catch ex As Exception

            ' Every other failure is wrapped here, including a SqlException, a timeout and the '@'
            ' check above. The original is kept as InnerException, so callers can catch
            ' ApplicationException alone and still reach the details.
            Throw New ApplicationException("clsDbKill.GetDataTable: Error retrieving data from table ""Kill"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Filters the way GetDataTableSort does, but chooses the operator for each parameter from the
    ''' type of its value. No ORDER BY is written, so the row order is left to the server.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
                                       ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtKill
        ' Validation, SQL building and filling share one Try, so every failure leaves through the
        ' same two catches used by the other functions.
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter

            Dim astrWhere As New List(Of String)

            ' These rows fill clsDtKill, so the column names must match that table's columns
            ' exactly, as in the select list of GetDataTableSort.
            strSQL = "SELECT " & _
                        "[fldKillNumber], " & _
                        "[fldKillNLISNo], " & _
                        "[fldKillDate], " & _
                        "[fldKillWeight], " & _
                        "[fldKillFatScore], " & _
                        "[fldOperatorCode], " & _
                        "[fldKillNLISExported], " & _
                        "[fldRFID], " & _
                        "[fldGradeCode], " & _
                        "[fldBruiseRight], " & _
                        "[fldBruiseLeft], " & _
                        "[fldBodyNo], " & _
                        "[fldMSAOSS], " & _
                        "[fldMSAFatDist], " & _
                        "[fldMSAHumpHeight], " & _
                        "[fldMSADNABarcode], " & _
                        "[fldMSAMeatColour], " & _
                        "[fldMSAPHU], " & _
                        "[fldMSAAUSMB], " & _
                        "[fldMSAMB], " & _
                        "[fldKillTrim], " & _
                        "[fldKillDentition], " & _
                        "[fldKillNote], " & _
                        "[fldPriceAdjust], " & _
                        "[fldMuscleScore], " & _
                        "[fldLotID], " & _
                        "[fldKillRightSideWeight], " & _
                        "[fldKillLeftSideWeight], " & _
                        "[fldMSABoningGroup], " & _
                        "[fldEarTag], " & _
                        "[fldKillNLISUploadNo], " & _
                        "[fldKillLeftCondemedReason], " & _
                        "[fldKillLeftCondemed], " & _
                        "[fldKillRightCondemedReason], " & _
                        "[fldKillRightCondemed], " & _
                        "[fldKillTailtag], " & _
                        "[fldKillTareWeight], " & _
                        "[fldKillDataModified], " & _
                        "[fldMSAGradeCode], " & _
                        "[fldMSARib], " & _
                        "[fldMSARibFat], " & _
                        "[fldMSAEMA], " & _
                        "[fldMSAFatColour], " & _
                        "[fldMSALoinTemp], " & _
                        "[fldMSAGrader], " & _
                        "[fldKillSex], " & _
                        "[fldMSAChainNo], " & _
                        "[fldMSAHidePullerDamage], " & _
                        "[fldMSAFailMisc], " & _
                        "[fldMSAButtShape], " & _
                        "[fldMSAWeightClass], " & _
                        "[fldMSAIndex], " & _
                        "[fldMSAFatClass], " & _
                        "[fldKillDamageNote], " & _
                        "[fldKillDestinationID], " & _
                        "[fldKillLiveWgt], " & _
                        "[KillRFIDRight], " & _
                        "[KillRFIDLeft], " & _
                        "[fldKillStampHalal], " & _
                        "[fldKillStampAA], " & _
                        "[fldKillGroupCode] " & _
                      "FROM [Kill]"
            'Construct WHERE clause from supplied parameters
            For Each spParam In aspParams

                ' The same naming rule as the equality filters applies: the text after '@' must be
                ' a Kill column, and a name without '@' stops the query before it runs.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The choice rests on the runtime type of Value, not on the parameter's DbType. A
                ' String value gives LIKE; anything else gives '=', including a number, a date,
                ' DBNull.Value, or a Value of Nothing, which is not a String either.
                If TypeOf (spParam.Value) Is String Then
                    ' With LIKE the caller supplies any wildcards inside the value. For example,
                    ' '@fldEarTag' set to 'AB%' matches every tag that starts with AB, while 'AB'
                    ' with no wildcard acts as a plain comparison with AB.
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' A non-string value, such as a lot number of 12 in '@fldLotID', gives
                    ' '[fldLotID] = @fldLotID'.
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            ' Mixed filters are joined with AND, e.g. ' WHERE [fldEarTag] LIKE @fldEarTag AND
            ' [fldLotID] = @fldLotID'. With no parameters every row of Kill is returned.
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            ' Runs on the caller's connection. Fill opens and closes it only if it was closed
            ' beforehand.
            Using scmdCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                ' The same 30-second limit as the other queries; a timeout surfaces through the
                ' general catch.
                scmdCommand.CommandTimeout = 30
                ' The caller's parameters supply the values for both the LIKE and the '='
                ' placeholders built above, matched by name.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dtKill As New clsDtKill
                    ' The table holds every match, and is empty rather than Nothing when there are
                    ' none.
                    sdaAdapter.Fill(dtKill)
                    Return dtKill
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Thread aborts pass through without wrapping.
            Throw

        Catch ex As Exception

            ' Any other failure is wrapped with the original kept as InnerException.
            Throw New ApplicationException("clsDbKill.GetDataTable: Error retrieving data from table ""Kill"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Returns a typed DataTable containing records matching the WHERE clause (if supplied).
    ''' </summary>
    ''' <param name="strOrderBy">Order by clause</param>
    ''' <param name="scConnection">Connection to database</param>
    ''' <param name="aspParams">Parameters array to add to the command (optional)</param>
    ''' <returns>clsDtKill</returns>
    Friend Shared Function GetDataTableLikeSort( _
                            ByVal strOrderBy As String, _
                            ByVal scConnection As SqlClient.SqlConnection, _
                            ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                            ) As clsDtKill
        ' Uses the same filter rules as GetDataTableLike. The one difference is the ORDER BY added
        ' after the filter, which fixes the row order that GetDataTableLike leaves to the server.
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter

            Dim astrWhere As New List(Of String)

            ' The rows fill clsDtKill, so these names must match its columns, as in the other
            ' select lists that fill that table.
            strSQL = "SELECT " & _
                        "[fldKillNumber], " & _
                        "[fldKillNLISNo], " & _
                        "[fldKillDate], " & _
                        "[fldKillWeight], " & _
                        "[fldKillFatScore], " & _
                        "[fldOperatorCode], " & _
                        "[fldKillNLISExported], " & _
                        "[fldRFID], " & _
                        "[fldGradeCode], " & _
                        "[fldBruiseRight], " & _
                        "[fldBruiseLeft], " & _
                        "[fldBodyNo], " & _
                        "[fldMSAOSS], " & _
                        "[fldMSAFatDist], " & _
                        "[fldMSAHumpHeight], " & _
                        "[fldMSADNABarcode], " & _
                        "[fldMSAMeatColour], " & _
                        "[fldMSAPHU], " & _
                        "[fldMSAAUSMB], " & _
                        "[fldMSAMB], " & _
                        "[fldKillTrim], " & _
                        "[fldKillDentition], " & _
                        "[fldKillNote], " & _
                        "[fldPriceAdjust], " & _
                        "[fldMuscleScore], " & _
                        "[fldLotID], " & _
                        "[fldKillRightSideWeight], " & _
                        "[fldKillLeftSideWeight], " & _
                        "[fldMSABoningGroup], " & _
                        "[fldEarTag], " & _
                        "[fldKillNLISUploadNo], " & _
                        "[fldKillLeftCondemedReason], " & _
                        "[fldKillLeftCondemed], " & _
                        "[fldKillRightCondemedReason], " & _
                        "[fldKillRightCondemed], " & _
                        "[fldKillTailtag], " & _
                        "[fldKillTareWeight], " & _
                        "[fldKillDataModified], " & _
                        "[fldMSAGradeCode], " & _
                        "[fldMSARib], " & _
                        "[fldMSARibFat], " & _
                        "[fldMSAEMA], " & _
                        "[fldMSAFatColour], " & _
                        "[fldMSALoinTemp], " & _
                        "[fldMSAGrader], " & _
                        "[fldKillSex], " & _
                        "[fldMSAChainNo], " & _
                        "[fldMSAHidePullerDamage], " & _
                        "[fldMSAFailMisc], " & _
                        "[fldMSAButtShape], " & _
                        "[fldMSAWeightClass], " & _
                        "[fldMSAIndex], " & _
                        "[fldMSAFatClass], " & _
                        "[fldKillDamageNote], " & _
                        "[fldKillDestinationID], " & _
                        "[fldKillLiveWgt], " & _
                        "[KillRFIDRight], " & _
                        "[KillRFIDLeft], " & _
                        "[fldKillStampHalal], " & _
                        "[fldKillStampAA], " & _
                        "[fldKillGroupCode] " & _
                      "FROM [Kill]"
            'Construct WHERE clause from supplied parameters
            For Each spParam In aspParams

                ' A name without '@' is rejected before the rest of the SQL is built, and the
                ' general catch below wraps the exception.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Strings are matched by pattern and all other values by equality, as in
                ' GetDataTableLike. For example, '@fldKillNote' set to '%bruise%' finds that word
                ' anywhere in the note.
                If TypeOf (spParam.Value) Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            ' The filter goes in first so that the ORDER BY added next ends the statement, giving
            ' '... WHERE [fldEarTag] LIKE @fldEarTag ORDER BY ' followed by the sort term.
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            ' strOrderBy goes in verbatim after the WHERE clause.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Executes on the caller's connection under the same 30-second limit as the other
            ' queries.
            Using scmdCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                ' Binds the caller's parameter objects to the LIKE and '=' placeholders by name.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dtKill As New clsDtKill
                    ' The table is filled from scratch on each call and is empty when nothing
                    ' matches.
                    sdaAdapter.Fill(dtKill)
                    Return dtKill
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Thread aborts are rethrown unchanged.
            Throw

        Catch ex As Exception

            ' Other failures are wrapped, with the original kept as InnerException.
            Throw New ApplicationException("clsDbKill.GetDataTable: Error retrieving data from table ""Kill"": " & ex.Message, ex)

        End Try
    End Function

    '---------------------------------------------------------------------------------------------------------------------------------------------------

    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                             ByVal lngfldKillNumber As Long) As clsDtKill
        ' Looks up rows by kill number alone. Because the WHERE clause is fixed, no parameter
        ' names need checking, and the caller passes a plain Long.
        Try
            ' The kill number appears in the SQL text only as the placeholder @fldKillNumber,
            ' never as the number itself; its value is bound below.
            Dim strSQL As String = "SELECT " & _
                                      "[fldKillNumber], " & _
                                      "[fldKillNLISNo], " & _
                                      "[fldKillDate], " & _
                                      "[fldKillWeight], " & _
                                      "[fldKillFatScore], " & _
                                      "[fldOperatorCode], " & _
                                      "[fldKillNLISExported], " & _
                                      "[fldRFID], " & _
                                      "[fldGradeCode], " & _
                                      "[fldBruiseRight], " & _
                                      "[fldBruiseLeft], " & _
                                      "[fldBodyNo], " & _
                                      "[fldMSAOSS], " & _
                                      "[fldMSAFatDist], " & _
                                      "[fldMSAHumpHeight], " & _
                                      "[fldMSADNABarcode], " & _
                                      "[fldMSAMeatColour], " & _
                                      "[fldMSAPHU], " & _
                                      "[fldMSAAUSMB], " & _
                                      "[fldMSAMB], " & _
                                      "[fldKillTrim], " & _
                                      "[fldKillDentition], " & _
                                      "[fldKillNote], " & _
                                      "[fldPriceAdjust], " & _
                                      "[fldMuscleScore], " & _
                                      "[fldLotID], " & _
                                      "[fldKillRightSideWeight], " & _
                                      "[fldKillLeftSideWeight], " & _
                                      "[fldMSABoningGroup], " & _
                                      "[fldEarTag], " & _
                                      "[fldKillNLISUploadNo], " & _
                                      "[fldKillLeftCondemedReason], " & _
                                      "[fldKillLeftCondemed], " & _
                                      "[fldKillRightCondemedReason], " & _
                                      "[fldKillRightCondemed], " & _
                                      "[fldKillTailtag], " & _
                                      "[fldKillTareWeight], " & _
                                      "[fldKillDataModified], " & _
                                      "[fldMSAGradeCode], " & _
                                      "[fldMSARib], " & _
                                      "[fldMSARibFat], " & _
                                      "[fldMSAEMA], " & _
                                      "[fldMSAFatColour], " & _
                                      "[fldMSALoinTemp], " & _
                                      "[fldMSAGrader], " & _
                                      "[fldKillSex], " & _
                                      "[fldMSAChainNo], " & _
                                      "[fldMSAHidePullerDamage], " & _
                                      "[fldMSAFailMisc], " & _
                                      "[fldMSAButtShape], " & _
                                      "[fldMSAWeightClass], " & _
                                      "[fldMSAIndex], " & _
                                      "[fldMSAFatClass], " & _
                                      "[fldKillDamageNote], " & _
                                      "[fldKillDestinationID], " & _
                                      "[fldKillLiveWgt], " & _
                                      "[KillRFIDRight], " & _
                                      "[KillRFIDLeft], " & _
                                      "[fldKillStampHalal], " & _
                                      "[fldKillStampAA], " & _
                                      "[fldKillGroupCode] " & _
                                    "FROM [Kill] " & _
                                    "WHERE " & _
                                      "[fldKillNumber] = @fldKillNumber"

            ' The caller's connection is used as is; only the command and the adapter are disposed
            ' here.
            Using scmdCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                ' A query that runs past 30 seconds raises a SqlException, which is wrapped below.
                scmdCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long, which gives a bigint parameter.
                ' For example, 1052 selects the rows whose fldKillNumber is 1052, and a number
                ' with no matching row gives an empty table.
                scmdCommand.Parameters.AddWithValue("@fldKillNumber", lngfldKillNumber)
                Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dtKill As New clsDtKill
                    ' Fill opens and closes the caller's connection only if it was closed
                    ' beforehand.
                    sdaAdapter.Fill(dtKill)
                    ' The result is a new clsDtKill that holds only the rows for this kill number.
                    Return dtKill
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Thread aborts pass through unwrapped.
            Throw

        Catch ex As Exception

            ' Any other failure is wrapped, with the original kept as InnerException.
            Throw New ApplicationException("clsDbKill.GetDataTable: Error retrieving data from table ""Kill"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' This overload filters on one kill number instead of a parameter list. VB tells the two
    ''' GetDataTableSort overloads apart by the third argument: a Long here, SqlParameter values in
    ''' the other. A call with only the sort and the connection resolves to the ParamArray overload
    ''' and returns every row.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
                                  ByVal strOrderBy As String, _
                                  ByVal scConnection As SqlClient.SqlConnection, _
                                  ByVal lngfldKillNumber As Long) As clsDtKill
        ' Building the SQL and filling the table both happen inside the Try, so a failure in
        ' either one is wrapped by the same catch.
        Try
            ' The whole statement is built in one expression: the select list, the fixed kill
            ' number test, then the sort term.
            Dim strSQL As String

            ' The sort clause is appended verbatim after the kill number test.
            strSQL = "SELECT " & _
                        "[fldKillNumber], " & _
                        "[fldKillNLISNo], " & _
                        "[fldKillDate], " & _
                        "[fldKillWeight], " & _
                        "[fldKillFatScore], " & _
                        "[fldOperatorCode], " & _
                        "[fldKillNLISExported], " & _
                        "[fldRFID], " & _
                        "[fldGradeCode], " & _
                        "[fldBruiseRight], " & _
                        "[fldBruiseLeft], " & _
                        "[fldBodyNo], " & _
                        "[fldMSAOSS], " & _
                        "[fldMSAFatDist], " & _
                        "[fldMSAHumpHeight], " & _
                        "[fldMSADNABarcode], " & _
                        "[fldMSAMeatColour], " & _
                        "[fldMSAPHU], " & _
                        "[fldMSAAUSMB], " & _
                        "[fldMSAMB], " & _
                        "[fldKillTrim], " & _
                        "[fldKillDentition], " & _
                        "[fldKillNote], " & _
                        "[fldPriceAdjust], " & _
                        "[fldMuscleScore], " & _
                        "[fldLotID], " & _
                        "[fldKillRightSideWeight], " & _
                        "[fldKillLeftSideWeight], " & _
                        "[fldMSABoningGroup], " & _
                        "[fldEarTag], " & _
                        "[fldKillNLISUploadNo], " & _
                        "[fldKillLeftCondemedReason], " & _
                        "[fldKillLeftCondemed], " & _
                        "[fldKillRightCondemedReason], " & _
                        "[fldKillRightCondemed], " & _
                        "[fldKillTailtag], " & _
                        "[fldKillTareWeight], " & _
                        "[fldKillDataModified], " & _
                        "[fldMSAGradeCode], " & _
                        "[fldMSARib], " & _
                        "[fldMSARibFat], " & _
                        "[fldMSAEMA], " & _
                        "[fldMSAFatColour], " & _
                        "[fldMSALoinTemp], " & _
                        "[fldMSAGrader], " & _
                        "[fldKillSex], " & _
                        "[fldMSAChainNo], " & _
                        "[fldMSAHidePullerDamage], " & _
                        "[fldMSAFailMisc], " & _
                        "[fldMSAButtShape], " & _
                        "[fldMSAWeightClass], " & _
                        "[fldMSAIndex], " & _
                        "[fldMSAFatClass], " & _
                        "[fldKillDamageNote], " & _
                        "[fldKillDestinationID], " & _
                        "[fldKillLiveWgt], " & _
                        "[KillRFIDRight], " & _
                        "[KillRFIDLeft], " & _
                        "[fldKillStampHalal], " & _
                        "[fldKillStampAA], " & _
                        "[fldKillGroupCode] " & _
                      "FROM [Kill] " & _
                      "WHERE " & _
                        "[fldKillNumber] = @fldKillNumber " & _
                      "ORDER BY " & OrderByTerm(strOrderBy)

            ' The command runs on the caller's connection with a 30-second limit.
            Using scmdCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                ' Binds the kill number as a bigint parameter inferred from the Long.
                scmdCommand.Parameters.AddWithValue("@fldKillNumber", lngfldKillNumber)
                Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dtKill As New clsDtKill
                    ' Fill opens the connection only if it is closed, and closes it again
                    ' afterwards.
                    sdaAdapter.Fill(dtKill)
                    ' Returns a new table, which is empty when no row has this kill number.
                    Return dtKill
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Thread aborts are rethrown unchanged.
            Throw

        Catch ex As Exception

            ' Other failures are wrapped, with the original kept as InnerException.
            Throw New ApplicationException("clsDbKill.GetDataTable: Error retrieving data from table ""Kill"": " & ex.Message, ex)

        End Try
    End Function

    '---------------------------------------------------------------------------------------------------------------------------------------------------

    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsKill
        ' Reads the whole Kill table, with no filter or sort, into a typed DataSet rather than a
        ' table, so the result grows with the table.
        Try
            Dim strSQL As String

            ' The same columns as the table queries, so the rows fit the DataSet table named Kill.
            strSQL = "SELECT " & _
                        "[fldKillNumber], " & _
                        "[fldKillNLISNo], " & _
                        "[fldKillDate], " & _
                        "[fldKillWeight], " & _
                        "[fldKillFatScore], " & _
                        "[fldOperatorCode], " & _
                        "[fldKillNLISExported], " & _
                        "[fldRFID], " & _
                        "[fldGradeCode], " & _
                        "[fldBruiseRight], " & _
                        "[fldBruiseLeft], " & _
                        "[fldBodyNo], " & _
                        "[fldMSAOSS], " & _
                        "[fldMSAFatDist], " & _
                        "[fldMSAHumpHeight], " & _
                        "[fldMSADNABarcode], " & _
                        "[fldMSAMeatColour], " & _
                        "[fldMSAPHU], " & _
                        "[fldMSAAUSMB], " & _
                        "[fldMSAMB], " & _
                        "[fldKillTrim], " & _
                        "[fldKillDentition], " & _
                        "[fldKillNote], " & _
                        "[fldPriceAdjust], " & _
                        "[fldMuscleScore], " & _
                        "[fldLotID], " & _
                        "[fldKillRightSideWeight], " & _
                        "[fldKillLeftSideWeight], " & _
                        "[fldMSABoningGroup], " & _
                        "[fldEarTag], " & _
                        "[fldKillNLISUploadNo], " & _
                        "[fldKillLeftCondemedReason], " & _
                        "[fldKillLeftCondemed], " & _
                        "[fldKillRightCondemedReason], " & _
                        "[fldKillRightCondemed], " & _
                        "[fldKillTailtag], " & _
                        "[fldKillTareWeight], " & _
                        "[fldKillDataModified], " & _
                        "[fldMSAGradeCode], " & _
                        "[fldMSARib], " & _
                        "[fldMSARibFat], " & _
                        "[fldMSAEMA], " & _
                        "[fldMSAFatColour], " & _
                        "[fldMSALoinTemp], " & _
                        "[fldMSAGrader], " & _
                        "[fldKillSex], " & _
                        "[fldMSAChainNo], " & _
                        "[fldMSAHidePullerDamage], " & _
                        "[fldMSAFailMisc], " & _
                        "[fldMSAButtShape], " & _
                        "[fldMSAWeightClass], " & _
                        "[fldMSAIndex], " & _
                        "[fldMSAFatClass], " & _
                        "[fldKillDamageNote], " & _
                        "[fldKillDestinationID], " & _
                        "[fldKillLiveWgt], " & _
                        "[KillRFIDRight], " & _
                        "[KillRFIDLeft], " & _
                        "[fldKillStampHalal], " & _
                        "[fldKillStampAA], " & _
                        "[fldKillGroupCode] " & _
                      "FROM [Kill]"

            ' No parameters are added, because this statement contains no placeholders.
            Using scmdCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                ' The 30-second limit also bounds this unfiltered read; if it runs longer, the
                ' failure is wrapped below.
                scmdCommand.CommandTimeout = 30
                Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scmdCommand)
                    ' A new DataSet is created on each call, so repeated calls never accumulate
                    ' rows.
                    Dim dsKill As New clsDsKill
                    ' 'Kill' names the source table for the adapter's table mapping. With no
                    ' mappings set, Fill puts the rows in the DataSet table named Kill, and
                    ' creates that table if clsDsKill has none by that name.
                    sdaAdapter.Fill(dsKill, "Kill")
                    ' The DataSet is returned with its Kill table filled, or with that table empty
                    ' when the table in the database has no rows.
                    Return dsKill
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Thread aborts pass through unwrapped.
            Throw

        Catch ex As Exception

            ' Any other failure is wrapped, with the original kept as InnerException.
            Throw New ApplicationException("clsDbKill.GetDataSet: Error retrieving data from table ""Kill"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Reads all Kill rows into clsDsKill, ordered by the term built from strOrderBy. Since there
    ''' is no WHERE clause, the ORDER BY follows FROM [Kill] directly.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
                                   ByVal strOrderBy As String, _
                                   ByVal scConnection As SqlClient.SqlConnection) As clsDsKill
        ' Building the SQL and filling the DataSet share one Try, so failures in either are
        ' reported the same way.
        Try
            Dim strSQL As String

            ' The sort term is joined into the same expression as the select list, after 'FROM
            ' [Kill] ', and the trailing space there is what separates it from ORDER BY.
            strSQL = "SELECT " & _
                        "[fldKillNumber], " & _
                        "[fldKillNLISNo], " & _
                        "[fldKillDate], " & _
                        "[fldKillWeight], " & _
                        "[fldKillFatScore], " & _
                        "[fldOperatorCode], " & _
                        "[fldKillNLISExported], " & _
                        "[fldRFID], " & _
                        "[fldGradeCode], " & _
                        "[fldBruiseRight], " & _
                        "[fldBruiseLeft], " & _
                        "[fldBodyNo], " & _
                        "[fldMSAOSS], " & _
                        "[fldMSAFatDist], " & _
                        "[fldMSAHumpHeight], " & _
                        "[fldMSADNABarcode], " & _
                        "[fldMSAMeatColour], " & _
                        "[fldMSAPHU], " & _
                        "[fldMSAAUSMB], " & _
                        "[fldMSAMB], " & _
                        "[fldKillTrim], " & _
                        "[fldKillDentition], " & _
                        "[fldKillNote], " & _
                        "[fldPriceAdjust], " & _
                        "[fldMuscleScore], " & _
                        "[fldLotID], " & _
                        "[fldKillRightSideWeight], " & _
                        "[fldKillLeftSideWeight], " & _
                        "[fldMSABoningGroup], " & _
                        "[fldEarTag], " & _
                        "[fldKillNLISUploadNo], " & _
                        "[fldKillLeftCondemedReason], " & _
                        "[fldKillLeftCondemed], " & _
                        "[fldKillRightCondemedReason], " & _
                        "[fldKillRightCondemed], " & _
                        "[fldKillTailtag], " & _
                        "[fldKillTareWeight], " & _
                        "[fldKillDataModified], " & _
                        "[fldMSAGradeCode], " & _
                        "[fldMSARib], " & _
                        "[fldMSARibFat], " & _
                        "[fldMSAEMA], " & _
                        "[fldMSAFatColour], " & _
                        "[fldMSALoinTemp], " & _
                        "[fldMSAGrader], " & _
                        "[fldKillSex], " & _
                        "[fldMSAChainNo], " & _
                        "[fldMSAHidePullerDamage], " & _
                        "[fldMSAFailMisc], " & _
                        "[fldMSAButtShape], " & _
                        "[fldMSAWeightClass], " & _
                        "[fldMSAIndex], " & _
                        "[fldMSAFatClass], " & _
                        "[fldKillDamageNote], " & _
                        "[fldKillDestinationID], " & _
                        "[fldKillLiveWgt], " & _
                        "[KillRFIDRight], " & _
                        "[KillRFIDLeft], " & _
                        "[fldKillStampHalal], " & _
                        "[fldKillStampAA], " & _
                        "[fldKillGroupCode] " & _
                      "FROM [Kill] " & _
                      "ORDER BY " & OrderByTerm(strOrderBy)

            ' Runs on the caller's connection, which this function does not dispose.
            Using scmdCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                ' A query that runs past 30 seconds raises a SqlException, which is wrapped below.
                scmdCommand.CommandTimeout = 30
                Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dsKill As New clsDsKill
                    ' Rows go into the DataSet table named Kill, in the order the ORDER BY
                    ' returned them.
                    sdaAdapter.Fill(dsKill, "Kill")
                    ' A new DataSet is returned on each call.
                    Return dsKill
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Thread aborts are rethrown unchanged.
            Throw

        Catch ex As Exception

            ' Other failures are wrapped, with the original kept as InnerException.
            Throw New ApplicationException("clsDbKill.GetDataSet: Error retrieving data from table ""Kill"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' This overload of GetDataSet takes equality filters. Called with only the connection, VB
    ''' picks the one-argument GetDataSet above rather than this one with an empty array; both
    ''' return every row.
    ''' </summary>
    Friend Shared Function GetDataSet( _
                            ByVal scConnection As SqlClient.SqlConnection, _
                            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsKill
        ' Validation, SQL building and filling share one Try, so any failure leaves through the
        ' two catches below.
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter

            ' Collects one '[column] = @name' term per parameter. These are always equality tests,
            ' so string values are not pattern-matched here as they are in the Like functions.
            Dim astrWhere As New List(Of String)

            ' These columns must match the ones in the Kill table of clsDsKill, or Fill adds them
            ' as extra columns.
            strSQL = "SELECT " & _
                        "[fldKillNumber], " & _
                        "[fldKillNLISNo], " & _
                        "[fldKillDate], " & _
                        "[fldKillWeight], " & _
                        "[fldKillFatScore], " & _
                        "[fldOperatorCode], " & _
                        "[fldKillNLISExported], " & _
                        "[fldRFID], " & _
                        "[fldGradeCode], " & _
                        "[fldBruiseRight], " & _
                        "[fldBruiseLeft], " & _
                        "[fldBodyNo], " & _
                        "[fldMSAOSS], " & _
                        "[fldMSAFatDist], " & _
                        "[fldMSAHumpHeight], " & _
                        "[fldMSADNABarcode], " & _
                        "[fldMSAMeatColour], " & _
                        "[fldMSAPHU], " & _
                        "[fldMSAAUSMB], " & _
                        "[fldMSAMB], " & _
                        "[fldKillTrim], " & _
                        "[fldKillDentition], " & _
                        "[fldKillNote], " & _
                        "[fldPriceAdjust], " & _
                        "[fldMuscleScore], " & _
                        "[fldLotID], " & _
                        "[fldKillRightSideWeight], " & _
                        "[fldKillLeftSideWeight], " & _
                        "[fldMSABoningGroup], " & _
                        "[fldEarTag], " & _
                        "[fldKillNLISUploadNo], " & _
                        "[fldKillLeftCondemedReason], " & _
                        "[fldKillLeftCondemed], " & _
                        "[fldKillRightCondemedReason], " & _
                        "[fldKillRightCondemed], " & _
                        "[fldKillTailtag], " & _
                        "[fldKillTareWeight], " & _
                        "[fldKillDataModified], " & _
                        "[fldMSAGradeCode], " & _
                        "[fldMSARib], " & _
                        "[fldMSARibFat], " & _
                        "[fldMSAEMA], " & _
                        "[fldMSAFatColour], " & _
                        "[fldMSALoinTemp], " & _
                        "[fldMSAGrader], " & _
                        "[fldKillSex], " & _
                        "[fldMSAChainNo], " & _
                        "[fldMSAHidePullerDamage], " & _
                        "[fldMSAFailMisc], " & _
                        "[fldMSAButtShape], " & _
                        "[fldMSAWeightClass], " & _
                        "[fldMSAIndex], " & _
                        "[fldMSAFatClass], " & _
                        "[fldKillDamageNote], " & _
                        "[fldKillDestinationID], " & _
                        "[fldKillLiveWgt], " & _
                        "[KillRFIDRight], " & _
                        "[KillRFIDLeft], " & _
                        "[fldKillStampHalal], " & _
                        "[fldKillStampAA], " & _
                        "[fldKillGroupCode] " & _
                      "FROM [Kill]"

            'Construct WHERE clause from supplied parameters
            For Each spParam In aspParams

                ' The parameter name doubles as the column name, so it must be '@' followed by a
                ' Kill column. Without the '@', the query stops before it runs.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' For example, '@fldKillSex' gives '[fldKillSex] = @fldKillSex'.
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Conditions are joined with AND, and with no parameters the statement stays
            ' unfiltered.
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            ' The caller's connection is used as is; only the command and the adapter are
            ' disposed.
            Using scmdCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                ' A query that runs past 30 seconds raises a SqlException, which is wrapped below.
                scmdCommand.CommandTimeout = 30
                ' Attaches the caller's parameters so that each placeholder written into the WHERE
                ' clause receives its value.
                scmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dsKill As New clsDsKill
                    ' Rows go into the DataSet table named Kill, through the same source-table
                    ' name that the other DataSet functions use.
                    daAdapter.Fill(dsKill, "Kill")
                    ' The DataSet is returned with only the matching rows, or with an empty Kill
                    ' table when none match.
                    Return dsKill
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Thread aborts pass through unwrapped.
            Throw

        Catch ex As Exception

            ' Any other failure is wrapped, with the original kept as InnerException.
            Throw New ApplicationException("clsDbKill.GetDataSet: Error retrieving data from table ""Kill"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' The most general DataSet query: equality filters from the parameters plus a sort. A call
    ''' with only the sort and the connection resolves to the two-argument GetDataSetSort above.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
                                    ByVal strOrderBy As String, _
                                    ByVal scConnection As SqlClient.SqlConnection, _
                                    ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsKill
        ' Validation, SQL building and filling share one Try, so every failure is reported the
        ' same way.
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter

            ' Holds one equality condition per parameter. Strings are compared exactly here,
            ' unlike in the Like functions.
            Dim astrWhere As New List(Of String)

            ' The rows fill the Kill table of clsDsKill, so these names must match its columns.
            strSQL = "SELECT " & _
                        "[fldKillNumber], " & _
                        "[fldKillNLISNo], " & _
                        "[fldKillDate], " & _
                        "[fldKillWeight], " & _
                        "[fldKillFatScore], " & _
                        "[fldOperatorCode], " & _
                        "[fldKillNLISExported], " & _
                        "[fldRFID], " & _
                        "[fldGradeCode], " & _
                        "[fldBruiseRight], " & _
                        "[fldBruiseLeft], " & _
                        "[fldBodyNo], " & _
                        "[fldMSAOSS], " & _
                        "[fldMSAFatDist], " & _
                        "[fldMSAHumpHeight], " & _
                        "[fldMSADNABarcode], " & _
                        "[fldMSAMeatColour], " & _
                        "[fldMSAPHU], " & _
                        "[fldMSAAUSMB], " & _
                        "[fldMSAMB], " & _
                        "[fldKillTrim], " & _
                        "[fldKillDentition], " & _
                        "[fldKillNote], " & _
                        "[fldPriceAdjust], " & _
                        "[fldMuscleScore], " & _
                        "[fldLotID], " & _
                        "[fldKillRightSideWeight], " & _
                        "[fldKillLeftSideWeight], " & _
                        "[fldMSABoningGroup], " & _
                        "[fldEarTag], " & _
                        "[fldKillNLISUploadNo], " & _
                        "[fldKillLeftCondemedReason], " & _
                        "[fldKillLeftCondemed], " & _
                        "[fldKillRightCondemedReason], " & _
                        "[fldKillRightCondemed], " & _
                        "[fldKillTailtag], " & _
                        "[fldKillTareWeight], " & _
                        "[fldKillDataModified], " & _
                        "[fldMSAGradeCode], " & _
                        "[fldMSARib], " & _
                        "[fldMSARibFat], " & _
                        "[fldMSAEMA], " & _
                        "[fldMSAFatColour], " & _
                        "[fldMSALoinTemp], " & _
                        "[fldMSAGrader], " & _
                        "[fldKillSex], " & _
                        "[fldMSAChainNo], " & _
                        "[fldMSAHidePullerDamage], " & _
                        "[fldMSAFailMisc], " & _
                        "[fldMSAButtShape], " & _
                        "[fldMSAWeightClass], " & _
                        "[fldMSAIndex], " & _
                        "[fldMSAFatClass], " & _
                        "[fldKillDamageNote], " & _
                        "[fldKillDestinationID], " & _
                        "[fldKillLiveWgt], " & _
                        "[KillRFIDRight], " & _
                        "[KillRFIDLeft], " & _
                        "[fldKillStampHalal], " & _
                        "[fldKillStampAA], " & _
                        "[fldKillGroupCode] " & _
                      "FROM [Kill]"

            'Construct WHERE clause from supplied parameters
            For Each spParam In aspParams

                ' A name without '@' stops the query before any SQL runs, and the exception is
                ' wrapped by the general catch.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Trimming '@' turns '@fldLotID' into the column [fldLotID], while the untrimmed
                ' name stays as the placeholder.
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' For example, ' WHERE [fldLotID] = @fldLotID AND [fldKillSex] = @fldKillSex', which
            ' the sort term then follows.
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            ' The sort clause must follow the WHERE clause.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Runs on the caller's connection, which is left open or closed as Fill found it.
            Using scmdCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                ' A query that runs past 30 seconds raises a SqlException, which is wrapped below.
                scmdCommand.CommandTimeout = 30
                ' Binds the caller's parameters to the equality placeholders by name.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dsKill As New clsDsKill
                    ' Rows go into the DataSet table named Kill, in sorted order.
                    sdaAdapter.Fill(dsKill, "Kill")
                    ' A new DataSet is returned on each call, with an empty Kill table when
                    ' nothing matches.
                    Return dsKill
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Thread aborts are rethrown unchanged.
            Throw

        Catch ex As Exception

            ' Other failures are wrapped, with the original kept as InnerException.
            Throw New ApplicationException("clsDbKill.GetDataSet: Error retrieving data from table ""Kill"": " & ex.Message, ex)

        End Try
    End Function

End Class
