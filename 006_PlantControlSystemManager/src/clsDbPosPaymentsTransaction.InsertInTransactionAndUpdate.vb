Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbPosPaymentsTransaction

#Region "Table Field Names"

#End Region


  ' Insert

  ''' <summary>
  '''   Insert a new record in the PosPaymentsTransaction table with manually entered keys.
  ''' </summary>
  ''' <param name="scConnection">A valid SqlConnection.</param>
  ''' <param name="stTransaction">The SqlTransaction that this update will become part of.</param>
  ''' <param name="drRow">The clsDrPosPaymentsTransaction containing the values to insert.</param>
  ''' <remarks>
  '''   Raises exceptions.
  ''' </remarks>
  Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrPosPaymentsTransaction)

    ' The caller owns scConnection and stTransaction. The connection must already be open, and
    ' nothing is committed or rolled back here, so after a failure the caller decides whether to
    ' roll back.
    Dim strSQL As String

    Try

      ' Every column is written from drRow, the TransactionGuid key included. Nothing is generated
      ' by this statement, so the key must already be set on the row.
      strSQL = "" & _
      "INSERT INTO [PosPaymentsTransaction]" & _
                 " ([TransactionGuid]" & _
                 ", [TransactionSaleID]" & _
                 ", [TransactionPaymentID]" & _
                 ", [TransactionAmount]" & _
                 ", [TransactionAmount2]" & _
                 ", [TransactonReceipt]" & _
                 ", [TransactionRef]" & _
                 ", [TransactionAuthNo]" & _
                 ", [TransactionTimestamp]" & _
                 ", [TransactionReversed]" & _
                 ", [TransactionReversal]" & _
                 ", [TransactionReversalOf]" & _
                 ", [TransactionAmountRounded])" & _
          " VALUES" & _
                 " (@TransactionGuid" & _
                 ", @TransactionSaleID" & _
                 ", @TransactionPaymentID" & _
                 ", @TransactionAmount" & _
                 ", @TransactionAmount2" & _
                 ", @TransactonReceipt" & _
                 ", @TransactionRef" & _
                 ", @TransactionAuthNo" & _
                 ", @TransactionTimestamp" & _
                 ", @TransactionReversed" & _
                 ", @TransactionReversal" & _
                 ", @TransactionReversalOf" & _
                 ", @TransactionAmountRounded)" & _
              ""

      ' Passing stTransaction binds the command to the caller's transaction. ADO.NET rejects a
      ' command that has no transaction on a connection with a pending local transaction.
      Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)

        ' This is 30 seconds, the same value every method in this class uses.
        cmdCommand.CommandTimeout = 30

        ' Values go over exactly as drRow.Item returns them. Unlike the Update overloads that take
        ' separate values, nothing maps Nothing to DBNull.Value here.
        cmdCommand.Parameters.Add("@TransactionGuid", SqlDbType.UniqueIdentifier).Value = drRow.Item(FieldNameTransactionGuid)
        cmdCommand.Parameters.Add("@TransactionSaleID", SqlDbType.BigInt).Value = drRow.Item(FieldNameTransactionSaleID)
        cmdCommand.Parameters.Add("@TransactionPaymentID", SqlDbType.BigInt).Value = drRow.Item(FieldNameTransactionPaymentID)
        cmdCommand.Parameters.Add("@TransactionAmount", SqlDbType.Decimal).Value = drRow.Item(FieldNameTransactionAmount)
        cmdCommand.Parameters.Add("@TransactionAmount2", SqlDbType.Decimal).Value = drRow.Item(FieldNameTransactionAmount2)
        cmdCommand.Parameters.Add("@TransactonReceipt", SqlDbType.VarChar).Value = drRow.Item(FieldNameTransactonReceipt)
        cmdCommand.Parameters.Add("@TransactionRef", SqlDbType.VarChar).Value = drRow.Item(FieldNameTransactionRef)
        cmdCommand.Parameters.Add("@TransactionAuthNo", SqlDbType.VarChar).Value = drRow.Item(FieldNameTransactionAuthNo)
        cmdCommand.Parameters.Add("@TransactionTimestamp", SqlDbType.DateTime).Value = drRow.Item(FieldNameTransactionTimestamp)
        cmdCommand.Parameters.Add("@TransactionReversed", SqlDbType.Bit).Value = drRow.Item(FieldNameTransactionReversed)
        cmdCommand.Parameters.Add("@TransactionReversal", SqlDbType.Bit).Value = drRow.Item(FieldNameTransactionReversal)
        cmdCommand.Parameters.Add("@TransactionReversalOf", SqlDbType.UniqueIdentifier).Value = drRow.Item(FieldNameTransactionReversalOf)
        cmdCommand.Parameters.Add("@TransactionAmountRounded", SqlDbType.Decimal).Value = drRow.Item(FieldNameTransactionAmountRounded)

        cmdCommand.ExecuteNonQuery()

      End Using

    Catch saExc As ThreadAbortException

      ' This is rethrown as is, so callers see the abort itself rather than an
      ' ApplicationException wrapper. The runtime would raise it again at the end of the handler
      ' anyway.
      Throw

    Catch excError As Exception

      ' The original exception is kept as InnerException, so the SqlException number and details
      ' stay available to callers.
      Throw New ApplicationException("clsDbPosPaymentsTransaction.Insert: Error inserting record to table ""PosPaymentsTransaction"": " & excError.Message, excError)

    End Try

  End Sub

  ' Update

  ''' <summary>
  '''   Update a record in the PosPaymentsTransaction table.
  ''' </summary>
  ''' <param name="guidTransactionGuid">The primary key of the record to be updated.</param>
  ''' <param name="lngTransactionSaleID">The value to set in the TransactionSaleID column.</param>
  ''' <param name="lngTransactionPaymentID">The value to set in the TransactionPaymentID column.</param>
  ''' <param name="decTransactionAmount">The value to set in the TransactionAmount column.</param>
  ''' <param name="decTransactionAmount2">The value to set in the TransactionAmount2 column.</param>
  ''' <param name="strTransactonReceipt">The value to set in the TransactonReceipt column.</param>
  ''' <param name="strTransactionRef">The value to set in the TransactionRef column.</param>
  ''' <param name="strTransactionAuthNo">The value to set in the TransactionAuthNo column.</param>
  ''' <param name="dtTransactionTimestamp">The value to set in the TransactionTimestamp column.</param>
  ''' <param name="blnTransactionReversed">The value to set in the TransactionReversed column.</param>
  ''' <param name="blnTransactionReversal">The value to set in the TransactionReversal column.</param>
  ''' <param name="guidTransactionReversalOf">The value to set in the TransactionReversalOf column.</param>
  ''' <param name="decTransactionAmountRounded">The value to set in the TransactionAmountRounded column.</param>
  ''' <remarks>
  '''   Raises exceptions.
  ''' </remarks>
  Friend Shared Sub Update(ByVal guidTransactionGuid As System.Guid, ByVal lngTransactionSaleID As Long, ByVal lngTransactionPaymentID As Long, ByVal decTransactionAmount As Decimal, ByVal decTransactionAmount2 As System.Nullable(Of Decimal), ByVal strTransactonReceipt As String, ByVal strTransactionRef As String, ByVal strTransactionAuthNo As String, ByVal dtTransactionTimestamp As System.Nullable(Of Date), ByVal blnTransactionReversed As System.Nullable(Of Boolean), ByVal blnTransactionReversal As System.Nullable(Of Boolean), ByVal guidTransactionReversalOf As System.Nullable(Of Guid), ByVal decTransactionAmountRounded As System.Nullable(Of Decimal))

    ' Forms SQL update string
    Dim strSQL As String = "" & _
        "UPDATE [PosPaymentsTransaction]" & _
          " SET [TransactionSaleID] = @TransactionSaleID" & _
            ", [TransactionPaymentID] = @TransactionPaymentID" & _
            ", [TransactionAmount] = @TransactionAmount" & _
            ", [TransactionAmount2] = @TransactionAmount2" & _
            ", [TransactonReceipt] = @TransactonReceipt" & _
            ", [TransactionRef] = @TransactionRef" & _
            ", [TransactionAuthNo] = @TransactionAuthNo" & _
            ", [TransactionTimestamp] = @TransactionTimestamp" & _
            ", [TransactionReversed] = @TransactionReversed" & _
            ", [TransactionReversal] = @TransactionReversal" & _
            ", [TransactionReversalOf] = @TransactionReversalOf" & _
            ", [TransactionAmountRounded] = @TransactionAmountRounded" & _
        " WHERE [TransactionGuid] = @TransactionGuid" & _
        ""

    ' The affected-row count is not checked. A TransactionGuid that matches no row changes nothing
    ' and raises no error.
    Try

      ' Create a new connection
      Using scConnection As New SqlConnection(Connection.PcsConnectionString)

        ' A new connection is opened for each call and released by End Using even when the
        ' statement throws. Calls to this overload therefore never share a transaction.
        scConnection.Open()

        ' Create a new command
        Using cmdCommand As New SqlCommand(strSQL, scConnection)

          cmdCommand.CommandTimeout = 30

          ' Add values to parameters
          cmdCommand.Parameters.Add("@TransactionGuid", SqlDbType.UniqueIdentifier).Value = guidTransactionGuid
          cmdCommand.Parameters.Add("@TransactionSaleID", SqlDbType.BigInt).Value = lngTransactionSaleID
          cmdCommand.Parameters.Add("@TransactionPaymentID", SqlDbType.BigInt).Value = lngTransactionPaymentID
          cmdCommand.Parameters.Add("@TransactionAmount", SqlDbType.Decimal).Value = decTransactionAmount
          ' A Nullable with no value boxes to Nothing, and ADO.NET treats a parameter whose Value
          ' is Nothing as not supplied, so the statement would fail. DBNull.Value is what writes
          ' NULL. Every optional column below follows the same pattern.
          If decTransactionAmount2 Is Nothing Then
            cmdCommand.Parameters.Add("@TransactionAmount2", SqlDbType.Decimal).Value = DBNull.Value
          Else
            cmdCommand.Parameters.Add("@TransactionAmount2", SqlDbType.Decimal).Value = decTransactionAmount2
          End If
          ' Only Nothing becomes NULL; an empty string is stored as an empty string.
          If strTransactonReceipt Is Nothing Then
            cmdCommand.Parameters.Add("@TransactonReceipt", SqlDbType.VarChar).Value = DBNull.Value
          Else
            cmdCommand.Parameters.Add("@TransactonReceipt", SqlDbType.VarChar).Value = strTransactonReceipt
          End If
          If strTransactionRef Is Nothing Then
            cmdCommand.Parameters.Add("@TransactionRef", SqlDbType.VarChar).Value = DBNull.Value
          Else
            cmdCommand.Parameters.Add("@TransactionRef", SqlDbType.VarChar).Value = strTransactionRef
          End If
          If strTransactionAuthNo Is Nothing Then
            cmdCommand.Parameters.Add("@TransactionAuthNo", SqlDbType.VarChar).Value = DBNull.Value
          Else
            cmdCommand.Parameters.Add("@TransactionAuthNo", SqlDbType.VarChar).Value = strTransactionAuthNo
          End If
          If dtTransactionTimestamp Is Nothing Then
            cmdCommand.Parameters.Add("@TransactionTimestamp", SqlDbType.DateTime).Value = DBNull.Value
          Else
            ' SQL Server datetime starts at year 1753, so an earlier Date such as Date.MinValue
            ' fails when the command runs. Stored times are also rounded to steps of about 3 ms.
            cmdCommand.Parameters.Add("@TransactionTimestamp", SqlDbType.DateTime).Value = dtTransactionTimestamp
          End If
          If blnTransactionReversed Is Nothing Then
            cmdCommand.Parameters.Add("@TransactionReversed", SqlDbType.Bit).Value = DBNull.Value
          Else
            cmdCommand.Parameters.Add("@TransactionReversed", SqlDbType.Bit).Value = blnTransactionReversed
          End If
          If blnTransactionReversal Is Nothing Then
            cmdCommand.Parameters.Add("@TransactionReversal", SqlDbType.Bit).Value = DBNull.Value
          Else
            cmdCommand.Parameters.Add("@TransactionReversal", SqlDbType.Bit).Value = blnTransactionReversal
          End If
          If guidTransactionReversalOf Is Nothing Then
            cmdCommand.Parameters.Add("@TransactionReversalOf", SqlDbType.UniqueIdentifier).Value = DBNull.Value
          Else
            cmdCommand.Parameters.Add("@TransactionReversalOf", SqlDbType.UniqueIdentifier).Value = guidTransactionReversalOf
          End If
          If decTransactionAmountRounded Is Nothing Then
            cmdCommand.Parameters.Add("@TransactionAmountRounded", SqlDbType.Decimal).Value = DBNull.Value
          Else
            cmdCommand.Parameters.Add("@TransactionAmountRounded", SqlDbType.Decimal).Value = decTransactionAmountRounded
          End If

          ' Execute the statement
          cmdCommand.ExecuteNonQuery()

        End Using

        ' This line is reached only on success; End Using closes the connection on every path.
        scConnection.Close()

      End Using

    Catch saExc As ThreadAbortException

      Throw

    Catch excError As Exception

      Throw New ApplicationException("clsDbPosPaymentsTransaction.Update: Error updating record in table ""PosPaymentsTransaction"": " & excError.Message, excError)

    End Try

  End Sub


  ''' <summary>
  '''   Update a record in the PosPaymentsTransaction table.
  ''' </summary>
  ''' <param name="drRow">The record to update.</param>
  ''' <remarks>
  '''   Raises exceptions
  ''' </remarks>
  Friend Shared Sub Update(ByVal drRow As clsDrPosPaymentsTransaction)

    ' Forms SQL update string
    Dim strSQL As String = "" & _
        "UPDATE [PosPaymentsTransaction]" & _
          " SET [TransactionSaleID] = @TransactionSaleID" & _
            ", [TransactionPaymentID] = @TransactionPaymentID" & _
            ", [TransactionAmount] = @TransactionAmount" & _
            ", [TransactionAmount2] = @TransactionAmount2" & _
            ", [TransactonReceipt] = @TransactonReceipt" & _
            ", [TransactionRef] = @TransactionRef" & _
            ", [TransactionAuthNo] = @TransactionAuthNo" & _
            ", [TransactionTimestamp] = @TransactionTimestamp" & _
            ", [TransactionReversed] = @TransactionReversed" & _
            ", [TransactionReversal] = @TransactionReversal" & _
            ", [TransactionReversalOf] = @TransactionReversalOf" & _
            ", [TransactionAmountRounded] = @TransactionAmountRounded" & _
        " WHERE [TransactionGuid] = @TransactionGuid" & _
        ""

    ' Values pass unmapped from drRow. If drRow.Item returns Nothing for a column, ADO.NET treats
    ' that parameter as not supplied and the statement fails, so NULL columns need DBNull.Value in
    ' the row.
    Try

      ' Create a new connection
      Using scConnection As New SqlConnection(Connection.PcsConnectionString)

        scConnection.Open()

        ' Create a new command
        Using cmdCommand As New SqlCommand(strSQL, scConnection)

          cmdCommand.CommandTimeout = 30

          ' Add values to parameters
          cmdCommand.Parameters.Add("@TransactionGuid", SqlDbType.UniqueIdentifier).Value = drRow.Item(FieldNameTransactionGuid)
          ' Every column other than the key is overwritten from drRow, including columns the
          ' caller did not change.
          cmdCommand.Parameters.Add("@TransactionSaleID", SqlDbType.BigInt).Value = drRow.Item(FieldNameTransactionSaleID)
          cmdCommand.Parameters.Add("@TransactionPaymentID", SqlDbType.BigInt).Value = drRow.Item(FieldNameTransactionPaymentID)
          cmdCommand.Parameters.Add("@TransactionAmount", SqlDbType.Decimal).Value = drRow.Item(FieldNameTransactionAmount)
          cmdCommand.Parameters.Add("@TransactionAmount2", SqlDbType.Decimal).Value = drRow.Item(FieldNameTransactionAmount2)
          cmdCommand.Parameters.Add("@TransactonReceipt", SqlDbType.VarChar).Value = drRow.Item(FieldNameTransactonReceipt)
          cmdCommand.Parameters.Add("@TransactionRef", SqlDbType.VarChar).Value = drRow.Item(FieldNameTransactionRef)
          cmdCommand.Parameters.Add("@TransactionAuthNo", SqlDbType.VarChar).Value = drRow.Item(FieldNameTransactionAuthNo)
          cmdCommand.Parameters.Add("@TransactionTimestamp", SqlDbType.DateTime).Value = drRow.Item(FieldNameTransactionTimestamp)
          cmdCommand.Parameters.Add("@TransactionReversed", SqlDbType.Bit).Value = drRow.Item(FieldNameTransactionReversed)
          cmdCommand.Parameters.Add("@TransactionReversal", SqlDbType.Bit).Value = drRow.Item(FieldNameTransactionReversal)
          cmdCommand.Parameters.Add("@TransactionReversalOf", SqlDbType.UniqueIdentifier).Value = drRow.Item(FieldNameTransactionReversalOf)
          cmdCommand.Parameters.Add("@TransactionAmountRounded", SqlDbType.Decimal).Value = drRow.Item(FieldNameTransactionAmountRounded)

          ' Execute the statement
          cmdCommand.ExecuteNonQuery()

        End Using

        scConnection.Close()

      End Using

    Catch saExc As ThreadAbortException

      Throw

    Catch excError As Exception

      Throw New ApplicationException("clsDbPosPaymentsTransaction.Update: Error updating record in table ""PosPaymentsTransaction"": " & excError.Message, excError)

    End Try

  End Sub


  ''' <summary>
  '''   Update a record in the PosPaymentsTransaction table with defined list of parameters.
  ''' </summary>
  ''' <param name="guidTransactionGuid">The primary key of the record to be updated.</param>
  ''' <param name="aspParams">An array of SqlParameters. Use the naming convention @FieldName such that the parameter name minus the leading '@' can be used as the field name to be updated.</param>
  Friend Shared Sub Update(ByVal guidTransactionGuid As System.Guid, ByVal ParamArray aspParams() As SqlParameter)

    ' Only the columns named by aspParams are set; all other columns of the row keep their values.
    Dim strSQL As String
    Dim alParameterNames As New List(Of String)

    ' Forms SQL update string

    Try

      ' Names are checked before any connection is opened, so a bad name fails without touching
      ' the database. The ApplicationException thrown here is caught below and wrapped once more,
      ' so its text appears inside the outer message.
      For Each pParam As SqlParameter In aspParams
        ' Trim any leading '@' from parameter name
        If Not pParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                         "Parameter: " & pParam.ParameterName)
        End If
        ' The column name is the parameter name with its leading '@' removed, so "@TransactionRef"
        ' becomes "[TransactionRef] = @TransactionRef".
        alParameterNames.Add("[" & pParam.ParameterName.TrimStart("@"c) & "] = " & pParam.ParameterName)
      Next

      ' With an empty aspParams the SET list is empty and the text reads "SET  WHERE". The server
      ' rejects that, and the error arrives wrapped as an ApplicationException.
      strSQL = "" & _
        "UPDATE [PosPaymentsTransaction]" & _
          " SET " & String.Join(", ", alParameterNames.ToArray) & _
        " WHERE [TransactionGuid] = @TransactionGuid" & _
      ""

      ' Create a new connection
      Using scConnection As New SqlConnection(Connection.PcsConnectionString)

        ' A connection is opened for each call, as in the overloads above, and is closed by End
        ' Using on every path.
        scConnection.Open()

        ' Create a new command
        Using cmdCommand As New SqlCommand(strSQL, scConnection)

          ' "@TransactionGuid" is added below for the key, so it must not also appear in
          ' aspParams. After AddRange the caller's SqlParameter objects belong to this command's
          ' collection, and ADO.NET refuses to add the same instances to another command.
          cmdCommand.CommandTimeout = 30

          ' Add values to parameters
          cmdCommand.Parameters.Add("@TransactionGuid", SqlDbType.UniqueIdentifier).Value = guidTransactionGuid

          ' Add params
          cmdCommand.Parameters.AddRange(aspParams)

          ' Execute the statement
          cmdCommand.ExecuteNonQuery()

        End Using

        scConnection.Close()

      End Using

    Catch saExc As ThreadAbortException

      Throw

    Catch excError As Exception

      Throw New ApplicationException("clsDbPosPaymentsTransaction.Update: Error updating record in table ""PosPaymentsTransaction"": " & excError.Message, excError)

    End Try

  End Sub

  ''' <summary>
  '''   Update a record in the PosPaymentsTransaction table.
  ''' </summary>
  ''' <param name="scConnection">A valid SqlConnection.</param>
  ''' <param name="guidTransactionGuid">The primary key of the record to be updated.</param>
  ''' <param name="lngTransactionSaleID">The value to set in the TransactionSaleID column.</param>
  ''' <param name="lngTransactionPaymentID">The value to set in the TransactionPaymentID column.</param>
  ''' <param name="decTransactionAmount">The value to set in the TransactionAmount column.</param>
  ''' <param name="decTransactionAmount2">The value to set in the TransactionAmount2 column.</param>
  ''' <param name="strTransactonReceipt">The value to set in the TransactonReceipt column.</param>
  ''' <param name="strTransactionRef">The value to set in the TransactionRef column.</param>
  ''' <param name="strTransactionAuthNo">The value to set in the TransactionAuthNo column.</param>
  ''' <param name="dtTransactionTimestamp">The value to set in the TransactionTimestamp column.</param>
  ''' <param name="blnTransactionReversed">The value to set in the TransactionReversed column.</param>
  ''' <param name="blnTransactionReversal">The value to set in the TransactionReversal column.</param>
  ''' <param name="guidTransactionReversalOf">The value to set in the TransactionReversalOf column.</param>
  ''' <param name="decTransactionAmountRounded">The value to set in the TransactionAmountRounded column.</param>
  ''' <remarks>
  '''   Use this variant with a valid SqlConnection when you want to make multiple updates in the 
  '''   same transaction, or avoid the overhead of openning and closing the connection multiple times.
  ''' </remarks>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal guidTransactionGuid As System.Guid, ByVal lngTransactionSaleID As Long, ByVal lngTransactionPaymentID As Long, ByVal decTransactionAmount As Decimal, ByVal decTransactionAmount2 As System.Nullable(Of Decimal), ByVal strTransactonReceipt As String, ByVal strTransactionRef As String, ByVal strTransactionAuthNo As String, ByVal dtTransactionTimestamp As System.Nullable(Of Date), ByVal blnTransactionReversed As System.Nullable(Of Boolean), ByVal blnTransactionReversal As System.Nullable(Of Boolean), ByVal guidTransactionReversalOf As System.Nullable(Of Guid), ByVal decTransactionAmountRounded As System.Nullable(Of Decimal))

    ' Forms SQL update string
    Dim strSQL As String = "" & _
        "UPDATE [PosPaymentsTransaction]" & _
          " SET [TransactionSaleID] = @TransactionSaleID" & _
            ", [TransactionPaymentID] = @TransactionPaymentID" & _
            ", [TransactionAmount] = @TransactionAmount" & _
            ", [TransactionAmount2] = @TransactionAmount2" & _
            ", [TransactonReceipt] = @TransactonReceipt" & _
            ", [TransactionRef] = @TransactionRef" & _
            ", [TransactionAuthNo] = @TransactionAuthNo" & _
            ", [TransactionTimestamp] = @TransactionTimestamp" & _
            ", [TransactionReversed] = @TransactionReversed" & _
            ", [TransactionReversal] = @TransactionReversal" & _
            ", [TransactionReversalOf] = @TransactionReversalOf" & _
            ", [TransactionAmountRounded] = @TransactionAmountRounded" & _
        " WHERE [TransactionGuid] = @TransactionGuid" & _
        ""

    ' scConnection must already be open. It is neither opened nor closed here, so the caller keeps
    ' ownership and can run several statements on it without reopening.
    Try

      ' Create a new command
      Using cmdCommand As New SqlCommand(strSQL, scConnection)

        ' The affected-row count is not checked here either, so an unmatched TransactionGuid goes
        ' unnoticed.
        cmdCommand.CommandTimeout = 30

        ' Add values to parameters
        cmdCommand.Parameters.Add("@TransactionGuid", SqlDbType.UniqueIdentifier).Value = guidTransactionGuid
        cmdCommand.Parameters.Add("@TransactionSaleID", SqlDbType.BigInt).Value = lngTransactionSaleID
        cmdCommand.Parameters.Add("@TransactionPaymentID", SqlDbType.BigInt).Value = lngTransactionPaymentID
        cmdCommand.Parameters.Add("@TransactionAmount", SqlDbType.Decimal).Value = decTransactionAmount
        ' This uses the same Nothing-to-DBNull.Value mapping and the same datetime range as the
        ' overload that opens its own connection.
        If decTransactionAmount2 Is Nothing Then
          cmdCommand.Parameters.Add("@TransactionAmount2", SqlDbType.Decimal).Value = DBNull.Value
        Else
          cmdCommand.Parameters.Add("@TransactionAmount2", SqlDbType.Decimal).Value = decTransactionAmount2
        End If
        If strTransactonReceipt Is Nothing Then
          cmdCommand.Parameters.Add("@TransactonReceipt", SqlDbType.VarChar).Value = DBNull.Value
        Else
          cmdCommand.Parameters.Add("@TransactonReceipt", SqlDbType.VarChar).Value = strTransactonReceipt
        End If
        If strTransactionRef Is Nothing Then
          cmdCommand.Parameters.Add("@TransactionRef", SqlDbType.VarChar).Value = DBNull.Value
        Else
          cmdCommand.Parameters.Add("@TransactionRef", SqlDbType.VarChar).Value = strTransactionRef
        End If
        If strTransactionAuthNo Is Nothing Then
          cmdCommand.Parameters.Add("@TransactionAuthNo", SqlDbType.VarChar).Value = DBNull.Value
        Else
          cmdCommand.Parameters.Add("@TransactionAuthNo", SqlDbType.VarChar).Value = strTransactionAuthNo
        End If
        If dtTransactionTimestamp Is Nothing Then
          cmdCommand.Parameters.Add("@TransactionTimestamp", SqlDbType.DateTime).Value = DBNull.Value
        Else
          cmdCommand.Parameters.Add("@TransactionTimestamp", SqlDbType.DateTime).Value = dtTransactionTimestamp
        End If
        If blnTransactionReversed Is Nothing Then
          cmdCommand.Parameters.Add("@TransactionReversed", SqlDbType.Bit).Value = DBNull.Value
        Else
          cmdCommand.Parameters.Add("@TransactionReversed", SqlDbType.Bit).Value = blnTransactionReversed
        End If
        If blnTransactionReversal Is Nothing Then
          cmdCommand.Parameters.Add("@TransactionReversal", SqlDbType.Bit).Value = DBNull.Value
        Else
          cmdCommand.Parameters.Add("@TransactionReversal", SqlDbType.Bit).Value = blnTransactionReversal
        End If
        If guidTransactionReversalOf Is Nothing Then
          cmdCommand.Parameters.Add("@TransactionReversalOf", SqlDbType.UniqueIdentifier).Value = DBNull.Value
        Else
          cmdCommand.Parameters.Add("@TransactionReversalOf", SqlDbType.UniqueIdentifier).Value = guidTransactionReversalOf
        End If
        If decTransactionAmountRounded Is Nothing Then
          cmdCommand.Parameters.Add("@TransactionAmountRounded", SqlDbType.Decimal).Value = DBNull.Value
        Else
          cmdCommand.Parameters.Add("@TransactionAmountRounded", SqlDbType.Decimal).Value = decTransactionAmountRounded
        End If

        ' Execute the statement
        cmdCommand.ExecuteNonQuery()

      End Using

    Catch saExc As ThreadAbortException

      Throw

    Catch excError As Exception

      Throw New ApplicationException("clsDbPosPaymentsTransaction.Update: Error updating record in table ""PosPaymentsTransaction"": " & excError.Message, excError)

    End Try

  End Sub


  ''' <summary>
  '''   Update a record in the PosPaymentsTransaction table.
  ''' </summary>
  ''' <param name="scConnection">A valid SqlConnection.</param>
  ''' <param name="drRow">The record to update.</param>
  ''' <remarks>
  '''   Raises exceptions
  ''' </remarks>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrPosPaymentsTransaction)

    ' Forms SQL update string
    Dim strSQL As String = "" & _
        "UPDATE [PosPaymentsTransaction]" & _
          " SET [TransactionSaleID] = @TransactionSaleID" & _
            ", [TransactionPaymentID] = @TransactionPaymentID" & _
            ", [TransactionAmount] = @TransactionAmount" & _
            ", [TransactionAmount2] = @TransactionAmount2" & _
            ", [TransactonReceipt] = @TransactonReceipt" & _
            ", [TransactionRef] = @TransactionRef" & _
            ", [TransactionAuthNo] = @TransactionAuthNo" & _
            ", [TransactionTimestamp] = @TransactionTimestamp" & _
            ", [TransactionReversed] = @TransactionReversed" & _
            ", [TransactionReversal] = @TransactionReversal" & _
            ", [TransactionReversalOf] = @TransactionReversalOf" & _
            ", [TransactionAmountRounded] = @TransactionAmountRounded" & _
        " WHERE [TransactionGuid] = @TransactionGuid" & _
        ""

    ' The caller's open connection is used and left open. Values pass unmapped from drRow, so NULL
    ' columns need DBNull.Value in the row, as in the drRow overload above.
    Try

      ' Create a new command
      Using cmdCommand As New SqlCommand(strSQL, scConnection)

        cmdCommand.CommandTimeout = 30

        ' Add values to parameters
        cmdCommand.Parameters.Add("@TransactionGuid", SqlDbType.UniqueIdentifier).Value = drRow.Item(FieldNameTransactionGuid)
        ' Every non-key column is overwritten from drRow, whether or not the caller changed it.
        cmdCommand.Parameters.Add("@TransactionSaleID", SqlDbType.BigInt).Value = drRow.Item(FieldNameTransactionSaleID)
        cmdCommand.Parameters.Add("@TransactionPaymentID", SqlDbType.BigInt).Value = drRow.Item(FieldNameTransactionPaymentID)
        cmdCommand.Parameters.Add("@TransactionAmount", SqlDbType.Decimal).Value = drRow.Item(FieldNameTransactionAmount)
        cmdCommand.Parameters.Add("@TransactionAmount2", SqlDbType.Decimal).Value = drRow.Item(FieldNameTransactionAmount2)
        cmdCommand.Parameters.Add("@TransactonReceipt", SqlDbType.VarChar).Value = drRow.Item(FieldNameTransactonReceipt)
        cmdCommand.Parameters.Add("@TransactionRef", SqlDbType.VarChar).Value = drRow.Item(FieldNameTransactionRef)
        cmdCommand.Parameters.Add("@TransactionAuthNo", SqlDbType.VarChar).Value = drRow.Item(FieldNameTransactionAuthNo)
        cmdCommand.Parameters.Add("@TransactionTimestamp", SqlDbType.DateTime).Value = drRow.Item(FieldNameTransactionTimestamp)
        cmdCommand.Parameters.Add("@TransactionReversed", SqlDbType.Bit).Value = drRow.Item(FieldNameTransactionReversed)
        cmdCommand.Parameters.Add("@TransactionReversal", SqlDbType.Bit).Value = drRow.Item(FieldNameTransactionReversal)
        cmdCommand.Parameters.Add("@TransactionReversalOf", SqlDbType.UniqueIdentifier).Value = drRow.Item(FieldNameTransactionReversalOf)
        cmdCommand.Parameters.Add("@TransactionAmountRounded", SqlDbType.Decimal).Value = drRow.Item(FieldNameTransactionAmountRounded)

        ' Execute the statement
        cmdCommand.ExecuteNonQuery()

      End Using

    Catch saExc As ThreadAbortException

      Throw

    Catch excError As Exception

      Throw New ApplicationException("clsDbPosPaymentsTransaction.Update: Error updating record in table ""PosPaymentsTransaction"": " & excError.Message, excError)

    End Try

  End Sub


  ''' <summary>
  '''   Update a record in the PosPaymentsTransaction table with defined list of parameters.
  ''' </summary>
  ''' <param name="scConnection">A valid SqlConnection.</param>
  ''' <param name="guidTransactionGuid">The primary key of the record to be updated.</param>
  ''' <param name="aspParams">An array of SqlParameters. Use the naming convention @FieldName such that the parameter name minus the leading '@' can be used as the field name to be updated.</param>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal guidTransactionGuid As System.Guid, ByVal ParamArray aspParams() As SqlParameter)

    ' The same SET-list rules apply as in the ParamArray overload above, but on the caller's open
    ' connection, which stays open afterwards.
    Dim strSQL As String
    Dim alParameterNames As New List(Of String)

    ' Forms SQL update string

    Try

      ' Names are checked before the command is built, so a bad name sends nothing over the
      ' caller's connection.
      For Each pParam As SqlParameter In aspParams
        ' Trim any leading '@' from parameter name
        If Not pParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                         "Parameter: " & pParam.ParameterName)
        End If
        alParameterNames.Add("[" & pParam.ParameterName.TrimStart("@"c) & "] = " & pParam.ParameterName)
      Next

      strSQL = "" & _
        "UPDATE [PosPaymentsTransaction]" & _
          " SET " & String.Join(", ", alParameterNames.ToArray) & _
        " WHERE [TransactionGuid] = @TransactionGuid" & _
      ""

      ' Create a new command
      Using cmdCommand As New SqlCommand(strSQL, scConnection)

        ' "@TransactionGuid" is added below for the key and must not also appear in aspParams. The
        ' passed SqlParameter objects stay attached to this command's collection and cannot be
        ' added to another command.
        cmdCommand.CommandTimeout = 30

        ' Add values to parameters
        cmdCommand.Parameters.Add("@TransactionGuid", SqlDbType.UniqueIdentifier).Value = guidTransactionGuid

        ' Add params
        cmdCommand.Parameters.AddRange(aspParams)

        ' Execute the statement
        cmdCommand.ExecuteNonQuery()

      End Using

    Catch saExc As ThreadAbortException

      Throw

    Catch excError As Exception

      Throw New ApplicationException("clsDbPosPaymentsTransaction.Update: Error updating record in table ""PosPaymentsTransaction"": " & excError.Message, excError)

    End Try

  End Sub

End Class
