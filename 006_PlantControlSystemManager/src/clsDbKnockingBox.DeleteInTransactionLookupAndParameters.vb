' Deletes rows from the KnockingBox database table and filters in-memory KnockingBox typed tables,
' using lists of SqlParameter objects built by the Param and LikeParam factories. Each factory
' names its parameter '@' followed by the column name. Delete turns each parameter into a
' bracketed equality in a WHERE clause and runs it inside the caller's transaction. The two
' lookups turn each parameter into a DataTable expression literal and call Select, with no
' database access. Any failure other than a thread abort comes back as an ApplicationException
' that names the method and wraps the cause.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbKnockingBox

#Region "DbKnockingBox - Methods"

#Region "DbKnockingBox - Delete Methods"

    ''' <summary>
    ''' Delete records from the KnockingBox, based on the primary keys.  
    ''' Caution!  There is no undo for this procedure.
    ''' </summary>
    Friend Shared Sub Delete(scConnection As SqlConnection, _
                             stTransaction As SqlTransaction, _
                             ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim slstWhereClauses As New List(Of String)
            Dim strSQL As String

            ' The statement starts unconditionally, so with no parameters no WHERE is appended and
            ' every row in KnockingBox is deleted.
            strSQL = "DELETE FROM [KnockingBox]"

            ' Example: ParamfldKnockingBoxID(42) plus ParamfldKnockingBoxProcessed(True) gives
            ' DELETE FROM [KnockingBox] WHERE [fldKnockingBoxID] = @fldKnockingBoxID AND
            ' [fldKnockingBoxProcessed] = @fldKnockingBoxProcessed. The values never enter the SQL
            ' text; they travel only as parameters.
            For Each sp As SqlParameter In aspParams

                ' The same name text serves as the placeholder and, with '@' trimmed from both
                ' ends, as the column name, so the prefix is required. This exception is raised
                ' inside the Try and reaches the caller wrapped by the general handler.
                If Not sp.ParameterName.StartsWith("@") Then _
                   Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                ' Add the Where clause for this column.
                slstWhereClauses.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)

            Next

            ' Build the full SQL statement by adding the Where clauses.
            If slstWhereClauses.Count > 0 Then _
               strSQL &= " WHERE " & Join(slstWhereClauses.ToArray, " AND ")

            ' The command is enlisted in stTransaction and never commits, so the caller owns
            ' commit or rollback and can still undo the delete by rolling back. The connection
            ' must already be open.
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)

                With cmd

                    ' Set parameters and execute the command.
                    .CommandTimeout = 30

                    ' AddRange attaches the caller's own parameter objects. ADO.NET will not add a
                    ' SqlParameter that another command's collection still holds, so build fresh
                    ' parameters for each later command.
                    .Parameters.AddRange(aspParams)

                    ' The affected-row count is discarded, so a delete that matches nothing is not
                    ' treated as an error.
                    .ExecuteNonQuery()

                End With

            End Using

        Catch ex As Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort is not wrapped by the general handler below.
            Throw

        Catch ex As Exception

            ' -- Throw an error. 
            Throw New ApplicationException("clsDbKnockingBox.Delete: Error deleting data " & _
                                           "from table ""KnockingBox"": " & _
                                           ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "DbKnockingBox - Filter Methods"

    ''' <summary>
    ''' Matches rows already loaded in dtTable by joining one expression comparison per parameter
    ''' with AND. It returns the first row in the order Select yields them, or Nothing when no row
    ''' matches.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtKnockingBox, _
                                                  ByVal ParamArray aspParams() As SqlParameter) _
                                                  As clsDrKnockingBox

        ' Filter on the fields through the use of
        ' parameters passed into the method.
        ' Finds the first record that matches the criteria.

        Dim slstWhereClauses As New List(Of String)

        Try

            For Each sp As SqlParameter In aspParams

                ' Substring(1) below relies on this check. Unlike Delete, the column names are not
                ' bracketed here, so each must be usable as an expression identifier exactly as it
                ' stands.
                If Not sp.ParameterName.StartsWith("@") Then _
                   Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                ' The branch order decides the literal form. Strings and Booleans are tested
                ' before IsNumeric, so a string value such as "123" is compared as quoted text,
                ' not as a number.
                If TypeOf sp.Value Is String Then

                    ' Embedded apostrophes are doubled, so the value A'B becomes 'A''B' inside the
                    ' expression.
                    slstWhereClauses.Add(sp.ParameterName.Substring(1) & " = '" & CStr(sp.Value).Replace("'", "''") & "'")

                ElseIf TypeOf sp.Value Is Boolean Then

                    ' Concatenation renders the Boolean as True or False, which the expression
                    ' parser reads as a Boolean literal, e.g. fldKnockingBoxProcessed = True.
                    slstWhereClauses.Add(sp.ParameterName.Substring(1) & " = " & CBool(sp.Value))

                ElseIf TypeOf sp.Value Is Date Then

                    ' Dates use the '#' literal form with a fixed month/day/year pattern and seven
                    ' fractional-second digits under the invariant culture, so the expression text
                    ' does not depend on the thread culture.
                    slstWhereClauses.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                                         sp.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", sp.Value))

                ElseIf IsNumeric(sp.Value) Then

                    ' Invariant number formatting keeps '.' as the decimal separator, so a Decimal
                    ' 12.5 gives fldKnockingBoxLiveWgt = 12.5 whatever the current culture.
                    slstWhereClauses.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                                         sp.ParameterName.Substring(1) & " = {0}", sp.Value))

                ElseIf TypeOf sp.Value Is Guid Then

                    ' A Guid is compared as its quoted string form.
                    slstWhereClauses.Add(sp.ParameterName.Substring(1) & " = '" & sp.Value.ToString() & "'")

                Else

                    ' Any other value ends here, including the DBNull.Value that the nullable
                    ' Param factories store for Nothing, so a null cannot be matched through these
                    ' lookups.
                    Throw New ApplicationException("Cannot select by data type '" & sp.Value.GetType.ToString & "' on field [" & sp.ParameterName.Substring(1) & "]")

                End If

            Next

            Dim drFound() As clsDrKnockingBox

            ' With no parameters the filter is an empty string, and Select then returns every row
            ' of dtTable.
            drFound = dtTable.Select(String.Join(" AND ", slstWhereClauses.ToArray))

            ' No match gives Nothing rather than an exception, so callers must test the result.
            If drFound Is Nothing OrElse drFound.Length = 0 Then _
               Return Nothing

            Return CType(drFound(0), clsDrKnockingBox)

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            ' Intercept and publish any error.
            Throw New ApplicationException("clsDbKnockingBox.LookupDataRowFromTable: Error " & _
                                           "filtering data in table ""KnockingBox"": " & _
                                           ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Uses the same filtering as LookupDataRowFromTable but copies every match into a new table.
    ''' Despite the note below, it accepts a parameter for any column, not only the keys.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtKnockingBox, _
                                                    ByVal ParamArray aspParams() As SqlParameter) _
                                                    As clsDtKnockingBox

        ' Filter on the primary keys through the use of
        ' parameters passed into the method.
        ' Finds all the records that match the criteria.

        Dim slstWhereClauses As New List(Of String)

        Try

            ' The copies go into a fresh table, so dtTable is left unchanged and the result is
            ' never Nothing.
            Dim dtnew As New clsDtKnockingBox

            For Each sp As SqlParameter In aspParams

                If Not sp.ParameterName.StartsWith("@") Then _
                   Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                ' These literal rules match those in LookupDataRowFromTable. Change both lists
                ' together so the two lookups keep agreeing on which rows match.
                If TypeOf sp.Value Is String Then

                    slstWhereClauses.Add(sp.ParameterName.Substring(1) & " = '" & CStr(sp.Value).Replace("'", "''") & "'")

                ElseIf TypeOf sp.Value Is Boolean Then

                    slstWhereClauses.Add(sp.ParameterName.Substring(1) & " = " & CBool(sp.Value))

                ElseIf TypeOf sp.Value Is Date Then

                    slstWhereClauses.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                                         sp.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", sp.Value))

                ElseIf IsNumeric(sp.Value) Then

                    slstWhereClauses.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                                         sp.ParameterName.Substring(1) & " = {0}", sp.Value))

                ElseIf TypeOf sp.Value Is Guid Then

                    slstWhereClauses.Add(sp.ParameterName.Substring(1) & " = '" & sp.Value.ToString() & "'")

                Else

                    Throw New ApplicationException("Cannot select by data type '" & sp.Value.GetType.ToString & "' on field [" & sp.ParameterName.Substring(1) & "]")

                End If

            Next

            Dim drFound() As clsDrKnockingBox

            drFound = dtTable.Select(String.Join(" AND ", slstWhereClauses.ToArray))

            If drFound IsNot Nothing Then
                For Each dr As clsDrKnockingBox In drFound

                    ' ImportRow copies the values and the row state, so edits to the returned rows
                    ' do not reach dtTable, and added or modified rows keep that state in the
                    ' copy.
                    dtnew.ImportRow(dr)

                Next
            End If

            ' When nothing matches, an empty table is returned.
            Return dtnew

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            ' Intercept and publish any error.
            Throw New ApplicationException("clsDbKnockingBox.LookupDataTableFromTable: Error " & _
                                           "filtering data in table ""KnockingBox"": " & _
                                           ex.Message, ex)
        End Try

    End Function

#End Region

#Region "DbKnockingBox - Parameter Methods"

    ''' <summary>
    ''' The ID, RFID and Processed factories store their argument exactly as given, without the
    ''' Nothing-to-DBNull mapping that the other exact factories apply.
    ''' </summary>
    Friend Shared Function ParamfldKnockingBoxID(ByVal lngfldKnockingBoxID As Long) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldKnockingBoxID", _
                                      .SqlDbType = SqlDbType.BigInt, _
                                      .Value = lngfldKnockingBoxID}
    End Function

    Friend Shared Function ParamfldKnockingBoxRFID(ByVal strfldKnockingBoxRFID As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldKnockingBoxRFID", _
                                      .SqlDbType = SqlDbType.VarChar, _
                                      .Value = strfldKnockingBoxRFID}
    End Function

    ''' <summary>
    ''' Wraps the text in '%' for a contains match and escapes a literal '%', '_' or '[' as
    ''' '[%]', '[_]' or '[[]', so A1%B becomes %A1[%]B%. Replace is called on the argument, so
    ''' Nothing is not accepted. Delete and the lookups build only '=' comparisons, so this
    ''' value pattern-matches only in a statement that uses LIKE.
    ''' </summary>
    Friend Shared Function LikeParamfldKnockingBoxRFID(ByVal strfldKnockingBoxRFID As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldKnockingBoxRFID", _
                                      .SqlDbType = SqlDbType.VarChar, _
                                      .Value = "%" & EscapeLikeWildcards(strfldKnockingBoxRFID) & "%"}
    End Function

    ''' <summary>
    ''' Nothing maps to DBNull.Value so SQL NULL is sent. In Delete, [col] = NULL matches no row
    ''' under the default ANSI_NULLS setting, and the lookups reject DBNull outright.
    ''' </summary>
    Friend Shared Function ParamfldKnockingBoxSex(ByVal strfldKnockingBoxSex As String) As SqlParameter
        Dim sp As New SqlParameter
        sp.ParameterName = "@fldKnockingBoxSex"
        sp.SqlDbType = SqlDbType.VarChar
        If strfldKnockingBoxSex Is Nothing Then
            sp.Value = DBNull.Value
        Else
            sp.Value = strfldKnockingBoxSex
        End If
        Return sp
    End Function

    Friend Shared Function LikeParamfldKnockingBoxSex(ByVal strfldKnockingBoxSex As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldKnockingBoxSex", _
                                      .SqlDbType = SqlDbType.VarChar, _
                                      .Value = "%" & EscapeLikeWildcards(strfldKnockingBoxSex) & "%"}
    End Function

    ''' <summary>
    ''' HasValue chooses between DBNull and the value. A Nullable that has a value boxes to a plain
    ''' Short, so Value holds a Short.
    ''' </summary>
    Friend Shared Function ParamfldKnockingBoxDentition(ByVal shtfldKnockingBoxDentition As Nullable(Of Short)) As SqlParameter
        Dim sp As New SqlParameter
        sp.ParameterName = "@fldKnockingBoxDentition"
        sp.SqlDbType = SqlDbType.SmallInt
        If Not shtfldKnockingBoxDentition.HasValue Then
            sp.Value = DBNull.Value
        Else
            sp.Value = shtfldKnockingBoxDentition
        End If
        Return sp
    End Function

    Friend Shared Function ParamfldKnockingBoxEarTag(ByVal strfldKnockingBoxEarTag As String) As SqlParameter
        Dim sp As New SqlParameter
        sp.ParameterName = "@fldKnockingBoxEarTag"
        sp.SqlDbType = SqlDbType.VarChar
        If strfldKnockingBoxEarTag Is Nothing Then
            sp.Value = DBNull.Value
        Else
            sp.Value = strfldKnockingBoxEarTag
        End If
        Return sp
    End Function

    Friend Shared Function LikeParamfldKnockingBoxEarTag(ByVal strfldKnockingBoxEarTag As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldKnockingBoxEarTag", _
                                      .SqlDbType = SqlDbType.VarChar, _
                                      .Value = "%" & EscapeLikeWildcards(strfldKnockingBoxEarTag) & "%"}
    End Function

    Friend Shared Function ParamfldKnockingBoxNotes(ByVal strfldKnockingBoxNotes As String) As SqlParameter
        Dim sp As New SqlParameter
        sp.ParameterName = "@fldKnockingBoxNotes"
        sp.SqlDbType = SqlDbType.VarChar
        If strfldKnockingBoxNotes Is Nothing Then
            sp.Value = DBNull.Value
        Else
            sp.Value = strfldKnockingBoxNotes
        End If
        Return sp
    End Function

    Friend Shared Function LikeParamfldKnockingBoxNotes(ByVal strfldKnockingBoxNotes As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldKnockingBoxNotes", _
                                      .SqlDbType = SqlDbType.VarChar, _
                                      .Value = "%" & EscapeLikeWildcards(strfldKnockingBoxNotes) & "%"}
    End Function

    ''' <summary>
    ''' Bit sends the Boolean as 1 or 0. In the lookups the same parameter becomes a True or False
    ''' literal instead.
    ''' </summary>
    Friend Shared Function ParamfldKnockingBoxProcessed(ByVal blnfldKnockingBoxProcessed As Boolean) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldKnockingBoxProcessed", _
                                      .SqlDbType = SqlDbType.Bit, _
                                      .Value = blnfldKnockingBoxProcessed}
    End Function

    Friend Shared Function ParamfldNLISException(ByVal strfldNLISException As String) As SqlParameter
        Dim sp As New SqlParameter
        sp.ParameterName = "@fldNLISException"
        sp.SqlDbType = SqlDbType.VarChar
        If strfldNLISException Is Nothing Then
            sp.Value = DBNull.Value
        Else
            sp.Value = strfldNLISException
        End If
        Return sp
    End Function

    Friend Shared Function LikeParamfldNLISException(ByVal strfldNLISException As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldNLISException", _
                                      .SqlDbType = SqlDbType.VarChar, _
                                      .Value = "%" & EscapeLikeWildcards(strfldNLISException) & "%"}
    End Function

    Friend Shared Function ParamfldNLISTestingAction(ByVal strfldNLISTestingAction As String) As SqlParameter
        Dim sp As New SqlParameter
        sp.ParameterName = "@fldNLISTestingAction"
        sp.SqlDbType = SqlDbType.VarChar
        If strfldNLISTestingAction Is Nothing Then
            sp.Value = DBNull.Value
        Else
            sp.Value = strfldNLISTestingAction
        End If
        Return sp
    End Function

    Friend Shared Function LikeParamfldNLISTestingAction(ByVal strfldNLISTestingAction As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldNLISTestingAction", _
                                      .SqlDbType = SqlDbType.VarChar, _
                                      .Value = "%" & EscapeLikeWildcards(strfldNLISTestingAction) & "%"}
    End Function

    Friend Shared Function ParamfldNLISTestingInstructions(ByVal strfldNLISTestingInstructions As String) As SqlParameter
        Dim sp As New SqlParameter
        sp.ParameterName = "@fldNLISTestingInstructions"
        sp.SqlDbType = SqlDbType.VarChar
        If strfldNLISTestingInstructions Is Nothing Then
            sp.Value = DBNull.Value
        Else
            sp.Value = strfldNLISTestingInstructions
        End If
        Return sp
    End Function

    Friend Shared Function LikeParamfldNLISTestingInstructions(ByVal strfldNLISTestingInstructions As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldNLISTestingInstructions", _
                                      .SqlDbType = SqlDbType.VarChar, _
                                      .Value = "%" & EscapeLikeWildcards(strfldNLISTestingInstructions) & "%"}
    End Function

    ''' <summary>
    ''' No range check is made here, so a Date outside the SQL datetime range fails only when the
    ''' command executes.
    ''' </summary>
    Friend Shared Function ParamfldKnockingBoxDateTime(ByVal dtfldKnockingBoxDateTime As Nullable(Of Date)) As SqlParameter
        Dim sp As New SqlParameter
        sp.ParameterName = "@fldKnockingBoxDateTime"
        sp.SqlDbType = SqlDbType.DateTime
        If Not dtfldKnockingBoxDateTime.HasValue Then
            sp.Value = DBNull.Value
        Else
            sp.Value = dtfldKnockingBoxDateTime
        End If
        Return sp
    End Function

    ''' <summary>
    ''' Precision and scale are left unset, so SqlClient infers them from the Decimal value itself.
    ''' </summary>
    Friend Shared Function ParamfldKnockingBoxLiveWgt(ByVal decfldKnockingBoxLiveWgt As Nullable(Of Decimal)) As SqlParameter
        Dim sp As New SqlParameter
        sp.ParameterName = "@fldKnockingBoxLiveWgt"
        sp.SqlDbType = SqlDbType.Decimal
        If Not decfldKnockingBoxLiveWgt.HasValue Then
            sp.Value = DBNull.Value
        Else
            sp.Value = decfldKnockingBoxLiveWgt
        End If
        Return sp
    End Function

    ''' <summary>
    ''' The two hook columns use NVarChar, unlike the VarChar used for the other text columns, so
    ''' their values are sent as Unicode text.
    ''' </summary>
    Friend Shared Function ParamRFIDRightHook(ByVal strRFIDRightHook As String) As SqlParameter
        Dim sp As New SqlParameter
        sp.ParameterName = "@RFIDRightHook"
        sp.SqlDbType = SqlDbType.NVarChar
        If strRFIDRightHook Is Nothing Then
            sp.Value = DBNull.Value
        Else
            sp.Value = strRFIDRightHook
        End If
        Return sp
    End Function

    Friend Shared Function LikeParamRFIDRightHook(ByVal strRFIDRightHook As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@RFIDRightHook", _
                                      .SqlDbType = SqlDbType.NVarChar, _
                                      .Value = "%" & EscapeLikeWildcards(strRFIDRightHook) & "%"}
    End Function

    Friend Shared Function ParamRFIDLeftHook(ByVal strRFIDLeftHook As String) As SqlParameter
        Dim sp As New SqlParameter
        sp.ParameterName = "@RFIDLeftHook"
        sp.SqlDbType = SqlDbType.NVarChar
        If strRFIDLeftHook Is Nothing Then
            sp.Value = DBNull.Value
        Else
            sp.Value = strRFIDLeftHook
        End If
        Return sp
    End Function

    Friend Shared Function LikeParamRFIDLeftHook(ByVal strRFIDLeftHook As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@RFIDLeftHook", _
                                      .SqlDbType = SqlDbType.NVarChar, _
                                      .Value = "%" & EscapeLikeWildcards(strRFIDLeftHook) & "%"}
    End Function

#End Region

#End Region

End Class
