' Adds one row to the CompanyContact table through a caller-supplied open SqlConnection, in four
' variants that share one pattern: build a parameterized INSERT, bind every column, run
' ExecuteNonQuery, and for the identity-generating variants run a separate SELECT @@Identity on
' the same connection to learn the new key. The value-list overloads take each column as an
' argument, while InsertAutoKeys and InsertManualKeys read the values from a typed row by the
' class's field-name constants. The variants that omit CompanyContactID leave it to the database
' and read it back; the others write the key the caller supplies. None of them opens, closes or
' commits anything, so connection and transaction lifetime stay with the caller, and every failure
' except a thread abort is rethrown as an ApplicationException that keeps the original as its
' inner exception.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCompanyContact

#Region "Insert"

  Friend Shared Function Insert(ByVal scConnection As SqlConnection, _
                                ByVal intCompanyID As Integer, _
                                ByVal strCompanyContactFirstName As String, _
                                ByVal strCompanyContactLastName As String, _
                                ByVal strCompanyContactNo As String, _
                                ByVal strCompanyFaxNo As String, _
                                ByVal strCompanyEmail As String, _
                                ByVal blnCompanyContactInactive As Boolean, _
                                ByVal blnCompanyContactSunday As Boolean, _
                                ByVal blnCompanyContactMonday As Boolean, _
                                ByVal blnCompanyContactTuesday As Boolean, _
                                ByVal blnCompanyContactThursday As Boolean, _
                                ByVal blnCompanyContactFriday As Boolean, _
                                ByVal blnCompanyContactSaturday As Boolean, _
                                ByVal blnCompanyContactCompleted As Boolean, _
                                ByVal blnCompanyContactWednesday As Boolean, _
                                ByVal dtCompanyContactAnotherCallDateTime As Date?, _
                                ByVal strCompanyContactCallTime As String, _
                                ByVal strCompanyContactMobile As String) As Integer
    ' The Try covers both commands, so a failure in either the insert or the identity read reaches
    ' the same handlers below.
    Try

      ' CompanyContactID is left out of the column list so the database assigns it. The Thursday
      ' column comes before Wednesday here, and the parameters are added in the same order, but
      ' SqlClient binds them by name, so position only has to match between the column and VALUES
      ' lists.
      Const strCmdText As String = "INSERT INTO [CompanyContact] ([CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile]) VALUES (@CompanyID, @CompanyContactFirstName, @CompanyContactLastName, @CompanyContactNo, @CompanyFaxNo, @CompanyEmail, @CompanyContactInactive, @CompanyContactSunday, @CompanyContactMonday, @CompanyContactTuesday, @CompanyContactThursday, @CompanyContactFriday, @CompanyContactSaturday, @CompanyContactCompleted, @CompanyContactWednesday, @CompanyContactAnotherCallDateTime, @CompanyContactCallTime, @CompanyContactMobile)"
      ' Using disposes the command when the block ends, even on an exception; the connection
      ' itself is not disposed and stays open for the identity query.
      Using scCommand As New SqlCommand(strCmdText, scConnection)
        ' The timeout is in seconds and replaces SqlCommand's default of 30, so a blocked insert
        ' fails after 15 seconds with an exception that the handler below wraps.
        scCommand.CommandTimeout = 15
        ' Each parameter is given an explicit SqlDbType, so the server does not infer the type
        ' from the .NET value. Strings go in as VarChar and Booleans as Bit.
        scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
        scCommand.Parameters.Add("@CompanyContactFirstName", SqlDbType.VarChar).Value = strCompanyContactFirstName
        scCommand.Parameters.Add("@CompanyContactLastName", SqlDbType.VarChar).Value = strCompanyContactLastName
        scCommand.Parameters.Add("@CompanyContactNo", SqlDbType.VarChar).Value = strCompanyContactNo
        scCommand.Parameters.Add("@CompanyFaxNo", SqlDbType.VarChar).Value = strCompanyFaxNo
        scCommand.Parameters.Add("@CompanyEmail", SqlDbType.VarChar).Value = strCompanyEmail
        ' The eight Bit flags (Inactive, Completed and the seven weekdays) are mapped one-to-one
        ' to columns of the same name with no validation or combination; a False is stored as 0
        ' and a True as 1.
        scCommand.Parameters.Add("@CompanyContactInactive", SqlDbType.Bit).Value = blnCompanyContactInactive
        scCommand.Parameters.Add("@CompanyContactSunday", SqlDbType.Bit).Value = blnCompanyContactSunday
        scCommand.Parameters.Add("@CompanyContactMonday", SqlDbType.Bit).Value = blnCompanyContactMonday
        scCommand.Parameters.Add("@CompanyContactTuesday", SqlDbType.Bit).Value = blnCompanyContactTuesday
        scCommand.Parameters.Add("@CompanyContactThursday", SqlDbType.Bit).Value = blnCompanyContactThursday
        scCommand.Parameters.Add("@CompanyContactFriday", SqlDbType.Bit).Value = blnCompanyContactFriday
        scCommand.Parameters.Add("@CompanyContactSaturday", SqlDbType.Bit).Value = blnCompanyContactSaturday
        scCommand.Parameters.Add("@CompanyContactCompleted", SqlDbType.Bit).Value = blnCompanyContactCompleted
        scCommand.Parameters.Add("@CompanyContactWednesday", SqlDbType.Bit).Value = blnCompanyContactWednesday
        ' The nullable date is the only argument besides the mobile number that is converted
        ' explicitly. With no value it is sent as DBNull so the column gets SQL NULL; otherwise
        ' the boxed Date is sent as a DateTime.
        If Not dtCompanyContactAnotherCallDateTime.HasValue Then
          scCommand.Parameters.Add("@CompanyContactAnotherCallDateTime", SqlDbType.DateTime).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@CompanyContactAnotherCallDateTime", SqlDbType.DateTime).Value = dtCompanyContactAnotherCallDateTime
        End If
        scCommand.Parameters.Add("@CompanyContactCallTime", SqlDbType.VarChar).Value = strCompanyContactCallTime
        ' A mobile number of Nothing becomes DBNull, which stores NULL. An empty string is not
        ' Nothing, so it is stored as an empty VarChar value and not as NULL.
        If strCompanyContactMobile Is Nothing Then
          scCommand.Parameters.Add("@CompanyContactMobile", SqlDbType.VarChar).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@CompanyContactMobile", SqlDbType.VarChar).Value = strCompanyContactMobile
        End If
        ' The affected-row count is discarded; a failing insert surfaces as a SqlException, which
        ' the handler below wraps.
        scCommand.ExecuteNonQuery()
      End Using

      ' This runs as a second batch after the insert has completed. It relies on nothing else
      ' producing an identity value on this connection between the two commands.
      Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
        scCommand.CommandTimeout = 15
        ' ExecuteScalar returns @@Identity as a boxed Decimal, and CInt narrows it, so a result of
        ' 42 comes back as the Integer 42. If the result is DBNull, or larger than
        ' Integer.MaxValue, CInt throws, and the exception is wrapped like any other failure.
        Insert = CInt(scCommand.ExecuteScalar())
      End Using
    Catch ex As Threading.ThreadAbortException
      ' A thread abort is rethrown as is, keeping its stack, so it is never wrapped in the
      ' ApplicationException below. It must be caught before the general Exception clause, because
      ' that clause would otherwise catch it first.
      Throw
    Catch ex As Exception
      ' The message names the method and the table and adds the inner message, and the original
      ' exception stays available as InnerException for callers that need the SqlException
      ' details.
      Throw New ApplicationException("clsRalbetoDbCompanyContact.Insert: Error inserting record to table """ & "CompanyContact" & """: " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Inserts a contact whose key the caller chooses, so no identity value is read back and nothing
  ''' is returned. The caller must make sure the given CompanyContactID is acceptable to the table;
  ''' a duplicate or rejected key shows up as a wrapped SqlException.
  ''' </summary>
  Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
                           ByVal intCompanyContactID As Integer, _
                           ByVal intCompanyID As Integer, _
                           ByVal strCompanyContactFirstName As String, _
                           ByVal strCompanyContactLastName As String, _
                           ByVal strCompanyContactNo As String, _
                           ByVal strCompanyFaxNo As String, _
                           ByVal strCompanyEmail As String, _
                           ByVal blnCompanyContactInactive As Boolean, _
                           ByVal blnCompanyContactSunday As Boolean, _
                           ByVal blnCompanyContactMonday As Boolean, _
                           ByVal blnCompanyContactTuesday As Boolean, _
                           ByVal blnCompanyContactThursday As Boolean, _
                           ByVal blnCompanyContactFriday As Boolean, _
                           ByVal blnCompanyContactSaturday As Boolean, _
                           ByVal blnCompanyContactCompleted As Boolean, _
                           ByVal blnCompanyContactWednesday As Boolean, _
                           ByVal dtCompanyContactAnotherCallDateTime As Date?, _
                           ByVal strCompanyContactCallTime As String, _
                           ByVal strCompanyContactMobile As String)
    Try

      ' Same statement as the generated-key overload, but with CompanyContactID as the first
      ' column and parameter.
      Const strCmdText As String = "INSERT INTO [CompanyContact] ([CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile]) VALUES (@CompanyContactID, @CompanyID, @CompanyContactFirstName, @CompanyContactLastName, @CompanyContactNo, @CompanyFaxNo, @CompanyEmail, @CompanyContactInactive, @CompanyContactSunday, @CompanyContactMonday, @CompanyContactTuesday, @CompanyContactThursday, @CompanyContactFriday, @CompanyContactSaturday, @CompanyContactCompleted, @CompanyContactWednesday, @CompanyContactAnotherCallDateTime, @CompanyContactCallTime, @CompanyContactMobile)"
      Using scCommand As New SqlCommand(strCmdText, scConnection)
        scCommand.CommandTimeout = 15
        ' The caller's key is bound first; the remaining parameters and the null handling are
        ' identical to the generated-key overload.
        scCommand.Parameters.Add("@CompanyContactID", SqlDbType.Int).Value = intCompanyContactID
        scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
        scCommand.Parameters.Add("@CompanyContactFirstName", SqlDbType.VarChar).Value = strCompanyContactFirstName
        scCommand.Parameters.Add("@CompanyContactLastName", SqlDbType.VarChar).Value = strCompanyContactLastName
        scCommand.Parameters.Add("@CompanyContactNo", SqlDbType.VarChar).Value = strCompanyContactNo
        scCommand.Parameters.Add("@CompanyFaxNo", SqlDbType.VarChar).Value = strCompanyFaxNo
        scCommand.Parameters.Add("@CompanyEmail", SqlDbType.VarChar).Value = strCompanyEmail
        scCommand.Parameters.Add("@CompanyContactInactive", SqlDbType.Bit).Value = blnCompanyContactInactive
        scCommand.Parameters.Add("@CompanyContactSunday", SqlDbType.Bit).Value = blnCompanyContactSunday
        scCommand.Parameters.Add("@CompanyContactMonday", SqlDbType.Bit).Value = blnCompanyContactMonday
        scCommand.Parameters.Add("@CompanyContactTuesday", SqlDbType.Bit).Value = blnCompanyContactTuesday
        scCommand.Parameters.Add("@CompanyContactThursday", SqlDbType.Bit).Value = blnCompanyContactThursday
        scCommand.Parameters.Add("@CompanyContactFriday", SqlDbType.Bit).Value = blnCompanyContactFriday
        scCommand.Parameters.Add("@CompanyContactSaturday", SqlDbType.Bit).Value = blnCompanyContactSaturday
        scCommand.Parameters.Add("@CompanyContactCompleted", SqlDbType.Bit).Value = blnCompanyContactCompleted
        scCommand.Parameters.Add("@CompanyContactWednesday", SqlDbType.Bit).Value = blnCompanyContactWednesday
        ' As above, only the call-back date and the mobile number are turned into DBNull when
        ' absent.
        If Not dtCompanyContactAnotherCallDateTime.HasValue Then
          scCommand.Parameters.Add("@CompanyContactAnotherCallDateTime", SqlDbType.DateTime).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@CompanyContactAnotherCallDateTime", SqlDbType.DateTime).Value = dtCompanyContactAnotherCallDateTime
        End If
        scCommand.Parameters.Add("@CompanyContactCallTime", SqlDbType.VarChar).Value = strCompanyContactCallTime
        If strCompanyContactMobile Is Nothing Then
          scCommand.Parameters.Add("@CompanyContactMobile", SqlDbType.VarChar).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@CompanyContactMobile", SqlDbType.VarChar).Value = strCompanyContactMobile
        End If
        ' The statement produces no identity read, so the method ends once this succeeds.
        scCommand.ExecuteNonQuery()
      End Using
    Catch ex As Threading.ThreadAbortException
      ' Thread aborts pass through unwrapped here as well; everything else is wrapped with the
      ' same message format.
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCompanyContact.Insert: Error inserting record to table """ & "CompanyContact" & """: " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Row-based counterpart of the generated-key Insert. It reads the column values from drRow and,
  ''' instead of returning the new key, writes it back into the row's CompanyContactID field, so the
  ''' row the caller holds carries its database key afterwards.
  ''' </summary>
  Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDbCompanyContact.clsRalbetoDrCompanyContact)
    Try

      ' The column list matches the generated-key overload and again omits CompanyContactID, so
      ' any key already in the row is ignored on insert and then overwritten.
      Const strCmdText As String = "INSERT INTO [CompanyContact] ([CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile]) VALUES (@CompanyID, @CompanyContactFirstName, @CompanyContactLastName, @CompanyContactNo, @CompanyFaxNo, @CompanyEmail, @CompanyContactInactive, @CompanyContactSunday, @CompanyContactMonday, @CompanyContactTuesday, @CompanyContactThursday, @CompanyContactFriday, @CompanyContactSaturday, @CompanyContactCompleted, @CompanyContactWednesday, @CompanyContactAnotherCallDateTime, @CompanyContactCallTime, @CompanyContactMobile)"
      Using scCommand As New SqlCommand(strCmdText, scConnection)
        scCommand.CommandTimeout = 15
        ' Values are taken from the row as they are stored and assigned without conversion. No
        ' Nothing-to-DBNull mapping is done here, so whatever the row holds for a nullable column
        ' is passed through unchanged.
        scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow(FieldNameCompanyID)
        scCommand.Parameters.Add("@CompanyContactFirstName", SqlDbType.VarChar).Value = drRow(FieldNameCompanyContactFirstName)
        scCommand.Parameters.Add("@CompanyContactLastName", SqlDbType.VarChar).Value = drRow(FieldNameCompanyContactLastName)
        scCommand.Parameters.Add("@CompanyContactNo", SqlDbType.VarChar).Value = drRow(FieldNameCompanyContactNo)
        scCommand.Parameters.Add("@CompanyFaxNo", SqlDbType.VarChar).Value = drRow(FieldNameCompanyFaxNo)
        scCommand.Parameters.Add("@CompanyEmail", SqlDbType.VarChar).Value = drRow(FieldNameCompanyEmail)
        scCommand.Parameters.Add("@CompanyContactInactive", SqlDbType.Bit).Value = drRow(FieldNameCompanyContactInactive)
        scCommand.Parameters.Add("@CompanyContactSunday", SqlDbType.Bit).Value = drRow(FieldNameCompanyContactSunday)
        scCommand.Parameters.Add("@CompanyContactMonday", SqlDbType.Bit).Value = drRow(FieldNameCompanyContactMonday)
        scCommand.Parameters.Add("@CompanyContactTuesday", SqlDbType.Bit).Value = drRow(FieldNameCompanyContactTuesday)
        scCommand.Parameters.Add("@CompanyContactThursday", SqlDbType.Bit).Value = drRow(FieldNameCompanyContactThursday)
        scCommand.Parameters.Add("@CompanyContactFriday", SqlDbType.Bit).Value = drRow(FieldNameCompanyContactFriday)
        scCommand.Parameters.Add("@CompanyContactSaturday", SqlDbType.Bit).Value = drRow(FieldNameCompanyContactSaturday)
        scCommand.Parameters.Add("@CompanyContactCompleted", SqlDbType.Bit).Value = drRow(FieldNameCompanyContactCompleted)
        scCommand.Parameters.Add("@CompanyContactWednesday", SqlDbType.Bit).Value = drRow(FieldNameCompanyContactWednesday)
        ' Unlike the argument overloads, the call-back date is not checked here; the row's stored
        ' value goes straight into the DateTime parameter.
        scCommand.Parameters.Add("@CompanyContactAnotherCallDateTime", SqlDbType.DateTime).Value = drRow(FieldNameCompanyContactAnotherCallDateTime)
        scCommand.Parameters.Add("@CompanyContactCallTime", SqlDbType.VarChar).Value = drRow(FieldNameCompanyContactCallTime)
        scCommand.Parameters.Add("@CompanyContactMobile", SqlDbType.VarChar).Value = drRow(FieldNameCompanyContactMobile)
        scCommand.ExecuteNonQuery()
      End Using

      ' It reads the generated key on the same connection right after the insert, for the same
      ' session-scope reason as in Insert.
      Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
        scCommand.CommandTimeout = 15
        ' The raw scalar result is stored in the row without the CInt step used by Insert, so any
        ' conversion to the field's type is left to the row's indexer.
        drRow(FieldNameCompanyContactID) = scCommand.ExecuteScalar()
      End Using
    Catch ex As Threading.ThreadAbortException
      ' The same abort-then-wrap handling as the other variants.
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCompanyContact.InsertAutoKeys: Error inserting record to table """ & "CompanyContact" & """: " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Row-based counterpart of the caller-keyed Insert. It copies CompanyContactID and every other
  ''' field from drRow into the INSERT and does not read back or change anything in the row.
  ''' </summary>
  Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDbCompanyContact.clsRalbetoDrCompanyContact)
    Try

      ' The column list includes CompanyContactID, so the row must already hold the key to be
      ' written.
      Const strCmdText As String = "INSERT INTO [CompanyContact] ([CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile]) VALUES (@CompanyContactID, @CompanyID, @CompanyContactFirstName, @CompanyContactLastName, @CompanyContactNo, @CompanyFaxNo, @CompanyEmail, @CompanyContactInactive, @CompanyContactSunday, @CompanyContactMonday, @CompanyContactTuesday, @CompanyContactThursday, @CompanyContactFriday, @CompanyContactSaturday, @CompanyContactCompleted, @CompanyContactWednesday, @CompanyContactAnotherCallDateTime, @CompanyContactCallTime, @CompanyContactMobile)"
      Using scCommand As New SqlCommand(strCmdText, scConnection)
        scCommand.CommandTimeout = 15
        ' The key comes from the row's CompanyContactID field, bound as Int; every other value is
        ' read from the row exactly as in InsertAutoKeys.
        scCommand.Parameters.Add("@CompanyContactID", SqlDbType.Int).Value = drRow(FieldNameCompanyContactID)
        scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow(FieldNameCompanyID)
        scCommand.Parameters.Add("@CompanyContactFirstName", SqlDbType.VarChar).Value = drRow(FieldNameCompanyContactFirstName)
        scCommand.Parameters.Add("@CompanyContactLastName", SqlDbType.VarChar).Value = drRow(FieldNameCompanyContactLastName)
        scCommand.Parameters.Add("@CompanyContactNo", SqlDbType.VarChar).Value = drRow(FieldNameCompanyContactNo)
        scCommand.Parameters.Add("@CompanyFaxNo", SqlDbType.VarChar).Value = drRow(FieldNameCompanyFaxNo)
        scCommand.Parameters.Add("@CompanyEmail", SqlDbType.VarChar).Value = drRow(FieldNameCompanyEmail)
        scCommand.Parameters.Add("@CompanyContactInactive", SqlDbType.Bit).Value = drRow(FieldNameCompanyContactInactive)
        scCommand.Parameters.Add("@CompanyContactSunday", SqlDbType.Bit).Value = drRow(FieldNameCompanyContactSunday)
        scCommand.Parameters.Add("@CompanyContactMonday", SqlDbType.Bit).Value = drRow(FieldNameCompanyContactMonday)
        scCommand.Parameters.Add("@CompanyContactTuesday", SqlDbType.Bit).Value = drRow(FieldNameCompanyContactTuesday)
        scCommand.Parameters.Add("@CompanyContactThursday", SqlDbType.Bit).Value = drRow(FieldNameCompanyContactThursday)
        scCommand.Parameters.Add("@CompanyContactFriday", SqlDbType.Bit).Value = drRow(FieldNameCompanyContactFriday)
        scCommand.Parameters.Add("@CompanyContactSaturday", SqlDbType.Bit).Value = drRow(FieldNameCompanyContactSaturday)
        scCommand.Parameters.Add("@CompanyContactCompleted", SqlDbType.Bit).Value = drRow(FieldNameCompanyContactCompleted)
        scCommand.Parameters.Add("@CompanyContactWednesday", SqlDbType.Bit).Value = drRow(FieldNameCompanyContactWednesday)
        ' As in InsertAutoKeys, the row's value for the call-back date is used directly, with no
        ' HasValue check.
        scCommand.Parameters.Add("@CompanyContactAnotherCallDateTime", SqlDbType.DateTime).Value = drRow(FieldNameCompanyContactAnotherCallDateTime)
        scCommand.Parameters.Add("@CompanyContactCallTime", SqlDbType.VarChar).Value = drRow(FieldNameCompanyContactCallTime)
        scCommand.Parameters.Add("@CompanyContactMobile", SqlDbType.VarChar).Value = drRow(FieldNameCompanyContactMobile)
        ' This is the only command in the method; success leaves the row untouched.
        scCommand.ExecuteNonQuery()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCompanyContact.Insert: Error inserting record to table """ & "CompanyContact" & """: " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Transactional form of the generated-key Insert. Both the INSERT and the identity query are
  ''' attached to stTransaction, so the new row and the key read back belong to the caller's
  ''' transaction. Committing or rolling back is left to the caller.
  ''' </summary>
  Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                ByVal intCompanyID As Integer, _
                                ByVal strCompanyContactFirstName As String, _
                                ByVal strCompanyContactLastName As String, _
                                ByVal strCompanyContactNo As String, _
                                ByVal strCompanyFaxNo As String, _
                                ByVal strCompanyEmail As String, _
                                ByVal blnCompanyContactInactive As Boolean, _
                                ByVal blnCompanyContactSunday As Boolean, _
                                ByVal blnCompanyContactMonday As Boolean, _
                                ByVal blnCompanyContactTuesday As Boolean, _
                                ByVal blnCompanyContactThursday As Boolean, _
                                ByVal blnCompanyContactFriday As Boolean, _
                                ByVal blnCompanyContactSaturday As Boolean, _
                                ByVal blnCompanyContactCompleted As Boolean, _
                                ByVal blnCompanyContactWednesday As Boolean, _
                                ByVal dtCompanyContactAnotherCallDateTime As Date?, _
                                ByVal strCompanyContactCallTime As String, _
                                ByVal strCompanyContactMobile As String) As Integer
    Try

      Const strCmdText As String = "INSERT INTO [CompanyContact] ([CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile]) VALUES (@CompanyID, @CompanyContactFirstName, @CompanyContactLastName, @CompanyContactNo, @CompanyFaxNo, @CompanyEmail, @CompanyContactInactive, @CompanyContactSunday, @CompanyContactMonday, @CompanyContactTuesday, @CompanyContactThursday, @CompanyContactFriday, @CompanyContactSaturday, @CompanyContactCompleted, @CompanyContactWednesday, @CompanyContactAnotherCallDateTime, @CompanyContactCallTime, @CompanyContactMobile)"
      ' SqlClient requires a command on a connection with a pending local transaction to carry
      ' that transaction, so it is passed to the constructor instead of being assigned later.
      Using scCommand As New SqlCommand(strCmdText, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
        scCommand.Parameters.Add("@CompanyContactFirstName", SqlDbType.VarChar).Value = strCompanyContactFirstName
        scCommand.Parameters.Add("@CompanyContactLastName", SqlDbType.VarChar).Value = strCompanyContactLastName
        scCommand.Parameters.Add("@CompanyContactNo", SqlDbType.VarChar).Value = strCompanyContactNo
        scCommand.Parameters.Add("@CompanyFaxNo", SqlDbType.VarChar).Value = strCompanyFaxNo
        scCommand.Parameters.Add("@CompanyEmail", SqlDbType.VarChar).Value = strCompanyEmail
        scCommand.Parameters.Add("@CompanyContactInactive", SqlDbType.Bit).Value = blnCompanyContactInactive
        scCommand.Parameters.Add("@CompanyContactSunday", SqlDbType.Bit).Value = blnCompanyContactSunday
        scCommand.Parameters.Add("@CompanyContactMonday", SqlDbType.Bit).Value = blnCompanyContactMonday
        scCommand.Parameters.Add("@CompanyContactTuesday", SqlDbType.Bit).Value = blnCompanyContactTuesday
        scCommand.Parameters.Add("@CompanyContactThursday", SqlDbType.Bit).Value = blnCompanyContactThursday
        scCommand.Parameters.Add("@CompanyContactFriday", SqlDbType.Bit).Value = blnCompanyContactFriday
        scCommand.Parameters.Add("@CompanyContactSaturday", SqlDbType.Bit).Value = blnCompanyContactSaturday
        scCommand.Parameters.Add("@CompanyContactCompleted", SqlDbType.Bit).Value = blnCompanyContactCompleted
        scCommand.Parameters.Add("@CompanyContactWednesday", SqlDbType.Bit).Value = blnCompanyContactWednesday
        If Not dtCompanyContactAnotherCallDateTime.HasValue Then
          scCommand.Parameters.Add("@CompanyContactAnotherCallDateTime", SqlDbType.DateTime).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@CompanyContactAnotherCallDateTime", SqlDbType.DateTime).Value = dtCompanyContactAnotherCallDateTime
        End If
        scCommand.Parameters.Add("@CompanyContactCallTime", SqlDbType.VarChar).Value = strCompanyContactCallTime
        If strCompanyContactMobile Is Nothing Then
          scCommand.Parameters.Add("@CompanyContactMobile", SqlDbType.VarChar).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@CompanyContactMobile", SqlDbType.VarChar).Value = strCompanyContactMobile
        End If
        ' The insert runs inside the transaction; if the caller later rolls back, the row
        ' disappears, but the key this method returns was still issued.
        scCommand.ExecuteNonQuery()
      End Using

      ' The identity query joins the same transaction for the same reason as the insert; without
      ' it SqlClient would refuse to execute the command on this connection.
      Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        ' Converted with CInt as in the non-transactional overload, with the same failure on
        ' DBNull or out-of-range values.
        Insert = CInt(scCommand.ExecuteScalar())
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' Wrapping here does not roll back the transaction; the caller's handler must do that on
      ' catching the ApplicationException.
      Throw New ApplicationException("clsRalbetoDbCompanyContact.Insert: Error inserting record to table """ & "CompanyContact" & """: " & ex.Message, ex)
    End Try
  End Function

#End Region

End Class
