Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSpotlessRequest

  ''' <summary>
  ''' Inserts one record built from drRow on an already open connection with no transaction, so the
  ''' record is committed as soon as ExecuteNonQuery returns. A fresh Guid becomes the key, and
  ''' drRow receives it only after the insert succeeds. Because no transaction is attached,
  ''' SqlClient refuses to run this command if scConnection has a pending local transaction; in that
  ''' case the overload taking stTransaction has to be used instead.
  ''' </summary>
  Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, _
                           ByVal drRow As clsRalbetoDrSpotlessRequest)
    ' The Try covers building the command as well as running it, so an error while reading any
    ' drRow field is wrapped the same way as a server error.
    Try

      Dim strCommand As String
      Dim guidNew As Guid

      ' The same column list and parameter names appear in all six methods. A column added or
      ' renamed here must be changed in every copy, with its parameter added in each.
      strCommand = "INSERT INTO [SpotlessRequest] ([SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], " & _
                      "[RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], " & _
                      "[ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], " & _
                      "[BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created]) " & _
                      "VALUES (@SpotlessRequestID, @RequestType, @RequestDate, @RequestOrderID, " & _
                      "@RequestTotal, @ShipToName, @ShipToDeliverTo, @ShipToStreet, " & _
                      "@ShipToCity, @ShipToState, @ShipToPostalCode, @ShipToCountry, " & _
                      "@BillToName, @PaymentTerm, @CompanyCode, @SpotlessOrderID, @Created)"
      ' The key is made on the client before the insert, so it is known without reading anything
      ' back from the server.
      guidNew = Guid.NewGuid

      ' Using disposes the command on every path, including when ExecuteNonQuery throws. The
      ' connection is not closed or disposed here; it stays with the caller, who must have opened
      ' it before this call.
      Using cmdToExecute As SqlCommand = New SqlCommand(strCommand, scConnection)

        ' Fifteen seconds, after which SqlClient cancels the command and the timeout surfaces as
        ' the wrapped ApplicationException below.
        cmdToExecute.CommandTimeout = 15

        ' Parameters are bound by name, so the order of these Add calls does not have to follow
        ' the column order in strCommand. Each of the seventeen names in VALUES needs one Add; a
        ' name left out makes the command fail when it runs, with a parameter-not-supplied error
        ' from the server.
        cmdToExecute.Parameters.Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = guidNew
        ' NVarChar parameters are given no size, so SqlClient sizes each one from the value it is
        ' given. A value longer than the column is rejected by the server rather than cut short
        ' here.
        cmdToExecute.Parameters.Add("@RequestType", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRequestType)
        ' RequestDate and RequestTotal go to the server as text, so no date or number parsing
        ' happens on this side.
        cmdToExecute.Parameters.Add("@RequestDate", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRequestDate)
        ' Each drRow field is passed as whatever object the row holds, and SqlClient converts it
        ' to the parameter's NVarChar type only when the command executes, so a conversion failure
        ' appears at ExecuteNonQuery.
        cmdToExecute.Parameters.Add("@RequestOrderID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRequestOrderID)
        cmdToExecute.Parameters.Add("@RequestTotal", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRequestTotal)
        cmdToExecute.Parameters.Add("@ShipToName", SqlDbType.NVarChar).Value = drRow.Item(FieldNameShipToName)
        cmdToExecute.Parameters.Add("@ShipToDeliverTo", SqlDbType.NVarChar).Value = drRow.Item(FieldNameShipToDeliverTo)
        cmdToExecute.Parameters.Add("@ShipToStreet", SqlDbType.NVarChar).Value = drRow.Item(FieldNameShipToStreet)
        cmdToExecute.Parameters.Add("@ShipToCity", SqlDbType.NVarChar).Value = drRow.Item(FieldNameShipToCity)
        cmdToExecute.Parameters.Add("@ShipToState", SqlDbType.NVarChar).Value = drRow.Item(FieldNameShipToState)
        cmdToExecute.Parameters.Add("@ShipToPostalCode", SqlDbType.NVarChar).Value = drRow.Item(FieldNameShipToPostalCode)
        cmdToExecute.Parameters.Add("@ShipToCountry", SqlDbType.NVarChar).Value = drRow.Item(FieldNameShipToCountry)
        cmdToExecute.Parameters.Add("@BillToName", SqlDbType.NVarChar).Value = drRow.Item(FieldNameBillToName)
        cmdToExecute.Parameters.Add("@PaymentTerm", SqlDbType.NVarChar).Value = drRow.Item(FieldNamePaymentTerm)
        cmdToExecute.Parameters.Add("@CompanyCode", SqlDbType.NVarChar).Value = drRow.Item(FieldNameCompanyCode)
        ' A DBNull in the row is sent as SQL NULL. A non-null value must be convertible to a Guid.
        cmdToExecute.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = drRow.Item(FieldNameSpotlessOrderID)
        ' SqlDbType.DateTime only accepts 1753 through 9999. A default DateTime (year 1) fails
        ' with an overflow.
        cmdToExecute.Parameters.Add("@Created", SqlDbType.DateTime).Value = drRow.Item(FieldNameCreated)
        ' Runs the insert and returns the affected-row count, which is ignored; success is judged
        ' only by the absence of an exception. Any failure here skips the write-back on the next
        ' line.
        cmdToExecute.ExecuteNonQuery()
        ' Because this line follows ExecuteNonQuery, a caller reading drRow's key afterwards sees
        ' either the key of the stored record or, when an exception was thrown, its previous value
        ' untouched.
        drRow.Item(FieldNameSpotlessRequestID) = guidNew

      End Using

    Catch Ex1 As Threading.ThreadAbortException
      ' A thread abort is passed on as is, so it is not hidden inside the ApplicationException
      ' below.
      Throw

    Catch Ex As Exception
      ' Every other failure, including a closed connection, a missing row column or a server
      ' error, is wrapped with the method name, and the original is kept as InnerException.
      Throw New ApplicationException("clsRalbetoDbSpotlessRequest.InsertAutoKeys: Error " & _
        "inserting record to table ""SpotlessRequest"": " & Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Non-transactional insert that takes every value, key included, from drRow, so the caller
  ''' decides the key. drRow is only read and nothing is written back. As with InsertAutoKeys, the
  ''' connection must be open and free of a pending local transaction.
  ''' </summary>
  Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, _
                            ByVal drRow As clsRalbetoDrSpotlessRequest)
    Try

      Dim strCommand As String

      ' The seventeen columns and the seventeen @ names pair up by position inside the SQL text,
      ' while the Add calls below pair with the @ names by name; a column inserted into the list
      ' needs its @ name at the same position in VALUES.
      strCommand = "INSERT INTO [SpotlessRequest] ([SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], " & _
                      "[RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], " & _
                      "[ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], " & _
                      "[BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created]) " & _
                      "VALUES (@SpotlessRequestID, @RequestType, @RequestDate, @RequestOrderID, " & _
                      "@RequestTotal, @ShipToName, @ShipToDeliverTo, @ShipToStreet, " & _
                      "@ShipToCity, @ShipToState, @ShipToPostalCode, @ShipToCountry, " & _
                      "@BillToName, @PaymentTerm, @CompanyCode, @SpotlessOrderID, @Created)"

      ' Built without a transaction, so the record is committed as soon as the command completes
      ' and no later rollback by the caller can undo it.
      Using cmdToExecute As SqlCommand = New SqlCommand(strCommand, scConnection)

        ' Six methods set this same fifteen-second limit separately, so a change here has to be
        ' repeated in each of them to keep them in step.
        cmdToExecute.CommandTimeout = 15

        ' Taken from the row unchanged. A value that is not a Guid fails when the command runs,
        ' not when the parameter is added.
        cmdToExecute.Parameters.Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = drRow.Item(FieldNameSpotlessRequestID)
        cmdToExecute.Parameters.Add("@RequestType", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRequestType)
        cmdToExecute.Parameters.Add("@RequestDate", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRequestDate)
        cmdToExecute.Parameters.Add("@RequestOrderID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRequestOrderID)
        cmdToExecute.Parameters.Add("@RequestTotal", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRequestTotal)
        cmdToExecute.Parameters.Add("@ShipToName", SqlDbType.NVarChar).Value = drRow.Item(FieldNameShipToName)
        cmdToExecute.Parameters.Add("@ShipToDeliverTo", SqlDbType.NVarChar).Value = drRow.Item(FieldNameShipToDeliverTo)
        cmdToExecute.Parameters.Add("@ShipToStreet", SqlDbType.NVarChar).Value = drRow.Item(FieldNameShipToStreet)
        cmdToExecute.Parameters.Add("@ShipToCity", SqlDbType.NVarChar).Value = drRow.Item(FieldNameShipToCity)
        cmdToExecute.Parameters.Add("@ShipToState", SqlDbType.NVarChar).Value = drRow.Item(FieldNameShipToState)
        cmdToExecute.Parameters.Add("@ShipToPostalCode", SqlDbType.NVarChar).Value = drRow.Item(FieldNameShipToPostalCode)
        cmdToExecute.Parameters.Add("@ShipToCountry", SqlDbType.NVarChar).Value = drRow.Item(FieldNameShipToCountry)
        cmdToExecute.Parameters.Add("@BillToName", SqlDbType.NVarChar).Value = drRow.Item(FieldNameBillToName)
        cmdToExecute.Parameters.Add("@PaymentTerm", SqlDbType.NVarChar).Value = drRow.Item(FieldNamePaymentTerm)
        cmdToExecute.Parameters.Add("@CompanyCode", SqlDbType.NVarChar).Value = drRow.Item(FieldNameCompanyCode)
        cmdToExecute.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = drRow.Item(FieldNameSpotlessOrderID)
        cmdToExecute.Parameters.Add("@Created", SqlDbType.DateTime).Value = drRow.Item(FieldNameCreated)
        cmdToExecute.ExecuteNonQuery()

      End Using

    Catch Ex1 As Threading.ThreadAbortException
      ' Catch clauses are tried in order, so this clause must stay ahead of the general Exception
      ' clause or the abort would be wrapped.
      Throw

    Catch Ex As Exception
      ' The message prefix here is clsRalbetoDbSpotlessRequest.Insert, the same text used by both
      ' Insert overloads and by the transactional InsertManualKeys, so a log search on that prefix
      ' finds failures from all four.
      Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Insert: Error " & _
        "inserting record to table ""SpotlessRequest"": " & Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Inserts one record inside stTransaction and returns its newly generated key. A Guid is
  ''' returned only when the insert succeeded; on failure an ApplicationException is thrown instead.
  ''' </summary>
  Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, _
                                ByVal stTransaction As SqlClient.SqlTransaction, _
                                ByVal strRequestType As String, _
                                ByVal strRequestDate As String, _
                                ByVal strRequestOrderID As String, _
                                ByVal strRequestTotal As String, _
                                ByVal strShipToName As String, _
                                ByVal strShipToDeliverTo As String, _
                                ByVal strShipToStreet As String, _
                                ByVal strShipToCity As String, _
                                ByVal strShipToState As String, _
                                ByVal strShipToPostalCode As String, _
                                ByVal strShipToCountry As String, _
                                ByVal strBillToName As String, _
                                ByVal strPaymentTerm As String, _
                                ByVal strCompanyCode As String, _
                                ByVal guidSpotlessOrderID As Guid, _
                                ByVal dtCreated As DateTime) As Guid
    Try
      Dim guidNew As Guid
      Dim strCommand As String

      strCommand = "INSERT INTO [SpotlessRequest] ([SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], " & _
                      "[RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], " & _
                      "[ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], " & _
                      "[BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created]) " & _
                      "VALUES (@SpotlessRequestID, @RequestType, @RequestDate, @RequestOrderID, " & _
                      "@RequestTotal, @ShipToName, @ShipToDeliverTo, @ShipToStreet, " & _
                      "@ShipToCity, @ShipToState, @ShipToPostalCode, @ShipToCountry, " & _
                      "@BillToName, @PaymentTerm, @CompanyCode, @SpotlessOrderID, @Created)"
      guidNew = Guid.NewGuid

      ' SqlClient requires stTransaction to belong to scConnection, and the record becomes
      ' permanent only when the caller commits it.
      Using cmdToExecute As SqlCommand = New SqlCommand(strCommand, scConnection, stTransaction)

        ' The timeout covers only this one command inside stTransaction, not the transaction as a
        ' whole.
        cmdToExecute.CommandTimeout = 15

        cmdToExecute.Parameters.Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = guidNew
        ' A string passed as Nothing leaves its parameter without a value. SqlClient then reports
        ' that parameter as not supplied, and the insert fails, so callers pass String.Empty
        ' rather than Nothing.
        cmdToExecute.Parameters.Add("@RequestType", SqlDbType.NVarChar).Value = strRequestType
        ' RequestDate arrives already as a String, so any date formatting is the caller's work
        ' before this call; the text is stored as given.
        cmdToExecute.Parameters.Add("@RequestDate", SqlDbType.NVarChar).Value = strRequestDate
        cmdToExecute.Parameters.Add("@RequestOrderID", SqlDbType.NVarChar).Value = strRequestOrderID
        cmdToExecute.Parameters.Add("@RequestTotal", SqlDbType.NVarChar).Value = strRequestTotal
        ' Each string is sent exactly as passed, with no trimming or length check here; for
        ' example a ShipToName of "ABC " keeps its trailing space in the stored record.
        cmdToExecute.Parameters.Add("@ShipToName", SqlDbType.NVarChar).Value = strShipToName
        cmdToExecute.Parameters.Add("@ShipToDeliverTo", SqlDbType.NVarChar).Value = strShipToDeliverTo
        cmdToExecute.Parameters.Add("@ShipToStreet", SqlDbType.NVarChar).Value = strShipToStreet
        cmdToExecute.Parameters.Add("@ShipToCity", SqlDbType.NVarChar).Value = strShipToCity
        cmdToExecute.Parameters.Add("@ShipToState", SqlDbType.NVarChar).Value = strShipToState
        cmdToExecute.Parameters.Add("@ShipToPostalCode", SqlDbType.NVarChar).Value = strShipToPostalCode
        cmdToExecute.Parameters.Add("@ShipToCountry", SqlDbType.NVarChar).Value = strShipToCountry
        cmdToExecute.Parameters.Add("@BillToName", SqlDbType.NVarChar).Value = strBillToName
        cmdToExecute.Parameters.Add("@PaymentTerm", SqlDbType.NVarChar).Value = strPaymentTerm
        cmdToExecute.Parameters.Add("@CompanyCode", SqlDbType.NVarChar).Value = strCompanyCode
        cmdToExecute.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = guidSpotlessOrderID
        ' The Kind of dtCreated is not looked at, so a local time and a UTC time with the same
        ' clock reading, such as 10:00 local and 10:00 UTC, are stored as the same value.
        cmdToExecute.Parameters.Add("@Created", SqlDbType.DateTime).Value = dtCreated
        ' Runs inside stTransaction, so the new record stays uncommitted until the caller commits,
        ' and a rollback by the caller removes it.
        cmdToExecute.ExecuteNonQuery()

      End Using
      ' Reached only after ExecuteNonQuery returned. If the caller later rolls back stTransaction,
      ' this key names a record that no longer exists.
      Return guidNew

    Catch Ex1 As Threading.ThreadAbortException
      ' As in the other methods, the abort is rethrown unchanged and stTransaction is left exactly
      ' as it was.
      Throw

    Catch Ex As Exception
      ' Nothing here commits or rolls back stTransaction; whatever happens to the transaction
      ' after a failure is decided by the caller.
      Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Insert: Error " & _
        "inserting record to table ""SpotlessRequest"": " & Ex.Message, Ex)
    End Try
  End Function

  ''' <summary>
  ''' Same as the Insert function above, except the caller supplies guidSpotlessRequestID and
  ''' nothing is returned.
  ''' </summary>
  Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
                       ByVal stTransaction As SqlClient.SqlTransaction, _
                       ByVal guidSpotlessRequestID As Guid, _
                       ByVal strRequestType As String, _
                       ByVal strRequestDate As String, _
                       ByVal strRequestOrderID As String, _
                       ByVal strRequestTotal As String, _
                       ByVal strShipToName As String, _
                       ByVal strShipToDeliverTo As String, _
                       ByVal strShipToStreet As String, _
                       ByVal strShipToCity As String, _
                       ByVal strShipToState As String, _
                       ByVal strShipToPostalCode As String, _
                       ByVal strShipToCountry As String, _
                       ByVal strBillToName As String, _
                       ByVal strPaymentTerm As String, _
                       ByVal strCompanyCode As String, _
                       ByVal guidSpotlessOrderID As Guid, _
                       ByVal dtCreated As DateTime)
    Try

      Dim strCommand As String

      strCommand = "INSERT INTO [SpotlessRequest] ([SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], " & _
                      "[RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], " & _
                      "[ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], " & _
                      "[BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created]) " & _
                      "VALUES (@SpotlessRequestID, @RequestType, @RequestDate, @RequestOrderID, " & _
                      "@RequestTotal, @ShipToName, @ShipToDeliverTo, @ShipToStreet, " & _
                      "@ShipToCity, @ShipToState, @ShipToPostalCode, @ShipToCountry, " & _
                      "@BillToName, @PaymentTerm, @CompanyCode, @SpotlessOrderID, @Created)"

      ' If stTransaction is Nothing, the command runs as though no transaction had been given,
      ' which fails only when scConnection has a pending local transaction.
      Using cmdToExecute As SqlCommand = New SqlCommand(strCommand, scConnection, stTransaction)

        cmdToExecute.CommandTimeout = 15

        ' guidSpotlessRequestID is sent unchanged and not checked for being new, so a repeated key
        ' is caught only by the server, and only if the column is unique.
        cmdToExecute.Parameters.Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = guidSpotlessRequestID
        cmdToExecute.Parameters.Add("@RequestType", SqlDbType.NVarChar).Value = strRequestType
        cmdToExecute.Parameters.Add("@RequestDate", SqlDbType.NVarChar).Value = strRequestDate
        cmdToExecute.Parameters.Add("@RequestOrderID", SqlDbType.NVarChar).Value = strRequestOrderID
        cmdToExecute.Parameters.Add("@RequestTotal", SqlDbType.NVarChar).Value = strRequestTotal
        cmdToExecute.Parameters.Add("@ShipToName", SqlDbType.NVarChar).Value = strShipToName
        cmdToExecute.Parameters.Add("@ShipToDeliverTo", SqlDbType.NVarChar).Value = strShipToDeliverTo
        cmdToExecute.Parameters.Add("@ShipToStreet", SqlDbType.NVarChar).Value = strShipToStreet
        cmdToExecute.Parameters.Add("@ShipToCity", SqlDbType.NVarChar).Value = strShipToCity
        cmdToExecute.Parameters.Add("@ShipToState", SqlDbType.NVarChar).Value = strShipToState
        cmdToExecute.Parameters.Add("@ShipToPostalCode", SqlDbType.NVarChar).Value = strShipToPostalCode
        cmdToExecute.Parameters.Add("@ShipToCountry", SqlDbType.NVarChar).Value = strShipToCountry
        cmdToExecute.Parameters.Add("@BillToName", SqlDbType.NVarChar).Value = strBillToName
        cmdToExecute.Parameters.Add("@PaymentTerm", SqlDbType.NVarChar).Value = strPaymentTerm
        cmdToExecute.Parameters.Add("@CompanyCode", SqlDbType.NVarChar).Value = strCompanyCode
        cmdToExecute.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = guidSpotlessOrderID
        cmdToExecute.Parameters.Add("@Created", SqlDbType.DateTime).Value = dtCreated
        ' Nothing is returned or written back, since the caller already holds the key it passed
        ' in.
        cmdToExecute.ExecuteNonQuery()

      End Using

    Catch Ex1 As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception
      ' The message text is identical for both Insert overloads, so it does not tell on its own
      ' which of the two failed.
      Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Insert: Error " & _
        "inserting record to table ""SpotlessRequest"": " & Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Transactional form of InsertAutoKeys. A new GUID replaces any key already in drRow.
  ''' </summary>
  Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, _
                           ByVal stTransaction As SqlClient.SqlTransaction, _
                           ByVal drRow As clsRalbetoDrSpotlessRequest)
    ' The write-back into drRow comes after ExecuteNonQuery, so if the insert throws, drRow keeps
    ' the key it had before the call.
    Try

      Dim strCommand As String
      Dim guidNew As Guid

      strCommand = "INSERT INTO [SpotlessRequest] ([SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], " & _
                      "[RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], " & _
                      "[ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], " & _
                      "[BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created]) " & _
                      "VALUES (@SpotlessRequestID, @RequestType, @RequestDate, @RequestOrderID, " & _
                      "@RequestTotal, @ShipToName, @ShipToDeliverTo, @ShipToStreet, " & _
                      "@ShipToCity, @ShipToState, @ShipToPostalCode, @ShipToCountry, " & _
                      "@BillToName, @PaymentTerm, @CompanyCode, @SpotlessOrderID, @Created)"
      ' A new Guid is drawn on each call, so calling this twice with the same drRow stores two
      ' records with different keys, and drRow ends holding the second key.
      guidNew = Guid.NewGuid

      ' scConnection must be open and stTransaction must still be active and belong to it, or
      ' SqlClient throws before anything is sent to the server.
      Using cmdToExecute As SqlCommand = New SqlCommand(strCommand, scConnection, stTransaction)

        cmdToExecute.CommandTimeout = 15

        cmdToExecute.Parameters.Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = guidNew
        cmdToExecute.Parameters.Add("@RequestType", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRequestType)
        cmdToExecute.Parameters.Add("@RequestDate", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRequestDate)
        cmdToExecute.Parameters.Add("@RequestOrderID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRequestOrderID)
        cmdToExecute.Parameters.Add("@RequestTotal", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRequestTotal)
        cmdToExecute.Parameters.Add("@ShipToName", SqlDbType.NVarChar).Value = drRow.Item(FieldNameShipToName)
        cmdToExecute.Parameters.Add("@ShipToDeliverTo", SqlDbType.NVarChar).Value = drRow.Item(FieldNameShipToDeliverTo)
        cmdToExecute.Parameters.Add("@ShipToStreet", SqlDbType.NVarChar).Value = drRow.Item(FieldNameShipToStreet)
        cmdToExecute.Parameters.Add("@ShipToCity", SqlDbType.NVarChar).Value = drRow.Item(FieldNameShipToCity)
        cmdToExecute.Parameters.Add("@ShipToState", SqlDbType.NVarChar).Value = drRow.Item(FieldNameShipToState)
        cmdToExecute.Parameters.Add("@ShipToPostalCode", SqlDbType.NVarChar).Value = drRow.Item(FieldNameShipToPostalCode)
        cmdToExecute.Parameters.Add("@ShipToCountry", SqlDbType.NVarChar).Value = drRow.Item(FieldNameShipToCountry)
        cmdToExecute.Parameters.Add("@BillToName", SqlDbType.NVarChar).Value = drRow.Item(FieldNameBillToName)
        cmdToExecute.Parameters.Add("@PaymentTerm", SqlDbType.NVarChar).Value = drRow.Item(FieldNamePaymentTerm)
        cmdToExecute.Parameters.Add("@CompanyCode", SqlDbType.NVarChar).Value = drRow.Item(FieldNameCompanyCode)
        cmdToExecute.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = drRow.Item(FieldNameSpotlessOrderID)
        cmdToExecute.Parameters.Add("@Created", SqlDbType.DateTime).Value = drRow.Item(FieldNameCreated)
        ' As in the other methods, the returned row count is not used.
        cmdToExecute.ExecuteNonQuery()
        ' Written back before the transaction is committed. A later rollback leaves drRow holding
        ' a key with no stored record, so callers that retry after a rollback get a fresh key from
        ' this method anyway.
        drRow.Item(FieldNameSpotlessRequestID) = guidNew

      End Using

    Catch Ex1 As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception
      ' Same wrapping as the other methods; the caller's transaction, with any earlier work done
      ' in it, is left as it is and is not undone here.
      Throw New ApplicationException("clsRalbetoDbSpotlessRequest.InsertAutoKeys: Error " & _
        "inserting record to table ""SpotlessRequest"": " & Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Transactional form of InsertManualKeys. The key comes from drRow, and the row itself is left
  ''' unchanged.
  ''' </summary>
  Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, _
                            ByVal stTransaction As SqlClient.SqlTransaction, _
                            ByVal drRow As clsRalbetoDrSpotlessRequest)
    ' Reads every column, key included, from drRow and changes nothing in it, so after a rollback
    ' the same row can be passed again and is reinserted with the same key.
    Try

      Dim strCommand As String

      strCommand = "INSERT INTO [SpotlessRequest] ([SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], " & _
                      "[RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], " & _
                      "[ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], " & _
                      "[BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created]) " & _
                      "VALUES (@SpotlessRequestID, @RequestType, @RequestDate, @RequestOrderID, " & _
                      "@RequestTotal, @ShipToName, @ShipToDeliverTo, @ShipToStreet, " & _
                      "@ShipToCity, @ShipToState, @ShipToPostalCode, @ShipToCountry, " & _
                      "@BillToName, @PaymentTerm, @CompanyCode, @SpotlessOrderID, @Created)"

      ' Tied to stTransaction, so this record is committed or rolled back together with the
      ' caller's other work in that transaction.
      Using cmdToExecute As SqlCommand = New SqlCommand(strCommand, scConnection, stTransaction)

        cmdToExecute.CommandTimeout = 15

        ' The key is read from drRow as an object. A DBNull there is sent as NULL, and the server
        ' accepts or rejects it according to the column definition.
        cmdToExecute.Parameters.Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = drRow.Item(FieldNameSpotlessRequestID)
        cmdToExecute.Parameters.Add("@RequestType", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRequestType)
        cmdToExecute.Parameters.Add("@RequestDate", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRequestDate)
        cmdToExecute.Parameters.Add("@RequestOrderID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRequestOrderID)
        cmdToExecute.Parameters.Add("@RequestTotal", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRequestTotal)
        cmdToExecute.Parameters.Add("@ShipToName", SqlDbType.NVarChar).Value = drRow.Item(FieldNameShipToName)
        cmdToExecute.Parameters.Add("@ShipToDeliverTo", SqlDbType.NVarChar).Value = drRow.Item(FieldNameShipToDeliverTo)
        cmdToExecute.Parameters.Add("@ShipToStreet", SqlDbType.NVarChar).Value = drRow.Item(FieldNameShipToStreet)
        cmdToExecute.Parameters.Add("@ShipToCity", SqlDbType.NVarChar).Value = drRow.Item(FieldNameShipToCity)
        cmdToExecute.Parameters.Add("@ShipToState", SqlDbType.NVarChar).Value = drRow.Item(FieldNameShipToState)
        cmdToExecute.Parameters.Add("@ShipToPostalCode", SqlDbType.NVarChar).Value = drRow.Item(FieldNameShipToPostalCode)
        cmdToExecute.Parameters.Add("@ShipToCountry", SqlDbType.NVarChar).Value = drRow.Item(FieldNameShipToCountry)
        cmdToExecute.Parameters.Add("@BillToName", SqlDbType.NVarChar).Value = drRow.Item(FieldNameBillToName)
        cmdToExecute.Parameters.Add("@PaymentTerm", SqlDbType.NVarChar).Value = drRow.Item(FieldNamePaymentTerm)
        cmdToExecute.Parameters.Add("@CompanyCode", SqlDbType.NVarChar).Value = drRow.Item(FieldNameCompanyCode)
        cmdToExecute.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = drRow.Item(FieldNameSpotlessOrderID)
        cmdToExecute.Parameters.Add("@Created", SqlDbType.DateTime).Value = drRow.Item(FieldNameCreated)
        ' The returned row count is ignored here too; success is judged only by the absence of an
        ' exception.
        cmdToExecute.ExecuteNonQuery()

      End Using

    Catch Ex1 As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception
      ' Uses the same Insert prefix as the connection-only InsertManualKeys, so the message text
      ' alone does not show whether a transaction was involved.
      Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Insert: Error " & _
        "inserting record to table ""SpotlessRequest"": " & Ex.Message, Ex)
    End Try
  End Sub

End Class
