' Writes one Producer row to SQL Server through four shared routines. All four build the same
' parameterised INSERT; they differ in where the values come from and how fldProducerID is
' handled. InsertManualKeys and InsertAutoKeys read each value from a clsDrProducer row by the
' field-name constants, while the two Insert overloads take one argument per column and turn
' Nothing into SQL NULL for the optional columns. InsertManualKeys opens and closes its own
' connection from Connection.PcsConnectionString; the other three run on a connection the caller
' passes in, which must already be open. The key is either sent explicitly or left to the database
' and then read back with SELECT @@Identity on the same connection, and any failure other than a
' thread abort is rethrown as an ApplicationException that keeps the original as its inner
' exception.
Option Strict On

Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports System.Runtime.InteropServices

Partial Friend NotInheritable Class clsDbProducer

#Region "Field Name Constants"

#End Region

#Region "Typed DataRow Class"

#End Region

#Region "Shared Methods"

  ' *********************************************************************
  '  InsertManualKeys
  '
  ' Notes:	Table does not have auto-increment keys.  Explicit values must be provided for the following fields:
  '		fldProducerID
  '		fldProducerCode
  '		fldProducerName
  '		fldProducerAddress
  '		fldProducerCity
  '		fldProducerState
  '		fldProducerTel
  '		fldProducerFax
  '		fldPRoducerEmail
  '		fldProducerWeb
  '		fldProducerContact1
  '		fldProducerContact2
  '		fldProducerActive
  '		fldProducerABN
  '		fldProducerAttacheCode
  '		fldProducerMSALicenseNumber
  '		fldProducerPostcode
  '		fldProducerPICCode
  '		fldProducerTaxExempt
  '		fldProducerFile
  '		fldProducerLevyBioExempt
  ' *********************************************************************
  Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbProducer.clsDrProducer)

    ' Runs as one batch: identity insert is switched on for [Producer] so the explicit
    ' fldProducerID is accepted, the row is inserted, then it is switched off again so later
    ' inserts on the session get generated keys. SQL Server allows IDENTITY_INSERT on for only one
    ' table per session at a time, which is why it is turned off inside the same command rather
    ' than left on.
    Const strINSERTsql As String = "SET IDENTITY_INSERT [Producer] ON; INSERT INTO [Producer] ([fldProducerID], [fldProducerCode], [fldProducerName], " & _
     "[fldProducerAddress], " & _
     "[fldProducerCity], " & _
     "[fldProducerState], " & _
     "[fldProducerTel], " & _
     "[fldProducerFax], " & _
     "[fldPRoducerEmail], " & _
     "[fldProducerWeb], " & _
     "[fldProducerContact1], " & _
     "[fldProducerContact2], " & _
     "[fldProducerActive], " & _
     "[fldProducerABN], " & _
     "[fldProducerAttacheCode], " & _
     "[fldProducerMSALicenseNumber], " & _
     "[fldProducerPostcode], " & _
     "[fldProducerPICCode], " & _
     "[fldProducerTaxExempt], " & _
     "[fldProducerFile], " & _
     "[fldProducerLevyBioExempt]) " & _
     "VALUES (@fldProducerID, @fldProducerCode, @fldProducerName, " & _
     "@fldProducerAddress, " & _
     "@fldProducerCity, " & _
     "@fldProducerState, " & _
     "@fldProducerTel, " & _
     "@fldProducerFax, " & _
     "@fldPRoducerEmail, " & _
     "@fldProducerWeb, " & _
     "@fldProducerContact1, " & _
     "@fldProducerContact2, " & _
     "@fldProducerActive, " & _
     "@fldProducerABN, " & _
     "@fldProducerAttacheCode, " & _
     "@fldProducerMSALicenseNumber, " & _
     "@fldProducerPostcode, " & _
     "@fldProducerPICCode, " & _
     "@fldProducerTaxExempt, " & _
     "@fldProducerFile, " & _
     "@fldProducerLevyBioExempt); SET IDENTITY_INSERT [Producer] OFF"

    ' Errors from opening the connection, binding parameters or executing the batch all reach the
    ' handlers at the end of this method.
    Try

      ' The connection is created and disposed here rather than passed in, so this routine can be
      ' called without the caller holding any open connection.
      Using clsConnection As New SqlConnection(Connection.PcsConnectionString)
        ' Opened before the command is built; the Using block disposes it even if the insert
        ' throws.
        clsConnection.Open()

        ' The command and its parameters are disposed at its End Using, before the connection is
        ' closed.
        Using ComSqlInsert As New SqlCommand(strINSERTsql, clsConnection)
          ' The timeout is in seconds; an insert that runs longer raises a SqlException, which the
          ' general handler wraps.
          ComSqlInsert.CommandTimeout = 30
          ' Each value is read by column name from the typed row. A DataRow returns DBNull.Value
          ' for a null column, so null fields reach the database as SQL NULL without the Nothing
          ' checks the Insert overloads need. The SqlDbType given (BigInt, VarChar, Bit) fixes how
          ' each value is sent, so a row value that cannot convert to it fails when the command
          ' runs.
          ComSqlInsert.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = drRow(FieldNamefldProducerID)
          ComSqlInsert.Parameters.Add("@fldProducerCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerCode)
          ComSqlInsert.Parameters.Add("@fldProducerName", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerName)
          ComSqlInsert.Parameters.Add("@fldProducerAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerAddress)
          ComSqlInsert.Parameters.Add("@fldProducerCity", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerCity)
          ComSqlInsert.Parameters.Add("@fldProducerState", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerState)
          ComSqlInsert.Parameters.Add("@fldProducerTel", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerTel)
          ComSqlInsert.Parameters.Add("@fldProducerFax", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerFax)
          ComSqlInsert.Parameters.Add("@fldPRoducerEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldPRoducerEmail)
          ComSqlInsert.Parameters.Add("@fldProducerWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerWeb)
          ComSqlInsert.Parameters.Add("@fldProducerContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerContact1)
          ComSqlInsert.Parameters.Add("@fldProducerContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerContact2)
          ' Bit columns take the row's Boolean as stored; a null in the row is sent as NULL like
          ' the text columns.
          ComSqlInsert.Parameters.Add("@fldProducerActive", SqlDbType.Bit).Value = drRow(FieldNamefldProducerActive)
          ComSqlInsert.Parameters.Add("@fldProducerABN", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerABN)
          ComSqlInsert.Parameters.Add("@fldProducerAttacheCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerAttacheCode)
          ComSqlInsert.Parameters.Add("@fldProducerMSALicenseNumber", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerMSALicenseNumber)
          ComSqlInsert.Parameters.Add("@fldProducerPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerPostcode)
          ComSqlInsert.Parameters.Add("@fldProducerPICCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerPICCode)
          ComSqlInsert.Parameters.Add("@fldProducerTaxExempt", SqlDbType.Bit).Value = drRow(FieldNamefldProducerTaxExempt)
          ComSqlInsert.Parameters.Add("@fldProducerFile", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerFile)
          ComSqlInsert.Parameters.Add("@fldProducerLevyBioExempt", SqlDbType.Bit).Value = drRow(FieldNamefldProducerLevyBioExempt)

          ' Success is judged only by the absence of an exception; a key or constraint violation
          ' surfaces as a SqlException and is wrapped below.
          ComSqlInsert.ExecuteNonQuery()
        End Using

        ' Disposing at End Using would also close the connection; on the success path the explicit
        ' Close changes nothing.
        clsConnection.Close()

      End Using

    Catch ex As Threading.ThreadAbortException
      ' A thread abort is rethrown unchanged so the general handler below does not wrap it into an
      ' ApplicationException.
      Throw

    Catch ex As Exception

      ' Callers see ApplicationException whatever the cause; the provider's message is appended to
      ' the text and the original exception is kept as InnerException, with its error details and
      ' stack.
      Throw New System.ApplicationException("clsDbProducer.Insert: Error inserting record to table """ & "Producer" & """: " & ex.Message, ex)

    End Try


  End Sub

  ''' <summary>
  ''' Inserts a new producer, lets the database generate fldProducerID and returns that generated
  ''' value. scConnection must already be open; this function neither opens nor closes it, so the
  ''' caller controls its lifetime and can make several calls in one session.
  ''' </summary>
  Friend Shared Function Insert(ByVal scConnection As SqlConnection, _
  ByVal strfldProducerCode As String, _
  ByVal strfldProducerName As String, _
  ByVal strfldProducerAddress As String, _
  ByVal strfldProducerCity As String, _
  ByVal strfldProducerState As String, _
  ByVal strfldProducerTel As String, _
  ByVal strfldProducerFax As String, _
  ByVal strfldPRoducerEmail As String, _
  ByVal strfldProducerWeb As String, _
  ByVal strfldProducerContact1 As String, _
  ByVal strfldProducerContact2 As String, _
  ByVal blnfldProducerActive As Boolean, _
  ByVal strfldProducerABN As String, _
  ByVal strfldProducerAttacheCode As String, _
  ByVal strfldProducerMSALicenseNumber As String, _
  ByVal strfldProducerPostcode As String, _
  ByVal strfldProducerPICCode As String, _
  ByVal blnfldProducerTaxExempt As Boolean?, _
  ByVal strfldProducerFile As String, _
  ByVal blnfldProducerLevyBioExempt As Boolean?) _
   As Long

    ' fldProducerID is absent from both the column list and the VALUES list, so SQL Server assigns
    ' it from the column's identity.
    Const strINSERTsql As String = "INSERT INTO [Producer] ([fldProducerCode], [fldProducerName], " & _
     "[fldProducerAddress], " & _
     "[fldProducerCity], " & _
     "[fldProducerState], " & _
     "[fldProducerTel], " & _
     "[fldProducerFax], " & _
     "[fldPRoducerEmail], " & _
     "[fldProducerWeb], " & _
     "[fldProducerContact1], " & _
     "[fldProducerContact2], " & _
     "[fldProducerActive], " & _
     "[fldProducerABN], " & _
     "[fldProducerAttacheCode], " & _
     "[fldProducerMSALicenseNumber], " & _
     "[fldProducerPostcode], " & _
     "[fldProducerPICCode], " & _
     "[fldProducerTaxExempt], " & _
     "[fldProducerFile], " & _
     "[fldProducerLevyBioExempt]) " & _
     "VALUES (@fldProducerCode, @fldProducerName, " & _
     "@fldProducerAddress, " & _
     "@fldProducerCity, " & _
     "@fldProducerState, " & _
     "@fldProducerTel, " & _
     "@fldProducerFax, " & _
     "@fldPRoducerEmail, " & _
     "@fldProducerWeb, " & _
     "@fldProducerContact1, " & _
     "@fldProducerContact2, " & _
     "@fldProducerActive, " & _
     "@fldProducerABN, " & _
     "@fldProducerAttacheCode, " & _
     "@fldProducerMSALicenseNumber, " & _
     "@fldProducerPostcode, " & _
     "@fldProducerPICCode, " & _
     "@fldProducerTaxExempt, " & _
     "@fldProducerFile, " & _
     "@fldProducerLevyBioExempt)"

    Try

      ' The command uses the caller's connection, so it runs in that session and under that
      ' session's settings.
      Using ComSqlInsert As New SqlCommand(strINSERTsql, scConnection)
        ComSqlInsert.CommandTimeout = 30

        ' Nothing is replaced by DBNull.Value explicitly because a parameter whose Value is
        ' Nothing is treated as not supplied and the server rejects the statement; DBNull sends a
        ' real NULL.
        If strfldProducerCode Is Nothing Then
          ComSqlInsert.Parameters.Add("@fldProducerCode", SqlDbType.VarChar).Value = DBNull.Value
        Else
          ComSqlInsert.Parameters.Add("@fldProducerCode", SqlDbType.VarChar).Value = strfldProducerCode
        End If

        ' The ten text columns from Name through Contact2 have no Nothing check, so callers must
        ' pass a string (an empty string is fine) for each of them; Nothing here leaves the
        ' parameter without a value and the insert fails.
        ComSqlInsert.Parameters.Add("@fldProducerName", SqlDbType.VarChar).Value = strfldProducerName
        ComSqlInsert.Parameters.Add("@fldProducerAddress", SqlDbType.VarChar).Value = strfldProducerAddress
        ComSqlInsert.Parameters.Add("@fldProducerCity", SqlDbType.VarChar).Value = strfldProducerCity
        ComSqlInsert.Parameters.Add("@fldProducerState", SqlDbType.VarChar).Value = strfldProducerState
        ComSqlInsert.Parameters.Add("@fldProducerTel", SqlDbType.VarChar).Value = strfldProducerTel
        ComSqlInsert.Parameters.Add("@fldProducerFax", SqlDbType.VarChar).Value = strfldProducerFax
        ComSqlInsert.Parameters.Add("@fldPRoducerEmail", SqlDbType.VarChar).Value = strfldPRoducerEmail
        ComSqlInsert.Parameters.Add("@fldProducerWeb", SqlDbType.VarChar).Value = strfldProducerWeb
        ComSqlInsert.Parameters.Add("@fldProducerContact1", SqlDbType.VarChar).Value = strfldProducerContact1
        ComSqlInsert.Parameters.Add("@fldProducerContact2", SqlDbType.VarChar).Value = strfldProducerContact2
        ' blnfldProducerActive is a plain Boolean and always has a value; the two Boolean?
        ' arguments further down are the only flags that can be stored as NULL.
        ComSqlInsert.Parameters.Add("@fldProducerActive", SqlDbType.Bit).Value = blnfldProducerActive

        If strfldProducerABN Is Nothing Then
          ComSqlInsert.Parameters.Add("@fldProducerABN", SqlDbType.VarChar).Value = DBNull.Value
        Else
          ComSqlInsert.Parameters.Add("@fldProducerABN", SqlDbType.VarChar).Value = strfldProducerABN
        End If

        If strfldProducerAttacheCode Is Nothing Then
          ComSqlInsert.Parameters.Add("@fldProducerAttacheCode", SqlDbType.VarChar).Value = DBNull.Value
        Else
          ComSqlInsert.Parameters.Add("@fldProducerAttacheCode", SqlDbType.VarChar).Value = strfldProducerAttacheCode
        End If

        If strfldProducerMSALicenseNumber Is Nothing Then
          ComSqlInsert.Parameters.Add("@fldProducerMSALicenseNumber", SqlDbType.VarChar).Value = DBNull.Value
        Else
          ComSqlInsert.Parameters.Add("@fldProducerMSALicenseNumber", SqlDbType.VarChar).Value = strfldProducerMSALicenseNumber
        End If

        If strfldProducerPostcode Is Nothing Then
          ComSqlInsert.Parameters.Add("@fldProducerPostcode", SqlDbType.VarChar).Value = DBNull.Value
        Else
          ComSqlInsert.Parameters.Add("@fldProducerPostcode", SqlDbType.VarChar).Value = strfldProducerPostcode
        End If

        If strfldProducerPICCode Is Nothing Then
          ComSqlInsert.Parameters.Add("@fldProducerPICCode", SqlDbType.VarChar).Value = DBNull.Value
        Else
          ComSqlInsert.Parameters.Add("@fldProducerPICCode", SqlDbType.VarChar).Value = strfldProducerPICCode
        End If

        ' A Boolean? that has a value boxes to its underlying Boolean when assigned to the Object
        ' Value, so the parameter receives True or False; only an empty nullable becomes DBNull.
        If blnfldProducerTaxExempt Is Nothing Then
          ComSqlInsert.Parameters.Add("@fldProducerTaxExempt", SqlDbType.Bit).Value = DBNull.Value
        Else
          ComSqlInsert.Parameters.Add("@fldProducerTaxExempt", SqlDbType.Bit).Value = blnfldProducerTaxExempt
        End If

        If strfldProducerFile Is Nothing Then
          ComSqlInsert.Parameters.Add("@fldProducerFile", SqlDbType.VarChar).Value = DBNull.Value
        Else
          ComSqlInsert.Parameters.Add("@fldProducerFile", SqlDbType.VarChar).Value = strfldProducerFile
        End If

        If blnfldProducerLevyBioExempt Is Nothing Then
          ComSqlInsert.Parameters.Add("@fldProducerLevyBioExempt", SqlDbType.Bit).Value = DBNull.Value
        Else
          ComSqlInsert.Parameters.Add("@fldProducerLevyBioExempt", SqlDbType.Bit).Value = blnfldProducerLevyBioExempt
        End If

        ' This must complete before the identity query below, because @@Identity reports the value
        ' that this insert generated.
        ComSqlInsert.ExecuteNonQuery()
      End Using

      Dim lngReturnValue As Long

      ' @@Identity gives the last identity value generated on this connection, so it must run on
      ' scConnection straight after the insert; a query on any other connection would not see it.
      Using ComSqlId As New SqlCommand("SELECT @@Identity", scConnection)
        ComSqlId.CommandTimeout = 30
        ' ExecuteScalar returns the identity as a boxed Decimal, and CLng converts it, so 1205D
        ' becomes 1205L. If no identity value exists, the scalar is DBNull and CLng throws
        ' InvalidCastException, which is wrapped below like any other failure.
        lngReturnValue = CLng(ComSqlId.ExecuteScalar())
      End Using

      ' The return value is the database-generated key of the row just inserted, ready for the
      ' caller to store or use as a foreign key.
      Return lngReturnValue

    Catch ex As Threading.ThreadAbortException
      ' The same thread-abort pass-through as in InsertManualKeys, kept ahead of the general
      ' handler so the more specific Catch matches first.
      Throw

    Catch ex As Exception

      Throw New System.ApplicationException("clsDbProducer.Insert: Error inserting record to table """ & "Producer" & """: " & ex.Message, ex)

    End Try


  End Function

  ''' <summary>
  ''' Inserts a producer with a key chosen by the caller, on a connection the caller owns and has
  ''' opened. It returns nothing because the key is already known. The argument order and the
  ''' Nothing handling match the Function overload, with the key added right after the connection.
  ''' </summary>
  Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal lngfldProducerID As Int64, _
  ByVal strfldProducerCode As String, _
  ByVal strfldProducerName As String, _
  ByVal strfldProducerAddress As String, _
  ByVal strfldProducerCity As String, _
  ByVal strfldProducerState As String, _
  ByVal strfldProducerTel As String, _
  ByVal strfldProducerFax As String, _
  ByVal strfldPRoducerEmail As String, _
  ByVal strfldProducerWeb As String, _
  ByVal strfldProducerContact1 As String, _
  ByVal strfldProducerContact2 As String, _
  ByVal blnfldProducerActive As Boolean, _
  ByVal strfldProducerABN As String, _
  ByVal strfldProducerAttacheCode As String, _
  ByVal strfldProducerMSALicenseNumber As String, _
  ByVal strfldProducerPostcode As String, _
  ByVal strfldProducerPICCode As String, _
  ByVal blnfldProducerTaxExempt As Boolean?, _
  ByVal strfldProducerFile As String, _
  ByVal blnfldProducerLevyBioExempt As Boolean?)


    ' Unlike InsertManualKeys, this statement does not switch IDENTITY_INSERT on. SQL Server
    ' therefore accepts the explicit identity value for fldProducerID only if the caller's session
    ' already has IDENTITY_INSERT on for [Producer]; otherwise the insert raises a SqlException.
    Const strINSERTsql As String = "INSERT INTO [Producer] ([fldProducerID], [fldProducerCode], [fldProducerName], " & _
     "[fldProducerAddress], " & _
     "[fldProducerCity], " & _
     "[fldProducerState], " & _
     "[fldProducerTel], " & _
     "[fldProducerFax], " & _
     "[fldPRoducerEmail], " & _
     "[fldProducerWeb], " & _
     "[fldProducerContact1], " & _
     "[fldProducerContact2], " & _
     "[fldProducerActive], " & _
     "[fldProducerABN], " & _
     "[fldProducerAttacheCode], " & _
     "[fldProducerMSALicenseNumber], " & _
     "[fldProducerPostcode], " & _
     "[fldProducerPICCode], " & _
     "[fldProducerTaxExempt], " & _
     "[fldProducerFile], " & _
     "[fldProducerLevyBioExempt]) " & _
     "VALUES (@fldProducerID, @fldProducerCode, @fldProducerName, " & _
     "@fldProducerAddress, " & _
     "@fldProducerCity, " & _
     "@fldProducerState, " & _
     "@fldProducerTel, " & _
     "@fldProducerFax, " & _
     "@fldPRoducerEmail, " & _
     "@fldProducerWeb, " & _
     "@fldProducerContact1, " & _
     "@fldProducerContact2, " & _
     "@fldProducerActive, " & _
     "@fldProducerABN, " & _
     "@fldProducerAttacheCode, " & _
     "@fldProducerMSALicenseNumber, " & _
     "@fldProducerPostcode, " & _
     "@fldProducerPICCode, " & _
     "@fldProducerTaxExempt, " & _
     "@fldProducerFile, " & _
     "@fldProducerLevyBioExempt)"

    Try

      Using ComSqlInsert As New SqlCommand(strINSERTsql, scConnection)
        ComSqlInsert.CommandTimeout = 30
        ' An Int64 maps directly to BigInt, so any Long key is sent without conversion.
        ComSqlInsert.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = lngfldProducerID


        ' The same Nothing-to-DBNull rule as in the Function overload; when a column is added,
        ' both overloads and their SQL text need the same change.
        If strfldProducerCode Is Nothing Then
          ComSqlInsert.Parameters.Add("@fldProducerCode", SqlDbType.VarChar).Value = DBNull.Value
        Else
          ComSqlInsert.Parameters.Add("@fldProducerCode", SqlDbType.VarChar).Value = strfldProducerCode
        End If

        ' As in the Function overload, these ten text columns are passed as given, and Nothing is
        ' not turned into NULL here either.
        ComSqlInsert.Parameters.Add("@fldProducerName", SqlDbType.VarChar).Value = strfldProducerName
        ComSqlInsert.Parameters.Add("@fldProducerAddress", SqlDbType.VarChar).Value = strfldProducerAddress
        ComSqlInsert.Parameters.Add("@fldProducerCity", SqlDbType.VarChar).Value = strfldProducerCity
        ComSqlInsert.Parameters.Add("@fldProducerState", SqlDbType.VarChar).Value = strfldProducerState
        ComSqlInsert.Parameters.Add("@fldProducerTel", SqlDbType.VarChar).Value = strfldProducerTel
        ComSqlInsert.Parameters.Add("@fldProducerFax", SqlDbType.VarChar).Value = strfldProducerFax
        ComSqlInsert.Parameters.Add("@fldPRoducerEmail", SqlDbType.VarChar).Value = strfldPRoducerEmail
        ComSqlInsert.Parameters.Add("@fldProducerWeb", SqlDbType.VarChar).Value = strfldProducerWeb
        ComSqlInsert.Parameters.Add("@fldProducerContact1", SqlDbType.VarChar).Value = strfldProducerContact1
        ComSqlInsert.Parameters.Add("@fldProducerContact2", SqlDbType.VarChar).Value = strfldProducerContact2
        ComSqlInsert.Parameters.Add("@fldProducerActive", SqlDbType.Bit).Value = blnfldProducerActive


        If strfldProducerABN Is Nothing Then
          ComSqlInsert.Parameters.Add("@fldProducerABN", SqlDbType.VarChar).Value = DBNull.Value
        Else
          ComSqlInsert.Parameters.Add("@fldProducerABN", SqlDbType.VarChar).Value = strfldProducerABN
        End If

        If strfldProducerAttacheCode Is Nothing Then
          ComSqlInsert.Parameters.Add("@fldProducerAttacheCode", SqlDbType.VarChar).Value = DBNull.Value
        Else
          ComSqlInsert.Parameters.Add("@fldProducerAttacheCode", SqlDbType.VarChar).Value = strfldProducerAttacheCode
        End If

        If strfldProducerMSALicenseNumber Is Nothing Then
          ComSqlInsert.Parameters.Add("@fldProducerMSALicenseNumber", SqlDbType.VarChar).Value = DBNull.Value
        Else
          ComSqlInsert.Parameters.Add("@fldProducerMSALicenseNumber", SqlDbType.VarChar).Value = strfldProducerMSALicenseNumber
        End If

        If strfldProducerPostcode Is Nothing Then
          ComSqlInsert.Parameters.Add("@fldProducerPostcode", SqlDbType.VarChar).Value = DBNull.Value
        Else
          ComSqlInsert.Parameters.Add("@fldProducerPostcode", SqlDbType.VarChar).Value = strfldProducerPostcode
        End If

        If strfldProducerPICCode Is Nothing Then
          ComSqlInsert.Parameters.Add("@fldProducerPICCode", SqlDbType.VarChar).Value = DBNull.Value
        Else
          ComSqlInsert.Parameters.Add("@fldProducerPICCode", SqlDbType.VarChar).Value = strfldProducerPICCode
        End If

        If blnfldProducerTaxExempt Is Nothing Then
          ComSqlInsert.Parameters.Add("@fldProducerTaxExempt", SqlDbType.Bit).Value = DBNull.Value
        Else
          ComSqlInsert.Parameters.Add("@fldProducerTaxExempt", SqlDbType.Bit).Value = blnfldProducerTaxExempt
        End If

        If strfldProducerFile Is Nothing Then
          ComSqlInsert.Parameters.Add("@fldProducerFile", SqlDbType.VarChar).Value = DBNull.Value
        Else
          ComSqlInsert.Parameters.Add("@fldProducerFile", SqlDbType.VarChar).Value = strfldProducerFile
        End If

        If blnfldProducerLevyBioExempt Is Nothing Then
          ComSqlInsert.Parameters.Add("@fldProducerLevyBioExempt", SqlDbType.Bit).Value = DBNull.Value
        Else
          ComSqlInsert.Parameters.Add("@fldProducerLevyBioExempt", SqlDbType.Bit).Value = blnfldProducerLevyBioExempt
        End If

        ' No identity is read back because the caller supplied the key.
        ComSqlInsert.ExecuteNonQuery()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      ' The message matches the Function overload's, so the inner exception and the call stack are
      ' what tell the two overloads apart.
      Throw New System.ApplicationException("clsDbProducer.Insert: Error inserting record to table """ & "Producer" & """: " & ex.Message, ex)

    End Try


  End Sub

  ' *********************************************************************
  '  InsertAutoKeys
  '
  ' Notes:	Table has auto-increment keys.  Value for fldProducerID will be generated by the database when inserted.
  '		It will be returned into drRow when inserted
  ' *********************************************************************
  Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbProducer.clsDrProducer)

    ' The column and parameter order matches the Insert function, with fldProducerID left out so
    ' the database generates it.
    Const strINSERTsql As String = "INSERT INTO [Producer] ([fldProducerCode], [fldProducerName], " & _
     "[fldProducerAddress], " & _
     "[fldProducerCity], " & _
     "[fldProducerState], " & _
     "[fldProducerTel], " & _
     "[fldProducerFax], " & _
     "[fldPRoducerEmail], " & _
     "[fldProducerWeb], " & _
     "[fldProducerContact1], " & _
     "[fldProducerContact2], " & _
     "[fldProducerActive], " & _
     "[fldProducerABN], " & _
     "[fldProducerAttacheCode], " & _
     "[fldProducerMSALicenseNumber], " & _
     "[fldProducerPostcode], " & _
     "[fldProducerPICCode], " & _
     "[fldProducerTaxExempt], " & _
     "[fldProducerFile], " & _
     "[fldProducerLevyBioExempt]) " & _
     "VALUES (@fldProducerCode, @fldProducerName, " & _
     "@fldProducerAddress, " & _
     "@fldProducerCity, " & _
     "@fldProducerState, " & _
     "@fldProducerTel, " & _
     "@fldProducerFax, " & _
     "@fldPRoducerEmail, " & _
     "@fldProducerWeb, " & _
     "@fldProducerContact1, " & _
     "@fldProducerContact2, " & _
     "@fldProducerActive, " & _
     "@fldProducerABN, " & _
     "@fldProducerAttacheCode, " & _
     "@fldProducerMSALicenseNumber, " & _
     "@fldProducerPostcode, " & _
     "@fldProducerPICCode, " & _
     "@fldProducerTaxExempt, " & _
     "@fldProducerFile, " & _
     "@fldProducerLevyBioExempt)"


    Try

      ' Runs on the caller's open connection, unlike InsertManualKeys, which opens its own.
      Using ComSqlInsert As New SqlCommand(strINSERTsql, scConnection)
        ComSqlInsert.CommandTimeout = 30
        ' Values are read from drRow as objects, so a DBNull in the row is sent as NULL and no
        ' per-field Nothing checks are needed, unlike the argument-based Insert overloads.
        ComSqlInsert.Parameters.Add("@fldProducerCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerCode)
        ComSqlInsert.Parameters.Add("@fldProducerName", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerName)
        ComSqlInsert.Parameters.Add("@fldProducerAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerAddress)
        ComSqlInsert.Parameters.Add("@fldProducerCity", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerCity)
        ComSqlInsert.Parameters.Add("@fldProducerState", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerState)
        ComSqlInsert.Parameters.Add("@fldProducerTel", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerTel)
        ComSqlInsert.Parameters.Add("@fldProducerFax", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerFax)
        ComSqlInsert.Parameters.Add("@fldPRoducerEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldPRoducerEmail)
        ComSqlInsert.Parameters.Add("@fldProducerWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerWeb)
        ComSqlInsert.Parameters.Add("@fldProducerContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerContact1)
        ComSqlInsert.Parameters.Add("@fldProducerContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerContact2)
        ComSqlInsert.Parameters.Add("@fldProducerActive", SqlDbType.Bit).Value = drRow(FieldNamefldProducerActive)
        ComSqlInsert.Parameters.Add("@fldProducerABN", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerABN)
        ComSqlInsert.Parameters.Add("@fldProducerAttacheCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerAttacheCode)
        ComSqlInsert.Parameters.Add("@fldProducerMSALicenseNumber", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerMSALicenseNumber)
        ComSqlInsert.Parameters.Add("@fldProducerPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerPostcode)
        ComSqlInsert.Parameters.Add("@fldProducerPICCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerPICCode)
        ComSqlInsert.Parameters.Add("@fldProducerTaxExempt", SqlDbType.Bit).Value = drRow(FieldNamefldProducerTaxExempt)
        ComSqlInsert.Parameters.Add("@fldProducerFile", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerFile)
        ComSqlInsert.Parameters.Add("@fldProducerLevyBioExempt", SqlDbType.Bit).Value = drRow(FieldNamefldProducerLevyBioExempt)

        ' The identity read below depends on this insert having just run on the same connection.
        ComSqlInsert.ExecuteNonQuery()

      End Using

      ' *****************************************************************
      '  Obtain auto-generated unique serial key value
      ' *****************************************************************
      Using ComSqlId As New SqlCommand("SELECT @@Identity", scConnection)
        ComSqlId.CommandTimeout = 30
        ' The generated key is written into drRow's fldProducerID column, so after the call the
        ' caller's row carries the database key. If the insert throws, this line is never reached
        ' and drRow keeps whatever ID it had before.
        drRow(FieldNamefldProducerID) = ComSqlId.ExecuteScalar()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      ' Only this routine's message names InsertAutoKeys; the other three all report Insert, so a
      ' logged message points to this method directly.
      Throw New System.ApplicationException("clsDbProducer.InsertAutoKeys: Error inserting record to table """ & "Producer" & """: " & ex.Message, ex)

    End Try


  End Sub

#End Region


End Class
