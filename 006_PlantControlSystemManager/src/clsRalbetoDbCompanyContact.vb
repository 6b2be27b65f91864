' Writes new rows to the CompanyContact table of a SQL Server database through SqlClient, with
' four shared entry points that differ in where the values come from (separate arguments or a
' clsRalbetoDrCompanyContact row) and in who picks CompanyContactID (the server's identity or the
' caller). Each call opens its own connection from modGlobals.Connection.RalbetoConnectionString,
' runs one parameterized INSERT with a 15-second timeout, and closes the connection again. The
' auto-key variants read @@Identity on that same connection straight after the insert, so both
' commands must share it. The manual-key variants wrap the insert in SET IDENTITY_INSERT ON and
' OFF. Errors other than thread aborts are rethrown as ApplicationException with the original as
' inner exception.
Option Explicit On
Option Strict On

Imports System.Data.OleDb
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCompanyContact

  ' Public constants to be used as field names.
  Public Const FieldNameCompanyContactID As String = "CompanyContactID"
  ''' <summary>
  ''' Each FieldName constant is used as a column name when indexing clsRalbetoDrCompanyContact in
  ''' InsertAutoKeys and InsertManualKeys, so it must match that row's column. The FieldType
  ''' constants are not read by the parameter code below, which names its SqlDbType values itself,
  ''' so changing a type here does not change what is sent.
  ''' </summary>
  Public Const FieldTypeCompanyContactID As SqlDbType = SqlDbType.Int
  ''' <summary>
  ''' Every insert variant writes CompanyID, while CompanyContactID is written only by the two
  ''' manual-key variants; the auto-key variants leave it to the server.
  ''' </summary>
  Public Const FieldNameCompanyID As String = "CompanyID"
  Public Const FieldTypeCompanyID As SqlDbType = SqlDbType.Int
  Public Const FieldNameCompanyContactFirstName As String = "CompanyContactFirstName"
  Public Const FieldTypeCompanyContactFirstName As SqlDbType = SqlDbType.VarChar
  Public Const FieldNameCompanyContactLastName As String = "CompanyContactLastName"
  Public Const FieldTypeCompanyContactLastName As SqlDbType = SqlDbType.VarChar
  Public Const FieldNameCompanyContactNo As String = "CompanyContactNo"
  Public Const FieldTypeCompanyContactNo As SqlDbType = SqlDbType.VarChar
  Public Const FieldNameCompanyFaxNo As String = "CompanyFaxNo"
  Public Const FieldTypeCompanyFaxNo As SqlDbType = SqlDbType.VarChar
  Public Const FieldNameCompanyEmail As String = "CompanyEmail"
  Public Const FieldTypeCompanyEmail As SqlDbType = SqlDbType.VarChar
  ''' <summary>
  ''' The Bit fields from Inactive through Wednesday take Boolean arguments in the argument-based
  ''' methods, and SqlClient sends True as 1 and False as 0.
  ''' </summary>
  Public Const FieldNameCompanyContactInactive As String = "CompanyContactInactive"
  Public Const FieldTypeCompanyContactInactive As SqlDbType = SqlDbType.Bit
  Public Const FieldNameCompanyContactSunday As String = "CompanyContactSunday"
  Public Const FieldTypeCompanyContactSunday As SqlDbType = SqlDbType.Bit
  Public Const FieldNameCompanyContactMonday As String = "CompanyContactMonday"
  Public Const FieldTypeCompanyContactMonday As SqlDbType = SqlDbType.Bit
  Public Const FieldNameCompanyContactTuesday As String = "CompanyContactTuesday"
  Public Const FieldTypeCompanyContactTuesday As SqlDbType = SqlDbType.Bit
  Public Const FieldNameCompanyContactThursday As String = "CompanyContactThursday"
  Public Const FieldTypeCompanyContactThursday As SqlDbType = SqlDbType.Bit
  Public Const FieldNameCompanyContactFriday As String = "CompanyContactFriday"
  Public Const FieldTypeCompanyContactFriday As SqlDbType = SqlDbType.Bit
  Public Const FieldNameCompanyContactSaturday As String = "CompanyContactSaturday"
  Public Const FieldTypeCompanyContactSaturday As SqlDbType = SqlDbType.Bit
  Public Const FieldNameCompanyContactCompleted As String = "CompanyContactCompleted"
  Public Const FieldTypeCompanyContactCompleted As SqlDbType = SqlDbType.Bit
  ''' <summary>
  ''' Wednesday follows Completed here and in every column list below; the order of these constants
  ''' has no effect, but the SQL column list and VALUES list must stay in the same order as each
  ''' other.
  ''' </summary>
  Public Const FieldNameCompanyContactWednesday As String = "CompanyContactWednesday"
  Public Const FieldTypeCompanyContactWednesday As SqlDbType = SqlDbType.Bit
  ''' <summary>
  ''' The only field passed as a nullable argument (Date?); the argument-based methods write a
  ''' missing value as database NULL.
  ''' </summary>
  Public Const FieldNameCompanyContactAnotherCallDateTime As String = "CompanyContactAnotherCallDateTime"
  Public Const FieldTypeCompanyContactAnotherCallDateTime As SqlDbType = SqlDbType.DateTime
  Public Const FieldNameCompanyContactCallTime As String = "CompanyContactCallTime"
  Public Const FieldTypeCompanyContactCallTime As SqlDbType = SqlDbType.VarChar
  ''' <summary>
  ''' Mobile is the one string field that the argument-based methods turn from Nothing into DBNull;
  ''' the other strings are bound exactly as passed.
  ''' </summary>
  Public Const FieldNameCompanyContactMobile As String = "CompanyContactMobile"
  Public Const FieldTypeCompanyContactMobile As SqlDbType = SqlDbType.VarChar

#Region "Instance Management"

  ' Only static members used.
  Public Sub New()

  End Sub

#End Region

#Region "Insert Methods"

  ' Inserts row to the database.
  ' Parameters correspond to table fields.
  Friend Shared Function Insert _
  ( _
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
  ByVal strCompanyContactMobile As String _
  ) As Integer

    ' Returns the CompanyContactID the server generated for the new row. CompanyContactID is left
    ' out of the column list so the identity column fills it, and the value is then read with
    ' SELECT @@Identity on the same connection. Example: if the last key issued was 41 and the
    ' identity step is 1, the new row gets 42 and the function returns 42.
    Dim strSQL As String
    ' Holds the raw scalar from @@Identity, which SQL Server returns as a numeric value rather
    ' than an Integer, so it is converted with CInt before being returned.
    Dim objIdentity As Object
    Dim intIdentity As Integer

    ' A failure anywhere from opening the connection to reading the identity lands in the handlers
    ' at the end; the Using blocks still dispose the command and connection on the way out.
    Try

      ' Create instance of command supplying its text and connection.
      strSQL = "INSERT INTO [CompanyContact] " & _
      "(" & _
      "[CompanyID], " & _
      "[CompanyContactFirstName], " & _
      "[CompanyContactLastName], " & _
      "[CompanyContactNo], " & _
      "[CompanyFaxNo], " & _
      "[CompanyEmail], " & _
      "[CompanyContactInactive], " & _
      "[CompanyContactSunday], " & _
      "[CompanyContactMonday], " & _
      "[CompanyContactTuesday], " & _
      "[CompanyContactThursday], " & _
      "[CompanyContactFriday], " & _
      "[CompanyContactSaturday], " & _
      "[CompanyContactCompleted], " & _
      "[CompanyContactWednesday], " & _
      "[CompanyContactAnotherCallDateTime], " & _
      "[CompanyContactCallTime], " & _
      "[CompanyContactMobile]" & _
      ") " & _
      "VALUES " & _
      "(" & _
      "@CompanyID, " & _
      "@CompanyContactFirstName, " & _
      "@CompanyContactLastName, " & _
      "@CompanyContactNo, " & _
      "@CompanyFaxNo, " & _
      "@CompanyEmail, " & _
      "@CompanyContactInactive, " & _
      "@CompanyContactSunday, " & _
      "@CompanyContactMonday, " & _
      "@CompanyContactTuesday, " & _
      "@CompanyContactThursday, " & _
      "@CompanyContactFriday, " & _
      "@CompanyContactSaturday, " & _
      "@CompanyContactCompleted, " & _
      "@CompanyContactWednesday, " & _
      "@CompanyContactAnotherCallDateTime, " & _
      "@CompanyContactCallTime, " & _
      "@CompanyContactMobile" & _
      ")"

      ' Each call opens its own connection and uses no explicit transaction, so the INSERT commits
      ' on its own before the identity is read.
      Using SqlConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

        SqlConnection.Open()

        ' The identity query below reuses this connection because @@Identity reports the last
        ' identity generated in the current session; a query on a different connection would not
        ' see this row's key.
        Using cmdToExecute As New SqlCommand(strSQL, SqlConnection)

          With cmdToExecute

            ' If the statement runs longer than 15 seconds, SqlClient cancels it and throws, and
            ' the general handler below wraps that error.
            .CommandTimeout = 15 ' seconds

            ' Create parameters.
            .Parameters.Add("@CompanyID", SqlDbType.Int)
            ' No size is given for the VarChar parameters, so SqlClient sizes each one from the
            ' value assigned to it.
            .Parameters.Add("@CompanyContactFirstName", SqlDbType.VarChar)
            .Parameters.Add("@CompanyContactLastName", SqlDbType.VarChar)
            .Parameters.Add("@CompanyContactNo", SqlDbType.VarChar)
            .Parameters.Add("@CompanyFaxNo", SqlDbType.VarChar)
            .Parameters.Add("@CompanyEmail", SqlDbType.VarChar)
            ' SqlClient binds these parameters by name, so the order of the Add calls need not
            ' follow the VALUES list; only the column list and VALUES list in the SQL text must
            ' line up position by position.
            .Parameters.Add("@CompanyContactInactive", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactSunday", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactMonday", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactTuesday", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactThursday", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactFriday", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactSaturday", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactCompleted", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactWednesday", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactAnotherCallDateTime", SqlDbType.DateTime)
            .Parameters.Add("@CompanyContactCallTime", SqlDbType.VarChar)
            .Parameters.Add("@CompanyContactMobile", SqlDbType.VarChar)

            ' Attach parameters and execute.
            .Parameters("@CompanyID").Value = intCompanyID
            ' Strings are assigned as passed, so an empty string is stored as an empty string, not
            ' as NULL.
            .Parameters("@CompanyContactFirstName").Value = strCompanyContactFirstName
            .Parameters("@CompanyContactLastName").Value = strCompanyContactLastName
            .Parameters("@CompanyContactNo").Value = strCompanyContactNo
            .Parameters("@CompanyFaxNo").Value = strCompanyFaxNo
            .Parameters("@CompanyEmail").Value = strCompanyEmail
            .Parameters("@CompanyContactInactive").Value = blnCompanyContactInactive
            .Parameters("@CompanyContactSunday").Value = blnCompanyContactSunday
            .Parameters("@CompanyContactMonday").Value = blnCompanyContactMonday
            .Parameters("@CompanyContactTuesday").Value = blnCompanyContactTuesday
            .Parameters("@CompanyContactThursday").Value = blnCompanyContactThursday
            .Parameters("@CompanyContactFriday").Value = blnCompanyContactFriday
            .Parameters("@CompanyContactSaturday").Value = blnCompanyContactSaturday
            .Parameters("@CompanyContactCompleted").Value = blnCompanyContactCompleted
            .Parameters("@CompanyContactWednesday").Value = blnCompanyContactWednesday
            ' An empty Date? is mapped explicitly to DBNull.Value, the value SqlClient sends as
            ' SQL NULL, so the column ends up NULL.
            If dtCompanyContactAnotherCallDateTime Is Nothing Then
              .Parameters("@CompanyContactAnotherCallDateTime").Value = DBNull.Value
            Else
              ' CType unwraps the nullable; this branch runs only when a value is present, so it
              ' never unwraps an empty Date?. Example: a Date? holding a date and time is sent as
              ' that DateTime.
              .Parameters("@CompanyContactAnotherCallDateTime").Value = CType(dtCompanyContactAnotherCallDateTime, Date)
            End If
            ' Call time gets no Nothing check, unlike Mobile below, and is bound exactly as
            ' passed.
            .Parameters("@CompanyContactCallTime").Value = strCompanyContactCallTime
            ' Only Nothing becomes NULL; an empty string for Mobile is stored as an empty string.
            If strCompanyContactMobile Is Nothing Then
              .Parameters("@CompanyContactMobile").Value = DBNull.Value
            Else
              .Parameters("@CompanyContactMobile").Value = strCompanyContactMobile
            End If
            ' The row is committed here, before the identity query runs; if this statement raises
            ' a SQL error, the identity is never read and the error goes to the handler.
            .ExecuteNonQuery()

          End With

        End Using

        ' Get new identity value.
        Using cmdToExecute As New SqlCommand("SELECT @@Identity", SqlConnection)
          ' The identity query gets the same 15-second limit as the insert.
          cmdToExecute.CommandTimeout = 15 ' seconds
          ' ExecuteScalar returns the first column of the first row, here the single @@Identity
          ' value for this session.
          objIdentity = cmdToExecute.ExecuteScalar
        End Using

        ' Disposal at End Using would also close the connection; the explicit Close just ends it
        ' before the return value is set.
        SqlConnection.Close()

        ' Return new ID.
        intIdentity = CInt(objIdentity)
        ' Assigning to the function name sets the return value. CInt converts the numeric
        ' identity, so a value outside Integer range would throw OverflowException and surface as
        ' ApplicationException.
        Insert = intIdentity

      End Using

    Catch threadEx As Threading.ThreadAbortException
      ' Thread aborts are rethrown unchanged so they keep their type instead of being wrapped.
      ' This handler must stay above the general one, because Visual Basic uses the first Catch
      ' clause that matches.
      Throw

    Catch ex As Exception
      ' Every other error is wrapped with the method and table name in the message and the
      ' original exception as InnerException, so a caller can catch ApplicationException and still
      ' inspect the underlying SqlException.
      Throw New ApplicationException( _
      "clsRalbetoDbCompanyContact.Insert: Error inserting record to table """ & _
      "CompanyContact" & """: " & ex.Message, ex)

    End Try

  End Function ' Insert

  ' Inserts row to the database.
  ' Parameters correspoding to table fields (including key).
  Friend Shared Sub Insert _
  ( _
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
  ByVal strCompanyContactMobile As String _
  )

    ' Writes a row under a key the caller chooses and returns nothing, since the key is already
    ' known. The batch turns IDENTITY_INSERT on, inserts, and turns it off again, all in one
    ' command on one connection, because that setting applies only to the session that set it.
    ' Example: calling with intCompanyContactID = 500 stores the row under key 500 instead of the
    ' next generated value.
    Dim strSQL As String

    ' Error handling matches the identity-returning Insert: thread aborts pass through and any
    ' other failure is wrapped as ApplicationException.
    Try

      ' Create instance of command supplying its text and connection.
      strSQL = "SET IDENTITY_INSERT [CompanyContact] ON; INSERT INTO [CompanyContact] " & _
      "(" & _
      "[CompanyContactID], " & _
      "[CompanyID], " & _
      "[CompanyContactFirstName], " & _
      "[CompanyContactLastName], " & _
      "[CompanyContactNo], " & _
      "[CompanyFaxNo], " & _
      "[CompanyEmail], " & _
      "[CompanyContactInactive], " & _
      "[CompanyContactSunday], " & _
      "[CompanyContactMonday], " & _
      "[CompanyContactTuesday], " & _
      "[CompanyContactThursday], " & _
      "[CompanyContactFriday], " & _
      "[CompanyContactSaturday], " & _
      "[CompanyContactCompleted], " & _
      "[CompanyContactWednesday], " & _
      "[CompanyContactAnotherCallDateTime], " & _
      "[CompanyContactCallTime], " & _
      "[CompanyContactMobile]" & _
      ") " & _
      "VALUES " & _
      "(" & _
      "@CompanyContactID, " & _
      "@CompanyID, " & _
      "@CompanyContactFirstName, " & _
      "@CompanyContactLastName, " & _
      "@CompanyContactNo, " & _
      "@CompanyFaxNo, " & _
      "@CompanyEmail, " & _
      "@CompanyContactInactive, " & _
      "@CompanyContactSunday, " & _
      "@CompanyContactMonday, " & _
      "@CompanyContactTuesday, " & _
      "@CompanyContactThursday, " & _
      "@CompanyContactFriday, " & _
      "@CompanyContactSaturday, " & _
      "@CompanyContactCompleted, " & _
      "@CompanyContactWednesday, " & _
      "@CompanyContactAnotherCallDateTime, " & _
      "@CompanyContactCallTime, " & _
      "@CompanyContactMobile" & _
      "); SET IDENTITY_INSERT [CompanyContact] OFF"

      ' A fresh connection per call means the IDENTITY_INSERT setting can only affect this batch's
      ' session.
      Using SqlConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

        SqlConnection.Open()

        Using cmdToExecute As New SqlCommand(strSQL, SqlConnection)

          With cmdToExecute

            ' The 15-second limit covers the whole three-statement batch, not just the INSERT.
            .CommandTimeout = 15 ' seconds

            ' Create parameters.
            .Parameters.Add("@CompanyContactID", SqlDbType.Int)
            ' CompanyContactID is bound as Int like CompanyID, because this variant supplies the
            ' key itself.
            .Parameters.Add("@CompanyID", SqlDbType.Int)
            .Parameters.Add("@CompanyContactFirstName", SqlDbType.VarChar)
            .Parameters.Add("@CompanyContactLastName", SqlDbType.VarChar)
            .Parameters.Add("@CompanyContactNo", SqlDbType.VarChar)
            .Parameters.Add("@CompanyFaxNo", SqlDbType.VarChar)
            .Parameters.Add("@CompanyEmail", SqlDbType.VarChar)
            .Parameters.Add("@CompanyContactInactive", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactSunday", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactMonday", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactTuesday", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactThursday", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactFriday", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactSaturday", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactCompleted", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactWednesday", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactAnotherCallDateTime", SqlDbType.DateTime)
            .Parameters.Add("@CompanyContactCallTime", SqlDbType.VarChar)
            .Parameters.Add("@CompanyContactMobile", SqlDbType.VarChar)

            ' Attach parameters and execute.
            .Parameters("@CompanyContactID").Value = intCompanyContactID
            ' Values are bound the same way as in the identity-returning Insert; only the extra
            ' key parameter differs.
            .Parameters("@CompanyID").Value = intCompanyID
            .Parameters("@CompanyContactFirstName").Value = strCompanyContactFirstName
            .Parameters("@CompanyContactLastName").Value = strCompanyContactLastName
            .Parameters("@CompanyContactNo").Value = strCompanyContactNo
            .Parameters("@CompanyFaxNo").Value = strCompanyFaxNo
            .Parameters("@CompanyEmail").Value = strCompanyEmail
            .Parameters("@CompanyContactInactive").Value = blnCompanyContactInactive
            .Parameters("@CompanyContactSunday").Value = blnCompanyContactSunday
            .Parameters("@CompanyContactMonday").Value = blnCompanyContactMonday
            .Parameters("@CompanyContactTuesday").Value = blnCompanyContactTuesday
            .Parameters("@CompanyContactThursday").Value = blnCompanyContactThursday
            .Parameters("@CompanyContactFriday").Value = blnCompanyContactFriday
            .Parameters("@CompanyContactSaturday").Value = blnCompanyContactSaturday
            .Parameters("@CompanyContactCompleted").Value = blnCompanyContactCompleted
            .Parameters("@CompanyContactWednesday").Value = blnCompanyContactWednesday
            ' An empty Date? becomes DBNull here too, so the column is written as NULL.
            If dtCompanyContactAnotherCallDateTime Is Nothing Then
              .Parameters("@CompanyContactAnotherCallDateTime").Value = DBNull.Value
            Else
              .Parameters("@CompanyContactAnotherCallDateTime").Value = CType(dtCompanyContactAnotherCallDateTime, Date)
            End If
            .Parameters("@CompanyContactCallTime").Value = strCompanyContactCallTime
            ' Mobile gets the same Nothing-to-NULL mapping as in the other argument-based Insert.
            If strCompanyContactMobile Is Nothing Then
              .Parameters("@CompanyContactMobile").Value = DBNull.Value
            Else
              .Parameters("@CompanyContactMobile").Value = strCompanyContactMobile
            End If
            ' One ExecuteNonQuery runs all three statements of the batch: the IDENTITY_INSERT ON,
            ' the INSERT and the IDENTITY_INSERT OFF.
            .ExecuteNonQuery()

          End With

        End Using

        ' No identity query follows, because the caller already holds the key.
        SqlConnection.Close()

      End Using

    Catch threadEx As Threading.ThreadAbortException
      ' Thread aborts keep their original type, as in the other Insert.
      Throw

    Catch ex As Exception
      ' The wrap uses the same message as the identity-returning Insert, so the message alone does
      ' not show which overload failed; the stack trace does.
      Throw New ApplicationException( _
      "clsRalbetoDbCompanyContact.Insert: Error inserting record to table """ & _
      "CompanyContact" & """: " & ex.Message, ex)

    End Try

  End Sub ' Insert

  ' Inserts row to the database.
  ' Uses data row to provide parameters, retrieves autoincremented keys.
  Friend Shared Sub InsertAutoKeys _
  ( _
  ByVal drRow As clsRalbetoDbCompanyContact.clsRalbetoDrCompanyContact _
  )

    ' Row-based counterpart of the identity-returning Insert. Each value is read from drRow by its
    ' FieldName constant, and the new key is not returned but written back into drRow's
    ' CompanyContactID column, so after the call the caller's row carries the key the database
    ' assigned.
    Dim strSQL As String
    ' Receives the raw @@Identity scalar, which is stored into the row without the CInt conversion
    ' that the function-style Insert applies.
    Dim objIdentity As Object

    ' Any failure, including an unknown column name when indexing drRow, is wrapped by the handler
    ' at the end.
    Try

      ' Create instance of command supplying its text and connection.
      strSQL = "INSERT INTO [CompanyContact] " & _
      "(" & _
      "[CompanyID], " & _
      "[CompanyContactFirstName], " & _
      "[CompanyContactLastName], " & _
      "[CompanyContactNo], " & _
      "[CompanyFaxNo], " & _
      "[CompanyEmail], " & _
      "[CompanyContactInactive], " & _
      "[CompanyContactSunday], " & _
      "[CompanyContactMonday], " & _
      "[CompanyContactTuesday], " & _
      "[CompanyContactThursday], " & _
      "[CompanyContactFriday], " & _
      "[CompanyContactSaturday], " & _
      "[CompanyContactCompleted], " & _
      "[CompanyContactWednesday], " & _
      "[CompanyContactAnotherCallDateTime], " & _
      "[CompanyContactCallTime], " & _
      "[CompanyContactMobile]" & _
      ") " & _
      "VALUES " & _
      "(" & _
      "@CompanyID, " & _
      "@CompanyContactFirstName, " & _
      "@CompanyContactLastName, " & _
      "@CompanyContactNo, " & _
      "@CompanyFaxNo, " & _
      "@CompanyEmail, " & _
      "@CompanyContactInactive, " & _
      "@CompanyContactSunday, " & _
      "@CompanyContactMonday, " & _
      "@CompanyContactTuesday, " & _
      "@CompanyContactThursday, " & _
      "@CompanyContactFriday, " & _
      "@CompanyContactSaturday, " & _
      "@CompanyContactCompleted, " & _
      "@CompanyContactWednesday, " & _
      "@CompanyContactAnotherCallDateTime, " & _
      "@CompanyContactCallTime, " & _
      "@CompanyContactMobile" & _
      ")"

      ' The identity read further down depends on this connection staying open across both
      ' commands.
      Using SqlConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

        SqlConnection.Open()

        Using cmdToExecute As New SqlCommand(strSQL, SqlConnection)

          With cmdToExecute

            ' Both commands here get the same 15-second limit.
            .CommandTimeout = 15 ' seconds

            ' Create parameters.
            .Parameters.Add("@CompanyID", SqlDbType.Int)
            ' As in the other methods, VarChar sizes come from the assigned values.
            .Parameters.Add("@CompanyContactFirstName", SqlDbType.VarChar)
            .Parameters.Add("@CompanyContactLastName", SqlDbType.VarChar)
            .Parameters.Add("@CompanyContactNo", SqlDbType.VarChar)
            .Parameters.Add("@CompanyFaxNo", SqlDbType.VarChar)
            .Parameters.Add("@CompanyEmail", SqlDbType.VarChar)
            .Parameters.Add("@CompanyContactInactive", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactSunday", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactMonday", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactTuesday", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactThursday", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactFriday", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactSaturday", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactCompleted", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactWednesday", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactAnotherCallDateTime", SqlDbType.DateTime)
            .Parameters.Add("@CompanyContactCallTime", SqlDbType.VarChar)
            .Parameters.Add("@CompanyContactMobile", SqlDbType.VarChar)

            ' Attach parameters and execute.
            .Parameters("@CompanyID").Value = drRow(FieldNameCompanyID)
            ' Row values are assigned without conversion, so a DBNull already in the row is sent
            ' as NULL for any column, not only for date and mobile as in the argument-based
            ' methods. Each value must be convertible to its parameter's SqlDbType when the
            ' command executes, or the error is wrapped below.
            .Parameters("@CompanyContactFirstName").Value = drRow(FieldNameCompanyContactFirstName)
            .Parameters("@CompanyContactLastName").Value = drRow(FieldNameCompanyContactLastName)
            .Parameters("@CompanyContactNo").Value = drRow(FieldNameCompanyContactNo)
            .Parameters("@CompanyFaxNo").Value = drRow(FieldNameCompanyFaxNo)
            .Parameters("@CompanyEmail").Value = drRow(FieldNameCompanyEmail)
            .Parameters("@CompanyContactInactive").Value = drRow(FieldNameCompanyContactInactive)
            .Parameters("@CompanyContactSunday").Value = drRow(FieldNameCompanyContactSunday)
            .Parameters("@CompanyContactMonday").Value = drRow(FieldNameCompanyContactMonday)
            .Parameters("@CompanyContactTuesday").Value = drRow(FieldNameCompanyContactTuesday)
            .Parameters("@CompanyContactThursday").Value = drRow(FieldNameCompanyContactThursday)
            .Parameters("@CompanyContactFriday").Value = drRow(FieldNameCompanyContactFriday)
            .Parameters("@CompanyContactSaturday").Value = drRow(FieldNameCompanyContactSaturday)
            .Parameters("@CompanyContactCompleted").Value = drRow(FieldNameCompanyContactCompleted)
            .Parameters("@CompanyContactWednesday").Value = drRow(FieldNameCompanyContactWednesday)
            ' No nullable check is needed here; a DBNull date in the row passes straight through
            ' as NULL.
            .Parameters("@CompanyContactAnotherCallDateTime").Value = drRow(FieldNameCompanyContactAnotherCallDateTime)
            .Parameters("@CompanyContactCallTime").Value = drRow(FieldNameCompanyContactCallTime)
            .Parameters("@CompanyContactMobile").Value = drRow(FieldNameCompanyContactMobile)
            ' The row is committed here, so a failure in the identity read after this point still
            ' leaves the row in the table without its key in drRow.
            .ExecuteNonQuery()

          End With

        End Using

        ' Get new identity value.
        Using cmdToExecute As New SqlCommand("SELECT @@Identity", SqlConnection)
          cmdToExecute.CommandTimeout = 15 ' seconds
          ' If the INSERT generated a key, this is that key.
          objIdentity = cmdToExecute.ExecuteScalar
          ' Store new ID in data row.
          drRow(FieldNameCompanyContactID) = objIdentity
        End Using

        ' The connection closes only after drRow already holds the new key.
        SqlConnection.Close()

      End Using

    Catch threadEx As Threading.ThreadAbortException
      ' Thread aborts pass through unchanged, ahead of the general handler.
      Throw

    Catch ex As Exception
      ' The message names InsertAutoKeys and keeps the original exception as InnerException.
      Throw New ApplicationException( _
      "clsRalbetoDbCompanyContact.InsertAutoKeys: Error inserting record to table """ & _
      "CompanyContact" & """: " & ex.Message, ex)

    End Try

  End Sub ' InsertAutoKeys

  ' Inserts row to the database.
  ' Uses data row to provide parameters (including keys).
  Friend Shared Sub InsertManualKeys _
  ( _
  ByVal drRow As clsRalbetoDbCompanyContact.clsRalbetoDrCompanyContact _
  )

    ' Row-based counterpart of the key-supplying Insert. The key is read from drRow's
    ' CompanyContactID column, so the row must already hold the key it is to be stored under;
    ' nothing is written back to the row.
    Dim strSQL As String

    ' Errors are handled as in the other methods: thread aborts pass through, everything else
    ' becomes ApplicationException.
    Try

      ' Create instance of command supplying its text and connection.
      strSQL = "SET IDENTITY_INSERT [CompanyContact] ON; INSERT INTO [CompanyContact] " & _
      "(" & _
      "[CompanyContactID], " & _
      "[CompanyID], " & _
      "[CompanyContactFirstName], " & _
      "[CompanyContactLastName], " & _
      "[CompanyContactNo], " & _
      "[CompanyFaxNo], " & _
      "[CompanyEmail], " & _
      "[CompanyContactInactive], " & _
      "[CompanyContactSunday], " & _
      "[CompanyContactMonday], " & _
      "[CompanyContactTuesday], " & _
      "[CompanyContactThursday], " & _
      "[CompanyContactFriday], " & _
      "[CompanyContactSaturday], " & _
      "[CompanyContactCompleted], " & _
      "[CompanyContactWednesday], " & _
      "[CompanyContactAnotherCallDateTime], " & _
      "[CompanyContactCallTime], " & _
      "[CompanyContactMobile]" & _
      ") " & _
      "VALUES " & _
      "(" & _
      "@CompanyContactID, " & _
      "@CompanyID, " & _
      "@CompanyContactFirstName, " & _
      "@CompanyContactLastName, " & _
      "@CompanyContactNo, " & _
      "@CompanyFaxNo, " & _
      "@CompanyEmail, " & _
      "@CompanyContactInactive, " & _
      "@CompanyContactSunday, " & _
      "@CompanyContactMonday, " & _
      "@CompanyContactTuesday, " & _
      "@CompanyContactThursday, " & _
      "@CompanyContactFriday, " & _
      "@CompanyContactSaturday, " & _
      "@CompanyContactCompleted, " & _
      "@CompanyContactWednesday, " & _
      "@CompanyContactAnotherCallDateTime, " & _
      "@CompanyContactCallTime, " & _
      "@CompanyContactMobile" & _
      "); SET IDENTITY_INSERT [CompanyContact] OFF"

      Using SqlConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

        ' A new connection per call, so IDENTITY_INSERT stays confined to this batch's session.
        SqlConnection.Open()

        Using cmdToExecute As New SqlCommand(strSQL, SqlConnection)

          With cmdToExecute

            ' The 15-second limit again covers the full ON/INSERT/OFF batch.
            .CommandTimeout = 15 ' seconds

            ' Create parameters.
            .Parameters.Add("@CompanyContactID", SqlDbType.Int)
            ' Parameters are matched to the SQL placeholders by name, including the extra
            ' @CompanyContactID.
            .Parameters.Add("@CompanyID", SqlDbType.Int)
            .Parameters.Add("@CompanyContactFirstName", SqlDbType.VarChar)
            .Parameters.Add("@CompanyContactLastName", SqlDbType.VarChar)
            .Parameters.Add("@CompanyContactNo", SqlDbType.VarChar)
            .Parameters.Add("@CompanyFaxNo", SqlDbType.VarChar)
            .Parameters.Add("@CompanyEmail", SqlDbType.VarChar)
            .Parameters.Add("@CompanyContactInactive", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactSunday", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactMonday", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactTuesday", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactThursday", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactFriday", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactSaturday", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactCompleted", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactWednesday", SqlDbType.Bit)
            .Parameters.Add("@CompanyContactAnotherCallDateTime", SqlDbType.DateTime)
            .Parameters.Add("@CompanyContactCallTime", SqlDbType.VarChar)
            .Parameters.Add("@CompanyContactMobile", SqlDbType.VarChar)

            ' Attach parameters and execute.
            .Parameters("@CompanyContactID").Value = drRow(FieldNameCompanyContactID)
            ' As in InsertAutoKeys, row values go in unconverted, so a DBNull in any column of the
            ' row is written as NULL.
            .Parameters("@CompanyID").Value = drRow(FieldNameCompanyID)
            .Parameters("@CompanyContactFirstName").Value = drRow(FieldNameCompanyContactFirstName)
            .Parameters("@CompanyContactLastName").Value = drRow(FieldNameCompanyContactLastName)
            .Parameters("@CompanyContactNo").Value = drRow(FieldNameCompanyContactNo)
            .Parameters("@CompanyFaxNo").Value = drRow(FieldNameCompanyFaxNo)
            .Parameters("@CompanyEmail").Value = drRow(FieldNameCompanyEmail)
            .Parameters("@CompanyContactInactive").Value = drRow(FieldNameCompanyContactInactive)
            .Parameters("@CompanyContactSunday").Value = drRow(FieldNameCompanyContactSunday)
            .Parameters("@CompanyContactMonday").Value = drRow(FieldNameCompanyContactMonday)
            .Parameters("@CompanyContactTuesday").Value = drRow(FieldNameCompanyContactTuesday)
            .Parameters("@CompanyContactThursday").Value = drRow(FieldNameCompanyContactThursday)
            .Parameters("@CompanyContactFriday").Value = drRow(FieldNameCompanyContactFriday)
            .Parameters("@CompanyContactSaturday").Value = drRow(FieldNameCompanyContactSaturday)
            .Parameters("@CompanyContactCompleted").Value = drRow(FieldNameCompanyContactCompleted)
            .Parameters("@CompanyContactWednesday").Value = drRow(FieldNameCompanyContactWednesday)
            ' The date value comes straight from the row, so DBNull passes through without the
            ' nullable check used in the argument-based methods.
            .Parameters("@CompanyContactAnotherCallDateTime").Value = drRow(FieldNameCompanyContactAnotherCallDateTime)
            .Parameters("@CompanyContactCallTime").Value = drRow(FieldNameCompanyContactCallTime)
            .Parameters("@CompanyContactMobile").Value = drRow(FieldNameCompanyContactMobile)
            ' All three statements of the batch run in this one call.
            .ExecuteNonQuery()

          End With

        End Using

        ' No identity query follows, because the key came from the row.
        SqlConnection.Close()

      End Using

    Catch threadEx As Threading.ThreadAbortException
      ' Thread aborts are rethrown with their original type.
      Throw

    Catch ex As Exception
      ' Other failures are wrapped with the table name and the original exception as
      ' InnerException, like the other insert methods.
      Throw New ApplicationException( _
      "clsRalbetoDbCompanyContact.Insert: Error inserting record to table """ & _
      "CompanyContact" & """: " & ex.Message, ex)

    End Try

  End Sub ' InsertManualKeys

#End Region ' Insert Methods

End Class ' clsRalbetoDbCompanyContact
