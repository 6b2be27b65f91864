' Adds rows to the Customer table through a SqlConnection the caller supplies and keeps ownership
' of, in four forms: typed arguments or a clsDrCustomer row, each with the key either left to the
' database or supplied explicitly. Each method builds a fixed parameterized INSERT, binds one
' typed parameter per column by name, and runs it with a 30-second timeout. The two auto-key forms
' then send SELECT @@Identity on the same connection, which has to follow the INSERT in the same
' session to see the new key; one returns that key, the other writes it back into the row. Thread
' aborts are rethrown as they are; any other failure is rethrown as an ApplicationException that
' wraps the original.
Partial Friend NotInheritable Class clsDbCustomer

    ''' <summary>
    ''' Inserts one customer from typed arguments, lets the database assign fldCustomerID, and
    ''' returns that key. Every argument after the connection is optional and defaults to Nothing,
    ''' which the body turns into SQL NULL for every column except code and name. The connection is
    ''' used but never opened or closed here, so it must already be open when the call is made and
    ''' stays open afterwards.
    ''' </summary>
    Friend Shared Function Insert _
     ( _
      ByVal scConnection As SqlClient.SqlConnection, _
      Optional ByVal strfldCustomerCode As String = Nothing, _
      Optional ByVal strfldCustomerName As String = Nothing, _
      Optional ByVal strfldCustomerAddress As String = Nothing, _
      Optional ByVal strfldCustomerCity As String = Nothing, _
      Optional ByVal strfldCustomerState As String = Nothing, _
      Optional ByVal strfldCustomerPostcode As String = Nothing, _
      Optional ByVal strfldCustomerTel As String = Nothing, _
      Optional ByVal strfldCustomerFax As String = Nothing, _
      Optional ByVal strfldCustomerEmail As String = Nothing, _
      Optional ByVal strfldCustomerWeb As String = Nothing, _
      Optional ByVal strfldCustomerABN As String = Nothing, _
      Optional ByVal strfldCustomerContact1 As String = Nothing, _
      Optional ByVal strfldCustomerContact2 As String = Nothing, _
      Optional ByVal blnfldCustomerActive As System.Nullable(Of Boolean) = Nothing, _
      Optional ByVal lngfldCustomerPoints As System.Nullable(Of Long) = Nothing _
     ) As Long

        ' One Try covers both the INSERT and the identity query, so a failure in either reaches
        ' the caller as the same kind of wrapped exception.
        Try

            ' fldCustomerID is left out of the column list so the database supplies it. Each
            ' placeholder is matched to a parameter by name, not by position, so renaming a
            ' placeholder here means renaming the matching Parameters.Add below.
            Const strSQL As String = "INSERT INTO [Customer] (" & _
                                        "[fldCustomerCode], " & _
                                        "[fldCustomerName], " & _
                                        "[fldCustomerAddress], " & _
                                        "[fldCustomerCity], " & _
                                        "[fldCustomerState], " & _
                                        "[fldCustomerPostcode], " & _
                                        "[fldCustomerTel], " & _
                                        "[fldCustomerFax], " & _
                                        "[fldCustomerEmail], " & _
                                        "[fldCustomerWeb], " & _
                                        "[fldCustomerABN], " & _
                                        "[fldCustomerContact1], " & _
                                        "[fldCustomerContact2], " & _
                                        "[fldCustomerActive], " & _
                                        "[fldCustomerPoints]" & _
                                    ") VALUES (" & _
                                        "@fldCustomerCode, " & _
                                        "@fldCustomerName, " & _
                                        "@fldCustomerAddress, " & _
                                        "@fldCustomerCity, " & _
                                        "@fldCustomerState, " & _
                                        "@fldCustomerPostcode, " & _
                                        "@fldCustomerTel, " & _
                                        "@fldCustomerFax, " & _
                                        "@fldCustomerEmail, " & _
                                        "@fldCustomerWeb, " & _
                                        "@fldCustomerABN, " & _
                                        "@fldCustomerContact1, " & _
                                        "@fldCustomerContact2, " & _
                                        "@fldCustomerActive, " & _
                                        "@fldCustomerPoints" & _
                                    ")"

            ' Using disposes the command when the block ends, even on an exception, but leaves
            ' scConnection open for the identity query that follows.
            Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)

                With cmdToExecute
                    ' CommandTimeout is in seconds, and the same 30 is set on every command in
                    ' this file; a statement that runs longer is cancelled and surfaces as an
                    ' exception in the catch below.
                    .CommandTimeout = 30

                    ' Code and name are bound directly with no DBNull substitution, unlike the
                    ' optional columns below, so callers are expected to pass real strings for
                    ' these two. No size is given for VarChar, so SqlClient takes the size from
                    ' each value's length.
                    .Parameters.Add("@fldCustomerCode", SqlDbType.VarChar).Value = strfldCustomerCode
                    .Parameters.Add("@fldCustomerName", SqlDbType.VarChar).Value = strfldCustomerName

                    ' Nothing becomes DBNull.Value so the column is stored as SQL NULL, while an
                    ' empty string is not Nothing and is stored as an empty string. The same check
                    ' repeats for each optional string column down to Contact2.
                    If strfldCustomerAddress Is Nothing Then
                        .Parameters.Add("@fldCustomerAddress", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldCustomerAddress", SqlDbType.VarChar).Value = strfldCustomerAddress
                    End If

                    If strfldCustomerCity Is Nothing Then
                        .Parameters.Add("@fldCustomerCity", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldCustomerCity", SqlDbType.VarChar).Value = strfldCustomerCity
                    End If

                    If strfldCustomerState Is Nothing Then
                        .Parameters.Add("@fldCustomerState", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldCustomerState", SqlDbType.VarChar).Value = strfldCustomerState
                    End If

                    If strfldCustomerPostcode Is Nothing Then
                        .Parameters.Add("@fldCustomerPostcode", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldCustomerPostcode", SqlDbType.VarChar).Value = strfldCustomerPostcode
                    End If

                    If strfldCustomerTel Is Nothing Then
                        .Parameters.Add("@fldCustomerTel", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldCustomerTel", SqlDbType.VarChar).Value = strfldCustomerTel
                    End If

                    If strfldCustomerFax Is Nothing Then
                        .Parameters.Add("@fldCustomerFax", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldCustomerFax", SqlDbType.VarChar).Value = strfldCustomerFax
                    End If

                    If strfldCustomerEmail Is Nothing Then
                        .Parameters.Add("@fldCustomerEmail", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldCustomerEmail", SqlDbType.VarChar).Value = strfldCustomerEmail
                    End If

                    If strfldCustomerWeb Is Nothing Then
                        .Parameters.Add("@fldCustomerWeb", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldCustomerWeb", SqlDbType.VarChar).Value = strfldCustomerWeb
                    End If

                    If strfldCustomerABN Is Nothing Then
                        .Parameters.Add("@fldCustomerABN", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldCustomerABN", SqlDbType.VarChar).Value = strfldCustomerABN
                    End If

                    If strfldCustomerContact1 Is Nothing Then
                        .Parameters.Add("@fldCustomerContact1", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldCustomerContact1", SqlDbType.VarChar).Value = strfldCustomerContact1
                    End If

                    If strfldCustomerContact2 Is Nothing Then
                        .Parameters.Add("@fldCustomerContact2", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldCustomerContact2", SqlDbType.VarChar).Value = strfldCustomerContact2
                    End If

                    ' For a Nullable(Of Boolean), Is Nothing is true when no value is set, so an
                    ' omitted flag is stored as NULL rather than as False.
                    If blnfldCustomerActive Is Nothing Then
                        .Parameters.Add("@fldCustomerActive", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        ' A set flag is sent as a bit: True is stored as 1 and False as 0.
                        .Parameters.Add("@fldCustomerActive", SqlDbType.Bit).Value = blnfldCustomerActive
                    End If

                    ' Points follow the same rule: an omitted value is stored as NULL, while an
                    ' explicit 0 is stored as 0, so the two stay distinct in the table.
                    If lngfldCustomerPoints Is Nothing Then
                        .Parameters.Add("@fldCustomerPoints", SqlDbType.BigInt).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldCustomerPoints", SqlDbType.BigInt).Value = lngfldCustomerPoints
                    End If

                    ' The affected-row count is discarded. Success is judged only by the absence
                    ' of an exception, so any constraint or type error raised by the server goes
                    ' straight to the catch.
                    .ExecuteNonQuery()

                End With

            End Using

            ' @@Identity reports the last identity value generated in the current session, so it
            ' must be read on the same connection right after the INSERT; a different or reopened
            ' connection would not see this insert's key.
            Using cmdIdentity As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)

                cmdIdentity.CommandTimeout = 30

                ' ExecuteScalar returns @@Identity as a Decimal, which CLng narrows. For example,
                ' a new key of 1057 comes back as 1057D and is returned as 1057L. If the session
                ' has generated no identity, the result is DBNull, CLng throws, and the catch
                ' below wraps that error. Assigning to the function name sets the return value.
                Insert = CLng(cmdIdentity.ExecuteScalar)

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' A bare Throw rethrows ThreadAbortException with its original type and stack, so the
            ' general handler below does not wrap it.
            Throw

        Catch exc As Exception
            ' Any other failure is wrapped in an ApplicationException. Its message names the
            ' method and the table and then adds the original message, and the original exception
            ' is kept as InnerException so callers can still get the SqlException details.
            Throw New ApplicationException( _
                "clsDbCustomer.Insert: " & _
                "Error inserting record to table ""Customer"": " & _
                exc.Message, exc)

        End Try

    End Function

    ''' <summary>
    ''' Overload of Insert that takes fldCustomerID from the caller instead of from the database, so
    ''' it has nothing to return. The key is sent as an ordinary column value, and this method does
    ''' nothing to make the table accept an explicit key.
    ''' </summary>
    Friend Shared Sub Insert _
     ( _
      ByVal scConnection As SqlClient.SqlConnection, _
      ByVal lngfldCustomerID As Long, _
      Optional ByVal strfldCustomerCode As String = Nothing, _
      Optional ByVal strfldCustomerName As String = Nothing, _
      Optional ByVal strfldCustomerAddress As String = Nothing, _
      Optional ByVal strfldCustomerCity As String = Nothing, _
      Optional ByVal strfldCustomerState As String = Nothing, _
      Optional ByVal strfldCustomerPostcode As String = Nothing, _
      Optional ByVal strfldCustomerTel As String = Nothing, _
      Optional ByVal strfldCustomerFax As String = Nothing, _
      Optional ByVal strfldCustomerEmail As String = Nothing, _
      Optional ByVal strfldCustomerWeb As String = Nothing, _
      Optional ByVal strfldCustomerABN As String = Nothing, _
      Optional ByVal strfldCustomerContact1 As String = Nothing, _
      Optional ByVal strfldCustomerContact2 As String = Nothing, _
      Optional ByVal blnfldCustomerActive As System.Nullable(Of Boolean) = Nothing, _
      Optional ByVal lngfldCustomerPoints As System.Nullable(Of Long) = Nothing _
     )

        ' There is no follow-up query in this overload, so the Try covers only the one INSERT.
        Try

            ' Same statement as the auto-key overload, with fldCustomerID added first in both the
            ' column list and the values list.
            Const strSQL As String = "INSERT INTO [Customer] (" & _
                                        "[fldCustomerID], " & _
                                        "[fldCustomerCode], " & _
                                        "[fldCustomerName], " & _
                                        "[fldCustomerAddress], " & _
                                        "[fldCustomerCity], " & _
                                        "[fldCustomerState], " & _
                                        "[fldCustomerPostcode], " & _
                                        "[fldCustomerTel], " & _
                                        "[fldCustomerFax], " & _
                                        "[fldCustomerEmail], " & _
                                        "[fldCustomerWeb], " & _
                                        "[fldCustomerABN], " & _
                                        "[fldCustomerContact1], " & _
                                        "[fldCustomerContact2], " & _
                                        "[fldCustomerActive], " & _
                                        "[fldCustomerPoints]" & _
                                    ") VALUES (" & _
                                        "@fldCustomerID, " & _
                                        "@fldCustomerCode, " & _
                                        "@fldCustomerName, " & _
                                        "@fldCustomerAddress, " & _
                                        "@fldCustomerCity, " & _
                                        "@fldCustomerState, " & _
                                        "@fldCustomerPostcode, " & _
                                        "@fldCustomerTel, " & _
                                        "@fldCustomerFax, " & _
                                        "@fldCustomerEmail, " & _
                                        "@fldCustomerWeb, " & _
                                        "@fldCustomerABN, " & _
                                        "@fldCustomerContact1, " & _
                                        "@fldCustomerContact2, " & _
                                        "@fldCustomerActive, " & _
                                        "@fldCustomerPoints" & _
                                    ")"

            Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)

                With cmdToExecute
                    .CommandTimeout = 30

                    ' The key is a required Long bound as BigInt. If the table rejects the value,
                    ' for example because it repeats an existing key, the server error arrives at
                    ' the catch below.
                    .Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = lngfldCustomerID
                    .Parameters.Add("@fldCustomerCode", SqlDbType.VarChar).Value = strfldCustomerCode
                    ' As in the first overload, code and name go in as given, without DBNull
                    ' substitution.
                    .Parameters.Add("@fldCustomerName", SqlDbType.VarChar).Value = strfldCustomerName

                    ' The optional columns use the same Nothing-to-DBNull pattern as the first
                    ' overload, so both Insert overloads store the same values for the same
                    ' arguments.
                    If strfldCustomerAddress Is Nothing Then
                        .Parameters.Add("@fldCustomerAddress", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldCustomerAddress", SqlDbType.VarChar).Value = strfldCustomerAddress
                    End If

                    If strfldCustomerCity Is Nothing Then
                        .Parameters.Add("@fldCustomerCity", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldCustomerCity", SqlDbType.VarChar).Value = strfldCustomerCity
                    End If

                    If strfldCustomerState Is Nothing Then
                        .Parameters.Add("@fldCustomerState", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldCustomerState", SqlDbType.VarChar).Value = strfldCustomerState
                    End If

                    If strfldCustomerPostcode Is Nothing Then
                        .Parameters.Add("@fldCustomerPostcode", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldCustomerPostcode", SqlDbType.VarChar).Value = strfldCustomerPostcode
                    End If

                    If strfldCustomerTel Is Nothing Then
                        .Parameters.Add("@fldCustomerTel", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldCustomerTel", SqlDbType.VarChar).Value = strfldCustomerTel
                    End If

                    If strfldCustomerFax Is Nothing Then
                        .Parameters.Add("@fldCustomerFax", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldCustomerFax", SqlDbType.VarChar).Value = strfldCustomerFax
                    End If

                    If strfldCustomerEmail Is Nothing Then
                        .Parameters.Add("@fldCustomerEmail", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldCustomerEmail", SqlDbType.VarChar).Value = strfldCustomerEmail
                    End If

                    If strfldCustomerWeb Is Nothing Then
                        .Parameters.Add("@fldCustomerWeb", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldCustomerWeb", SqlDbType.VarChar).Value = strfldCustomerWeb
                    End If

                    If strfldCustomerABN Is Nothing Then
                        .Parameters.Add("@fldCustomerABN", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldCustomerABN", SqlDbType.VarChar).Value = strfldCustomerABN
                    End If

                    If strfldCustomerContact1 Is Nothing Then
                        .Parameters.Add("@fldCustomerContact1", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldCustomerContact1", SqlDbType.VarChar).Value = strfldCustomerContact1
                    End If

                    If strfldCustomerContact2 Is Nothing Then
                        .Parameters.Add("@fldCustomerContact2", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldCustomerContact2", SqlDbType.VarChar).Value = strfldCustomerContact2
                    End If

                    ' An unset Nullable(Of Boolean) gives NULL here too, so the stored flag is
                    ' NULL, 0 or 1.
                    If blnfldCustomerActive Is Nothing Then
                        .Parameters.Add("@fldCustomerActive", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldCustomerActive", SqlDbType.Bit).Value = blnfldCustomerActive
                    End If

                    If lngfldCustomerPoints Is Nothing Then
                        .Parameters.Add("@fldCustomerPoints", SqlDbType.BigInt).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldCustomerPoints", SqlDbType.BigInt).Value = lngfldCustomerPoints
                    End If

                    ' Only this statement runs. The caller already knows the key, so nothing is
                    ' read back.
                    .ExecuteNonQuery()

                End With

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            ' Wrapped the same way as in the first overload, with the original exception kept as
            ' InnerException.
            Throw New ApplicationException( _
                "clsDbCustomer.Insert: " & _
                "Error inserting record to table ""Customer"": " & _
                exc.Message, exc)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts the contents of a clsDrCustomer row, lets the database assign the key, and then
    ''' stores that key back into the same row, so the call changes the caller's row object.
    ''' Whatever the row holds for fldCustomerID beforehand is not sent.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys _
     ( _
      ByVal scConnection As SqlClient.SqlConnection, _
      ByVal drRow As clsDbCustomer.clsDrCustomer _
     )

        ' Both the INSERT and the key write-back are inside the Try, so an error while assigning
        ' the key to the row is wrapped like any database error.
        Try

            ' The column list is the same as in the first Insert overload, and fldCustomerID is
            ' left out here as well.
            Const strSQL As String = "INSERT INTO [Customer] (" & _
                                        "[fldCustomerCode], " & _
                                        "[fldCustomerName], " & _
                                        "[fldCustomerAddress], " & _
                                        "[fldCustomerCity], " & _
                                        "[fldCustomerState], " & _
                                        "[fldCustomerPostcode], " & _
                                        "[fldCustomerTel], " & _
                                        "[fldCustomerFax], " & _
                                        "[fldCustomerEmail], " & _
                                        "[fldCustomerWeb], " & _
                                        "[fldCustomerABN], " & _
                                        "[fldCustomerContact1], " & _
                                        "[fldCustomerContact2], " & _
                                        "[fldCustomerActive], " & _
                                        "[fldCustomerPoints]" & _
                                    ") VALUES (" & _
                                        "@fldCustomerCode, " & _
                                        "@fldCustomerName, " & _
                                        "@fldCustomerAddress, " & _
                                        "@fldCustomerCity, " & _
                                        "@fldCustomerState, " & _
                                        "@fldCustomerPostcode, " & _
                                        "@fldCustomerTel, " & _
                                        "@fldCustomerFax, " & _
                                        "@fldCustomerEmail, " & _
                                        "@fldCustomerWeb, " & _
                                        "@fldCustomerABN, " & _
                                        "@fldCustomerContact1, " & _
                                        "@fldCustomerContact2, " & _
                                        "@fldCustomerActive, " & _
                                        "@fldCustomerPoints" & _
                                    ")"

            Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)

                With cmdToExecute
                    .CommandTimeout = 30

                    ' Each value is read from the row through its FieldName constant and passed
                    ' exactly as the row holds it, with no Nothing check or other conversion, so
                    ' nulls must already be in the row in the form the parameter should receive.
                    .Parameters.Add("@fldCustomerCode", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerCode)
                    .Parameters.Add("@fldCustomerName", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerName)
                    .Parameters.Add("@fldCustomerAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerAddress)
                    .Parameters.Add("@fldCustomerCity", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerCity)
                    .Parameters.Add("@fldCustomerState", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerState)
                    .Parameters.Add("@fldCustomerPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerPostcode)
                    .Parameters.Add("@fldCustomerTel", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerTel)
                    .Parameters.Add("@fldCustomerFax", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerFax)
                    .Parameters.Add("@fldCustomerEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerEmail)
                    .Parameters.Add("@fldCustomerWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerWeb)
                    .Parameters.Add("@fldCustomerABN", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerABN)
                    .Parameters.Add("@fldCustomerContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerContact1)
                    .Parameters.Add("@fldCustomerContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerContact2)
                    ' The active and points values are sent as Bit and BigInt. SqlClient converts
                    ' each boxed row value to those types when the command runs, so a value that
                    ' cannot be converted fails at ExecuteNonQuery and is wrapped by the catch.
                    .Parameters.Add("@fldCustomerActive", SqlDbType.Bit).Value = drRow(FieldNamefldCustomerActive)
                    .Parameters.Add("@fldCustomerPoints", SqlDbType.BigInt).Value = drRow(FieldNamefldCustomerPoints)

                    ' The INSERT must run before the identity query. Reversing the two would read
                    ' the key of an earlier insert in this session, or DBNull if there was none.
                    .ExecuteNonQuery()

                End With

            End Using

            ' The same session-scoped identity read as in the first Insert, so it must stay on
            ' scConnection.
            Using cmdIdentity As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)

                cmdIdentity.CommandTimeout = 30

                ' The result of ExecuteScalar is assigned to the row as it comes back, a Decimal
                ' such as 1057D, without the CLng used in the first Insert. After this line the
                ' caller's row carries the new key.
                drRow(FieldNamefldCustomerID) = cmdIdentity.ExecuteScalar

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' Rethrown unwrapped, as in the other methods.
            Throw

        Catch exc As Exception
            ' The message prefix names InsertAutoKeys, which sets errors from this method apart in
            ' logs.
            Throw New ApplicationException( _
                "clsDbCustomer.InsertAutoKeys: " & _
                "Error inserting record to table ""Customer"": " & _
                exc.Message, exc)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts a clsDrCustomer row together with its own fldCustomerID. It is the row-based
    ''' counterpart of the second Insert overload, and it only reads the row, never writes to it.
    ''' </summary>
    Friend Shared Sub InsertManualKeys _
     ( _
      ByVal scConnection As SqlClient.SqlConnection, _
      ByVal drRow As clsDbCustomer.clsDrCustomer _
     )

        ' Only the single INSERT is inside the Try, because no key is read back.
        Try

            ' The column list includes fldCustomerID, matching the manual-key Insert overload.
            Const strSQL As String = "INSERT INTO [Customer] (" & _
                                        "[fldCustomerID], " & _
                                        "[fldCustomerCode], " & _
                                        "[fldCustomerName], " & _
                                        "[fldCustomerAddress], " & _
                                        "[fldCustomerCity], " & _
                                        "[fldCustomerState], " & _
                                        "[fldCustomerPostcode], " & _
                                        "[fldCustomerTel], " & _
                                        "[fldCustomerFax], " & _
                                        "[fldCustomerEmail], " & _
                                        "[fldCustomerWeb], " & _
                                        "[fldCustomerABN], " & _
                                        "[fldCustomerContact1], " & _
                                        "[fldCustomerContact2], " & _
                                        "[fldCustomerActive], " & _
                                        "[fldCustomerPoints]" & _
                                    ") VALUES (" & _
                                        "@fldCustomerID, " & _
                                        "@fldCustomerCode, " & _
                                        "@fldCustomerName, " & _
                                        "@fldCustomerAddress, " & _
                                        "@fldCustomerCity, " & _
                                        "@fldCustomerState, " & _
                                        "@fldCustomerPostcode, " & _
                                        "@fldCustomerTel, " & _
                                        "@fldCustomerFax, " & _
                                        "@fldCustomerEmail, " & _
                                        "@fldCustomerWeb, " & _
                                        "@fldCustomerABN, " & _
                                        "@fldCustomerContact1, " & _
                                        "@fldCustomerContact2, " & _
                                        "@fldCustomerActive, " & _
                                        "@fldCustomerPoints" & _
                                    ")"

            Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)

                With cmdToExecute
                    .CommandTimeout = 30

                    ' The key comes from the row like every other column. Whatever the row holds
                    ' is sent as BigInt, and the server decides whether to accept it.
                    .Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = drRow(FieldNamefldCustomerID)
                    .Parameters.Add("@fldCustomerCode", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerCode)
                    .Parameters.Add("@fldCustomerName", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerName)
                    .Parameters.Add("@fldCustomerAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerAddress)
                    .Parameters.Add("@fldCustomerCity", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerCity)
                    .Parameters.Add("@fldCustomerState", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerState)
                    .Parameters.Add("@fldCustomerPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerPostcode)
                    .Parameters.Add("@fldCustomerTel", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerTel)
                    .Parameters.Add("@fldCustomerFax", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerFax)
                    .Parameters.Add("@fldCustomerEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerEmail)
                    .Parameters.Add("@fldCustomerWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerWeb)
                    .Parameters.Add("@fldCustomerABN", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerABN)
                    .Parameters.Add("@fldCustomerContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerContact1)
                    .Parameters.Add("@fldCustomerContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerContact2)
                    .Parameters.Add("@fldCustomerActive", SqlDbType.Bit).Value = drRow(FieldNamefldCustomerActive)
                    .Parameters.Add("@fldCustomerPoints", SqlDbType.BigInt).Value = drRow(FieldNamefldCustomerPoints)

                    ' No identity query follows, since the key was supplied by the row.
                    .ExecuteNonQuery()

                End With

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' Rethrown unwrapped, so a thread abort keeps its own type.
            Throw

        Catch exc As Exception
            ' Other failures are wrapped with the table name and the original message, and the
            ' source exception is kept as InnerException.
            Throw New ApplicationException( _
                "clsDbCustomer.Insert: " & _
                "Error inserting record to table ""Customer"": " & _
                exc.Message, exc)

        End Try

    End Sub

End Class
