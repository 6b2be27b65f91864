' Reads rows of the Kill table from SQL Server into the typed table clsDtKill, returning either a
' single clsDrKill row or a whole table. Every method follows the same path: build a SELECT over a
' fixed column list, optionally add a WHERE clause (from the key or from caller parameters) and an
' ORDER BY that has been checked against SortListPattern, open a connection from
' Connection.PcsConnectionString, and let a SqlDataAdapter fill a new clsDtKill. The filtering
' methods use each SqlParameter's name as a column name, so callers must name their parameters
' after Kill columns. Any failure, including the methods' own validation errors, reaches the
' caller as an ApplicationException with the original as its inner exception, except
' ThreadAbortException, which passes through unchanged.
Partial Friend NotInheritable Class clsDbKill

#Region " Type-specific Select Methods "

    ''' <summary>Returns a typed <c>DataRow</c>.</summary>
    Friend Shared Function GetDataRow( _
        ByVal lngfldKillNumber As Int64 _
        ) As clsDrKill
        ' Starts as Nothing, so a key with no matching row makes the function return Nothing
        ' rather than an empty row, and callers must test for Nothing before reading fields.
        Dim drReturn As clsDrKill = Nothing

        Try
            Dim strSql As String
            ' Fill matches result columns to clsDtKill's columns by name, so this list has to stay
            ' aligned with the typed table. The same list is repeated in each method of this
            ' class, and a change to the table means editing every copy.
            strSql = "SELECT" _
             & " [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight]," _
             & " [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode]," _
             & " [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim]," _
             & " [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo]," _
             & " [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote]," _
             & " [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode]" _
             & " FROM [Kill]" _
             & " WHERE [fldKillNumber] = @fldKillNumber"
            ' The Using block disposes the connection even when Open or Fill throws, so the
            ' explicit Close further down runs only on the success path.
            Using sqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlClient.SqlCommand(strSql, sqlConnection)
                    ' If the query runs longer than 30 seconds, it fails with a SqlException,
                    ' which the handler below wraps.
                    sqlCommand.CommandTimeout = 30
                    ' The key is sent as a parameter, not pasted into the SQL text. AddWithValue
                    ' infers the SQL type from the Int64 argument.
                    sqlCommand.Parameters.AddWithValue("@fldKillNumber", lngfldKillNumber)
                    Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
                        ' dtReturn is disposed when this block ends, but the row returned below
                        ' still belongs to it, so drReturn.Table keeps pointing at that table.
                        Using dtReturn As New clsDtKill
                            sqlDataAdapter.Fill(dtReturn)
                            ' Only the first row is used, so any further rows with the same key
                            ' are dropped. When no row matches, drReturn stays Nothing.
                            If dtReturn.Rows.Count > 0 Then
                                ' The cast assumes clsDtKill's rows are clsDrKill instances. If
                                ' they are not, the InvalidCastException is wrapped by the general
                                ' handler below.
                                drReturn = CType(dtReturn.Rows(0), clsDrKill)
                            End If
                        End Using
                    End Using
                End Using
                ' Because the connection was already open when Fill ran, Fill left it open. This
                ' Close, or the Dispose at End Using, is what ends it.
                sqlConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Rethrowing here stops the general handler below from wrapping a thread abort. VB
            ' tests Catch clauses in order, so this clause has to stay before Catch ex As
            ' Exception.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException and its message is appended. For
            ' example, a timeout reads as the "clsDbKill.GetDataRow: Error retrieving data from
            ' table "Kill": " prefix followed by the SqlException text.
            Throw New ApplicationException( _
             "clsDbKill.GetDataRow: Error retrieving data from table ""Kill"": " _
             & ex.Message, ex)
        End Try

        ' This is reached only when no exception escaped. It yields either the first matching row
        ' or Nothing.
        Return drReturn
    End Function

#End Region

#Region " Typed Select Methods "

    ''' <summary>Returns a typed <c>DataTable</c> of all records.</summary>
    Friend Shared Function GetDataTable() As clsDtKill
        ' With no WHERE clause, this loads the whole Kill table into memory in one Fill, limited
        ' only by the 30-second command timeout.
        Try
            Dim strSql As String
            strSql = "SELECT" _
             & " [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight]," _
             & " [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode]," _
             & " [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim]," _
             & " [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo]," _
             & " [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote]," _
             & " [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode]" _
             & " FROM [Kill]"
            ' The connection handling matches GetDataRow: Using guarantees disposal, and Close
            ' runs only when Fill succeeds.
            Using sqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlClient.SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
                        ' Assigning to the function name sets the return value. If Fill throws,
                        ' the handler rethrows, so a caller never receives a partly filled table.
                        GetDataTable = New clsDtKill
                        sqlDataAdapter.Fill(GetDataTable)
                    End Using
                End Using
                sqlConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort passes through unchanged, as in GetDataRow.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped with this prefix, and the original exception becomes
            ' InnerException.
            Throw New ApplicationException( _
             "clsDbKill.GetDataTable: Error retrieving data from table ""Kill"": " _
             & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Returns a sorted typed <c>DataTable</c> of all records.</summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtKill
        ' The sort text is checked before any SQL is built or any connection is opened, so a
        ' rejected expression costs no database work.
        Try
            ' The sort text is pasted into the SQL, so only column names, each with an optional
            ' ASC or DESC, are allowed. For example, "[fldKillDate] DESC, fldKillNumber" passes,
            ' but any quote, semicolon, dash or parenthesis fails. An empty string fails because
            ' the pattern needs at least one character. Nothing raises ArgumentNullException from
            ' Regex.IsMatch. Either failure is caught below and wrapped again with the "Error
            ' retrieving data" prefix.
            If Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            Dim strSql As String
            ' The checked text follows ORDER BY unchanged, and SQL Server resolves the names in
            ' it. A name that passes the pattern but is not a column of Kill fails when Fill runs,
            ' and that SqlException is wrapped below.
            strSql = "SELECT" _
             & " [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight]," _
             & " [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode]," _
             & " [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim]," _
             & " [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo]," _
             & " [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote]," _
             & " [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode]" _
             & " FROM [Kill]" _
             & " ORDER BY " & strOrderBy
            Using sqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlClient.SqlCommand(strSql, sqlConnection)
                    ' Uses the same 30-second limit as the other methods. Sorting the whole table
                    ' happens on the server, inside that limit.
                    sqlCommand.CommandTimeout = 30
                    Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
                        GetDataTableSort = New clsDtKill
                        sqlDataAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
                sqlConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' A rejected sort expression arrives here too, so its message gains this prefix in
            ' front of "Invalid sort expression: ".
            Throw New ApplicationException( _
             "clsDbKill.GetDataTable: Error retrieving data from table ""Kill"": " _
             & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Returns a typed <c>DataTable</c> of rows matching a
    ''' search condition.</summary>
    Friend Shared Function GetDataTable(ParamArray ByVal aspParams As SqlClient.SqlParameter()) As clsDtKill
        ' Calling GetDataTable() with no arguments binds to the parameterless overload above. This
        ' overload builds a filter only from the parameters passed in.
        Try
            Dim strSql As String
            ' Collects one condition per parameter. The conditions are joined with AND later.
            Dim aColumnSql As New List(Of String)
            strSql = "SELECT" _
             & " [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight]," _
             & " [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode]," _
             & " [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim]," _
             & " [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo]," _
             & " [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote]," _
             & " [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode]" _
             & " FROM [Kill]"
            ' Each parameter is checked and turned into a condition before any connection is
            ' opened, so a badly named parameter fails without touching the database.
            For Each sqlParam In aspParams
                ' A parameter with an empty name also fails this check, because an empty string
                ' does not start with "@".
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                ' Trim removes "@" from both ends of the name to form the column. For example,
                ' "@fldLotID" becomes "[fldLotID] = @fldLotID", so the parameter name must equal
                ' the column name.
                aColumnSql.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next
            ' An empty parameter array adds no WHERE clause, so the method then returns every row,
            ' the same as the parameterless overload.
            If aColumnSql.Count > 0 Then
                ' Two parameters, @fldLotID and @fldKillSex, give " WHERE [fldLotID] = @fldLotID
                ' AND [fldKillSex] = @fldKillSex". Every condition must hold for a row to be
                ' returned.
                strSql &= " WHERE " & Join(aColumnSql.ToArray, " AND ")
            End If
            Using sqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlClient.SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' The values reach the server only through these parameters, and the SQL text
                    ' holds just the names. Each name in the text needs a matching parameter here,
                    ' which the loop above guarantees.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
                        GetDataTable = New clsDtKill
                        sqlDataAdapter.Fill(GetDataTable)
                    End Using
                End Using
                sqlConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged. Every other failure, including the name check
            ' above, is wrapped below.
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbKill.GetDataTable: Error retrieving data from table ""Kill"": " _
             & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Returns a sorted typed <c>DataTable</c> of rows matching a
    ''' search condition.</summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ParamArray ByVal aspParams As SqlClient.SqlParameter()) As clsDtKill
        ' Combines the filter of the previous overload with the sort check of GetDataTableSort.
        ' Both are checked before any connection opens.
        Try
            Dim strSql As String
            Dim aColumnSql As New List(Of String)
            strSql = "SELECT" _
             & " [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight]," _
             & " [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode]," _
             & " [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim]," _
             & " [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo]," _
             & " [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote]," _
             & " [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode]" _
             & " FROM [Kill]"
            ' Parameter names are checked first, so when both the names and the sort text are bad,
            ' the error reported is about the parameter.
            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                aColumnSql.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next
            If aColumnSql.Count > 0 Then
                ' The filter must come before the ORDER BY that is appended below, which is why
                ' the WHERE clause is added first.
                strSql &= " WHERE " & Join(aColumnSql.ToArray, " AND ")
            End If
            ' The same SortListPattern check as in GetDataTableSort applies. It is placed after
            ' the WHERE clause is built, but it still runs before the database is contacted.
            If Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' The result reads, for example, "... FROM [Kill] WHERE [fldLotID] = @fldLotID ORDER
            ' BY fldKillDate DESC".
            strSql &= " ORDER BY " & strOrderBy
            Using sqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlClient.SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' Supplies the values for the names placed in the WHERE clause. With no
                    ' parameters, the query is just the sorted full table.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
                        GetDataTableSort = New clsDtKill
                        sqlDataAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
                sqlConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbKill.GetDataTable: Error retrieving data from table ""Kill"": " _
             & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Returns a typed <c>DataTable</c> of rows matching a
    ''' LIKE search condition.</summary>
    Friend Shared Function GetDataTableLike(ParamArray ByVal aspParams As SqlClient.SqlParameter()) As clsDtKill
        ' Works like the filtered GetDataTable, except that string values are compared with LIKE,
        ' so callers can pass wildcard patterns.
        Try
            Dim strSql As String
            Dim aColumnSql As New List(Of String)
            strSql = "SELECT" _
             & " [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight]," _
             & " [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode]," _
             & " [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim]," _
             & " [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo]," _
             & " [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote]," _
             & " [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode]" _
             & " FROM [Kill]"
            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on the parameter's
                ' SqlDbType. A value of Nothing is not a String, so it takes the equality branch.
                If TypeOf sqlParam.Value Is String Then
                    ' No wildcards are added here; they must be in the value itself. For example,
                    ' "@fldEarTag" with value "AB%" matches tags starting with AB, while "AB"
                    ' alone matches only text equal to AB.
                    aColumnSql.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                Else
                    ' Numbers, dates and DBNull.Value get "=". With SQL Server's default
                    ' ANSI_NULLS ON, a DBNull value matches no rows.
                    aColumnSql.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next
            If aColumnSql.Count > 0 Then
                strSql &= " WHERE " & Join(aColumnSql.ToArray, " AND ")
            End If
            Using sqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlClient.SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' The caller's SqlParameter objects are added to this command's collection as
                    ' they are, so their values, types and sizes are used unchanged.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
                        GetDataTableLike = New clsDtKill
                        sqlDataAdapter.Fill(GetDataTableLike)
                    End Using
                End Using
                sqlConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbKill.GetDataTable: Error retrieving data from table ""Kill"": " _
             & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Returns a sorted typed <c>DataTable</c> of rows matching a
    ''' LIKE search condition.</summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ParamArray ByVal aspParams As SqlClient.SqlParameter()) As clsDtKill
        ' Applies the LIKE-or-equality filter of GetDataTableLike, then the checked ORDER BY of
        ' the sorted overloads, in that order.
        Try
            Dim strSql As String
            Dim aColumnSql As New List(Of String)
            strSql = "SELECT" _
             & " [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight]," _
             & " [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode]," _
             & " [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim]," _
             & " [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo]," _
             & " [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote]," _
             & " [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode]" _
             & " FROM [Kill]"
            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                ' Follows the same rule as GetDataTableLike: string values use LIKE, and every
                ' other value uses equality.
                If TypeOf sqlParam.Value Is String Then
                    aColumnSql.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                Else
                    aColumnSql.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next
            If aColumnSql.Count > 0 Then
                strSql &= " WHERE " & Join(aColumnSql.ToArray, " AND ")
            End If
            ' The sort text is checked after the conditions are built and before the connection
            ' opens. An empty or malformed expression ends the call without querying.
            If Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' The ORDER BY goes after the LIKE and equality conditions, for example "WHERE
            ' [fldEarTag] LIKE @fldEarTag ORDER BY fldKillDate".
            strSql &= " ORDER BY " & strOrderBy
            Using sqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlClient.SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
                        GetDataTableLikeSort = New clsDtKill
                        sqlDataAdapter.Fill(GetDataTableLikeSort)
                    End Using
                End Using
                sqlConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbKill.GetDataTable: Error retrieving data from table ""Kill"": " _
             & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Returns a typed <c>DataTable</c> of the specified record.</summary>
    Friend Shared Function GetDataTable( _
        ByVal lngfldKillNumber As Int64 _
        ) As clsDtKill
        ' Runs the same query as GetDataRow, but returns the whole table. A key with no match
        ' gives an empty clsDtKill instead of Nothing.
        Try
            Dim strSql As String
            strSql = "SELECT" _
             & " [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight]," _
             & " [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode]," _
             & " [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim]," _
             & " [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo]," _
             & " [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote]," _
             & " [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode]" _
             & " FROM [Kill]" _
             & " WHERE [fldKillNumber] = @fldKillNumber"
            Using sqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlClient.SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' The key is again passed as an inferred bigint parameter, so the WHERE text
                    ' never contains the number itself.
                    sqlCommand.Parameters.AddWithValue("@fldKillNumber", lngfldKillNumber)
                    Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
                        GetDataTable = New clsDtKill
                        ' Every row whose fldKillNumber equals the key is kept, in the order the
                        ' server returns them, since this overload has no ORDER BY.
                        sqlDataAdapter.Fill(GetDataTable)
                    End Using
                End Using
                sqlConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbKill.GetDataTable: Error retrieving data from table ""Kill"": " _
             & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Returns a sorted typed <c>DataTable</c> of the specified record.</summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldKillNumber As Int64) As clsDtKill
        Try
            ' The sort is checked first, so a rejected expression fails before the key is used or
            ' the SQL is built.
            If Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            Dim strSql As String
            ' The ORDER BY follows the key filter, so the sort applies only to the rows that share
            ' the given fldKillNumber.
            strSql = "SELECT" _
             & " [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight]," _
             & " [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode]," _
             & " [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim]," _
             & " [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo]," _
             & " [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote]," _
             & " [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode]" _
             & " FROM [Kill]" _
             & " WHERE [fldKillNumber] = @fldKillNumber" _
             & " ORDER BY " & strOrderBy
            Using sqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlClient.SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' Uses the same key parameter as GetDataTable(Int64). The sort text stays
                    ' literal SQL, while the key stays a parameter.
                    sqlCommand.Parameters.AddWithValue("@fldKillNumber", lngfldKillNumber)
                    Using sqlDataAdapter As New SqlClient.SqlDataAdapter(sqlCommand)
                        GetDataTableSort = New clsDtKill
                        sqlDataAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
                sqlConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' This handler wraps failures the same way as the other methods, including the sort
            ' check at the top of this method.
            Throw New ApplicationException( _
             "clsDbKill.GetDataTable: Error retrieving data from table ""Kill"": " _
             & ex.Message, ex)
        End Try
    End Function

#End Region

End Class
