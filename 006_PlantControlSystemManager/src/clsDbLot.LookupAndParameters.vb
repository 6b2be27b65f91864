' Builds query parameters and in-memory filters for Lot records held in a clsDtLot table. Each
' Param… function returns a SqlParameter named after one column with an '@' prefix, the SqlDbType
' for that column and the given value; most nullable inputs with no value become DBNull. The
' LikeParam… functions reuse the same names but wrap the text in % for contains-matching, so one
' command text can take either form. The two Lookup functions take a list of these parameters and
' strip the '@' to get column names. They then turn the values into a DataTable.Select expression
' joined with AND, so the same parameters can filter either a SQL command or rows already loaded
' into memory. Only String, Boolean, Date, numeric or Guid values can become a filter clause;
' anything else, including DBNull, makes the lookups throw.
Partial Friend NotInheritable Class clsDbLot

    ''' <summary>
    ''' Returns the first row of the passed clsDtLot table whose field values match those provided in
    ''' the aspParams parameters. Returns Nothing if no match is found.
    ''' </summary>
    ''' <param name="dtTable">An instantiated clsDtLot object containing the set of Lot records to be filtered.</param>
    ''' <param name="aspParams">One or more field values to be used when searching the table. These need to be provided in
    ''' the form of Parameters prepared for data updates using a clsDb.Param... Function.</param>
    ''' <returns>A valid clsDrLot object if a match is found, Nothing if no matches are found.</returns>
    Friend Shared Function LookupDataRowFromTable( _
            ByVal dtTable As clsDbLot.clsDtLot, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbLot.clsDrLot

        ' Collects one "column = value" clause per parameter; the clauses are joined with AND
        ' after the loop, so a row must satisfy all of them.
        Dim strFilters As New List(Of String)
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The column name is the parameter name minus its first character, so the '@' has
                ' to be there or the wrong column would be named; this exception is caught by the
                ' generic handler below and rethrown wrapped with the method name prefixed.
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String is tested before IsNumeric because IsNumeric also accepts numeric text; a
                ' String value such as "42" therefore stays a quoted literal. Doubling single
                ' quotes keeps the literal intact, e.g. "O'Neil" becomes fldPen = 'O''Neil'.
                If (TypeOf spParam.Value Is String) Then
                    strFilters.Add(spParam.ParameterName.Substring(1) & " = '" & DirectCast(spParam.Value, String).Replace("'", "''") & "'")
                ElseIf (TypeOf spParam.Value Is Boolean) Then
                    ' Boolean.ToString gives "True" or "False", which the DataTable expression
                    ' syntax reads as Boolean literals, e.g. ParamfldNLISMode(True) yields
                    ' fldNLISMode = True.
                    strFilters.Add(spParam.ParameterName.Substring(1) & " = " & DirectCast(spParam.Value, Boolean).ToString)
                ElseIf (TypeOf spParam.Value Is Date) Then
                    ' Dates use the # delimiters that DataTable expressions expect, in a fixed
                    ' month/day/year order with seven fractional digits formatted through the
                    ' invariant culture, so the clause reads the same under any machine locale and
                    ' carries the value down to the tick.
                    strFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf (IsNumeric(spParam.Value)) Then
                    ' Any value IsNumeric accepts (Int16, Int32, Int64, Decimal and so on) is
                    ' formatted with the invariant number format, so the decimal separator is a
                    ' dot; ParamfldDefaultPriceKG(4.5D) gives fldDefaultPriceKG = 4.5 even on a
                    ' comma-decimal locale.
                    strFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf (TypeOf spParam.Value Is Guid) Then
                    ' Guid values are compared as quoted text.
                    strFilters.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    ' Reached for DBNull, which the nullable Param functions store when given
                    ' Nothing, and for any other type, so a match on a null column can't be
                    ' expressed through these lookups. A value of Nothing has no type, so GetType
                    ' fails here and the failure ends in the generic catch instead.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' With no parameters the joined expression is empty, and Select with an empty filter
            ' returns every row, so the table's first row comes back. No sort is given, so when
            ' several rows match, which one is first follows the table's default order.
            Dim drRows() As clsDbLot.clsDrLot = dtTable.Select(String.Join(" AND ", strFilters.ToArray))
            If (drRows Is Nothing OrElse drRows.Length = 0) Then
                Return Nothing
            Else
                ' The row returned belongs to dtTable itself, not a copy, so changes made through
                ' it change the source table.
                Return drRows(0)
            End If

        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so an aborting thread is not turned into
            ' an ordinary ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped with the method and table name, keeping the original
            ' as InnerException. That includes both ApplicationExceptions thrown above and any
            ' syntax or type error raised by Select, for example a column name that the table
            ' doesn't have.
            Throw New ApplicationException("clsDbLot.LookupDataRowFromTable: Error filtering data in table ""Lot"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Filters the provided clsDtLot data table using the provided Key and parameter values. Returns a
    ''' clsDtLot data table containing the matching rows. If no matching rows are found then an empty 
    ''' data table (Table.Rows.Count = 0) is returned.
    ''' </summary>
    ''' <param name="dtTable">An instantiated clsDtLot object containing the set of Lot records to be filtered.</param>
    ''' <param name="aspParams">One or more field values to be used to filter the table. These need to be provided in
    ''' the form of Parameters prepared for data updates using a clsDb.Param... Function.</param>
    ''' <returns>An instantiated clsDtLot object containing the set of Lot records matching the search criteria.</returns>
    Friend Shared Function LookupDataTableFromTable( _
            ByVal dtTable As clsDbLot.clsDtLot, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbLot.clsDtLot

        ' Clauses are built by the same rules as in LookupDataRowFromTable; the two loops are
        ' copies of each other and need to be kept in step when either changes.
        Dim strFilters As New List(Of String)
        Try
            ' Created before any filtering so that a query with no matches returns an empty table
            ' rather than Nothing.
            Dim dtResults As New clsDbLot.clsDtLot()
            For Each spParam As SqlClient.SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If (TypeOf spParam.Value Is String) Then
                    strFilters.Add(spParam.ParameterName.Substring(1) & " = '" & DirectCast(spParam.Value, String).Replace("'", "''") & "'")
                ElseIf (TypeOf spParam.Value Is Boolean) Then
                    strFilters.Add(spParam.ParameterName.Substring(1) & " = " & DirectCast(spParam.Value, Boolean).ToString)
                ElseIf (TypeOf spParam.Value Is Date) Then
                    strFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf (IsNumeric(spParam.Value)) Then
                    strFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf (TypeOf spParam.Value Is Guid) Then
                    strFilters.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' An empty parameter list again means an empty filter, so every row of dtTable is
            ' selected.
            Dim drSelected() As clsDbLot.clsDrLot = dtTable.Select(String.Join(" AND ", strFilters.ToArray))
            If (drSelected IsNot Nothing) Then
                For Each drRow As clsDbLot.clsDrLot In drSelected
                    ' ImportRow copies each row's values and row state into dtResults. The result
                    ' is therefore separate from dtTable: editing it leaves the source untouched,
                    ' and the source rows stay where they are.
                    dtResults.ImportRow(drRow)
                Next
            End If

            Return dtResults

        Catch ex As Threading.ThreadAbortException
            ' Rethrown unchanged for the same reason as in LookupDataRowFromTable.
            Throw
        Catch ex As Exception
            ' Wraps all other failures, including a missing '@' or an unsupported value type, with
            ' the method name and the original exception kept as InnerException.
            Throw New ApplicationException("clsDbLot.LookupDataTableFromTable: Error filtering data in table ""Lot"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' The Int64 is sent as BigInt. In the lookups the boxed Int64 takes the numeric branch, so
    ''' ParamfldLotID(7) filters with fldLotID = 7.
    ''' </summary>
    Friend Shared Function ParamfldLotID(ByVal lngfldLotID As Int64) As SqlClient.SqlParameter
        ParamfldLotID = New SqlClient.SqlParameter()
        ParamfldLotID.ParameterName = "@fldLotID"
        ParamfldLotID.SqlDbType = SqlDbType.BigInt
        ParamfldLotID.Value = lngfldLotID
    End Function


    ''' <summary>
    ''' The DateTime is passed as SqlDbType.DateTime. SQL Server's datetime has a narrower range and
    ''' coarser precision than .NET DateTime, so extreme values or sub-millisecond detail don't
    ''' survive a trip to the server. In the lookups this value takes the Date branch and is
    ''' compared down to the tick.
    ''' </summary>
    Friend Shared Function ParamfldDate(ByVal dtfldDate As DateTime) As SqlClient.SqlParameter
        ParamfldDate = New SqlClient.SqlParameter()
        ParamfldDate.ParameterName = "@fldDate"
        ParamfldDate.SqlDbType = SqlDbType.DateTime
        ParamfldDate.Value = dtfldDate
    End Function


    ''' <summary>
    ''' The Int32 is sent as Int; in the lookups it takes the numeric branch, e.g. fldLotNumber =
    ''' 15.
    ''' </summary>
    Friend Shared Function ParamfldLotNumber(ByVal intfldLotNumber As Int32) As SqlClient.SqlParameter
        ParamfldLotNumber = New SqlClient.SqlParameter()
        ParamfldLotNumber.ParameterName = "@fldLotNumber"
        ParamfldLotNumber.SqlDbType = SqlDbType.Int
        ParamfldLotNumber.Value = intfldLotNumber
    End Function


    ''' <summary>
    ''' A Date? with no value becomes DBNull.Value, which a SQL command reads as NULL. One with a
    ''' value is boxed as a plain Date, so it takes the Date branch in the lookups, while the DBNull
    ''' form makes them throw.
    ''' </summary>
    Friend Shared Function ParamfldDeliveryDate(ByVal dtfldDeliveryDate As Date?) As SqlClient.SqlParameter
        ParamfldDeliveryDate = New SqlClient.SqlParameter()
        ParamfldDeliveryDate.ParameterName = "@fldDeliveryDate"
        ParamfldDeliveryDate.SqlDbType = SqlDbType.DateTime
        If (dtfldDeliveryDate Is Nothing) Then
            ParamfldDeliveryDate.Value = DBNull.Value
        Else
            ParamfldDeliveryDate.Value = dtfldDeliveryDate
        End If
    End Function


    ''' <summary>
    ''' The string is stored as given. Unlike ParamfldMSAHungMethod and the string builders after
    ''' it, a Nothing argument is not turned into DBNull here. No Size is set on these VarChar
    ''' parameters, so SqlClient takes the size from the value.
    ''' </summary>
    Friend Shared Function ParamfldPen(ByVal strfldPen As String) As SqlClient.SqlParameter
        ParamfldPen = New SqlClient.SqlParameter()
        ParamfldPen.ParameterName = "@fldPen"
        ParamfldPen.SqlDbType = SqlDbType.VarChar
        ParamfldPen.Value = strfldPen
    End Function


    ''' <summary>
    ''' This builds a contains-match value for a SQL LIKE comparison by wrapping the text in % on
    ''' both sides. A literal %, _ or [ in the input is bracketed so it matches only itself; for
    ''' example, "A%1" becomes "%A[%]1%".
    ''' </summary>
    Friend Shared Function LikeParamfldPen(ByVal strfldPen As String) As SqlClient.SqlParameter
        LikeParamfldPen = New SqlClient.SqlParameter()
        LikeParamfldPen.ParameterName = "@fldPen"
        LikeParamfldPen.SqlDbType = SqlDbType.VarChar
        ' Shares the "@fldPen" name with ParamfldPen, so a command can take either the exact value
        ' or this wrapped one. Passed to the in-memory lookups instead, the wrapped text would be
        ' compared with = and would only match a value that literally contains the % signs.
        LikeParamfldPen.Value = "%" & EscapeLikeWildcards(strfldPen) & "%"
    End Function


    ''' <summary>
    ''' The Int64? is sent as BigInt, with Nothing mapped to DBNull.Value. A present value boxes as
    ''' a plain Int64, which the lookups filter as a number.
    ''' </summary>
    Friend Shared Function ParamfldProducerID(ByVal lngfldProducerID As Int64?) As SqlClient.SqlParameter
        ParamfldProducerID = New SqlClient.SqlParameter()
        ParamfldProducerID.ParameterName = "@fldProducerID"
        ParamfldProducerID.SqlDbType = SqlDbType.BigInt
        If (lngfldProducerID Is Nothing) Then
            ParamfldProducerID.Value = DBNull.Value
        Else
            ParamfldProducerID.Value = lngfldProducerID
        End If
    End Function


    ''' <summary>
    ''' Same mapping as ParamfldProducerID: Nothing becomes DBNull, and a present value is sent as
    ''' BigInt.
    ''' </summary>
    Friend Shared Function ParamfldAgentID(ByVal lngfldAgentID As Int64?) As SqlClient.SqlParameter
        ParamfldAgentID = New SqlClient.SqlParameter()
        ParamfldAgentID.ParameterName = "@fldAgentID"
        ParamfldAgentID.SqlDbType = SqlDbType.BigInt
        If (lngfldAgentID Is Nothing) Then
            ParamfldAgentID.Value = DBNull.Value
        Else
            ParamfldAgentID.Value = lngfldAgentID
        End If
    End Function


    ''' <summary>
    ''' The non-nullable Boolean is sent as Bit; in the lookups it yields fldNLISMode = True or
    ''' fldNLISMode = False.
    ''' </summary>
    Friend Shared Function ParamfldNLISMode(ByVal blnfldNLISMode As Boolean) As SqlClient.SqlParameter
        ParamfldNLISMode = New SqlClient.SqlParameter()
        ParamfldNLISMode.ParameterName = "@fldNLISMode"
        ParamfldNLISMode.SqlDbType = SqlDbType.Bit
        ParamfldNLISMode.Value = blnfldNLISMode
    End Function


    ''' <summary>
    ''' The Int16 is sent as SmallInt, whose range is the same as Int16, so any argument fits.
    ''' </summary>
    Friend Shared Function ParamfldSpecieCode(ByVal shtfldSpecieCode As Int16) As SqlClient.SqlParameter
        ParamfldSpecieCode = New SqlClient.SqlParameter()
        ParamfldSpecieCode.ParameterName = "@fldSpecieCode"
        ParamfldSpecieCode.SqlDbType = SqlDbType.SmallInt
        ParamfldSpecieCode.Value = shtfldSpecieCode
    End Function


    ''' <summary>
    ''' Exact-match text for fldGradeFedCode; Nothing is passed through as Nothing rather than
    ''' DBNull.
    ''' </summary>
    Friend Shared Function ParamfldGradeFedCode(ByVal strfldGradeFedCode As String) As SqlClient.SqlParameter
        ParamfldGradeFedCode = New SqlClient.SqlParameter()
        ParamfldGradeFedCode.ParameterName = "@fldGradeFedCode"
        ParamfldGradeFedCode.SqlDbType = SqlDbType.VarChar
        ParamfldGradeFedCode.Value = strfldGradeFedCode
    End Function


    ''' <summary>
    ''' The contains-match counterpart of ParamfldGradeFedCode, under the same parameter name.
    ''' </summary>
    Friend Shared Function LikeParamfldGradeFedCode(ByVal strfldGradeFedCode As String) As SqlClient.SqlParameter
        LikeParamfldGradeFedCode = New SqlClient.SqlParameter()
        LikeParamfldGradeFedCode.ParameterName = "@fldGradeFedCode"
        LikeParamfldGradeFedCode.SqlDbType = SqlDbType.VarChar
        LikeParamfldGradeFedCode.Value = "%" & EscapeLikeWildcards(strfldGradeFedCode) & "%"
    End Function


    ''' <summary>
    ''' The non-nullable Int32 is sent as Int, so a head count of zero is sent as 0, not as NULL.
    ''' </summary>
    Friend Shared Function ParamfldHeadCount(ByVal intfldHeadCount As Int32) As SqlClient.SqlParameter
        ParamfldHeadCount = New SqlClient.SqlParameter()
        ParamfldHeadCount.ParameterName = "@fldHeadCount"
        ParamfldHeadCount.SqlDbType = SqlDbType.Int
        ParamfldHeadCount.Value = intfldHeadCount
    End Function


    ''' <summary>
    ''' Nothing becomes DBNull. That keeps "not recorded" distinct from a count of zero, which is
    ''' sent as 0.
    ''' </summary>
    Friend Shared Function ParamfldHeadCondemned(ByVal intfldHeadCondemned As Int32?) As SqlClient.SqlParameter
        ParamfldHeadCondemned = New SqlClient.SqlParameter()
        ParamfldHeadCondemned.ParameterName = "@fldHeadCondemned"
        ParamfldHeadCondemned.SqlDbType = SqlDbType.Int
        If (intfldHeadCondemned Is Nothing) Then
            ParamfldHeadCondemned.Value = DBNull.Value
        Else
            ParamfldHeadCondemned.Value = intfldHeadCondemned
        End If
    End Function


    ''' <summary>
    ''' Same Nothing-to-DBNull rule as ParamfldHeadCondemned, for the fldHeadDOA count.
    ''' </summary>
    Friend Shared Function ParamfldHeadDOA(ByVal intfldHeadDOA As Int32?) As SqlClient.SqlParameter
        ParamfldHeadDOA = New SqlClient.SqlParameter()
        ParamfldHeadDOA.ParameterName = "@fldHeadDOA"
        ParamfldHeadDOA.SqlDbType = SqlDbType.Int
        If (intfldHeadDOA Is Nothing) Then
            ParamfldHeadDOA.Value = DBNull.Value
        Else
            ParamfldHeadDOA.Value = intfldHeadDOA
        End If
    End Function


    ''' <summary>
    ''' Exact-match text for fldTailtag; Nothing is not converted to DBNull here.
    ''' </summary>
    Friend Shared Function ParamfldTailtag(ByVal strfldTailtag As String) As SqlClient.SqlParameter
        ParamfldTailtag = New SqlClient.SqlParameter()
        ParamfldTailtag.ParameterName = "@fldTailtag"
        ParamfldTailtag.SqlDbType = SqlDbType.VarChar
        ParamfldTailtag.Value = strfldTailtag
    End Function


    ''' <summary>
    ''' Contains-match form of the fldTailtag value, wrapped in % after escaping.
    ''' </summary>
    Friend Shared Function LikeParamfldTailtag(ByVal strfldTailtag As String) As SqlClient.SqlParameter
        LikeParamfldTailtag = New SqlClient.SqlParameter()
        LikeParamfldTailtag.ParameterName = "@fldTailtag"
        LikeParamfldTailtag.SqlDbType = SqlDbType.VarChar
        LikeParamfldTailtag.Value = "%" & EscapeLikeWildcards(strfldTailtag) & "%"
    End Function


    ''' <summary>
    ''' The Int16 goes out as SmallInt; in the lookups it filters as a number, e.g. fldTrim = 2.
    ''' </summary>
    Friend Shared Function ParamfldTrim(ByVal shtfldTrim As Int16) As SqlClient.SqlParameter
        ParamfldTrim = New SqlClient.SqlParameter()
        ParamfldTrim.ParameterName = "@fldTrim"
        ParamfldTrim.SqlDbType = SqlDbType.SmallInt
        ParamfldTrim.Value = shtfldTrim
    End Function


    ''' <summary>
    ''' Exact-match text for fldNote, stored as given.
    ''' </summary>
    Friend Shared Function ParamfldNote(ByVal strfldNote As String) As SqlClient.SqlParameter
        ParamfldNote = New SqlClient.SqlParameter()
        ParamfldNote.ParameterName = "@fldNote"
        ParamfldNote.SqlDbType = SqlDbType.VarChar
        ParamfldNote.Value = strfldNote
    End Function


    ''' <summary>
    ''' Contains-match form for fldNote; a filter built from it finds the text anywhere inside the
    ''' note.
    ''' </summary>
    Friend Shared Function LikeParamfldNote(ByVal strfldNote As String) As SqlClient.SqlParameter
        LikeParamfldNote = New SqlClient.SqlParameter()
        LikeParamfldNote.ParameterName = "@fldNote"
        LikeParamfldNote.SqlDbType = SqlDbType.VarChar
        LikeParamfldNote.Value = "%" & EscapeLikeWildcards(strfldNote) & "%"
    End Function


    ''' <summary>
    ''' The Decimal is sent as Money, which SQL Server keeps to four decimal places. In the lookups
    ''' it is written with a dot separator through the invariant culture.
    ''' </summary>
    Friend Shared Function ParamfldDefaultPriceKG(ByVal decfldDefaultPriceKG As Decimal) As SqlClient.SqlParameter
        ParamfldDefaultPriceKG = New SqlClient.SqlParameter()
        ParamfldDefaultPriceKG.ParameterName = "@fldDefaultPriceKG"
        ParamfldDefaultPriceKG.SqlDbType = SqlDbType.Money
        ParamfldDefaultPriceKG.Value = decfldDefaultPriceKG
    End Function


    ''' <summary>
    ''' A Boolean? with a value boxes as a plain Boolean, so the lookups can filter on it. Nothing
    ''' becomes DBNull, which they can't.
    ''' </summary>
    Friend Shared Function ParamfldGSTExempt(ByVal blnfldGSTExempt As Boolean?) As SqlClient.SqlParameter
        ParamfldGSTExempt = New SqlClient.SqlParameter()
        ParamfldGSTExempt.ParameterName = "@fldGSTExempt"
        ParamfldGSTExempt.SqlDbType = SqlDbType.Bit
        If (blnfldGSTExempt Is Nothing) Then
            ParamfldGSTExempt.Value = DBNull.Value
        Else
            ParamfldGSTExempt.Value = blnfldGSTExempt
        End If
    End Function


    ''' <summary>
    ''' Nullable Decimal sent as Money, with Nothing mapped to DBNull.
    ''' </summary>
    Friend Shared Function ParamfldLevyPerHead(ByVal decfldLevyPerHead As Decimal?) As SqlClient.SqlParameter
        ParamfldLevyPerHead = New SqlClient.SqlParameter()
        ParamfldLevyPerHead.ParameterName = "@fldLevyPerHead"
        ParamfldLevyPerHead.SqlDbType = SqlDbType.Money
        If (decfldLevyPerHead Is Nothing) Then
            ParamfldLevyPerHead.Value = DBNull.Value
        Else
            ParamfldLevyPerHead.Value = decfldLevyPerHead
        End If
    End Function


    ''' <summary>
    ''' Nullable Int32 sent as Int; Nothing becomes DBNull.
    ''' </summary>
    Friend Shared Function ParamfldWeighBillNo(ByVal intfldWeighBillNo As Int32?) As SqlClient.SqlParameter
        ParamfldWeighBillNo = New SqlClient.SqlParameter()
        ParamfldWeighBillNo.ParameterName = "@fldWeighBillNo"
        ParamfldWeighBillNo.SqlDbType = SqlDbType.Int
        If (intfldWeighBillNo Is Nothing) Then
            ParamfldWeighBillNo.Value = DBNull.Value
        Else
            ParamfldWeighBillNo.Value = intfldWeighBillNo
        End If
    End Function


    ''' <summary>
    ''' Exact-match text for fldMSANo; Nothing is kept as Nothing.
    ''' </summary>
    Friend Shared Function ParamfldMSANo(ByVal strfldMSANo As String) As SqlClient.SqlParameter
        ParamfldMSANo = New SqlClient.SqlParameter()
        ParamfldMSANo.ParameterName = "@fldMSANo"
        ParamfldMSANo.SqlDbType = SqlDbType.VarChar
        ParamfldMSANo.Value = strfldMSANo
    End Function


    Friend Shared Function LikeParamfldMSANo(ByVal strfldMSANo As String) As SqlClient.SqlParameter
        LikeParamfldMSANo = New SqlClient.SqlParameter()
        LikeParamfldMSANo.ParameterName = "@fldMSANo"
        LikeParamfldMSANo.SqlDbType = SqlDbType.VarChar
        LikeParamfldMSANo.Value = "%" & EscapeLikeWildcards(strfldMSANo) & "%"
    End Function


    ''' <summary>
    ''' Nullable Int16 sent as SmallInt, so a present value must fit the Int16 range before the
    ''' call.
    ''' </summary>
    Friend Shared Function ParamfldMSABreedPerc(ByVal shtfldMSABreedPerc As Int16?) As SqlClient.SqlParameter
        ParamfldMSABreedPerc = New SqlClient.SqlParameter()
        ParamfldMSABreedPerc.ParameterName = "@fldMSABreedPerc"
        ParamfldMSABreedPerc.SqlDbType = SqlDbType.SmallInt
        If (shtfldMSABreedPerc Is Nothing) Then
            ParamfldMSABreedPerc.Value = DBNull.Value
        Else
            ParamfldMSABreedPerc.Value = shtfldMSABreedPerc
        End If
    End Function


    ''' <summary>
    ''' Nullable Boolean sent as Bit; Nothing becomes DBNull, leaving the column NULL rather than
    ''' False.
    ''' </summary>
    Friend Shared Function ParamfldMSAHGPStatus(ByVal blnfldMSAHGPStatus As Boolean?) As SqlClient.SqlParameter
        ParamfldMSAHGPStatus = New SqlClient.SqlParameter()
        ParamfldMSAHGPStatus.ParameterName = "@fldMSAHGPStatus"
        ParamfldMSAHGPStatus.SqlDbType = SqlDbType.Bit
        If (blnfldMSAHGPStatus Is Nothing) Then
            ParamfldMSAHGPStatus.Value = DBNull.Value
        Else
            ParamfldMSAHGPStatus.Value = blnfldMSAHGPStatus
        End If
    End Function


    ''' <summary>
    ''' Same nullable Bit mapping as ParamfldMSAHGPStatus.
    ''' </summary>
    Friend Shared Function ParamfldMSARinseFlush(ByVal blnfldMSARinseFlush As Boolean?) As SqlClient.SqlParameter
        ParamfldMSARinseFlush = New SqlClient.SqlParameter()
        ParamfldMSARinseFlush.ParameterName = "@fldMSARinseFlush"
        ParamfldMSARinseFlush.SqlDbType = SqlDbType.Bit
        If (blnfldMSARinseFlush Is Nothing) Then
            ParamfldMSARinseFlush.Value = DBNull.Value
        Else
            ParamfldMSARinseFlush.Value = blnfldMSARinseFlush
        End If
    End Function


    ''' <summary>
    ''' Same nullable Bit mapping, for fldMSAMilkFedVealer.
    ''' </summary>
    Friend Shared Function ParamfldMSAMilkFedVealer(ByVal blnfldMSAMilkFedVealer As Boolean?) As SqlClient.SqlParameter
        ParamfldMSAMilkFedVealer = New SqlClient.SqlParameter()
        ParamfldMSAMilkFedVealer.ParameterName = "@fldMSAMilkFedVealer"
        ParamfldMSAMilkFedVealer.SqlDbType = SqlDbType.Bit
        If (blnfldMSAMilkFedVealer Is Nothing) Then
            ParamfldMSAMilkFedVealer.Value = DBNull.Value
        Else
            ParamfldMSAMilkFedVealer.Value = blnfldMSAMilkFedVealer
        End If
    End Function


    ''' <summary>
    ''' From this builder onward, each exact-match string builder turns a Nothing argument into
    ''' DBNull.Value, so the command writes NULL.
    ''' </summary>
    Friend Shared Function ParamfldMSAHungMethod(ByVal strfldMSAHungMethod As String) As SqlClient.SqlParameter
        ParamfldMSAHungMethod = New SqlClient.SqlParameter()
        ParamfldMSAHungMethod.ParameterName = "@fldMSAHungMethod"
        ParamfldMSAHungMethod.SqlDbType = SqlDbType.VarChar
        If (strfldMSAHungMethod Is Nothing) Then
            ParamfldMSAHungMethod.Value = DBNull.Value
        Else
            ParamfldMSAHungMethod.Value = strfldMSAHungMethod
        End If
    End Function


    ''' <summary>
    ''' The Like variant has no Nothing check; its argument goes straight to EscapeLikeWildcards.
    ''' </summary>
    Friend Shared Function LikeParamfldMSAHungMethod(ByVal strfldMSAHungMethod As String) As SqlClient.SqlParameter
        LikeParamfldMSAHungMethod = New SqlClient.SqlParameter()
        LikeParamfldMSAHungMethod.ParameterName = "@fldMSAHungMethod"
        LikeParamfldMSAHungMethod.SqlDbType = SqlDbType.VarChar
        LikeParamfldMSAHungMethod.Value = "%" & EscapeLikeWildcards(strfldMSAHungMethod) & "%"
    End Function


    ''' <summary>
    ''' Non-nullable Boolean sent as Bit, so it always carries True or False.
    ''' </summary>
    Friend Shared Function ParamfldLotProcessed(ByVal blnfldLotProcessed As Boolean) As SqlClient.SqlParameter
        ParamfldLotProcessed = New SqlClient.SqlParameter()
        ParamfldLotProcessed.ParameterName = "@fldLotProcessed"
        ParamfldLotProcessed.SqlDbType = SqlDbType.Bit
        ParamfldLotProcessed.Value = blnfldLotProcessed
    End Function


    ''' <summary>
    ''' The parameter name follows the column spelling, because the lookups derive the column name
    ''' from it. The value is sent as Money, so it is held to four decimal places on the server.
    ''' </summary>
    Friend Shared Function ParamfldLevyPecentage(ByVal decfldLevyPecentage As Decimal?) As SqlClient.SqlParameter
        ParamfldLevyPecentage = New SqlClient.SqlParameter()
        ParamfldLevyPecentage.ParameterName = "@fldLevyPecentage"
        ParamfldLevyPecentage.SqlDbType = SqlDbType.Money
        If (decfldLevyPecentage Is Nothing) Then
            ParamfldLevyPecentage.Value = DBNull.Value
        Else
            ParamfldLevyPecentage.Value = decfldLevyPecentage
        End If
    End Function


    ''' <summary>
    ''' Nullable Boolean sent as Bit, with Nothing mapped to DBNull.
    ''' </summary>
    Friend Shared Function ParamfldMSRequired(ByVal blnfldMSRequired As Boolean?) As SqlClient.SqlParameter
        ParamfldMSRequired = New SqlClient.SqlParameter()
        ParamfldMSRequired.ParameterName = "@fldMSRequired"
        ParamfldMSRequired.SqlDbType = SqlDbType.Bit
        If (blnfldMSRequired Is Nothing) Then
            ParamfldMSRequired.Value = DBNull.Value
        Else
            ParamfldMSRequired.Value = blnfldMSRequired
        End If
    End Function


    ''' <summary>
    ''' Nullable Decimal sent as Money, with Nothing mapped to DBNull.
    ''' </summary>
    Friend Shared Function ParamfldLevyPerKilo(ByVal decfldLevyPerKilo As Decimal?) As SqlClient.SqlParameter
        ParamfldLevyPerKilo = New SqlClient.SqlParameter()
        ParamfldLevyPerKilo.ParameterName = "@fldLevyPerKilo"
        ParamfldLevyPerKilo.SqlDbType = SqlDbType.Money
        If (decfldLevyPerKilo Is Nothing) Then
            ParamfldLevyPerKilo.Value = DBNull.Value
        Else
            ParamfldLevyPerKilo.Value = decfldLevyPerKilo
        End If
    End Function


    ''' <summary>
    ''' Nothing becomes DBNull; any other string, including an empty one, is sent as it is.
    ''' </summary>
    Friend Shared Function ParamfldTest(ByVal strfldTest As String) As SqlClient.SqlParameter
        ParamfldTest = New SqlClient.SqlParameter()
        ParamfldTest.ParameterName = "@fldTest"
        ParamfldTest.SqlDbType = SqlDbType.VarChar
        If (strfldTest Is Nothing) Then
            ParamfldTest.Value = DBNull.Value
        Else
            ParamfldTest.Value = strfldTest
        End If
    End Function


    ''' <summary>
    ''' Contains-match form of fldTest; unlike ParamfldTest it does not check for Nothing.
    ''' </summary>
    Friend Shared Function LikeParamfldTest(ByVal strfldTest As String) As SqlClient.SqlParameter
        LikeParamfldTest = New SqlClient.SqlParameter()
        LikeParamfldTest.ParameterName = "@fldTest"
        LikeParamfldTest.SqlDbType = SqlDbType.VarChar
        LikeParamfldTest.Value = "%" & EscapeLikeWildcards(strfldTest) & "%"
    End Function


    ''' <summary>
    ''' Nothing becomes DBNull; otherwise the text is sent as VarChar unchanged.
    ''' </summary>
    Friend Shared Function ParamfldComment(ByVal strfldComment As String) As SqlClient.SqlParameter
        ParamfldComment = New SqlClient.SqlParameter()
        ParamfldComment.ParameterName = "@fldComment"
        ParamfldComment.SqlDbType = SqlDbType.VarChar
        If (strfldComment Is Nothing) Then
            ParamfldComment.Value = DBNull.Value
        Else
            ParamfldComment.Value = strfldComment
        End If
    End Function


    ''' <summary>
    ''' Contains-match form of fldComment under the same parameter name as ParamfldComment.
    ''' </summary>
    Friend Shared Function LikeParamfldComment(ByVal strfldComment As String) As SqlClient.SqlParameter
        LikeParamfldComment = New SqlClient.SqlParameter()
        LikeParamfldComment.ParameterName = "@fldComment"
        LikeParamfldComment.SqlDbType = SqlDbType.VarChar
        LikeParamfldComment.Value = "%" & EscapeLikeWildcards(strfldComment) & "%"
    End Function


    ''' <summary>
    ''' Nullable Decimal sent as Money, with Nothing mapped to DBNull.
    ''' </summary>
    Friend Shared Function ParamfldLevyPHD(ByVal decfldLevyPHD As Decimal?) As SqlClient.SqlParameter
        ParamfldLevyPHD = New SqlClient.SqlParameter()
        ParamfldLevyPHD.ParameterName = "@fldLevyPHD"
        ParamfldLevyPHD.SqlDbType = SqlDbType.Money
        If (decfldLevyPHD Is Nothing) Then
            ParamfldLevyPHD.Value = DBNull.Value
        Else
            ParamfldLevyPHD.Value = decfldLevyPHD
        End If
    End Function


    ''' <summary>
    ''' Nullable Int64 sent as BigInt, with Nothing mapped to DBNull; a present value filters as a
    ''' number in the lookups.
    ''' </summary>
    Friend Shared Function ParamfldHideCompanyID(ByVal lngfldHideCompanyID As Int64?) As SqlClient.SqlParameter
        ParamfldHideCompanyID = New SqlClient.SqlParameter()
        ParamfldHideCompanyID.ParameterName = "@fldHideCompanyID"
        ParamfldHideCompanyID.SqlDbType = SqlDbType.BigInt
        If (lngfldHideCompanyID Is Nothing) Then
            ParamfldHideCompanyID.Value = DBNull.Value
        Else
            ParamfldHideCompanyID.Value = lngfldHideCompanyID
        End If
    End Function


    ''' <summary>
    ''' Nullable Boolean sent as Bit, with Nothing mapped to DBNull.
    ''' </summary>
    Friend Shared Function ParamfldMSASaleyard(ByVal blnfldMSASaleyard As Boolean?) As SqlClient.SqlParameter
        ParamfldMSASaleyard = New SqlClient.SqlParameter()
        ParamfldMSASaleyard.ParameterName = "@fldMSASaleyard"
        ParamfldMSASaleyard.SqlDbType = SqlDbType.Bit
        If (blnfldMSASaleyard Is Nothing) Then
            ParamfldMSASaleyard.Value = DBNull.Value
        Else
            ParamfldMSASaleyard.Value = blnfldMSASaleyard
        End If
    End Function


    ''' <summary>
    ''' Nullable Int64 sent as BigInt, with the same Nothing-to-DBNull rule as the other ID
    ''' builders.
    ''' </summary>
    Friend Shared Function ParamfldProcessorID(ByVal lngfldProcessorID As Int64?) As SqlClient.SqlParameter
        ParamfldProcessorID = New SqlClient.SqlParameter()
        ParamfldProcessorID.ParameterName = "@fldProcessorID"
        ParamfldProcessorID.SqlDbType = SqlDbType.BigInt
        If (lngfldProcessorID Is Nothing) Then
            ParamfldProcessorID.Value = DBNull.Value
        Else
            ParamfldProcessorID.Value = lngfldProcessorID
        End If
    End Function


    ''' <summary>
    ''' Nullable Boolean sent as Bit; only a present value can be used in the in-memory lookups.
    ''' </summary>
    Friend Shared Function ParamfldPrivateKill(ByVal blnfldPrivateKill As Boolean?) As SqlClient.SqlParameter
        ParamfldPrivateKill = New SqlClient.SqlParameter()
        ParamfldPrivateKill.ParameterName = "@fldPrivateKill"
        ParamfldPrivateKill.SqlDbType = SqlDbType.Bit
        If (blnfldPrivateKill Is Nothing) Then
            ParamfldPrivateKill.Value = DBNull.Value
        Else
            ParamfldPrivateKill.Value = blnfldPrivateKill
        End If
    End Function


    ''' <summary>
    ''' Nullable Decimal sent as Money; a present value like 0.25D filters in the lookups as
    ''' fldFemalePricePenalty = 0.25.
    ''' </summary>
    Friend Shared Function ParamfldFemalePricePenalty(ByVal decfldFemalePricePenalty As Decimal?) As SqlClient.SqlParameter
        ParamfldFemalePricePenalty = New SqlClient.SqlParameter()
        ParamfldFemalePricePenalty.ParameterName = "@fldFemalePricePenalty"
        ParamfldFemalePricePenalty.SqlDbType = SqlDbType.Money
        If (decfldFemalePricePenalty Is Nothing) Then
            ParamfldFemalePricePenalty.Value = DBNull.Value
        Else
            ParamfldFemalePricePenalty.Value = decfldFemalePricePenalty
        End If
    End Function


    ''' <summary>
    ''' The name is kept exactly as the column is spelled, because the lookups strip the '@' to find
    ''' the column. Nothing becomes DBNull.
    ''' </summary>
    Friend Shared Function ParamfldLotOrganicRegistrtionNo(ByVal strfldLotOrganicRegistrtionNo As String) As SqlClient.SqlParameter
        ParamfldLotOrganicRegistrtionNo = New SqlClient.SqlParameter()
        ParamfldLotOrganicRegistrtionNo.ParameterName = "@fldLotOrganicRegistrtionNo"
        ParamfldLotOrganicRegistrtionNo.SqlDbType = SqlDbType.VarChar
        If (strfldLotOrganicRegistrtionNo Is Nothing) Then
            ParamfldLotOrganicRegistrtionNo.Value = DBNull.Value
        Else
            ParamfldLotOrganicRegistrtionNo.Value = strfldLotOrganicRegistrtionNo
        End If
    End Function


    ''' <summary>
    ''' Contains-match form for the same column and parameter name as
    ''' ParamfldLotOrganicRegistrtionNo.
    ''' </summary>
    Friend Shared Function LikeParamfldLotOrganicRegistrtionNo(ByVal strfldLotOrganicRegistrtionNo As String) As SqlClient.SqlParameter
        LikeParamfldLotOrganicRegistrtionNo = New SqlClient.SqlParameter()
        LikeParamfldLotOrganicRegistrtionNo.ParameterName = "@fldLotOrganicRegistrtionNo"
        LikeParamfldLotOrganicRegistrtionNo.SqlDbType = SqlDbType.VarChar
        LikeParamfldLotOrganicRegistrtionNo.Value = "%" & EscapeLikeWildcards(strfldLotOrganicRegistrtionNo) & "%"
    End Function


    ''' <summary>
    ''' Nullable Boolean sent as Bit, with Nothing mapped to DBNull.
    ''' </summary>
    Friend Shared Function ParamfldLotServiceKill(ByVal blnfldLotServiceKill As Boolean?) As SqlClient.SqlParameter
        ParamfldLotServiceKill = New SqlClient.SqlParameter()
        ParamfldLotServiceKill.ParameterName = "@fldLotServiceKill"
        ParamfldLotServiceKill.SqlDbType = SqlDbType.Bit
        If (blnfldLotServiceKill Is Nothing) Then
            ParamfldLotServiceKill.Value = DBNull.Value
        Else
            ParamfldLotServiceKill.Value = blnfldLotServiceKill
        End If
    End Function


    ''' <summary>
    ''' Nothing becomes DBNull; other text is sent unchanged as VarChar.
    ''' </summary>
    Friend Shared Function ParamfldLotOrderNo(ByVal strfldLotOrderNo As String) As SqlClient.SqlParameter
        ParamfldLotOrderNo = New SqlClient.SqlParameter()
        ParamfldLotOrderNo.ParameterName = "@fldLotOrderNo"
        ParamfldLotOrderNo.SqlDbType = SqlDbType.VarChar
        If (strfldLotOrderNo Is Nothing) Then
            ParamfldLotOrderNo.Value = DBNull.Value
        Else
            ParamfldLotOrderNo.Value = strfldLotOrderNo
        End If
    End Function


    ''' <summary>
    ''' Contains-match form of fldLotOrderNo, so part of an order number is enough to match.
    ''' </summary>
    Friend Shared Function LikeParamfldLotOrderNo(ByVal strfldLotOrderNo As String) As SqlClient.SqlParameter
        LikeParamfldLotOrderNo = New SqlClient.SqlParameter()
        LikeParamfldLotOrderNo.ParameterName = "@fldLotOrderNo"
        LikeParamfldLotOrderNo.SqlDbType = SqlDbType.VarChar
        LikeParamfldLotOrderNo.Value = "%" & EscapeLikeWildcards(strfldLotOrderNo) & "%"
    End Function


    ''' <summary>
    ''' Nothing becomes DBNull; other text is sent unchanged.
    ''' </summary>
    Friend Shared Function ParamfldLotAdjustmentNote(ByVal strfldLotAdjustmentNote As String) As SqlClient.SqlParameter
        ParamfldLotAdjustmentNote = New SqlClient.SqlParameter()
        ParamfldLotAdjustmentNote.ParameterName = "@fldLotAdjustmentNote"
        ParamfldLotAdjustmentNote.SqlDbType = SqlDbType.VarChar
        If (strfldLotAdjustmentNote Is Nothing) Then
            ParamfldLotAdjustmentNote.Value = DBNull.Value
        Else
            ParamfldLotAdjustmentNote.Value = strfldLotAdjustmentNote
        End If
    End Function


    ''' <summary>
    ''' Contains-match form of fldLotAdjustmentNote under the same parameter name.
    ''' </summary>
    Friend Shared Function LikeParamfldLotAdjustmentNote(ByVal strfldLotAdjustmentNote As String) As SqlClient.SqlParameter
        LikeParamfldLotAdjustmentNote = New SqlClient.SqlParameter()
        LikeParamfldLotAdjustmentNote.ParameterName = "@fldLotAdjustmentNote"
        LikeParamfldLotAdjustmentNote.SqlDbType = SqlDbType.VarChar
        LikeParamfldLotAdjustmentNote.Value = "%" & EscapeLikeWildcards(strfldLotAdjustmentNote) & "%"
    End Function


    ''' <summary>
    ''' Nullable Decimal sent as Money, with Nothing mapped to DBNull.
    ''' </summary>
    Friend Shared Function ParamfldLotAdjustmentPrice(ByVal decfldLotAdjustmentPrice As Decimal?) As SqlClient.SqlParameter
        ParamfldLotAdjustmentPrice = New SqlClient.SqlParameter()
        ParamfldLotAdjustmentPrice.ParameterName = "@fldLotAdjustmentPrice"
        ParamfldLotAdjustmentPrice.SqlDbType = SqlDbType.Money
        If (decfldLotAdjustmentPrice Is Nothing) Then
            ParamfldLotAdjustmentPrice.Value = DBNull.Value
        Else
            ParamfldLotAdjustmentPrice.Value = decfldLotAdjustmentPrice
        End If
    End Function


    ''' <summary>
    ''' Nullable Boolean sent as Bit, with Nothing mapped to DBNull.
    ''' </summary>
    Friend Shared Function ParamfldLotAdjustmentGST(ByVal blnfldLotAdjustmentGST As Boolean?) As SqlClient.SqlParameter
        ParamfldLotAdjustmentGST = New SqlClient.SqlParameter()
        ParamfldLotAdjustmentGST.ParameterName = "@fldLotAdjustmentGST"
        ParamfldLotAdjustmentGST.SqlDbType = SqlDbType.Bit
        If (blnfldLotAdjustmentGST Is Nothing) Then
            ParamfldLotAdjustmentGST.Value = DBNull.Value
        Else
            ParamfldLotAdjustmentGST.Value = blnfldLotAdjustmentGST
        End If
    End Function


    ''' <summary>
    ''' Nothing becomes DBNull; a present code is sent unchanged as VarChar.
    ''' </summary>
    Friend Shared Function ParamfldPricingCode(ByVal strfldPricingCode As String) As SqlClient.SqlParameter
        ParamfldPricingCode = New SqlClient.SqlParameter()
        ParamfldPricingCode.ParameterName = "@fldPricingCode"
        ParamfldPricingCode.SqlDbType = SqlDbType.VarChar
        If (strfldPricingCode Is Nothing) Then
            ParamfldPricingCode.Value = DBNull.Value
        Else
            ParamfldPricingCode.Value = strfldPricingCode
        End If
    End Function


    ''' <summary>
    ''' Contains-match form of fldPricingCode; like the other Like variants it relies on
    ''' EscapeLikeWildcards and has no Nothing check of its own.
    ''' </summary>
    Friend Shared Function LikeParamfldPricingCode(ByVal strfldPricingCode As String) As SqlClient.SqlParameter
        LikeParamfldPricingCode = New SqlClient.SqlParameter()
        LikeParamfldPricingCode.ParameterName = "@fldPricingCode"
        LikeParamfldPricingCode.SqlDbType = SqlDbType.VarChar
        LikeParamfldPricingCode.Value = "%" & EscapeLikeWildcards(strfldPricingCode) & "%"
    End Function

End Class
