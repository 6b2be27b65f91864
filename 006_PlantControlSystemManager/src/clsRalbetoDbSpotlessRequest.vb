Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSpotlessRequest

#Region "DB Field Constants"
    ''' <summary>
    ''' Each column has a name constant and a type constant. InsertAutoKeys and InsertManualKeys use
    ''' the name constant to index the row, and the type constant matches the SqlDbType every
    ''' routine declares for that column's parameter. Renaming or retyping a column means changing
    ''' the constants, the column list, the VALUES list and the Parameters.Add calls in all six
    ''' routines together.
    ''' </summary>
    Public Const FieldNameSpotlessRequestID As String = "SpotlessRequestID"
    ''' <summary>
    ''' The key is a uniqueidentifier, so every routine binds it as a Guid value.
    ''' </summary>
    Public Const FieldTypeSpotlessRequestID As SqlDbType = SqlDbType.UniqueIdentifier

    Public Const FieldNameRequestType As String = "RequestType"
    Public Const FieldTypeRequestType As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameRequestDate As String = "RequestDate"
    ''' <summary>
    ''' RequestDate is stored as NVarChar, not as a date, so the caller's text is written as given;
    ''' no parsing or formatting of the date happens in this class.
    ''' </summary>
    Public Const FieldTypeRequestDate As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameRequestOrderID As String = "RequestOrderID"
    Public Const FieldTypeRequestOrderID As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameRequestTotal As String = "RequestTotal"
    ''' <summary>
    ''' RequestTotal is text as well; nothing here checks that it holds a number or converts it to
    ''' one.
    ''' </summary>
    Public Const FieldTypeRequestTotal As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameShipToName As String = "ShipToName"
    Public Const FieldTypeShipToName As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameShipToDeliverTo As String = "ShipToDeliverTo"
    Public Const FieldTypeShipToDeliverTo As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameShipToStreet As String = "ShipToStreet"
    Public Const FieldTypeShipToStreet As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameShipToCity As String = "ShipToCity"
    Public Const FieldTypeShipToCity As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameShipToState As String = "ShipToState"
    Public Const FieldTypeShipToState As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameShipToPostalCode As String = "ShipToPostalCode"
    Public Const FieldTypeShipToPostalCode As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameShipToCountry As String = "ShipToCountry"
    Public Const FieldTypeShipToCountry As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameBillToName As String = "BillToName"
    Public Const FieldTypeBillToName As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNamePaymentTerm As String = "PaymentTerm"
    Public Const FieldTypePaymentTerm As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameCompanyCode As String = "CompanyCode"
    Public Const FieldTypeCompanyCode As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameSpotlessOrderID As String = "SpotlessOrderID"
    Public Const FieldTypeSpotlessOrderID As SqlDbType = SqlDbType.UniqueIdentifier

    Public Const FieldNameCreated As String = "Created"
    ''' <summary>
    ''' Created is the only column bound as SqlDbType.DateTime. A DateTime left at its default value
    ''' lies below the range of SQL Server datetime, so such a value makes the insert fail instead
    ''' of storing anything. Stored values are rounded to the roughly three-millisecond precision of
    ''' that type.
    ''' </summary>
    Public Const FieldTypeCreated As SqlDbType = SqlDbType.DateTime

#End Region   ' DB Field Constants

#Region "User Interface Text Constants"

#End Region   ' User Interface Text Constants

#Region "Enum database fields"

#End Region   ' Enum database fields

#Region "Table Insert Functions"

    ' This version returns the SpotlessRequestID, specifies the value for all fields except SpotlessRequestID
    Friend Shared Function Insert(strRequestType As String, _
                                  strRequestDate As String, _
                                  strRequestOrderID As String, _
                                  strRequestTotal As String, _
                                  strShipToName As String, _
                                  strShipToDeliverTo As String, _
                                  strShipToStreet As String, _
                                  strShipToCity As String, _
                                  strShipToState As String, _
                                  strShipToPostalCode As String, _
                                  strShipToCountry As String, _
                                  strBillToName As String, _
                                  strPaymentTerm As String, _
                                  strCompanyCode As String, _
                                  guidSpotlessOrderID As Guid, _
                                  dtCreated As DateTime) As Guid
        ' Declared outside the Try so the Return after End Try can see it. Every failure leaves
        ' the method through a Throw, so a generated key is only handed back for a row that was
        ' actually inserted.
        Dim guidSpotlessRequestID As Guid
        Try

            ' Define the INSERT query.  Note that we're returning the ID that was inserted.
            Dim strSql As String = _
               "INSERT INTO [SpotlessRequest] " & _
                  "([SpotlessRequestID], " & _
                   "[RequestType], " & _
                   "[RequestDate], " & _
                   "[RequestOrderID], " & _
                   "[RequestTotal], " & _
                   "[ShipToName], " & _
                   "[ShipToDeliverTo], " & _
                   "[ShipToStreet], " & _
                   "[ShipToCity], " & _
                   "[ShipToState], " & _
                   "[ShipToPostalCode], " & _
                   "[ShipToCountry], " & _
                   "[BillToName], " & _
                   "[PaymentTerm], " & _
                   "[CompanyCode], " & _
                   "[SpotlessOrderID], " & _
                   "[Created]) " & _
               "VALUES (@SpotlessRequestID, @RequestType, @RequestDate, @RequestOrderID, @RequestTotal, @ShipToName, @ShipToDeliverTo, @ShipToStreet, @ShipToCity, @ShipToState, @ShipToPostalCode, @ShipToCountry, @BillToName, @PaymentTerm, @CompanyCode, @SpotlessOrderID, @Created)"


            guidSpotlessRequestID = Guid.NewGuid()
            ' A new connection is built for each call and disposed by Using even when the insert
            ' throws, so no connection stays open between calls.
            Using sqlConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)

                ' Open must come before ExecuteNonQuery. A failure to connect lands in the general
                ' Catch and is reported as an insert error.
                sqlConnection.Open()

                ' The command's Using ends before Close, so the command is released while the
                ' connection is still open.
                Using sqlCommand As SqlCommand = New SqlCommand(strSql, sqlConnection)

                    ' Fifteen seconds, half the SqlCommand default of thirty. A slower insert
                    ' raises a timeout SqlException that the Catch below wraps. Each routine sets
                    ' this separately, so changing it here leaves the other five at 15.
                    sqlCommand.CommandTimeout = 15

                    ' Parameter names must match the placeholders in the VALUES list exactly.
                    ' SqlClient binds by name, so the order of these Add calls does not matter.
                    sqlCommand.Parameters.Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = guidSpotlessRequestID
                    ' NVarChar parameters are added without a size, so SqlClient sizes each one
                    ' from the string it receives. A string argument of Nothing leaves the
                    ' parameter without a value. SqlClient then reports a parameter that was not
                    ' supplied, so the insert fails rather than writing NULL.
                    sqlCommand.Parameters.Add("@RequestType", SqlDbType.NVarChar).Value = strRequestType
                    sqlCommand.Parameters.Add("@RequestDate", SqlDbType.NVarChar).Value = strRequestDate
                    sqlCommand.Parameters.Add("@RequestOrderID", SqlDbType.NVarChar).Value = strRequestOrderID
                    sqlCommand.Parameters.Add("@RequestTotal", SqlDbType.NVarChar).Value = strRequestTotal
                    sqlCommand.Parameters.Add("@ShipToName", SqlDbType.NVarChar).Value = strShipToName
                    sqlCommand.Parameters.Add("@ShipToDeliverTo", SqlDbType.NVarChar).Value = strShipToDeliverTo
                    sqlCommand.Parameters.Add("@ShipToStreet", SqlDbType.NVarChar).Value = strShipToStreet
                    sqlCommand.Parameters.Add("@ShipToCity", SqlDbType.NVarChar).Value = strShipToCity
                    sqlCommand.Parameters.Add("@ShipToState", SqlDbType.NVarChar).Value = strShipToState
                    sqlCommand.Parameters.Add("@ShipToPostalCode", SqlDbType.NVarChar).Value = strShipToPostalCode
                    sqlCommand.Parameters.Add("@ShipToCountry", SqlDbType.NVarChar).Value = strShipToCountry
                    sqlCommand.Parameters.Add("@BillToName", SqlDbType.NVarChar).Value = strBillToName
                    sqlCommand.Parameters.Add("@PaymentTerm", SqlDbType.NVarChar).Value = strPaymentTerm
                    sqlCommand.Parameters.Add("@CompanyCode", SqlDbType.NVarChar).Value = strCompanyCode
                    ' Guid is a value type, so this column always receives a value from this
                    ' overload.
                    sqlCommand.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = guidSpotlessOrderID
                    sqlCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = dtCreated


                    ' Insert the row, return the AutoKey value
                    sqlCommand.ExecuteNonQuery()

                End Using

                ' Close returns the connection to the pool right after the insert. If an exception
                ' skips this line, the enclosing Using still disposes it.
                sqlConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A bare Throw rethrows the ThreadAbortException with its type and stack trace
            ' unchanged, so an aborting thread is not turned into an ApplicationException by the
            ' Catch below.
            Throw

        Catch ex As Exception
            ' Any other failure, such as a connection error, the timeout, a missing parameter
            ' value or a rejection by the server, becomes an ApplicationException. Its message
            ' names the method and table, and its InnerException keeps the original. Callers that
            ' catch SqlException directly will therefore not see one from here.
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Insert: Error inserting record to table ""SpotlessRequest"": " & ex.Message, ex)

        End Try

        ' Reached only when ExecuteNonQuery completed without an exception, so the returned Guid
        ' always refers to a row written by this call.
        Return guidSpotlessRequestID

    End Function


    ' This version specifies the value for all fields, including SpotlessRequestID
    Friend Shared Sub Insert(guidSpotlessRequestID As Guid, _
                             strRequestType As String, _
                             strRequestDate As String, _
                             strRequestOrderID As String, _
                             strRequestTotal As String, _
                             strShipToName As String, _
                             strShipToDeliverTo As String, _
                             strShipToStreet As String, _
                             strShipToCity As String, _
                             strShipToState As String, _
                             strShipToPostalCode As String, _
                             strShipToCountry As String, _
                             strBillToName As String, _
                             strPaymentTerm As String, _
                             strCompanyCode As String, _
                             guidSpotlessOrderID As Guid, _
                             dtCreated As DateTime)
        ' Nothing here checks whether guidSpotlessRequestID is already in use. If the database
        ' rejects the value, that error reaches the caller as the wrapped ApplicationException
        ' below.
        Try

            ' Define the INSERT query.
            Dim strSql As String = _
               "INSERT INTO [SpotlessRequest] " & _
                  "([SpotlessRequestID], " & _
                   "[RequestType], " & _
                   "[RequestDate], " & _
                   "[RequestOrderID], " & _
                   "[RequestTotal], " & _
                   "[ShipToName], " & _
                   "[ShipToDeliverTo], " & _
                   "[ShipToStreet], " & _
                   "[ShipToCity], " & _
                   "[ShipToState], " & _
                   "[ShipToPostalCode], " & _
                   "[ShipToCountry], " & _
                   "[BillToName], " & _
                   "[PaymentTerm], " & _
                   "[CompanyCode], " & _
                   "[SpotlessOrderID], " & _
                   "[Created]) " & _
               "VALUES (@SpotlessRequestID, @RequestType, @RequestDate, @RequestOrderID, @RequestTotal, @ShipToName, @ShipToDeliverTo, @ShipToStreet, @ShipToCity, @ShipToState, @ShipToPostalCode, @ShipToCountry, @BillToName, @PaymentTerm, @CompanyCode, @SpotlessOrderID, @Created)"


            Using sqlConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)

                sqlConnection.Open()

                Using sqlCommand As SqlCommand = New SqlCommand(strSql, sqlConnection)

                    ' Same fifteen-second limit as the other routines.
                    sqlCommand.CommandTimeout = 15

                    ' The caller's Guid is bound as given, so whatever key the caller chose is the
                    ' key stored.
                    sqlCommand.Parameters.Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = guidSpotlessRequestID
                    sqlCommand.Parameters.Add("@RequestType", SqlDbType.NVarChar).Value = strRequestType
                    sqlCommand.Parameters.Add("@RequestDate", SqlDbType.NVarChar).Value = strRequestDate
                    sqlCommand.Parameters.Add("@RequestOrderID", SqlDbType.NVarChar).Value = strRequestOrderID
                    sqlCommand.Parameters.Add("@RequestTotal", SqlDbType.NVarChar).Value = strRequestTotal
                    sqlCommand.Parameters.Add("@ShipToName", SqlDbType.NVarChar).Value = strShipToName
                    sqlCommand.Parameters.Add("@ShipToDeliverTo", SqlDbType.NVarChar).Value = strShipToDeliverTo
                    sqlCommand.Parameters.Add("@ShipToStreet", SqlDbType.NVarChar).Value = strShipToStreet
                    sqlCommand.Parameters.Add("@ShipToCity", SqlDbType.NVarChar).Value = strShipToCity
                    sqlCommand.Parameters.Add("@ShipToState", SqlDbType.NVarChar).Value = strShipToState
                    sqlCommand.Parameters.Add("@ShipToPostalCode", SqlDbType.NVarChar).Value = strShipToPostalCode
                    sqlCommand.Parameters.Add("@ShipToCountry", SqlDbType.NVarChar).Value = strShipToCountry
                    sqlCommand.Parameters.Add("@BillToName", SqlDbType.NVarChar).Value = strBillToName
                    sqlCommand.Parameters.Add("@PaymentTerm", SqlDbType.NVarChar).Value = strPaymentTerm
                    sqlCommand.Parameters.Add("@CompanyCode", SqlDbType.NVarChar).Value = strCompanyCode
                    sqlCommand.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = guidSpotlessOrderID
                    sqlCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = dtCreated


                    ' Insert the row
                    sqlCommand.ExecuteNonQuery()

                End Using

                ' Same close-then-dispose sequence as the first Insert.
                sqlConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Passed through unchanged, as in every routine of this class.
            Throw

        Catch ex As Exception
            ' The inner exception carries the database error; the outer message only adds the
            ' method and table names.
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Insert: Error inserting record to table ""SpotlessRequest"": " & ex.Message, ex)

        End Try

    End Sub

    ' This version takes an RalbetoDrSpotlessRequest and inserts all non-AutoKey fields, storing the AutoKey that was created in the row
    Friend Shared Sub InsertAutoKeys(drRow As clsRalbetoDbSpotlessRequest.clsRalbetoDrSpotlessRequest)
        ' Everything, including the write-back of the key into drRow, sits inside the Try. A
        ' failure at any step therefore raises ApplicationException and leaves the key in drRow
        ' untouched by this call.
        Try

            ' Holds the key that goes both into the table and, after success, into drRow; this Sub
            ' has no return value, so the row is the only way the caller sees it.
            Dim guidSpotlessRequestID As Guid

            ' Define the INSERT query.
            Dim strSql As String = _
               "INSERT INTO [SpotlessRequest] " & _
                  "([SpotlessRequestID], " & _
                   "[RequestType], " & _
                   "[RequestDate], " & _
                   "[RequestOrderID], " & _
                   "[RequestTotal], " & _
                   "[ShipToName], " & _
                   "[ShipToDeliverTo], " & _
                   "[ShipToStreet], " & _
                   "[ShipToCity], " & _
                   "[ShipToState], " & _
                   "[ShipToPostalCode], " & _
                   "[ShipToCountry], " & _
                   "[BillToName], " & _
                   "[PaymentTerm], " & _
                   "[CompanyCode], " & _
                   "[SpotlessOrderID], " & _
                   "[Created]) " & _
               "VALUES (@SpotlessRequestID, @RequestType, @RequestDate, @RequestOrderID, @RequestTotal, @ShipToName, @ShipToDeliverTo, @ShipToStreet, @ShipToCity, @ShipToState, @ShipToPostalCode, @ShipToCountry, @BillToName, @PaymentTerm, @CompanyCode, @SpotlessOrderID, @Created)"


            guidSpotlessRequestID = Guid.NewGuid()
            ' Owns its connection just like the first two overloads.
            Using sqlConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)

                sqlConnection.Open()

                Using sqlCommand As SqlCommand = New SqlCommand(strSql, sqlConnection)

                    ' Same timeout as the other routines.
                    sqlCommand.CommandTimeout = 15

                    ' The key parameter takes the generated Guid, not anything read from the row.
                    sqlCommand.Parameters.Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = guidSpotlessRequestID
                    ' Each value is fetched from drRow by column name through the field constants
                    ' and handed to the parameter as it comes back, with no conversion here. The
                    ' SqlDbType declared on each parameter decides how SqlClient converts it when
                    ' the command runs.
                    sqlCommand.Parameters.Add("@RequestType", SqlDbType.NVarChar).Value = drRow(FieldNameRequestType)
                    sqlCommand.Parameters.Add("@RequestDate", SqlDbType.NVarChar).Value = drRow(FieldNameRequestDate)
                    sqlCommand.Parameters.Add("@RequestOrderID", SqlDbType.NVarChar).Value = drRow(FieldNameRequestOrderID)
                    sqlCommand.Parameters.Add("@RequestTotal", SqlDbType.NVarChar).Value = drRow(FieldNameRequestTotal)
                    sqlCommand.Parameters.Add("@ShipToName", SqlDbType.NVarChar).Value = drRow(FieldNameShipToName)
                    sqlCommand.Parameters.Add("@ShipToDeliverTo", SqlDbType.NVarChar).Value = drRow(FieldNameShipToDeliverTo)
                    sqlCommand.Parameters.Add("@ShipToStreet", SqlDbType.NVarChar).Value = drRow(FieldNameShipToStreet)
                    sqlCommand.Parameters.Add("@ShipToCity", SqlDbType.NVarChar).Value = drRow(FieldNameShipToCity)
                    sqlCommand.Parameters.Add("@ShipToState", SqlDbType.NVarChar).Value = drRow(FieldNameShipToState)
                    sqlCommand.Parameters.Add("@ShipToPostalCode", SqlDbType.NVarChar).Value = drRow(FieldNameShipToPostalCode)
                    sqlCommand.Parameters.Add("@ShipToCountry", SqlDbType.NVarChar).Value = drRow(FieldNameShipToCountry)
                    sqlCommand.Parameters.Add("@BillToName", SqlDbType.NVarChar).Value = drRow(FieldNameBillToName)
                    sqlCommand.Parameters.Add("@PaymentTerm", SqlDbType.NVarChar).Value = drRow(FieldNamePaymentTerm)
                    sqlCommand.Parameters.Add("@CompanyCode", SqlDbType.NVarChar).Value = drRow(FieldNameCompanyCode)
                    ' If the row's value cannot be converted to a Guid for this uniqueidentifier
                    ' parameter, SqlClient fails during execution. That error is wrapped by the
                    ' Catch below like any other.
                    sqlCommand.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpotlessOrderID)
                    sqlCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = drRow(FieldNameCreated)


                    ' Insert the row, store the AutoKey value
                    sqlCommand.ExecuteNonQuery()
                    ' The key is copied into the row only after ExecuteNonQuery returned, so the
                    ' row never carries a key for an insert that failed.
                    drRow(FieldNameSpotlessRequestID) = guidSpotlessRequestID

                End Using

                ' Returns the connection to the pool; the Using disposes it on the error path.
                sqlConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The message names InsertAutoKeys so the failing routine can be told apart from the
            ' Insert overloads.
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.InsertAutoKeys: Error inserting record to table ""SpotlessRequest"": " & ex.Message, ex)

        End Try

    End Sub

    ' This version inserts all fields, including AutoKey fields
    Friend Shared Sub InsertManualKeys(drRow As clsRalbetoDbSpotlessRequest.clsRalbetoDrSpotlessRequest)
        Try

            ' Define the INSERT query.
            Dim strSql As String = _
               "INSERT INTO [SpotlessRequest] " & _
                  "([SpotlessRequestID], " & _
                   "[RequestType], " & _
                   "[RequestDate], " & _
                   "[RequestOrderID], " & _
                   "[RequestTotal], " & _
                   "[ShipToName], " & _
                   "[ShipToDeliverTo], " & _
                   "[ShipToStreet], " & _
                   "[ShipToCity], " & _
                   "[ShipToState], " & _
                   "[ShipToPostalCode], " & _
                   "[ShipToCountry], " & _
                   "[BillToName], " & _
                   "[PaymentTerm], " & _
                   "[CompanyCode], " & _
                   "[SpotlessOrderID], " & _
                   "[Created]) " & _
               "VALUES (@SpotlessRequestID, @RequestType, @RequestDate, @RequestOrderID, @RequestTotal, @ShipToName, @ShipToDeliverTo, @ShipToStreet, @ShipToCity, @ShipToState, @ShipToPostalCode, @ShipToCountry, @BillToName, @PaymentTerm, @CompanyCode, @SpotlessOrderID, @Created)"


            ' Builds and owns its own connection like InsertAutoKeys.
            Using sqlConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)

                sqlConnection.Open()

                Using sqlCommand As SqlCommand = New SqlCommand(strSql, sqlConnection)

                    ' Same fifteen-second limit.
                    sqlCommand.CommandTimeout = 15

                    ' The key is read from the row exactly like the other columns, so whatever
                    ' that column holds is what the insert sends.
                    sqlCommand.Parameters.Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpotlessRequestID)
                    sqlCommand.Parameters.Add("@RequestType", SqlDbType.NVarChar).Value = drRow(FieldNameRequestType)
                    sqlCommand.Parameters.Add("@RequestDate", SqlDbType.NVarChar).Value = drRow(FieldNameRequestDate)
                    sqlCommand.Parameters.Add("@RequestOrderID", SqlDbType.NVarChar).Value = drRow(FieldNameRequestOrderID)
                    sqlCommand.Parameters.Add("@RequestTotal", SqlDbType.NVarChar).Value = drRow(FieldNameRequestTotal)
                    sqlCommand.Parameters.Add("@ShipToName", SqlDbType.NVarChar).Value = drRow(FieldNameShipToName)
                    sqlCommand.Parameters.Add("@ShipToDeliverTo", SqlDbType.NVarChar).Value = drRow(FieldNameShipToDeliverTo)
                    sqlCommand.Parameters.Add("@ShipToStreet", SqlDbType.NVarChar).Value = drRow(FieldNameShipToStreet)
                    sqlCommand.Parameters.Add("@ShipToCity", SqlDbType.NVarChar).Value = drRow(FieldNameShipToCity)
                    sqlCommand.Parameters.Add("@ShipToState", SqlDbType.NVarChar).Value = drRow(FieldNameShipToState)
                    sqlCommand.Parameters.Add("@ShipToPostalCode", SqlDbType.NVarChar).Value = drRow(FieldNameShipToPostalCode)
                    sqlCommand.Parameters.Add("@ShipToCountry", SqlDbType.NVarChar).Value = drRow(FieldNameShipToCountry)
                    sqlCommand.Parameters.Add("@BillToName", SqlDbType.NVarChar).Value = drRow(FieldNameBillToName)
                    sqlCommand.Parameters.Add("@PaymentTerm", SqlDbType.NVarChar).Value = drRow(FieldNamePaymentTerm)
                    sqlCommand.Parameters.Add("@CompanyCode", SqlDbType.NVarChar).Value = drRow(FieldNameCompanyCode)
                    sqlCommand.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpotlessOrderID)
                    sqlCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = drRow(FieldNameCreated)


                    ' Insert the row
                    sqlCommand.ExecuteNonQuery()

                End Using

                ' Same close-then-dispose sequence as the other self-connecting routines.
                sqlConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Passed through unchanged.
            Throw

        Catch ex As Exception
            ' Wraps the failure with the original kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Insert: Error inserting record to table ""SpotlessRequest"": " & ex.Message, ex)

        End Try

    End Sub

    ' This version allows you to specify the connection that gets used for the insert
    ' This version returns the SpotlessRequestID, specifies the value for all fields except SpotlessRequestID
    Friend Shared Function Insert(scConnection As SqlConnection, _
                                  strRequestType As String, _
                                  strRequestDate As String, _
                                  strRequestOrderID As String, _
                                  strRequestTotal As String, _
                                  strShipToName As String, _
                                  strShipToDeliverTo As String, _
                                  strShipToStreet As String, _
                                  strShipToCity As String, _
                                  strShipToState As String, _
                                  strShipToPostalCode As String, _
                                  strShipToCountry As String, _
                                  strBillToName As String, _
                                  strPaymentTerm As String, _
                                  strCompanyCode As String, _
                                  guidSpotlessOrderID As Guid, _
                                  dtCreated As DateTime) As Guid
        ' Declared outside the Try so the Return after End Try can reach it, as in the first
        ' Insert.
        Dim guidSpotlessRequestID As Guid
        Try

            ' Define the INSERT query.  Note that we're returning the ID that was inserted.
            Dim strSql As String = _
               "INSERT INTO [SpotlessRequest] " & _
                  "([SpotlessRequestID], " & _
                   "[RequestType], " & _
                   "[RequestDate], " & _
                   "[RequestOrderID], " & _
                   "[RequestTotal], " & _
                   "[ShipToName], " & _
                   "[ShipToDeliverTo], " & _
                   "[ShipToStreet], " & _
                   "[ShipToCity], " & _
                   "[ShipToState], " & _
                   "[ShipToPostalCode], " & _
                   "[ShipToCountry], " & _
                   "[BillToName], " & _
                   "[PaymentTerm], " & _
                   "[CompanyCode], " & _
                   "[SpotlessOrderID], " & _
                   "[Created]) " & _
               "VALUES (@SpotlessRequestID, @RequestType, @RequestDate, @RequestOrderID, @RequestTotal, @ShipToName, @ShipToDeliverTo, @ShipToStreet, @ShipToCity, @ShipToState, @ShipToPostalCode, @ShipToCountry, @BillToName, @PaymentTerm, @CompanyCode, @SpotlessOrderID, @Created)"


            ' Generated before the command is built. It is returned only when the insert
            ' succeeded, because every failure ends in a Throw.
            guidSpotlessRequestID = Guid.NewGuid()


            ' The caller's connection is used as passed: it is neither opened, closed nor disposed
            ' here, so it must already be open and stays open afterwards for further commands. A
            ' closed connection makes ExecuteNonQuery throw InvalidOperationException, which is
            ' wrapped below. Only the command is disposed by this Using.
            Using sqlCommand As SqlCommand = New SqlCommand(strSql, scConnection)

                ' Same fifteen-second limit as the self-connecting routines.
                sqlCommand.CommandTimeout = 15

                ' Parameters are bound exactly as in the first Insert; only the connection
                ' differs.
                sqlCommand.Parameters.Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = guidSpotlessRequestID
                sqlCommand.Parameters.Add("@RequestType", SqlDbType.NVarChar).Value = strRequestType
                sqlCommand.Parameters.Add("@RequestDate", SqlDbType.NVarChar).Value = strRequestDate
                sqlCommand.Parameters.Add("@RequestOrderID", SqlDbType.NVarChar).Value = strRequestOrderID
                sqlCommand.Parameters.Add("@RequestTotal", SqlDbType.NVarChar).Value = strRequestTotal
                sqlCommand.Parameters.Add("@ShipToName", SqlDbType.NVarChar).Value = strShipToName
                sqlCommand.Parameters.Add("@ShipToDeliverTo", SqlDbType.NVarChar).Value = strShipToDeliverTo
                sqlCommand.Parameters.Add("@ShipToStreet", SqlDbType.NVarChar).Value = strShipToStreet
                sqlCommand.Parameters.Add("@ShipToCity", SqlDbType.NVarChar).Value = strShipToCity
                sqlCommand.Parameters.Add("@ShipToState", SqlDbType.NVarChar).Value = strShipToState
                sqlCommand.Parameters.Add("@ShipToPostalCode", SqlDbType.NVarChar).Value = strShipToPostalCode
                sqlCommand.Parameters.Add("@ShipToCountry", SqlDbType.NVarChar).Value = strShipToCountry
                sqlCommand.Parameters.Add("@BillToName", SqlDbType.NVarChar).Value = strBillToName
                sqlCommand.Parameters.Add("@PaymentTerm", SqlDbType.NVarChar).Value = strPaymentTerm
                sqlCommand.Parameters.Add("@CompanyCode", SqlDbType.NVarChar).Value = strCompanyCode
                sqlCommand.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = guidSpotlessOrderID
                sqlCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = dtCreated


                ' Insert the row, return the AutoKey value
                sqlCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' Passed through unchanged.
            Throw

        Catch ex As Exception
            ' A failure leaves the caller's connection in whatever state SqlClient left it, since
            ' this routine does not close it.
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Insert: Error inserting record to table ""SpotlessRequest"": " & ex.Message, ex)

        End Try

        ' Returned only after a successful insert; the caller's connection is still open at this
        ' point.
        Return guidSpotlessRequestID

    End Function


    ' This version allows you to specify the connection that gets used for the insert
    ' This version specifies the value for all fields, including SpotlessRequestID
    Friend Shared Sub Insert(scConnection As SqlConnection, _
                             guidSpotlessRequestID As Guid, _
                             strRequestType As String, _
                             strRequestDate As String, _
                             strRequestOrderID As String, _
                             strRequestTotal As String, _
                             strShipToName As String, _
                             strShipToDeliverTo As String, _
                             strShipToStreet As String, _
                             strShipToCity As String, _
                             strShipToState As String, _
                             strShipToPostalCode As String, _
                             strShipToCountry As String, _
                             strBillToName As String, _
                             strPaymentTerm As String, _
                             strCompanyCode As String, _
                             guidSpotlessOrderID As Guid, _
                             dtCreated As DateTime)
        ' Combines the caller's connection with the caller's key, so this routine creates nothing
        ' of its own except the command.
        Try

            ' Define the INSERT query.
            Dim strSql As String = _
               "INSERT INTO [SpotlessRequest] " & _
                  "([SpotlessRequestID], " & _
                   "[RequestType], " & _
                   "[RequestDate], " & _
                   "[RequestOrderID], " & _
                   "[RequestTotal], " & _
                   "[ShipToName], " & _
                   "[ShipToDeliverTo], " & _
                   "[ShipToStreet], " & _
                   "[ShipToCity], " & _
                   "[ShipToState], " & _
                   "[ShipToPostalCode], " & _
                   "[ShipToCountry], " & _
                   "[BillToName], " & _
                   "[PaymentTerm], " & _
                   "[CompanyCode], " & _
                   "[SpotlessOrderID], " & _
                   "[Created]) " & _
               "VALUES (@SpotlessRequestID, @RequestType, @RequestDate, @RequestOrderID, @RequestTotal, @ShipToName, @ShipToDeliverTo, @ShipToStreet, @ShipToCity, @ShipToState, @ShipToPostalCode, @ShipToCountry, @BillToName, @PaymentTerm, @CompanyCode, @SpotlessOrderID, @Created)"


            ' Only the command is disposed here, and the connection remains the caller's. No
            ' Transaction is assigned to the command, so if the caller has begun a SqlTransaction
            ' on this connection, SqlClient refuses to execute it, and that error is wrapped
            ' below.
            Using sqlCommand As SqlCommand = New SqlCommand(strSql, scConnection)

                ' Same fifteen-second limit.
                sqlCommand.CommandTimeout = 15

                ' The caller's Guid is bound as given. Nothing checks it against existing rows
                ' before the insert.
                sqlCommand.Parameters.Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = guidSpotlessRequestID
                sqlCommand.Parameters.Add("@RequestType", SqlDbType.NVarChar).Value = strRequestType
                sqlCommand.Parameters.Add("@RequestDate", SqlDbType.NVarChar).Value = strRequestDate
                sqlCommand.Parameters.Add("@RequestOrderID", SqlDbType.NVarChar).Value = strRequestOrderID
                sqlCommand.Parameters.Add("@RequestTotal", SqlDbType.NVarChar).Value = strRequestTotal
                sqlCommand.Parameters.Add("@ShipToName", SqlDbType.NVarChar).Value = strShipToName
                sqlCommand.Parameters.Add("@ShipToDeliverTo", SqlDbType.NVarChar).Value = strShipToDeliverTo
                sqlCommand.Parameters.Add("@ShipToStreet", SqlDbType.NVarChar).Value = strShipToStreet
                sqlCommand.Parameters.Add("@ShipToCity", SqlDbType.NVarChar).Value = strShipToCity
                sqlCommand.Parameters.Add("@ShipToState", SqlDbType.NVarChar).Value = strShipToState
                sqlCommand.Parameters.Add("@ShipToPostalCode", SqlDbType.NVarChar).Value = strShipToPostalCode
                sqlCommand.Parameters.Add("@ShipToCountry", SqlDbType.NVarChar).Value = strShipToCountry
                sqlCommand.Parameters.Add("@BillToName", SqlDbType.NVarChar).Value = strBillToName
                sqlCommand.Parameters.Add("@PaymentTerm", SqlDbType.NVarChar).Value = strPaymentTerm
                sqlCommand.Parameters.Add("@CompanyCode", SqlDbType.NVarChar).Value = strCompanyCode
                sqlCommand.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = guidSpotlessOrderID
                sqlCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = dtCreated


                ' Insert the row
                sqlCommand.ExecuteNonQuery()

            End Using


        Catch ex As Threading.ThreadAbortException
            ' Passed through unchanged.
            Throw

        Catch ex As Exception
            ' Any other failure is wrapped, with the original kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Insert: Error inserting record to table ""SpotlessRequest"": " & ex.Message, ex)

        End Try

    End Sub


#End Region   ' Table Insert Functions

End Class
