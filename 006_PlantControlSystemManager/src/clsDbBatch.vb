' Writes rows into the SQL Server table Batch using parameterised INSERT statements, with one pair
' of constants per column giving its name and SqlDbType. The methods take column values either as
' arguments or from a clsDbBatch.clsDrBatch row. They either let the server generate fldBatchID or
' supply it themselves inside a SET IDENTITY_INSERT ON/OFF batch. The auto-key variants read the
' new key back with SELECT @@Identity on the same connection as the INSERT, because that value is
' tracked per session. Most methods open and dispose their own connection from
' Connection.PcsConnectionString, while one Insert overload runs on an already open connection
' owned by the caller. Every failure except a thread abort is rethrown as an ApplicationException
' that wraps the original.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBatch

#Region " Class clsDbBatch : Data Access Code for table ""Batch"" "

  '  internal data constants for accessing table "Batch" -----------------------

  Public Const FieldNamefldBatchID As String = "fldBatchID"
  ''' <summary>
  ''' fldBatchID is the identity key. The auto-key methods leave it out of the column list and read
  ''' it back after the INSERT, while the manual-key methods send it explicitly. The parameter types
  ''' in the methods below are written out literally rather than taken from these FieldType
  ''' constants, so a type change has to be made both here and in every Parameters.Add call.
  ''' </summary>
  Public Const FieldTypefldBatchID As System.Data.SqlDbType = System.Data.SqlDbType.BigInt

  ''' <summary>
  ''' The row-based methods look up each value with drRow.Item and these FieldName constants.
  ''' Renaming a column therefore means changing the constant and also the literal SQL text and
  ''' parameter names in each method.
  ''' </summary>
  Public Const FieldNamefldBatchNo As String = "fldBatchNo"
  Public Const FieldTypefldBatchNo As System.Data.SqlDbType = System.Data.SqlDbType.BigInt

  Public Const FieldNamefldBatchDate As String = "fldBatchDate"
  ''' <summary>
  ''' A DateTime parameter must lie within the SQL Server datetime range, which starts long after
  ''' Date.MinValue. An uninitialised Date passed for this column makes the command fail, and the
  ''' error surfaces as the wrapped ApplicationException.
  ''' </summary>
  Public Const FieldTypefldBatchDate As System.Data.SqlDbType = System.Data.SqlDbType.DateTime

  Public Const FieldNamefldBatchDescription As String = "fldBatchDescription"
  Public Const FieldTypefldBatchDescription As System.Data.SqlDbType = System.Data.SqlDbType.VarChar

  Public Const FieldNamefldBatchComment As String = "fldBatchComment"
  Public Const FieldTypefldBatchComment As System.Data.SqlDbType = System.Data.SqlDbType.VarChar

  Public Const FieldNamefldBatchService As String = "fldBatchService"
  Public Const FieldTypefldBatchService As System.Data.SqlDbType = System.Data.SqlDbType.Bit

  Public Const FieldNamefldSpecieCode As String = "fldSpecieCode"
  ''' <summary>
  ''' SmallInt matches the Int16 argument type, so the species code is limited to -32768 through
  ''' 32767 before it ever reaches the server.
  ''' </summary>
  Public Const FieldTypefldSpecieCode As System.Data.SqlDbType = System.Data.SqlDbType.SmallInt

  Public Const FieldNamefldBatchCount As String = "fldBatchCount"
  Public Const FieldTypefldBatchCount As System.Data.SqlDbType = System.Data.SqlDbType.Int

  Public Const FieldNamefldBatchWeight As String = "fldBatchWeight"
  ''' <summary>
  ''' Weight is sent as Money, which keeps four decimal places, while freight and overheads use
  ''' Decimal. Precision beyond four places in a weight value is not stored.
  ''' </summary>
  Public Const FieldTypefldBatchWeight As System.Data.SqlDbType = System.Data.SqlDbType.Money

  Public Const FieldNamefldBatchProcessed As String = "fldBatchProcessed"
  Public Const FieldTypefldBatchProcessed As System.Data.SqlDbType = System.Data.SqlDbType.Bit

  Public Const FieldNamefldBatchFreight As String = "fldBatchFreight"
  Public Const FieldTypefldBatchFreight As System.Data.SqlDbType = System.Data.SqlDbType.Decimal

  Public Const FieldNamefldBatchLocationID As String = "fldBatchLocationID"
  Public Const FieldTypefldBatchLocationID As System.Data.SqlDbType = System.Data.SqlDbType.BigInt

  Public Const FieldNamefldBatchColour As String = "fldBatchColour"
  Public Const FieldTypefldBatchColour As System.Data.SqlDbType = System.Data.SqlDbType.Int

  Public Const FieldNamefldBatchActive As String = "fldBatchActive"
  Public Const FieldTypefldBatchActive As System.Data.SqlDbType = System.Data.SqlDbType.Bit

  Public Const FieldNamefldBatchOperator As String = "fldBatchOperator"
  Public Const FieldTypefldBatchOperator As System.Data.SqlDbType = System.Data.SqlDbType.VarChar

  Public Const FieldNamefldBatchOverheads As String = "fldBatchOverheads"
  Public Const FieldTypefldBatchOverheads As System.Data.SqlDbType = System.Data.SqlDbType.Decimal

#Region " CRUD : public Insert() method for table ""Batch"" "

  ''' <summary>
  ''' Inserts a record into the "Batch" table.
  ''' </summary>
  Friend Shared Function Insert(ByVal lngfldBatchNo As Long, _
                                ByVal dtfldBatchDate As Date, _
                                ByVal strfldBatchDescription As String, _
                                ByVal strfldBatchComment As String, _
                                ByVal blnfldBatchService As Boolean, _
                                ByVal shtfldSpecieCode As Int16, _
                                ByVal intfldBatchCount As Int32, _
                                ByVal decfldBatchWeight As Decimal, _
                                ByVal blnfldBatchProcessed As Boolean, _
                                ByVal decfldBatchFreight As Decimal, _
                                ByVal lngfldBatchLocationID As System.Nullable(Of Long), _
                                ByVal intfldBatchColour As System.Nullable(Of Int32), _
                                ByVal blnfldBatchActive As System.Nullable(Of Boolean), _
                                ByVal strfldBatchOperator As String, _
                                ByVal decfldBatchOverheads As System.Nullable(Of Decimal)) _
                                As Long

    ' The column list and the VALUES list must stay in the same order, because SQL Server pairs
    ' them by position. Each @name is then bound to a Parameters.Add call by name, not by
    ' position. fldBatchID is absent so that the server assigns the identity value.
    Dim strSql As String
    strSql = _
            "INSERT INTO [Batch] (" & _
            "[fldBatchNo], " & _
            "[fldBatchDate], " & _
            "[fldBatchDescription], " & _
            "[fldBatchComment], " & _
            "[fldBatchService], " & _
            "[fldSpecieCode], " & _
            "[fldBatchCount], " & _
            "[fldBatchWeight], " & _
            "[fldBatchProcessed], " & _
            "[fldBatchFreight], " & _
            "[fldBatchLocationID], " & _
            "[fldBatchColour], " & _
            "[fldBatchActive], " & _
            "[fldBatchOperator], " & _
            "[fldBatchOverheads]" & _
            ") VALUES (" & _
            "@fldBatchNo, " & _
            "@fldBatchDate, " & _
            "@fldBatchDescription, " & _
            "@fldBatchComment, " & _
            "@fldBatchService, " & _
            "@fldSpecieCode, " & _
            "@fldBatchCount, " & _
            "@fldBatchWeight, " & _
            "@fldBatchProcessed, " & _
            "@fldBatchFreight, " & _
            "@fldBatchLocationID, " & _
            "@fldBatchColour, " & _
            "@fldBatchActive, " & _
            "@fldBatchOperator, " & _
            "@fldBatchOverheads" & _
            ")"

    Try
      ' Each call opens its own connection from the shared connection string and disposes it at
      ' End Using. The INSERT and the identity read below must both run inside this one Using
      ' block so that they share a session.
      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          ' Thirty seconds is the same value SqlCommand uses when no timeout is set; stating it
          ' keeps the limit visible next to the identity read, which uses the same figure.
          scCommand.CommandTimeout = 30

          ' One SqlParameter variable is reused for every column. Each Add call creates a fresh
          ' parameter on the command, and the assignment only keeps a handle long enough to set
          ' its Value.
          Dim prmField As SqlParameter
          ' The non-nullable arguments are assigned directly with no Nothing check. The two string
          ' arguments for description and comment therefore have to be real strings; only the
          ' Operator string further down is mapped to NULL when it is Nothing.
          prmField = scCommand.Parameters.Add("@fldBatchNo", System.Data.SqlDbType.BigInt)
          prmField.Value = lngfldBatchNo

          prmField = scCommand.Parameters.Add("@fldBatchDate", System.Data.SqlDbType.DateTime)
          prmField.Value = dtfldBatchDate

          prmField = scCommand.Parameters.Add("@fldBatchDescription", System.Data.SqlDbType.VarChar)
          prmField.Value = strfldBatchDescription

          prmField = scCommand.Parameters.Add("@fldBatchComment", System.Data.SqlDbType.VarChar)
          prmField.Value = strfldBatchComment

          prmField = scCommand.Parameters.Add("@fldBatchService", System.Data.SqlDbType.Bit)
          prmField.Value = blnfldBatchService

          prmField = scCommand.Parameters.Add("@fldSpecieCode", System.Data.SqlDbType.SmallInt)
          prmField.Value = shtfldSpecieCode

          prmField = scCommand.Parameters.Add("@fldBatchCount", System.Data.SqlDbType.Int)
          prmField.Value = intfldBatchCount

          prmField = scCommand.Parameters.Add("@fldBatchWeight", System.Data.SqlDbType.Money)
          ' Weight goes out as Money while the Decimal argument may carry more digits. The column
          ' keeps four decimal places, so finer fractions do not survive the round trip.
          prmField.Value = decfldBatchWeight

          prmField = scCommand.Parameters.Add("@fldBatchProcessed", System.Data.SqlDbType.Bit)
          prmField.Value = blnfldBatchProcessed

          prmField = scCommand.Parameters.Add("@fldBatchFreight", System.Data.SqlDbType.Decimal)
          prmField.Value = decfldBatchFreight

          ' For a Nullable argument, Is Nothing tests whether it has a value. Without a value the
          ' parameter is set to DBNull.Value so the column receives SQL NULL; otherwise the boxed
          ' Long is sent. For example, Nothing stores NULL and 42 stores 42. Both branches add the
          ' same parameter name and type, and only the value differs, so exactly one
          ' @fldBatchLocationID is always registered.
          If lngfldBatchLocationID Is Nothing Then
            prmField = scCommand.Parameters.Add("@fldBatchLocationID", System.Data.SqlDbType.BigInt)
            prmField.Value = DBNull.Value
          Else
            prmField = scCommand.Parameters.Add("@fldBatchLocationID", System.Data.SqlDbType.BigInt)
            prmField.Value = lngfldBatchLocationID
          End If

          If intfldBatchColour Is Nothing Then
            prmField = scCommand.Parameters.Add("@fldBatchColour", System.Data.SqlDbType.Int)
            prmField.Value = DBNull.Value
          Else
            prmField = scCommand.Parameters.Add("@fldBatchColour", System.Data.SqlDbType.Int)
            prmField.Value = intfldBatchColour
          End If

          If blnfldBatchActive Is Nothing Then
            prmField = scCommand.Parameters.Add("@fldBatchActive", System.Data.SqlDbType.Bit)
            prmField.Value = DBNull.Value
          Else
            prmField = scCommand.Parameters.Add("@fldBatchActive", System.Data.SqlDbType.Bit)
            prmField.Value = blnfldBatchActive
          End If

          ' Only Nothing becomes NULL here. An empty string is sent as an empty varchar, so
          ' callers that want NULL for a blank operator must pass Nothing.
          If strfldBatchOperator Is Nothing Then
            prmField = scCommand.Parameters.Add("@fldBatchOperator", System.Data.SqlDbType.VarChar)
            prmField.Value = DBNull.Value
          Else
            prmField = scCommand.Parameters.Add("@fldBatchOperator", System.Data.SqlDbType.VarChar)
            prmField.Value = strfldBatchOperator
          End If

          If decfldBatchOverheads Is Nothing Then
            prmField = scCommand.Parameters.Add("@fldBatchOverheads", System.Data.SqlDbType.Decimal)
            prmField.Value = DBNull.Value
          Else
            prmField = scCommand.Parameters.Add("@fldBatchOverheads", System.Data.SqlDbType.Decimal)
            prmField.Value = decfldBatchOverheads
          End If

          ' The INSERT must complete before the identity query runs. @@Identity reports the last
          ' identity value generated in this session, so reading it earlier would return a
          ' previous value or NULL.
          scCommand.ExecuteNonQuery()

        End Using

        '   assign autokey result
        Using acCommand As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
          ' The identity query is a separate command on the still-open connection. Putting it on a
          ' new connection would start a different session, and the key of this insert would not
          ' be visible there.
          acCommand.CommandTimeout = 30

          ' @@Identity comes back as a numeric value, and CType converts it to the Long return
          ' value. For example, a new key of 1057 arrives as Decimal 1057 and is returned as 1057.
          ' This relies on the INSERT above being the last identity-generating statement on the
          ' session. If the result is NULL, the conversion throws and the error is reported
          ' through the catch below.
          Insert = CType(acCommand.ExecuteScalar, Long)
        End Using

        ' Disposing the connection at End Using would also close it. That disposal is what
        ' releases the connection when an exception skips this line.
        scConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      ' A ThreadAbortException is rethrown unchanged so that it is not disguised as a data error
      ' by the general handler below.
      Throw
    Catch ex As Exception
      ' Any other failure is wrapped with the method and table name prepended to the message. The
      ' original exception is kept as InnerException, so callers can still inspect the
      ' SqlException behind it.
      Throw New ApplicationException("clsDbBatch.Insert: Error " & _
                                     "inserting record to table ""Batch"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' This overload is told apart from the auto-key Insert by its leading fldBatchID argument and by
  ''' returning nothing. The caller chooses the key, so there is nothing to read back.
  ''' </summary>
  Friend Shared Sub Insert(ByVal lngfldBatchID As Long, _
                           ByVal lngfldBatchNo As Long, _
                           ByVal dtfldBatchDate As Date, _
                           ByVal strfldBatchDescription As String, _
                           ByVal strfldBatchComment As String, _
                           ByVal blnfldBatchService As Boolean, _
                           ByVal shtfldSpecieCode As Int16, _
                           ByVal intfldBatchCount As Int32, _
                           ByVal decfldBatchWeight As Decimal, _
                           ByVal blnfldBatchProcessed As Boolean, _
                           ByVal decfldBatchFreight As Decimal, _
                           ByVal lngfldBatchLocationID As System.Nullable(Of Long), _
                           ByVal intfldBatchColour As System.Nullable(Of Int32), _
                           ByVal blnfldBatchActive As System.Nullable(Of Boolean), _
                           ByVal strfldBatchOperator As String, _
                           ByVal decfldBatchOverheads As System.Nullable(Of Decimal))

    Dim strSql As String
    ' IDENTITY_INSERT is switched on and off within the same command text, so the setting applies
    ' only to this statement on this session. SQL Server allows it on one table per session at a
    ' time and requires rights to alter the table. An explicit key larger than the current
    ' identity value moves the identity forward: if the last generated key was 120 and 500 is
    ' inserted here, the next auto-key insert receives 501.
    strSql = _
            "SET IDENTITY_INSERT [Batch] ON; INSERT INTO [Batch] (" & _
            "[fldBatchID], " & _
            "[fldBatchNo], " & _
            "[fldBatchDate], " & _
            "[fldBatchDescription], " & _
            "[fldBatchComment], " & _
            "[fldBatchService], " & _
            "[fldSpecieCode], " & _
            "[fldBatchCount], " & _
            "[fldBatchWeight], " & _
            "[fldBatchProcessed], " & _
            "[fldBatchFreight], " & _
            "[fldBatchLocationID], " & _
            "[fldBatchColour], " & _
            "[fldBatchActive], " & _
            "[fldBatchOperator], " & _
            "[fldBatchOverheads]" & _
            ") VALUES (" & _
            "@fldBatchID, " & _
            "@fldBatchNo, " & _
            "@fldBatchDate, " & _
            "@fldBatchDescription, " & _
            "@fldBatchComment, " & _
            "@fldBatchService, " & _
            "@fldSpecieCode, " & _
            "@fldBatchCount, " & _
            "@fldBatchWeight, " & _
            "@fldBatchProcessed, " & _
            "@fldBatchFreight, " & _
            "@fldBatchLocationID, " & _
            "@fldBatchColour, " & _
            "@fldBatchActive, " & _
            "@fldBatchOperator, " & _
            "@fldBatchOverheads" & _
            "); SET IDENTITY_INSERT [Batch] OFF"

    Try
      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30

          Dim prmField As SqlParameter
          prmField = scCommand.Parameters.Add("@fldBatchID", System.Data.SqlDbType.BigInt)
          ' The key is sent as given. Whether a value already present in the table is rejected
          ' depends on constraints on the table, not on anything checked in this method.
          prmField.Value = lngfldBatchID

          prmField = scCommand.Parameters.Add("@fldBatchNo", System.Data.SqlDbType.BigInt)
          prmField.Value = lngfldBatchNo

          prmField = scCommand.Parameters.Add("@fldBatchDate", System.Data.SqlDbType.DateTime)
          prmField.Value = dtfldBatchDate

          prmField = scCommand.Parameters.Add("@fldBatchDescription", System.Data.SqlDbType.VarChar)
          prmField.Value = strfldBatchDescription

          prmField = scCommand.Parameters.Add("@fldBatchComment", System.Data.SqlDbType.VarChar)
          prmField.Value = strfldBatchComment

          prmField = scCommand.Parameters.Add("@fldBatchService", System.Data.SqlDbType.Bit)
          prmField.Value = blnfldBatchService

          prmField = scCommand.Parameters.Add("@fldSpecieCode", System.Data.SqlDbType.SmallInt)
          prmField.Value = shtfldSpecieCode

          prmField = scCommand.Parameters.Add("@fldBatchCount", System.Data.SqlDbType.Int)
          prmField.Value = intfldBatchCount

          prmField = scCommand.Parameters.Add("@fldBatchWeight", System.Data.SqlDbType.Money)
          prmField.Value = decfldBatchWeight

          prmField = scCommand.Parameters.Add("@fldBatchProcessed", System.Data.SqlDbType.Bit)
          prmField.Value = blnfldBatchProcessed

          prmField = scCommand.Parameters.Add("@fldBatchFreight", System.Data.SqlDbType.Decimal)
          prmField.Value = decfldBatchFreight

          If lngfldBatchLocationID Is Nothing Then
            prmField = scCommand.Parameters.Add("@fldBatchLocationID", System.Data.SqlDbType.BigInt)
            prmField.Value = DBNull.Value
          Else
            prmField = scCommand.Parameters.Add("@fldBatchLocationID", System.Data.SqlDbType.BigInt)
            prmField.Value = lngfldBatchLocationID
          End If

          If intfldBatchColour Is Nothing Then
            prmField = scCommand.Parameters.Add("@fldBatchColour", System.Data.SqlDbType.Int)
            prmField.Value = DBNull.Value
          Else
            prmField = scCommand.Parameters.Add("@fldBatchColour", System.Data.SqlDbType.Int)
            prmField.Value = intfldBatchColour
          End If

          If blnfldBatchActive Is Nothing Then
            prmField = scCommand.Parameters.Add("@fldBatchActive", System.Data.SqlDbType.Bit)
            prmField.Value = DBNull.Value
          Else
            prmField = scCommand.Parameters.Add("@fldBatchActive", System.Data.SqlDbType.Bit)
            prmField.Value = blnfldBatchActive
          End If

          If strfldBatchOperator Is Nothing Then
            prmField = scCommand.Parameters.Add("@fldBatchOperator", System.Data.SqlDbType.VarChar)
            prmField.Value = DBNull.Value
          Else
            prmField = scCommand.Parameters.Add("@fldBatchOperator", System.Data.SqlDbType.VarChar)
            prmField.Value = strfldBatchOperator
          End If

          If decfldBatchOverheads Is Nothing Then
            prmField = scCommand.Parameters.Add("@fldBatchOverheads", System.Data.SqlDbType.Decimal)
            prmField.Value = DBNull.Value
          Else
            prmField = scCommand.Parameters.Add("@fldBatchOverheads", System.Data.SqlDbType.Decimal)
            prmField.Value = decfldBatchOverheads
          End If

          ' No @@Identity query follows, because the caller supplied fldBatchID and already knows
          ' it.
          scCommand.ExecuteNonQuery()

        End Using

        scConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbBatch.Insert: Error " & _
                                     "inserting record to table ""Batch"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Inserts the values held in a clsDrBatch row and then writes the server-generated key back into
  ''' that same row's fldBatchID column. The caller's row object therefore carries the new key after
  ''' a successful call.
  ''' </summary>
  Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDbBatch.clsDrBatch)

    Dim strSql As String
    ' The column list matches the argument-based auto-key Insert. fldBatchID is left out here and
    ' filled in from @@Identity afterwards.
    strSql = _
            "INSERT INTO [Batch] (" & _
            "[fldBatchNo], " & _
            "[fldBatchDate], " & _
            "[fldBatchDescription], " & _
            "[fldBatchComment], " & _
            "[fldBatchService], " & _
            "[fldSpecieCode], " & _
            "[fldBatchCount], " & _
            "[fldBatchWeight], " & _
            "[fldBatchProcessed], " & _
            "[fldBatchFreight], " & _
            "[fldBatchLocationID], " & _
            "[fldBatchColour], " & _
            "[fldBatchActive], " & _
            "[fldBatchOperator], " & _
            "[fldBatchOverheads]" & _
            ") VALUES (" & _
            "@fldBatchNo, " & _
            "@fldBatchDate, " & _
            "@fldBatchDescription, " & _
            "@fldBatchComment, " & _
            "@fldBatchService, " & _
            "@fldSpecieCode, " & _
            "@fldBatchCount, " & _
            "@fldBatchWeight, " & _
            "@fldBatchProcessed, " & _
            "@fldBatchFreight, " & _
            "@fldBatchLocationID, " & _
            "@fldBatchColour, " & _
            "@fldBatchActive, " & _
            "@fldBatchOperator, " & _
            "@fldBatchOverheads" & _
            ")"

    Try
      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30

          Dim prmField As SqlParameter
          prmField = scCommand.Parameters.Add("@fldBatchNo", System.Data.SqlDbType.BigInt)
          ' Each value is whatever the row's Item returns for that column name, sent without
          ' conversion. A DBNull stored in the row therefore becomes SQL NULL directly, which is
          ' why this method has no Nothing checks.
          prmField.Value = drRow.Item(clsDbBatch.FieldNamefldBatchNo)

          prmField = scCommand.Parameters.Add("@fldBatchDate", System.Data.SqlDbType.DateTime)
          prmField.Value = drRow.Item(clsDbBatch.FieldNamefldBatchDate)

          prmField = scCommand.Parameters.Add("@fldBatchDescription", System.Data.SqlDbType.VarChar)
          prmField.Value = drRow.Item(clsDbBatch.FieldNamefldBatchDescription)

          prmField = scCommand.Parameters.Add("@fldBatchComment", System.Data.SqlDbType.VarChar)
          prmField.Value = drRow.Item(clsDbBatch.FieldNamefldBatchComment)

          prmField = scCommand.Parameters.Add("@fldBatchService", System.Data.SqlDbType.Bit)
          prmField.Value = drRow.Item(clsDbBatch.FieldNamefldBatchService)

          prmField = scCommand.Parameters.Add("@fldSpecieCode", System.Data.SqlDbType.SmallInt)
          prmField.Value = drRow.Item(clsDbBatch.FieldNamefldSpecieCode)

          prmField = scCommand.Parameters.Add("@fldBatchCount", System.Data.SqlDbType.Int)
          prmField.Value = drRow.Item(clsDbBatch.FieldNamefldBatchCount)

          prmField = scCommand.Parameters.Add("@fldBatchWeight", System.Data.SqlDbType.Money)
          prmField.Value = drRow.Item(clsDbBatch.FieldNamefldBatchWeight)

          prmField = scCommand.Parameters.Add("@fldBatchProcessed", System.Data.SqlDbType.Bit)
          prmField.Value = drRow.Item(clsDbBatch.FieldNamefldBatchProcessed)

          prmField = scCommand.Parameters.Add("@fldBatchFreight", System.Data.SqlDbType.Decimal)
          prmField.Value = drRow.Item(clsDbBatch.FieldNamefldBatchFreight)

          prmField = scCommand.Parameters.Add("@fldBatchLocationID", System.Data.SqlDbType.BigInt)
          ' The nullable columns need no special branch here, unlike the argument overloads,
          ' because the row already holds DBNull for a missing value.
          prmField.Value = drRow.Item(clsDbBatch.FieldNamefldBatchLocationID)

          prmField = scCommand.Parameters.Add("@fldBatchColour", System.Data.SqlDbType.Int)
          prmField.Value = drRow.Item(clsDbBatch.FieldNamefldBatchColour)

          prmField = scCommand.Parameters.Add("@fldBatchActive", System.Data.SqlDbType.Bit)
          prmField.Value = drRow.Item(clsDbBatch.FieldNamefldBatchActive)

          prmField = scCommand.Parameters.Add("@fldBatchOperator", System.Data.SqlDbType.VarChar)
          prmField.Value = drRow.Item(clsDbBatch.FieldNamefldBatchOperator)

          prmField = scCommand.Parameters.Add("@fldBatchOverheads", System.Data.SqlDbType.Decimal)
          prmField.Value = drRow.Item(clsDbBatch.FieldNamefldBatchOverheads)

          ' As in Insert, the INSERT has to finish on this connection before @@Identity is read
          ' below, or the key would belong to an earlier statement.
          scCommand.ExecuteNonQuery()

        End Using

        '   assign autokey result
        Using acCommand As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
          acCommand.CommandTimeout = 30

          Dim objID As Object = Nothing
          ' The scalar is kept as a plain Object rather than converted to Long, so the row
          ' receives the value exactly as the server returned it and any conversion is left to the
          ' row's column.
          objID = acCommand.ExecuteScalar
          ' This write-back is the only change the method makes to drRow. If the INSERT fails, the
          ' exception is raised before this point and the row's key is left as it was.
          drRow.Item(clsDbBatch.FieldNamefldBatchID) = objID
        End Using

        ' Dispose at End Using would close the connection as well; this explicit Close runs only
        ' on the success path.
        scConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' The message names InsertAutoKeys, so failures from the row-based auto-key path can be told
      ' apart from the argument-based Insert.
      Throw New ApplicationException("clsDbBatch.InsertAutoKeys: Error " & _
                                     "inserting record to table ""Batch"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Inserts a clsDrBatch row using the fldBatchID value already stored in the row, under
  ''' IDENTITY_INSERT. The row is only read, never modified.
  ''' </summary>
  Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbBatch.clsDrBatch)

    Dim strSql As String
    ' The same ON/INSERT/OFF batch as the manual-key Insert. The setting is switched off again
    ' within the same command text, so a later auto-key insert on the session is unaffected.
    strSql = _
            "SET IDENTITY_INSERT [Batch] ON; INSERT INTO [Batch] (" & _
            "[fldBatchID], " & _
            "[fldBatchNo], " & _
            "[fldBatchDate], " & _
            "[fldBatchDescription], " & _
            "[fldBatchComment], " & _
            "[fldBatchService], " & _
            "[fldSpecieCode], " & _
            "[fldBatchCount], " & _
            "[fldBatchWeight], " & _
            "[fldBatchProcessed], " & _
            "[fldBatchFreight], " & _
            "[fldBatchLocationID], " & _
            "[fldBatchColour], " & _
            "[fldBatchActive], " & _
            "[fldBatchOperator], " & _
            "[fldBatchOverheads]" & _
            ") VALUES (" & _
            "@fldBatchID, " & _
            "@fldBatchNo, " & _
            "@fldBatchDate, " & _
            "@fldBatchDescription, " & _
            "@fldBatchComment, " & _
            "@fldBatchService, " & _
            "@fldSpecieCode, " & _
            "@fldBatchCount, " & _
            "@fldBatchWeight, " & _
            "@fldBatchProcessed, " & _
            "@fldBatchFreight, " & _
            "@fldBatchLocationID, " & _
            "@fldBatchColour, " & _
            "@fldBatchActive, " & _
            "@fldBatchOperator, " & _
            "@fldBatchOverheads" & _
            "); SET IDENTITY_INSERT [Batch] OFF"

    Try
      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30

          Dim prmField As SqlParameter
          prmField = scCommand.Parameters.Add("@fldBatchID", System.Data.SqlDbType.BigInt)
          ' The key comes from the row, so the row's fldBatchID must already hold the intended
          ' value. A DBNull there is sent as NULL and has to be accepted or rejected by the table
          ' itself.
          prmField.Value = drRow.Item(clsDbBatch.FieldNamefldBatchID)

          prmField = scCommand.Parameters.Add("@fldBatchNo", System.Data.SqlDbType.BigInt)
          prmField.Value = drRow.Item(clsDbBatch.FieldNamefldBatchNo)

          prmField = scCommand.Parameters.Add("@fldBatchDate", System.Data.SqlDbType.DateTime)
          prmField.Value = drRow.Item(clsDbBatch.FieldNamefldBatchDate)

          prmField = scCommand.Parameters.Add("@fldBatchDescription", System.Data.SqlDbType.VarChar)
          prmField.Value = drRow.Item(clsDbBatch.FieldNamefldBatchDescription)

          prmField = scCommand.Parameters.Add("@fldBatchComment", System.Data.SqlDbType.VarChar)
          prmField.Value = drRow.Item(clsDbBatch.FieldNamefldBatchComment)

          prmField = scCommand.Parameters.Add("@fldBatchService", System.Data.SqlDbType.Bit)
          prmField.Value = drRow.Item(clsDbBatch.FieldNamefldBatchService)

          prmField = scCommand.Parameters.Add("@fldSpecieCode", System.Data.SqlDbType.SmallInt)
          prmField.Value = drRow.Item(clsDbBatch.FieldNamefldSpecieCode)

          prmField = scCommand.Parameters.Add("@fldBatchCount", System.Data.SqlDbType.Int)
          prmField.Value = drRow.Item(clsDbBatch.FieldNamefldBatchCount)

          prmField = scCommand.Parameters.Add("@fldBatchWeight", System.Data.SqlDbType.Money)
          prmField.Value = drRow.Item(clsDbBatch.FieldNamefldBatchWeight)

          prmField = scCommand.Parameters.Add("@fldBatchProcessed", System.Data.SqlDbType.Bit)
          prmField.Value = drRow.Item(clsDbBatch.FieldNamefldBatchProcessed)

          prmField = scCommand.Parameters.Add("@fldBatchFreight", System.Data.SqlDbType.Decimal)
          prmField.Value = drRow.Item(clsDbBatch.FieldNamefldBatchFreight)

          prmField = scCommand.Parameters.Add("@fldBatchLocationID", System.Data.SqlDbType.BigInt)
          prmField.Value = drRow.Item(clsDbBatch.FieldNamefldBatchLocationID)

          prmField = scCommand.Parameters.Add("@fldBatchColour", System.Data.SqlDbType.Int)
          prmField.Value = drRow.Item(clsDbBatch.FieldNamefldBatchColour)

          prmField = scCommand.Parameters.Add("@fldBatchActive", System.Data.SqlDbType.Bit)
          prmField.Value = drRow.Item(clsDbBatch.FieldNamefldBatchActive)

          prmField = scCommand.Parameters.Add("@fldBatchOperator", System.Data.SqlDbType.VarChar)
          prmField.Value = drRow.Item(clsDbBatch.FieldNamefldBatchOperator)

          prmField = scCommand.Parameters.Add("@fldBatchOverheads", System.Data.SqlDbType.Decimal)
          prmField.Value = drRow.Item(clsDbBatch.FieldNamefldBatchOverheads)

          ' No identity read follows, because the key was supplied from the row.
          scCommand.ExecuteNonQuery()

        End Using

        scConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' The wrapped message carries the original exception's text and keeps it as InnerException,
      ' matching the other insert methods.
      Throw New ApplicationException("clsDbBatch.Insert: Error " & _
                                     "inserting record to table ""Batch"": " & ex.Message, ex)
    End Try
  End Sub

  Friend Shared Function Insert(ByVal scConnection As SqlConnection, _
                                ByVal lngfldBatchNo As Long, _
                                ByVal dtfldBatchDate As Date, _
                                ByVal strfldBatchDescription As String, _
                                ByVal strfldBatchComment As String, _
                                ByVal blnfldBatchService As Boolean, _
                                ByVal shtfldSpecieCode As Int16, _
                                ByVal intfldBatchCount As Int32, _
                                ByVal decfldBatchWeight As Decimal, _
                                ByVal blnfldBatchProcessed As Boolean, _
                                ByVal decfldBatchFreight As Decimal, _
                                ByVal lngfldBatchLocationID As System.Nullable(Of Long), _
                                ByVal intfldBatchColour As System.Nullable(Of Int32), _
                                ByVal blnfldBatchActive As System.Nullable(Of Boolean), _
                                ByVal strfldBatchOperator As String, _
                                ByVal decfldBatchOverheads As System.Nullable(Of Decimal)) _
                                As Long

    Dim strSql As String
    strSql = _
            "INSERT INTO [Batch] (" & _
            "[fldBatchNo], " & _
            "[fldBatchDate], " & _
            "[fldBatchDescription], " & _
            "[fldBatchComment], " & _
            "[fldBatchService], " & _
            "[fldSpecieCode], " & _
            "[fldBatchCount], " & _
            "[fldBatchWeight], " & _
            "[fldBatchProcessed], " & _
            "[fldBatchFreight], " & _
            "[fldBatchLocationID], " & _
            "[fldBatchColour], " & _
            "[fldBatchActive], " & _
            "[fldBatchOperator], " & _
            "[fldBatchOverheads]" & _
            ") VALUES (" & _
            "@fldBatchNo, " & _
            "@fldBatchDate, " & _
            "@fldBatchDescription, " & _
            "@fldBatchComment, " & _
            "@fldBatchService, " & _
            "@fldSpecieCode, " & _
            "@fldBatchCount, " & _
            "@fldBatchWeight, " & _
            "@fldBatchProcessed, " & _
            "@fldBatchFreight, " & _
            "@fldBatchLocationID, " & _
            "@fldBatchColour, " & _
            "@fldBatchActive, " & _
            "@fldBatchOperator, " & _
            "@fldBatchOverheads" & _
            ")"

    Try
      ' Only the command is disposed here. The connection stays open for the caller after the
      ' method returns, whether it succeeds or fails.
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30

        Dim prmField As SqlParameter
        prmField = scCommand.Parameters.Add("@fldBatchNo", System.Data.SqlDbType.BigInt)
        prmField.Value = lngfldBatchNo

        prmField = scCommand.Parameters.Add("@fldBatchDate", System.Data.SqlDbType.DateTime)
        prmField.Value = dtfldBatchDate

        prmField = scCommand.Parameters.Add("@fldBatchDescription", System.Data.SqlDbType.VarChar)
        prmField.Value = strfldBatchDescription

        prmField = scCommand.Parameters.Add("@fldBatchComment", System.Data.SqlDbType.VarChar)
        prmField.Value = strfldBatchComment

        prmField = scCommand.Parameters.Add("@fldBatchService", System.Data.SqlDbType.Bit)
        prmField.Value = blnfldBatchService

        prmField = scCommand.Parameters.Add("@fldSpecieCode", System.Data.SqlDbType.SmallInt)
        prmField.Value = shtfldSpecieCode

        prmField = scCommand.Parameters.Add("@fldBatchCount", System.Data.SqlDbType.Int)
        prmField.Value = intfldBatchCount

        prmField = scCommand.Parameters.Add("@fldBatchWeight", System.Data.SqlDbType.Money)
        prmField.Value = decfldBatchWeight

        prmField = scCommand.Parameters.Add("@fldBatchProcessed", System.Data.SqlDbType.Bit)
        prmField.Value = blnfldBatchProcessed

        prmField = scCommand.Parameters.Add("@fldBatchFreight", System.Data.SqlDbType.Decimal)
        prmField.Value = decfldBatchFreight

        If lngfldBatchLocationID Is Nothing Then
          prmField = scCommand.Parameters.Add("@fldBatchLocationID", System.Data.SqlDbType.BigInt)
          prmField.Value = DBNull.Value
        Else
          prmField = scCommand.Parameters.Add("@fldBatchLocationID", System.Data.SqlDbType.BigInt)
          prmField.Value = lngfldBatchLocationID
        End If

        If intfldBatchColour Is Nothing Then
          prmField = scCommand.Parameters.Add("@fldBatchColour", System.Data.SqlDbType.Int)
          prmField.Value = DBNull.Value
        Else
          prmField = scCommand.Parameters.Add("@fldBatchColour", System.Data.SqlDbType.Int)
          prmField.Value = intfldBatchColour
        End If

        If blnfldBatchActive Is Nothing Then
          prmField = scCommand.Parameters.Add("@fldBatchActive", System.Data.SqlDbType.Bit)
          prmField.Value = DBNull.Value
        Else
          prmField = scCommand.Parameters.Add("@fldBatchActive", System.Data.SqlDbType.Bit)
          prmField.Value = blnfldBatchActive
        End If

        If strfldBatchOperator Is Nothing Then
          prmField = scCommand.Parameters.Add("@fldBatchOperator", System.Data.SqlDbType.VarChar)
          prmField.Value = DBNull.Value
        Else
          prmField = scCommand.Parameters.Add("@fldBatchOperator", System.Data.SqlDbType.VarChar)
          prmField.Value = strfldBatchOperator
        End If

        If decfldBatchOverheads Is Nothing Then
          prmField = scCommand.Parameters.Add("@fldBatchOverheads", System.Data.SqlDbType.Decimal)
          prmField.Value = DBNull.Value
        Else
          prmField = scCommand.Parameters.Add("@fldBatchOverheads", System.Data.SqlDbType.Decimal)
          prmField.Value = decfldBatchOverheads
        End If

        ' The INSERT runs on the caller's session, which is the same session the identity query
        ' below relies on.
        scCommand.ExecuteNonQuery()

      End Using

      '   assign autokey result
      Using acCommand As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
        ' The identity query reuses the caller's connection for the same reason the self-contained
        ' Insert reuses its own: a different connection would be a different session.
        acCommand.CommandTimeout = 30

        ' The numeric @@Identity value is converted to Long exactly as in the self-contained
        ' Insert. If nothing generated an identity on this session, the NULL result fails the
        ' conversion and is reported through the catch below.
        Insert = CType(acCommand.ExecuteScalar, Long)
      End Using
    Catch ex As System.Threading.ThreadAbortException
      ' The thread abort is rethrown as is, so the caller's connection handling sees the real
      ' cause.
      Throw
    Catch ex As Exception
      ' Wrapping leaves the connection open in whatever state the failure left it. The caller that
      ' owns it decides whether to keep using it or dispose it.
      Throw New ApplicationException("clsDbBatch.Insert: Error " & _
                                     "inserting record to table ""Batch"": " & ex.Message, ex)
    End Try
  End Function


#End Region  '   CRUD : public Insert() method for table "Batch"

#End Region  '   Class clsDbBatch : Data Access Code for table "Batch"


End Class
