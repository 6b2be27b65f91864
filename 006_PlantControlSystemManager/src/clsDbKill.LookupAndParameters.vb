Imports System.Collections.Generic
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbKill

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Gets a clsDrKill object for the first row in the given datatable
    ''' matching the filtered values. Returns Nothing if no row is found.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtKill, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrKill
        ' Builds a DataTable filter expression from the parameters and runs it against rows
        ' already held in memory; no database call is made. Only each parameter's name and Value
        ' are used, and its SqlDbType is ignored.
        Dim arlFilter As New List(Of String)
        Dim drFound() As clsDrKill

        Try
            For Each spParam As SqlParameter In aspParams
                ' The column name is the parameter name without its first character, so the "@"
                ' prefix is required. Without this check, Substring(1) would drop the first letter
                ' of the column name: "fldKillNumber" would filter on "ldKillNumber".
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Strings must be tested before IsNumeric, because IsNumeric also accepts numeric
                ' text such as "42". Tested later, that text would be written unquoted and
                ' compared as a number. Single quotes are doubled for the DataTable filter syntax,
                ' so it's becomes 'it''s'.
                If TypeOf spParam.Value Is String Then
                    arlFilter.Add(spParam.ParameterName.Substring(1) & " = '" & _
                                  CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' CBool followed by CStr gives "True" or "False", which the filter parser
                    ' reads as boolean literals.
                    arlFilter.Add(spParam.ParameterName.Substring(1) & " = " & _
                                  CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    arlFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                                                spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' The invariant number format keeps "." as the decimal separator, so 245.5 is
                    ' written as 245.5 under any regional setting rather than 245,5.
                    arlFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                                                spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    ' A Guid is compared through its quoted text form, the hyphenated form given
                    ' by ToString().
                    arlFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
                Else
                    ' DBNull is none of the types tested above. A parameter built from Nothing by
                    ' the Param functions below lands here and raises this error, so these lookups
                    ' cannot match on a null column.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() _
                                & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' Every condition must hold, since they are joined with AND. With no parameters the
            ' filter is empty and Select returns every row, so the first row of the table comes
            ' back. The cast relies on the typed table returning its rows as a clsDrKill array.
            drFound = DirectCast(dtTable.Select(String.Join(" AND ", arlFilter.ToArray())), clsDrKill())
            If drFound Is Nothing OrElse drFound.Length = 0 Then Return Nothing

        Catch excA As System.Threading.ThreadAbortException
            Throw
        Catch excEx As Exception
            ' All other failures are wrapped here with the original kept as InnerException,
            ' including the errors thrown above for a bad name or type.
            Throw New ApplicationException("clsDbKill.LookupDataRowFromTable: Error filtering data in table ""Kill"": " & excEx.Message, excEx)
        End Try

        ' When several rows match, only the first one in the array returned by Select is given
        ' back and the rest are dropped. No match gives Nothing, so callers must test the result
        ' before use.
        Return drFound(0)
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Gets a clsDtKill object with rows filtered by the given parameters.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtKill, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtKill
        ' Uses the same filter rules as LookupDataRowFromTable. The two loops must be kept in step
        ' so that both lookups accept the same parameters in the same way.
        Dim arlFilter As New List(Of String)
        Dim drFound() As clsDrKill
        Dim dtFiltered As clsDtKill

        Try
            ' The result is always a new clsDtKill. When nothing matches it is returned empty,
            ' never Nothing.
            dtFiltered = New clsDtKill()

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    arlFilter.Add(spParam.ParameterName.Substring(1) & " = '" & _
                                  CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    arlFilter.Add(spParam.ParameterName.Substring(1) & " = " & _
                                  CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    arlFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                                                spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    arlFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                                                spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    arlFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() _
                                & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' With no parameters the filter is empty and Select returns every row, so the copy
            ' holds the whole table.
            drFound = DirectCast(dtTable.Select(String.Join(" AND ", arlFilter.ToArray())), clsDrKill())

            If Not drFound Is Nothing Then
                For Each drRow As clsDrKill In drFound
                    ' ImportRow copies each row's values and row state into the new table, so
                    ' edits to the returned rows do not reach dtTable.
                    dtFiltered.ImportRow(drRow)
                Next
            End If

        Catch excA As System.Threading.ThreadAbortException
            Throw
        Catch excEx As Exception
            ' Any filter or import failure is wrapped with the original kept as InnerException.
            Throw New ApplicationException("clsDbKill.LookupDataTableFromTable: Error filtering data in table ""Kill"": " & excEx.Message, excEx)
        End Try

        Return dtFiltered
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldKillNumber field of
    ''' type System.Int64.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldKillNumber(ByVal lngfldKillNumber As Long) As SqlParameter
        ' The value is a Long, which maps to BigInt exactly, so no range is lost. It can never be
        ' DBNull because Long cannot be Nothing.
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldKillNumber"
        spParam.SqlDbType = SqlDbType.BigInt
        spParam.Value = lngfldKillNumber

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldKillNLISNo field of
    ''' type System.String.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldKillNLISNo(ByVal strfldKillNLISNo As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldKillNLISNo"
        spParam.SqlDbType = SqlDbType.VarChar
        ' SqlClient does not send a parameter whose Value is Nothing, so Nothing is turned into
        ' DBNull.Value and SQL NULL is sent instead.
        If strfldKillNLISNo Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strfldKillNLISNo
        End If

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldKillNLISNo field of 
    ''' type System.String, for use in a LIKE comparison.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function LikeParamfldKillNLISNo(ByVal strfldKillNLISNo As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldKillNLISNo"
        spParam.SqlDbType = SqlDbType.VarChar
        ' Escape special characters for the LIKE clause
        spParam.Value = "%" + EscapeLikeWildcards(strfldKillNLISNo) + "%"

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldKillDate field of
    ''' type System.DateTime.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldKillDate(ByVal dtfldKillDate As DateTime) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldKillDate"
        spParam.SqlDbType = SqlDbType.DateTime
        ' SQL datetime has a narrower range than DateTime and rounds to steps of about 3 ms.
        ' DateTime.MinValue cannot be sent, and finer parts of the time are lost.
        spParam.Value = dtfldKillDate

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldKillWeight field of
    ''' type System.Decimal.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldKillWeight(ByVal decfldKillWeight As Decimal) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldKillWeight"
        ' Money keeps four decimal places within a range of about plus or minus 922 trillion. A
        ' Decimal with more places loses the extra digits.
        spParam.SqlDbType = SqlDbType.Money
        spParam.Value = decfldKillWeight

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldKillFatScore field of
    ''' type System.Int16.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldKillFatScore(ByVal shtfldKillFatScore As Short) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldKillFatScore"
        spParam.SqlDbType = SqlDbType.SmallInt
        ' Short matches SmallInt, from -32,768 to 32,767, exactly.
        spParam.Value = shtfldKillFatScore

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldOperatorCode field of
    ''' type System.Int16.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldOperatorCode(ByVal shtfldOperatorCode As Short) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldOperatorCode"
        spParam.SqlDbType = SqlDbType.SmallInt
        ' Short matches SmallInt exactly, and a non-nullable Short can never send NULL.
        spParam.Value = shtfldOperatorCode

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldKillNLISExported field of
    ''' type System.Boolean.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldKillNLISExported(ByVal blnfldKillNLISExported As Nullable(Of Boolean)) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldKillNLISExported"
        spParam.SqlDbType = SqlDbType.Bit
        If blnfldKillNLISExported Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            ' Assigning a Nullable that has a value boxes the plain Boolean, so Value holds a
            ' Boolean and not a Nullable. LookupDataRowFromTable relies on this in its type tests.
            spParam.Value = blnfldKillNLISExported
        End If

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldRFID field of
    ''' type System.String.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldRFID(ByVal strfldRFID As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldRFID"
        spParam.SqlDbType = SqlDbType.VarChar
        If strfldRFID Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strfldRFID
        End If

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldRFID field of 
    ''' type System.String, for use in a LIKE comparison.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function LikeParamfldRFID(ByVal strfldRFID As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldRFID"
        spParam.SqlDbType = SqlDbType.VarChar
        ' Escape special characters for the LIKE clause
        spParam.Value = "%" + EscapeLikeWildcards(strfldRFID) + "%"

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldGradeCode field of
    ''' type System.String.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldGradeCode(ByVal strfldGradeCode As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldGradeCode"
        spParam.SqlDbType = SqlDbType.VarChar
        ' Unlike most string builders here, Nothing is stored unchanged instead of being turned
        ' into DBNull.Value.
        spParam.Value = strfldGradeCode

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldGradeCode field of 
    ''' type System.String, for use in a LIKE comparison.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function LikeParamfldGradeCode(ByVal strfldGradeCode As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldGradeCode"
        spParam.SqlDbType = SqlDbType.VarChar
        ' Escape special characters for the LIKE clause
        spParam.Value = "%" + EscapeLikeWildcards(strfldGradeCode) + "%"

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldBruiseRight field of
    ''' type System.String.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldBruiseRight(ByVal strfldBruiseRight As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldBruiseRight"
        spParam.SqlDbType = SqlDbType.VarChar
        ' Nothing is stored unchanged here, with no DBNull conversion.
        spParam.Value = strfldBruiseRight

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldBruiseRight field of 
    ''' type System.String, for use in a LIKE comparison.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function LikeParamfldBruiseRight(ByVal strfldBruiseRight As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldBruiseRight"
        spParam.SqlDbType = SqlDbType.VarChar
        ' Escape special characters for the LIKE clause
        spParam.Value = "%" + EscapeLikeWildcards(strfldBruiseRight) + "%"

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldBruiseLeft field of
    ''' type System.String.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldBruiseLeft(ByVal strfldBruiseLeft As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldBruiseLeft"
        spParam.SqlDbType = SqlDbType.VarChar
        ' Nothing is stored unchanged here, with no DBNull conversion.
        spParam.Value = strfldBruiseLeft

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldBruiseLeft field of 
    ''' type System.String, for use in a LIKE comparison.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function LikeParamfldBruiseLeft(ByVal strfldBruiseLeft As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldBruiseLeft"
        spParam.SqlDbType = SqlDbType.VarChar
        ' Escape special characters for the LIKE clause
        spParam.Value = "%" + EscapeLikeWildcards(strfldBruiseLeft) + "%"

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldBodyNo field of
    ''' type System.Int32.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldBodyNo(ByVal intfldBodyNo As Nullable(Of Integer)) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldBodyNo"
        spParam.SqlDbType = SqlDbType.Int
        ' A Nullable with no value is sent as SQL NULL. Otherwise the boxed Integer is stored, so
        ' Value holds a plain Integer.
        If intfldBodyNo Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = intfldBodyNo
        End If

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldMSAOSS field of
    ''' type System.Int16.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldMSAOSS(ByVal shtfldMSAOSS As Nullable(Of Short)) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldMSAOSS"
        spParam.SqlDbType = SqlDbType.SmallInt
        ' A Nullable with no value is sent as SQL NULL. Otherwise the boxed Short is stored.
        If shtfldMSAOSS Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = shtfldMSAOSS
        End If

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldMSAFatDist field of
    ''' type System.Boolean.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldMSAFatDist(ByVal blnfldMSAFatDist As Nullable(Of Boolean)) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldMSAFatDist"
        spParam.SqlDbType = SqlDbType.Bit
        If blnfldMSAFatDist Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = blnfldMSAFatDist
        End If

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldMSAHumpHeight field of
    ''' type System.Int16.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldMSAHumpHeight(ByVal shtfldMSAHumpHeight As Nullable(Of Short)) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldMSAHumpHeight"
        spParam.SqlDbType = SqlDbType.SmallInt
        If shtfldMSAHumpHeight Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = shtfldMSAHumpHeight
        End If

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldMSADNABarcode field of
    ''' type System.String.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldMSADNABarcode(ByVal strfldMSADNABarcode As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldMSADNABarcode"
        spParam.SqlDbType = SqlDbType.VarChar
        If strfldMSADNABarcode Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strfldMSADNABarcode
        End If

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldMSADNABarcode field of 
    ''' type System.String, for use in a LIKE comparison.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function LikeParamfldMSADNABarcode(ByVal strfldMSADNABarcode As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldMSADNABarcode"
        spParam.SqlDbType = SqlDbType.VarChar
        ' Escape special characters for the LIKE clause
        spParam.Value = "%" + EscapeLikeWildcards(strfldMSADNABarcode) + "%"

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldMSAMeatColour field of
    ''' type System.String.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldMSAMeatColour(ByVal strfldMSAMeatColour As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldMSAMeatColour"
        spParam.SqlDbType = SqlDbType.VarChar
        If strfldMSAMeatColour Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strfldMSAMeatColour
        End If

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldMSAMeatColour field of 
    ''' type System.String, for use in a LIKE comparison.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function LikeParamfldMSAMeatColour(ByVal strfldMSAMeatColour As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldMSAMeatColour"
        spParam.SqlDbType = SqlDbType.VarChar
        ' Escape special characters for the LIKE clause
        spParam.Value = "%" + EscapeLikeWildcards(strfldMSAMeatColour) + "%"

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldMSAPHU field of
    ''' type System.Decimal.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldMSAPHU(ByVal decfldMSAPHU As Nullable(Of Decimal)) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldMSAPHU"
        spParam.SqlDbType = SqlDbType.Money
        ' An empty Nullable is sent as NULL. Values are sent as Money, so only four decimal places
        ' are kept.
        If decfldMSAPHU Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = decfldMSAPHU
        End If

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldMSAAUSMB field of
    ''' type System.Decimal.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldMSAAUSMB(ByVal decfldMSAAUSMB As Nullable(Of Decimal)) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldMSAAUSMB"
        spParam.SqlDbType = SqlDbType.Money
        ' An empty Nullable is sent as NULL. Values are sent as Money, so only four decimal places
        ' are kept.
        If decfldMSAAUSMB Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = decfldMSAAUSMB
        End If

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldMSAMB field of
    ''' type System.Int32.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldMSAMB(ByVal intfldMSAMB As Nullable(Of Integer)) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldMSAMB"
        spParam.SqlDbType = SqlDbType.Int
        If intfldMSAMB Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = intfldMSAMB
        End If

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldKillTrim field of
    ''' type System.Int32.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldKillTrim(ByVal intfldKillTrim As Nullable(Of Integer)) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldKillTrim"
        spParam.SqlDbType = SqlDbType.Int
        If intfldKillTrim Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = intfldKillTrim
        End If

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldKillDentition field of
    ''' type System.Int32.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldKillDentition(ByVal intfldKillDentition As Nullable(Of Integer)) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldKillDentition"
        spParam.SqlDbType = SqlDbType.Int
        If intfldKillDentition Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = intfldKillDentition
        End If

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldKillNote field of
    ''' type System.String.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldKillNote(ByVal strfldKillNote As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldKillNote"
        ' NVarChar is used rather than the VarChar of the other string fields, so the note keeps
        ' characters outside the server's code page.
        spParam.SqlDbType = SqlDbType.NVarChar
        If strfldKillNote Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strfldKillNote
        End If

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldKillNote field of 
    ''' type System.String, for use in a LIKE comparison.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function LikeParamfldKillNote(ByVal strfldKillNote As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldKillNote"
        ' This is NVarChar to match the plain fldKillNote parameter, so the pattern keeps the same
        ' characters as the column.
        spParam.SqlDbType = SqlDbType.NVarChar
        ' Escape special characters for the LIKE clause
        spParam.Value = "%" + EscapeLikeWildcards(strfldKillNote) + "%"

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldPriceAdjust field of
    ''' type System.Decimal.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldPriceAdjust(ByVal decfldPriceAdjust As Nullable(Of Decimal)) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldPriceAdjust"
        spParam.SqlDbType = SqlDbType.Money
        ' An empty Nullable is sent as NULL. Values are sent as Money with four decimal places,
        ' and negative adjustments fit within its range.
        If decfldPriceAdjust Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = decfldPriceAdjust
        End If

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldMuscleScore field of
    ''' type System.String.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldMuscleScore(ByVal strfldMuscleScore As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldMuscleScore"
        spParam.SqlDbType = SqlDbType.VarChar
        If strfldMuscleScore Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strfldMuscleScore
        End If

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldMuscleScore field of 
    ''' type System.String, for use in a LIKE comparison.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function LikeParamfldMuscleScore(ByVal strfldMuscleScore As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldMuscleScore"
        spParam.SqlDbType = SqlDbType.VarChar
        ' Escape special characters for the LIKE clause
        spParam.Value = "%" + EscapeLikeWildcards(strfldMuscleScore) + "%"

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldLotID field of
    ''' type System.Int64.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldLotID(ByVal lngfldLotID As Nullable(Of Long)) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldLotID"
        spParam.SqlDbType = SqlDbType.BigInt
        ' An empty Nullable is sent as NULL. A present value maps to BigInt exactly.
        If lngfldLotID Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = lngfldLotID
        End If

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldKillRightSideWeight field of
    ''' type System.Decimal.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldKillRightSideWeight(ByVal decfldKillRightSideWeight As Nullable(Of Decimal)) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldKillRightSideWeight"
        spParam.SqlDbType = SqlDbType.Money
        ' An empty Nullable is sent as NULL. Values are sent as Money, so only four decimal places
        ' are kept.
        If decfldKillRightSideWeight Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = decfldKillRightSideWeight
        End If

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldKillLeftSideWeight field of
    ''' type System.Decimal.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldKillLeftSideWeight(ByVal decfldKillLeftSideWeight As Nullable(Of Decimal)) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldKillLeftSideWeight"
        spParam.SqlDbType = SqlDbType.Money
        ' An empty Nullable is sent as NULL. Values are sent as Money, so only four decimal places
        ' are kept.
        If decfldKillLeftSideWeight Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = decfldKillLeftSideWeight
        End If

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldMSABoningGroup field of
    ''' type System.String.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldMSABoningGroup(ByVal strfldMSABoningGroup As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldMSABoningGroup"
        spParam.SqlDbType = SqlDbType.VarChar
        If strfldMSABoningGroup Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strfldMSABoningGroup
        End If

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldMSABoningGroup field of 
    ''' type System.String, for use in a LIKE comparison.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function LikeParamfldMSABoningGroup(ByVal strfldMSABoningGroup As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldMSABoningGroup"
        spParam.SqlDbType = SqlDbType.VarChar
        ' Escape special characters for the LIKE clause
        spParam.Value = "%" + EscapeLikeWildcards(strfldMSABoningGroup) + "%"

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldEarTag field of
    ''' type System.String.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldEarTag(ByVal strfldEarTag As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldEarTag"
        spParam.SqlDbType = SqlDbType.VarChar
        If strfldEarTag Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strfldEarTag
        End If

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldEarTag field of 
    ''' type System.String, for use in a LIKE comparison.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function LikeParamfldEarTag(ByVal strfldEarTag As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldEarTag"
        spParam.SqlDbType = SqlDbType.VarChar
        ' Escape special characters for the LIKE clause
        spParam.Value = "%" + EscapeLikeWildcards(strfldEarTag) + "%"

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldKillNLISUploadNo field of
    ''' type System.String.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldKillNLISUploadNo(ByVal strfldKillNLISUploadNo As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldKillNLISUploadNo"
        spParam.SqlDbType = SqlDbType.VarChar
        If strfldKillNLISUploadNo Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strfldKillNLISUploadNo
        End If

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldKillNLISUploadNo field of 
    ''' type System.String, for use in a LIKE comparison.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function LikeParamfldKillNLISUploadNo(ByVal strfldKillNLISUploadNo As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldKillNLISUploadNo"
        spParam.SqlDbType = SqlDbType.VarChar
        ' Escape special characters for the LIKE clause
        spParam.Value = "%" + EscapeLikeWildcards(strfldKillNLISUploadNo) + "%"

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldKillLeftCondemedReason field of
    ''' type System.String.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldKillLeftCondemedReason(ByVal strfldKillLeftCondemedReason As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldKillLeftCondemedReason"
        spParam.SqlDbType = SqlDbType.VarChar
        If strfldKillLeftCondemedReason Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strfldKillLeftCondemedReason
        End If

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldKillLeftCondemedReason field of 
    ''' type System.String, for use in a LIKE comparison.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function LikeParamfldKillLeftCondemedReason(ByVal strfldKillLeftCondemedReason As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldKillLeftCondemedReason"
        spParam.SqlDbType = SqlDbType.VarChar
        ' Escape special characters for the LIKE clause
        spParam.Value = "%" + EscapeLikeWildcards(strfldKillLeftCondemedReason) + "%"

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldKillLeftCondemed field of
    ''' type System.String.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldKillLeftCondemed(ByVal strfldKillLeftCondemed As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldKillLeftCondemed"
        spParam.SqlDbType = SqlDbType.VarChar
        If strfldKillLeftCondemed Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strfldKillLeftCondemed
        End If

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldKillLeftCondemed field of 
    ''' type System.String, for use in a LIKE comparison.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function LikeParamfldKillLeftCondemed(ByVal strfldKillLeftCondemed As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldKillLeftCondemed"
        spParam.SqlDbType = SqlDbType.VarChar
        ' Escape special characters for the LIKE clause
        spParam.Value = "%" + EscapeLikeWildcards(strfldKillLeftCondemed) + "%"

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldKillRightCondemedReason field of
    ''' type System.String.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldKillRightCondemedReason(ByVal strfldKillRightCondemedReason As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldKillRightCondemedReason"
        spParam.SqlDbType = SqlDbType.VarChar
        If strfldKillRightCondemedReason Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strfldKillRightCondemedReason
        End If

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldKillRightCondemedReason field of 
    ''' type System.String, for use in a LIKE comparison.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function LikeParamfldKillRightCondemedReason(ByVal strfldKillRightCondemedReason As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldKillRightCondemedReason"
        spParam.SqlDbType = SqlDbType.VarChar
        ' Escape special characters for the LIKE clause
        spParam.Value = "%" + EscapeLikeWildcards(strfldKillRightCondemedReason) + "%"

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldKillRightCondemed field of
    ''' type System.String.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldKillRightCondemed(ByVal strfldKillRightCondemed As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldKillRightCondemed"
        spParam.SqlDbType = SqlDbType.VarChar
        If strfldKillRightCondemed Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strfldKillRightCondemed
        End If

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldKillRightCondemed field of 
    ''' type System.String, for use in a LIKE comparison.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function LikeParamfldKillRightCondemed(ByVal strfldKillRightCondemed As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldKillRightCondemed"
        spParam.SqlDbType = SqlDbType.VarChar
        ' Escape special characters for the LIKE clause
        spParam.Value = "%" + EscapeLikeWildcards(strfldKillRightCondemed) + "%"

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldKillTailtag field of
    ''' type System.String.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldKillTailtag(ByVal strfldKillTailtag As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldKillTailtag"
        spParam.SqlDbType = SqlDbType.VarChar
        If strfldKillTailtag Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strfldKillTailtag
        End If

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldKillTailtag field of 
    ''' type System.String, for use in a LIKE comparison.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function LikeParamfldKillTailtag(ByVal strfldKillTailtag As String) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldKillTailtag"
        spParam.SqlDbType = SqlDbType.VarChar
        ' Escape special characters for the LIKE clause
        spParam.Value = "%" + EscapeLikeWildcards(strfldKillTailtag) + "%"

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldKillTareWeight field of
    ''' type System.Decimal.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldKillTareWeight(ByVal decfldKillTareWeight As Nullable(Of Decimal)) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldKillTareWeight"
        spParam.SqlDbType = SqlDbType.Money
        ' An empty Nullable is sent as NULL. Values are sent as Money, so only four decimal places
        ' are kept.
        If decfldKillTareWeight Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = decfldKillTareWeight
        End If

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldKillDataModified field of
    ''' type System.Boolean.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldKillDataModified(ByVal blnfldKillDataModified As Nullable(Of Boolean)) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldKillDataModified"
        spParam.SqlDbType = SqlDbType.Bit
        ' An empty Nullable is sent as NULL. Otherwise the plain Boolean is boxed into Value.
        If blnfldKillDataModified Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = blnfldKillDataModified
        End If

        Return spParam
    End Function

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a  System.Data.SqlClient.SqlParameter for the fldMSAGradeCode field of
    ''' type System.Int16.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Function ParamfldMSAGradeCode(ByVal shtfldMSAGradeCode As Nullable(Of Short)) As SqlParameter
        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldMSAGradeCode"
        spParam.SqlDbType = SqlDbType.SmallInt
        ' An empty Nullable is sent as NULL. Otherwise the Short is stored, matching SmallInt
        ' exactly.
        If shtfldMSAGradeCode Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = shtfldMSAGradeCode
        End If

        Return spParam
    End Function

End Class
