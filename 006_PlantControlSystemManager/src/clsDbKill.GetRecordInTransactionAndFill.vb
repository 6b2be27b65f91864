' Reads rows of the Kill table into datasets. Each query is one fixed column list plus an optional
' WHERE clause and an optional ORDER BY. The two GetRecord functions run on a connection and
' transaction that the caller supplies, and each returns a new clsDsKill. The Fill family opens
' its own connection from modGlobals.Connection.PcsConnectionString and adds rows under the table
' name "Kill" to a dataset the caller owns. Filters come from SqlParameter objects whose names,
' stripped of '@', serve as column names and are joined with AND. The sort variants pass their
' sort text through CheckOrderBy first, and every failure except a thread abort is rethrown as an
' ApplicationException carrying the original as InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Partial Friend NotInheritable Class clsDbKill


    ' *****************************************************************
    ' GetRecord
    ' 
    ' Returns a filled clsDsKill strongly-typed dataset using a 
    ' parameterised select clause 
    '
    ' Values: Set of SQL Parameters for extended WHERE/JOIN clause.
    ' 
    ' Return: clsDsKill Dataset filled with data
    ' *****************************************************************
    Friend Shared Function GetRecord(ByVal scConnection As _
            SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsKill

        ' Declared outside the Try so the Return after End Try can see it. Every path that leaves
        ' it unassigned ends in a throw, so the function never returns Nothing.
        Dim dsDataSet As clsDsKill
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            ' Collects one "[column] = @name" test per parameter. When no parameters are passed it
            ' stays empty, no WHERE clause is added, and every row of Kill is read.
            Dim slWhere As New List(Of String)
            ' The same column list appears in every method here. The adapter matches result
            ' columns to DataTable columns by name, so a column added or renamed in the table must
            ' be changed in each copy.
            strSQL = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore]" & _
                ", [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight]" & _
                ", [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight]" & _
                ", [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB]" & _
                ", [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore]" & _
                ", [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup]" & _
                ", [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed]" & _
                ", [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight]" & _
                ", [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA]" & _
                ", [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo]" & _
                ", [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex]" & _
                ", [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight]" & _
                ", [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode] FROM [Kill]"
            ' A ParamArray called with no extra arguments is an empty array, so the loop does
            ' nothing. A caller who passes Nothing explicitly gets a NullReferenceException, which
            ' the general handler wraps.
            For Each aspParam In aspParams
                ' Checked before any SQL is sent. A name such as "fldLotID" fails here because the
                ' same name serves both as the placeholder in the SQL text and as the name
                ' SqlClient binds.
                If aspParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Trim removes '@' from both ends, so "@fldLotID" yields "[fldLotID] = @fldLotID".
                ' The remaining name must match a Kill column exactly, or SQL Server rejects the
                ' query with an invalid column error.
                slWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            ' Example: @fldLotID = 7 and @fldKillSex = "S" give " WHERE [fldLotID] = @fldLotID AND
            ' [fldKillSex] = @fldKillSex". Each extra parameter only narrows the result. A
            ' parameter whose Value is DBNull matches no row, because = NULL is never true under
            ' the default ANSI_NULLS setting.
            If slWhere.Count > 0 Then strSQL &= " WHERE " & Join(slWhere.ToArray, " AND ")

            ' Passing stTransaction puts the command inside the caller's transaction. SqlClient
            ' refuses to run a command without it on a connection that has a pending local
            ' transaction, and it rejects a transaction from another connection. The method itself
            ' never opens or closes scConnection, so the connection's lifetime stays with the
            ' caller.
            Using sqlCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Thirty seconds; a slower query ends in a timeout SqlException, which the general
                ' handler wraps.
                sqlCommand.CommandTimeout = 30
                ' The caller's parameter objects are attached as they are. A SqlParameter can
                ' belong to only one parameter collection at a time, so the same objects cannot be
                ' handed to another command while they are still attached here.
                sqlCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)
                    ' A fresh typed dataset for each call, so results never mix with rows from an
                    ' earlier call. Fill under the name "Kill" loads the typed table of that name.
                    dsDataSet = New clsDsKill
                    ' A query that matches nothing still returns the dataset, holding an empty
                    ' Kill table.
                    sdaDataAdapter.Fill(dsDataSet, "Kill")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Do nothing Response.redirect in try block raises ThreadAbortException
            Throw
        Catch ex As Exception
            ' Every other failure, including the '@' check above, is rethrown with the table name
            ' in the message and the original kept as InnerException. A missing '@' therefore
            ' arrives as an ApplicationException nested inside another.
            Throw New ApplicationException("clsDbKill.GetRecord: Error retrieving data from table ""Kill"": " & ex.Message, ex)
        End Try
        Return dsDataSet
    End Function

    ' *****************************************************************
    ' GetRecordLike
    ' 
    ' Returns a filled clsDsKill strongly-typed dataset using a 
    ' parameterised select clause, including % wildcards 
    '
    ' Values: Set of SQL Parameters for extended WHERE/JOIN clause to match.
    ' 
    ' Return: clsDsKill Dataset filled with data
    ' *****************************************************************
    Friend Shared Function GetRecordLike(ByVal scConnection As _
            SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsKill

        Dim dsDataSet As clsDsKill
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim slWhere As New List(Of String)
            ' Same column list as GetRecord; only the WHERE building below differs.
            strSQL = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore]" & _
                ", [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight]" & _
                ", [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight]" & _
                ", [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB]" & _
                ", [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore]" & _
                ", [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup]" & _
                ", [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed]" & _
                ", [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight]" & _
                ", [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA]" & _
                ", [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo]" & _
                ", [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex]" & _
                ", [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight]" & _
                ", [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode] FROM [Kill]"
            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' The choice rests on the runtime type of Value, not on the declared SqlDbType. A
                ' String value gets LIKE, while numbers, dates, Nothing or DBNull get =. Example:
                ' @fldEarTag = "AB%" yields "[fldEarTag] LIKE @fldEarTag", and @fldLotID = 7 still
                ' yields "[fldLotID] = @fldLotID".
                If TypeOf aspParam.Value Is String Then
                    ' Under LIKE, '%' and '_' in the value are wildcards and '[' opens a character
                    ' set. A string without them behaves much like equality, while one holding '_'
                    ' matches any single character in that position.
                    slWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    slWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            ' Mixed tests are joined the same way, for example " WHERE [fldEarTag] LIKE @fldEarTag
            ' AND [fldLotID] = @fldLotID".
            If slWhere.Count > 0 Then strSQL &= " WHERE " & Join(slWhere.ToArray, " AND ")

            ' Same rules as GetRecord: the command runs on the caller's connection and inside
            ' stTransaction.
            Using sqlCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 30
                sqlCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)
                    ' The dataset is created just before loading, so an empty match still returns
                    ' it with an empty Kill table.
                    dsDataSet = New clsDsKill
                    sdaDataAdapter.Fill(dsDataSet, "Kill")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Do nothing Response.redirect in try block raises ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKill.GetRecord: Error retrieving data from table ""Kill"": " & ex.Message, ex)
        End Try
        Return dsDataSet
    End Function


    ' *****************************************************************
    '
    ' Fill
    ' 
    ' Fills a supplied base Dataset named "Kill" with all data in db table
    ' 
    ' dsDataset - base Dataset to be filled
    '
    ' *****************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try
            Dim strSQL As String
            strSQL = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore]" & _
                ", [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight]" & _
                ", [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight]" & _
                ", [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB]" & _
                ", [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore]" & _
                ", [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup]" & _
                ", [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed]" & _
                ", [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight]" & _
                ", [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA]" & _
                ", [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo]" & _
                ", [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex]" & _
                ", [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight]" & _
                ", [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode] FROM [Kill]"
            ' Each Fill variant opens its own connection from the shared connection string and
            ' takes no transaction, so its query runs outside any transaction a caller may hold.
            Using sqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlClient.SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30

                    Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)
                        ' Rows go into the caller's table named "Kill", which is created if it is
                        ' absent. Rows already in the table remain. A matching row is merged only
                        ' when the table has a primary key; otherwise repeated calls append
                        ' duplicates.
                        sdaDataAdapter.Fill(dsDataSet, "Kill")
                    End Using
                End Using
                ' Closed explicitly on success. If Fill throws, End Using still disposes the
                ' connection and so closes it.
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Do nothing Response.redirect in try block raises ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKill.Fill: Error retrieving data from table ""Kill"": " & ex.Message, ex)
        End Try
    End Sub

    ' *****************************************************************
    '
    ' FillSort
    ' 
    ' Fills a supplied base Dataset named "Kill" with all data in db table
    ' 
    ' dsDataset - base Dataset to be filled
    ' strOrderBy - field used to sort data
    '
    ' *****************************************************************
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            Dim strSQL As String
            strSQL = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore]" & _
                ", [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight]" & _
                ", [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight]" & _
                ", [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB]" & _
                ", [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore]" & _
                ", [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup]" & _
                ", [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed]" & _
                ", [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight]" & _
                ", [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA]" & _
                ", [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo]" & _
                ", [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex]" & _
                ", [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight]" & _
                ", [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode] FROM [Kill]"
            ' Appended with no WHERE, so the whole table comes back sorted. CheckOrderBy runs
            ' before the connection opens, so a rejected sort text throws, and is wrapped below,
            ' without a trip to the server.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using sqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlClient.SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30

                    Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)
                        sdaDataAdapter.Fill(dsDataSet, "Kill")
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Do nothing Response.redirect in try block raises ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKill.Fill: Error retrieving data from table ""Kill"": " & ex.Message, ex)
        End Try
    End Sub

    ' *****************************************************************
    '
    ' Fill
    ' 
    ' Fills a supplied base Dataset named "Kill" with all data in db table
    '
    ' dsDataset - base Dataset to be filled
    ' aspParams() - Optional paramarray containing SqlClient.SqlParameter
    ' objects to be used as a WHERE statement.
    ' Should nor be used with user entered data as this
    ' procedure does not protect against script injection
    '
    ' *****************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim slWhere As New List(Of String)
            strSQL = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore]" & _
                ", [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight]" & _
                ", [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight]" & _
                ", [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB]" & _
                ", [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore]" & _
                ", [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup]" & _
                ", [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed]" & _
                ", [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight]" & _
                ", [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA]" & _
                ", [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo]" & _
                ", [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex]" & _
                ", [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight]" & _
                ", [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode] FROM [Kill]"
            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Built exactly as in GetRecord: every test uses =, even for strings, so '%' in a
                ' value is matched literally.
                slWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            If slWhere.Count > 0 Then strSQL &= " WHERE " & Join(slWhere.ToArray, " AND ")
            ' Unlike GetRecord, this filter runs on a new connection outside any transaction.
            Using sqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlClient.SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' Attached after the SQL text is final. The placeholders in the text and the
                    ' names in the collection agree because both come from ParameterName.
                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)
                        sdaDataAdapter.Fill(dsDataSet, "Kill")
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Do nothing Response.redirect in try block raises ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKill.Fill: Error retrieving data from table ""Kill"": " & ex.Message, ex)
        End Try
    End Sub

    ' *****************************************************************
    '
    ' FillSort
    ' 
    ' Fills a supplied base Dataset named "Kill" with all data in db table
    ' 
    ' dsDataset - base Dataset to be filled
    ' strOrderBy - field used to sort data
    ' aspParams() - Optional paramarray containing SqlClient.SqlParameter
    ' objects to be used as a WHERE statement.
    ' Should nor be used with user entered data as this
    ' procedure does not protect against script injection
    '
    ' *****************************************************************
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim slWhere As New List(Of String)
            strSQL = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore]" & _
                ", [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight]" & _
                ", [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight]" & _
                ", [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB]" & _
                ", [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore]" & _
                ", [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup]" & _
                ", [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed]" & _
                ", [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight]" & _
                ", [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA]" & _
                ", [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo]" & _
                ", [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex]" & _
                ", [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight]" & _
                ", [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode] FROM [Kill]"
            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                slWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            If slWhere.Count > 0 Then strSQL &= " WHERE " & Join(slWhere.ToArray, " AND ")
            ' ORDER BY must follow WHERE, so the sort is appended last. Example: @fldLotID = 7
            ' with "fldKillDate DESC" gives "... FROM [Kill] WHERE [fldLotID] = @fldLotID ORDER
            ' BY" followed by whatever CheckOrderBy returns for that text.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using sqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlClient.SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)
                        ' New rows are added in the order the server returns them, after any rows
                        ' already in the table.
                        sdaDataAdapter.Fill(dsDataSet, "Kill")
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Do nothing Response.redirect in try block raises ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKill.Fill: Error retrieving data from table ""Kill"": " & ex.Message, ex)
        End Try
    End Sub


    ' *****************************************************************
    '
    ' FillLike
    ' 
    ' Fills a supplied base Dataset named "Kill" with all relevant data in db table
    ' This includes support for % wildcards to use a LIKE keyword for
    ' all supplied string parameters
    ' 
    ' dsDataset - base Dataset to be filled
    ' aspParams() - Optional paramarray containing SqlClient.SqlParameter
    ' objects to be used as a WHERE...LIKE statement.
    ' Should nor be used with user entered data as this
    ' procedure does not protect against script injection
    '
    ' *****************************************************************
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim slWhere As New List(Of String)
            strSQL = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore]" & _
                ", [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight]" & _
                ", [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight]" & _
                ", [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB]" & _
                ", [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore]" & _
                ", [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup]" & _
                ", [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed]" & _
                ", [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight]" & _
                ", [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA]" & _
                ", [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo]" & _
                ", [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex]" & _
                ", [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight]" & _
                ", [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode] FROM [Kill]"
            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Same LIKE-or-= rule as GetRecordLike. For example, @fldKillNote = "%bruise%"
                ' matches any note containing that text, and the column's collation decides
                ' whether case matters.
                If TypeOf aspParam.Value Is String Then
                    slWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    slWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If slWhere.Count > 0 Then strSQL &= " WHERE " & Join(slWhere.ToArray, " AND ")
            ' A fresh connection outside any transaction, unlike GetRecordLike.
            Using sqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlClient.SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)
                        sdaDataAdapter.Fill(dsDataSet, "Kill")
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Do nothing Response.redirect in try block raises ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKill.Fill: Error retrieving data from table ""Kill"": " & ex.Message, ex)
        End Try
    End Sub

    ' *****************************************************************
    '
    ' FillLikeSort
    ' 
    ' Fills a supplied base Dataset named "Kill" with all relevant data in db table
    ' This includes support for % wildcards to use a LIKE keyword for
    ' all supplied string parameters
    ' 
    ' dsDataset - base Dataset to be filled
    ' strOrderBy - field used to sort data
    ' aspParams() - Optional paramarray containing SqlClient.SqlParameter
    ' objects to be used as a WHERE...LIKE statement.
    ' Should nor be used with user entered data as this
    ' procedure does not protect against script injection
    '
    ' *****************************************************************
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim slWhere As New List(Of String)
            strSQL = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore]" & _
                ", [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight]" & _
                ", [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight]" & _
                ", [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB]" & _
                ", [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore]" & _
                ", [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup]" & _
                ", [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed]" & _
                ", [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight]" & _
                ", [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA]" & _
                ", [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo]" & _
                ", [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex]" & _
                ", [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight]" & _
                ", [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode] FROM [Kill]"
            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' To match every value of a string column, a caller can pass "%", but that still
                ' drops rows where the column is NULL. Leaving the parameter out removes the test
                ' altogether and keeps those rows.
                If TypeOf aspParam.Value Is String Then
                    slWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    slWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If slWhere.Count > 0 Then strSQL &= " WHERE " & Join(slWhere.ToArray, " AND ")
            ' Appended after the WHERE clause. A blank sort argument still passes CheckOrderBy, so
            ' the same rows come back as from FillLike with the same parameters.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using sqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlClient.SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)
                        sdaDataAdapter.Fill(dsDataSet, "Kill")
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Do nothing Response.redirect in try block raises ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKill.Fill: Error retrieving data from table ""Kill"": " & ex.Message, ex)
        End Try
    End Sub

    ' *****************************************************************
    '
    ' Fill
    ' 
    ' Fills a supplied base Dataset named "Kill" with the record matching the
    ' supplied Primary key value
    '
    ' dsDataset - base Dataset to be filled
    '
    ' *****************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldKillNumber As Long)
        Try
            Dim strSQL As String
            strSQL = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore]" & _
                ", [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight]" & _
                ", [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight]" & _
                ", [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB]" & _
                ", [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore]" & _
                ", [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup]" & _
                ", [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed]" & _
                ", [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight]" & _
                ", [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA]" & _
                ", [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo]" & _
                ", [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex]" & _
                ", [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight]" & _
                ", [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode] FROM [Kill]"
            ' The key is the only filter. This WHERE text is fixed, so the placeholder name must
            ' stay identical to the one added to the command below.
            strSQL &= " WHERE [fldKillNumber] = @fldKillNumber"
            Using sqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlClient.SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' AddWithValue infers bigint from the Long. If no row has this number, no rows
                    ' are added and no error is raised.
                    sqlCommand.Parameters.AddWithValue("@fldKillNumber", lngfldKillNumber)

                    Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)
                        ' Into a table that has a primary key, this refreshes the matching row in
                        ' place. Without a key, each call appends another copy.
                        sdaDataAdapter.Fill(dsDataSet, "Kill")
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Do nothing Response.redirect in try block raises ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKill.Fill: Error retrieving data from table ""Kill"": " & ex.Message, ex)
        End Try
    End Sub

    ' Only column names, brackets, commas and sort keywords may be used to sort
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' The pattern admits only column names, each with an optional ASC or DESC. For example
        ' "[fldKillDate] DESC, fldKillNumber" passes, while any text holding a quote, semicolon,
        ' parenthesis or hyphen is rejected. Nothing is tested as an empty string, so it passes;
        ' a blank argument comes back as (SELECT NULL), unsorted, and any other is returned
        ' exactly as it was supplied.
        If Not Regex.IsMatch(If(strOrderBy, String.Empty), SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        ' The check runs on the raw text before OrderByTerm is called, so a rejected expression
        ' throws before any SQL is built or sent. Callers append the returned text straight after
        ' ORDER BY.
        Return OrderByTerm(strOrderBy)
    End Function

End Class
