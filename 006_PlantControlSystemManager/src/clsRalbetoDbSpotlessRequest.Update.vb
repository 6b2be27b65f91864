Partial Friend NotInheritable Class clsRalbetoDbSpotlessRequest

#Region "Update Record - native parameter list"

    ''' <summary>Update a record in the SpotlessRequest table.</summary>
    ''' <param name="guidSpotlessRequestID">Type UniqueIdentifier.</param>
    ''' <param name="strRequestType">Type NVarChar.</param>
    ''' <param name="strRequestDate">Type NVarChar.</param>
    ''' <param name="strRequestOrderID">Type NVarChar.</param>
    ''' <param name="strRequestTotal">Type NVarChar.</param>
    ''' <param name="strShipToName">Type NVarChar.</param>
    ''' <param name="strShipToDeliverTo">Type NVarChar.</param>
    ''' <param name="strShipToStreet">Type NVarChar.</param>
    ''' <param name="strShipToCity">Type NVarChar.</param>
    ''' <param name="strShipToState">Type NVarChar.</param>
    ''' <param name="strShipToPostalCode">Type NVarChar.</param>
    ''' <param name="strShipToCountry">Type NVarChar.</param>
    ''' <param name="strBillToName">Type NVarChar.</param>
    ''' <param name="strPaymentTerm">Type NVarChar.</param>
    ''' <param name="strCompanyCode">Type NVarChar.</param>
    ''' <param name="guidSpotlessOrderID">Type UniqueIdentifier.</param>
    ''' <param name="dtCreated">Type DateTime.</param>
    Friend Shared Sub Update _
    (ByVal guidSpotlessRequestID As System.Guid, _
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
    ByVal guidSpotlessOrderID As System.Guid, _
    ByVal dtCreated As Date)

        ' The whole body sits inside this Try, so any failure, from opening the connection to
        ' executing the statement, leaves through one of the two Catch blocks below.
        Try

            ' This is a full-row update: all sixteen non-key columns are overwritten, Created
            ' included. A caller changing one field must still pass the current values of the
            ' others, or those values are replaced. The key column appears only in WHERE and is
            ' never changed. The same column list is repeated in four other overloads of this
            ' class, so a schema change has to be made in each copy.
            Const strStmt As String = _
            "UPDATE [SpotlessRequest] SET " & _
            "[RequestType] = @RequestType, " & _
            "[RequestDate] = @RequestDate, " & _
            "[RequestOrderID] = @RequestOrderID, " & _
            "[RequestTotal] = @RequestTotal, " & _
            "[ShipToName] = @ShipToName, " & _
            "[ShipToDeliverTo] = @ShipToDeliverTo, " & _
            "[ShipToStreet] = @ShipToStreet, " & _
            "[ShipToCity] = @ShipToCity, " & _
            "[ShipToState] = @ShipToState, " & _
            "[ShipToPostalCode] = @ShipToPostalCode, " & _
            "[ShipToCountry] = @ShipToCountry, " & _
            "[BillToName] = @BillToName, " & _
            "[PaymentTerm] = @PaymentTerm, " & _
            "[CompanyCode] = @CompanyCode, " & _
            "[SpotlessOrderID] = @SpotlessOrderID, " & _
            "[Created] = @Created " & _
            "WHERE [SpotlessRequestID] = @SpotlessRequestID"

            ' Each call opens its own connection from Connection.RalbetoConnectionString, so the
            ' update is not part of any SqlTransaction the caller holds.
            Using thisConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

                ' Open must succeed before the command is built. A bad connection string or an
                ' unreachable server throws here, and the generic Catch reports it with the same
                ' table-update message as a statement failure.
                thisConnection.Open()

                Using thisCommand As New SqlClient.SqlCommand(strStmt, thisConnection)

                    ' The statement gets fifteen seconds on the server. If it has not finished by
                    ' then, ExecuteNonQuery throws a timeout SqlException, which the Catch wraps
                    ' like any other error.
                    thisCommand.CommandTimeout = 15

                    ' Parameters are bound by name, so their order here need not match the order
                    ' of the placeholders in strStmt. Every placeholder in strStmt needs a
                    ' parameter of exactly the same name, or the server reports an undeclared
                    ' variable.
                    thisCommand.Parameters.Add( _
                    "@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = _
                    guidSpotlessRequestID

                    ' NVarChar is added without a size, so SqlClient sizes each parameter from the
                    ' string it carries. The column length is enforced by the server, not by this
                    ' code.
                    thisCommand.Parameters.Add( _
                    "@RequestType", SqlDbType.NVarChar).Value = _
                    strRequestType

                    ' A Nothing string is not sent as SQL NULL: SqlClient treats a parameter whose
                    ' Value is Nothing as not supplied, the server rejects the statement, and the
                    ' caller sees the wrapped ApplicationException. RequestDate is passed through
                    ' as text with no parsing or formatting here.
                    thisCommand.Parameters.Add( _
                    "@RequestDate", SqlDbType.NVarChar).Value = _
                    strRequestDate

                    thisCommand.Parameters.Add( _
                    "@RequestOrderID", SqlDbType.NVarChar).Value = _
                    strRequestOrderID

                    ' RequestTotal also travels as a string, so its number format is whatever the
                    ' caller built.
                    thisCommand.Parameters.Add( _
                    "@RequestTotal", SqlDbType.NVarChar).Value = _
                    strRequestTotal

                    thisCommand.Parameters.Add( _
                    "@ShipToName", SqlDbType.NVarChar).Value = _
                    strShipToName

                    thisCommand.Parameters.Add( _
                    "@ShipToDeliverTo", SqlDbType.NVarChar).Value = _
                    strShipToDeliverTo

                    thisCommand.Parameters.Add( _
                    "@ShipToStreet", SqlDbType.NVarChar).Value = _
                    strShipToStreet

                    thisCommand.Parameters.Add( _
                    "@ShipToCity", SqlDbType.NVarChar).Value = _
                    strShipToCity

                    thisCommand.Parameters.Add( _
                    "@ShipToState", SqlDbType.NVarChar).Value = _
                    strShipToState

                    thisCommand.Parameters.Add( _
                    "@ShipToPostalCode", SqlDbType.NVarChar).Value = _
                    strShipToPostalCode

                    thisCommand.Parameters.Add( _
                    "@ShipToCountry", SqlDbType.NVarChar).Value = _
                    strShipToCountry

                    thisCommand.Parameters.Add( _
                    "@BillToName", SqlDbType.NVarChar).Value = _
                    strBillToName

                    thisCommand.Parameters.Add( _
                    "@PaymentTerm", SqlDbType.NVarChar).Value = _
                    strPaymentTerm

                    thisCommand.Parameters.Add( _
                    "@CompanyCode", SqlDbType.NVarChar).Value = _
                    strCompanyCode

                    ' The second Guid is written as given, with no lookup of any other table
                    ' before the update.
                    thisCommand.Parameters.Add( _
                    "@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = _
                    guidSpotlessOrderID

                    ' Created is overwritten on every update rather than kept from the existing
                    ' row. SqlDbType.DateTime accepts only the SQL datetime range, so an
                    ' unassigned VB Date (Date.MinValue) fails on execution with an overflow that
                    ' the Catch wraps.
                    thisCommand.Parameters.Add( _
                    "@Created", SqlDbType.DateTime).Value = _
                    dtCreated

                    thisCommand.ExecuteNonQuery()

                End Using

                ' Close is reached only on success. When ExecuteNonQuery throws, End Using still
                ' disposes and closes the connection before the Catch runs.
                thisConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' ThreadAbortException is rethrown as is, so callers see the abort itself rather than
            ' an ApplicationException. This block must stay ahead of the general Catch, which
            ' would otherwise take it first.
            Throw

        Catch ex As System.Exception

            ' Every other failure is wrapped: the message is prefixed with the method and table
            ' name, and the original exception is kept as InnerException. Callers that need the
            ' SqlException number or details must read InnerException.
            Throw New System.ApplicationException("clsRalbetoDbSpotlessRequest.Update: Error updating record in table ""SpotlessRequest"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Update Record - clsRalbetoDrSpotlessRequest parameter"

    ''' <summary>Update a record in the SpotlessRequest table using a clsRalbetoDrSpotlessRequest object.</summary>
    ''' <param name="drRow">Type clsRalbetoDrSpotlessRequest.</param>
    Friend Shared Sub Update _
    (ByVal drRow As clsRalbetoDbSpotlessRequest.clsRalbetoDrSpotlessRequest)

        ' This overload sends the same statement as the typed-argument one, but it reads each
        ' value from drRow by the class's FieldName constants. The row object therefore decides
        ' the value types that reach SqlClient.
        Try

            Const strStmt As String = _
            "UPDATE [SpotlessRequest] SET " & _
            "[RequestType] = @RequestType, " & _
            "[RequestDate] = @RequestDate, " & _
            "[RequestOrderID] = @RequestOrderID, " & _
            "[RequestTotal] = @RequestTotal, " & _
            "[ShipToName] = @ShipToName, " & _
            "[ShipToDeliverTo] = @ShipToDeliverTo, " & _
            "[ShipToStreet] = @ShipToStreet, " & _
            "[ShipToCity] = @ShipToCity, " & _
            "[ShipToState] = @ShipToState, " & _
            "[ShipToPostalCode] = @ShipToPostalCode, " & _
            "[ShipToCountry] = @ShipToCountry, " & _
            "[BillToName] = @BillToName, " & _
            "[PaymentTerm] = @PaymentTerm, " & _
            "[CompanyCode] = @CompanyCode, " & _
            "[SpotlessOrderID] = @SpotlessOrderID, " & _
            "[Created] = @Created " & _
            "WHERE [SpotlessRequestID] = @SpotlessRequestID"

            Using thisConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

                thisConnection.Open()

                Using thisCommand As New SqlClient.SqlCommand(strStmt, thisConnection)

                    thisCommand.CommandTimeout = 15

                    ' drRow's default indexer is called with the column name and returns the value
                    ' to bind, and the declared SqlDbType fixes how SqlClient converts it. A
                    ' Nothing drRow fails on this first read with a NullReferenceException, which
                    ' the Catch wraps.
                    thisCommand.Parameters.Add( _
                    "@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = _
                    drRow(clsRalbetoDbSpotlessRequest.FieldNameSpotlessRequestID)

                    ' If the row holds DBNull for a column, that value is bound as is and the
                    ' column is set to SQL NULL.
                    thisCommand.Parameters.Add( _
                    "@RequestType", SqlDbType.NVarChar).Value = _
                    drRow(clsRalbetoDbSpotlessRequest.FieldNameRequestType)

                    thisCommand.Parameters.Add( _
                    "@RequestDate", SqlDbType.NVarChar).Value = _
                    drRow(clsRalbetoDbSpotlessRequest.FieldNameRequestDate)

                    thisCommand.Parameters.Add( _
                    "@RequestOrderID", SqlDbType.NVarChar).Value = _
                    drRow(clsRalbetoDbSpotlessRequest.FieldNameRequestOrderID)

                    thisCommand.Parameters.Add( _
                    "@RequestTotal", SqlDbType.NVarChar).Value = _
                    drRow(clsRalbetoDbSpotlessRequest.FieldNameRequestTotal)

                    thisCommand.Parameters.Add( _
                    "@ShipToName", SqlDbType.NVarChar).Value = _
                    drRow(clsRalbetoDbSpotlessRequest.FieldNameShipToName)

                    thisCommand.Parameters.Add( _
                    "@ShipToDeliverTo", SqlDbType.NVarChar).Value = _
                    drRow(clsRalbetoDbSpotlessRequest.FieldNameShipToDeliverTo)

                    thisCommand.Parameters.Add( _
                    "@ShipToStreet", SqlDbType.NVarChar).Value = _
                    drRow(clsRalbetoDbSpotlessRequest.FieldNameShipToStreet)

                    thisCommand.Parameters.Add( _
                    "@ShipToCity", SqlDbType.NVarChar).Value = _
                    drRow(clsRalbetoDbSpotlessRequest.FieldNameShipToCity)

                    thisCommand.Parameters.Add( _
                    "@ShipToState", SqlDbType.NVarChar).Value = _
                    drRow(clsRalbetoDbSpotlessRequest.FieldNameShipToState)

                    thisCommand.Parameters.Add( _
                    "@ShipToPostalCode", SqlDbType.NVarChar).Value = _
                    drRow(clsRalbetoDbSpotlessRequest.FieldNameShipToPostalCode)

                    thisCommand.Parameters.Add( _
                    "@ShipToCountry", SqlDbType.NVarChar).Value = _
                    drRow(clsRalbetoDbSpotlessRequest.FieldNameShipToCountry)

                    thisCommand.Parameters.Add( _
                    "@BillToName", SqlDbType.NVarChar).Value = _
                    drRow(clsRalbetoDbSpotlessRequest.FieldNameBillToName)

                    thisCommand.Parameters.Add( _
                    "@PaymentTerm", SqlDbType.NVarChar).Value = _
                    drRow(clsRalbetoDbSpotlessRequest.FieldNamePaymentTerm)

                    thisCommand.Parameters.Add( _
                    "@CompanyCode", SqlDbType.NVarChar).Value = _
                    drRow(clsRalbetoDbSpotlessRequest.FieldNameCompanyCode)

                    thisCommand.Parameters.Add( _
                    "@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = _
                    drRow(clsRalbetoDbSpotlessRequest.FieldNameSpotlessOrderID)

                    ' Created comes from the row too, so whatever the row carries replaces the
                    ' stored creation time.
                    thisCommand.Parameters.Add( _
                    "@Created", SqlDbType.DateTime).Value = _
                    drRow(clsRalbetoDbSpotlessRequest.FieldNameCreated)

                    ' As in the other overloads, zero matched rows is not an error: when drRow's
                    ' key is not in the table, the call returns quietly.
                    thisCommand.ExecuteNonQuery()

                End Using

                thisConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As System.Exception

            Throw New System.ApplicationException("clsRalbetoDbSpotlessRequest.Update: Error updating record in table ""SpotlessRequest"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Update Record - DbParameter parameters"

    ''' <summary>Update a record in the SpotlessRequest table.</summary>
    ''' <param name="guidSpotlessRequestID">Mandatory.</param>
    ''' <param name="aspParams">One or more SqlParameter objects.</param>
    Friend Shared Sub Update _
    (ByVal guidSpotlessRequestID As System.Guid, _
    ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' strParameters collects one "[Column] = @Column" fragment per caller parameter, and the
        ' fragments become the SET clause.
        Dim strParameters As List(Of String)

        Try

            strParameters = New List(Of String)

            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Names without @ are rejected before any connection opens. Because this throw is
                ' inside the Try, the general Catch wraps it again, so the caller's message gains
                ' the Update prefix.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' TrimStart drops the leading @ to get the column name, which goes into the
                ' statement text between brackets; only the value stays parameterized. A name that
                ' matches no column makes the server reject the statement.
                strParameters.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' With an empty aspParams, the placeholder becomes empty and the text reads SET
            ' followed directly by WHERE, which the server rejects, so at least one parameter is
            ' needed. Passing the same name twice assigns one column twice, which the server also
            ' rejects.
            Const strStmtFmt As String = _
            "UPDATE [SpotlessRequest] SET" & _
            " {0}" & _
            " WHERE [SpotlessRequestID] = @SpotlessRequestID"
            ' String.Format puts the comma-joined fragments where {0} stands. The key placeholder
            ' is fixed in the format text, and its value comes from guidSpotlessRequestID below.
            Dim strStmt = String.Format(strStmtFmt, String.Join(", ", strParameters.ToArray))

            ' The connection is opened only after the statement text is built, so a bad parameter
            ' name fails without a round trip to the server.
            Using thisConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

                thisConnection.Open()

                Using thisCommand As New SqlClient.SqlCommand(strStmt, thisConnection)

                    thisCommand.CommandTimeout = 15

                    ' This method adds the key parameter itself from guidSpotlessRequestID;
                    ' aspParams supply only the SET values.
                    thisCommand.Parameters.Add( _
                    "@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = _
                    guidSpotlessRequestID

                    ' AddRange attaches the caller's own SqlParameter objects. SqlClient lets a
                    ' parameter belong to one collection at a time, so the same instances cannot
                    ' be added to another command while this command's collection still holds
                    ' them.
                    thisCommand.Parameters.AddRange(aspParams)

                    ' Each parameter's own SqlDbType, Size and Value govern conversion, and
                    ' nothing here checks them against the column types.
                    thisCommand.ExecuteNonQuery()

                End Using

                thisConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As System.Exception

            ' The name check above and any server error both end up here with the same message
            ' prefix, so only the inner message shows which one failed.
            Throw New System.ApplicationException("clsRalbetoDbSpotlessRequest.Update: Error updating record in table ""SpotlessRequest"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Update Record - native parameter list - SqlConnection passed in"

    ''' <summary>Update a record in the SpotlessRequest table.</summary>
    ''' <param name="scConnection">Type SqlConnection.</param>
    ''' <param name="guidSpotlessRequestID">Type UniqueIdentifier.</param>
    ''' <param name="strRequestType">Type NVarChar.</param>
    ''' <param name="strRequestDate">Type NVarChar.</param>
    ''' <param name="strRequestOrderID">Type NVarChar.</param>
    ''' <param name="strRequestTotal">Type NVarChar.</param>
    ''' <param name="strShipToName">Type NVarChar.</param>
    ''' <param name="strShipToDeliverTo">Type NVarChar.</param>
    ''' <param name="strShipToStreet">Type NVarChar.</param>
    ''' <param name="strShipToCity">Type NVarChar.</param>
    ''' <param name="strShipToState">Type NVarChar.</param>
    ''' <param name="strShipToPostalCode">Type NVarChar.</param>
    ''' <param name="strShipToCountry">Type NVarChar.</param>
    ''' <param name="strBillToName">Type NVarChar.</param>
    ''' <param name="strPaymentTerm">Type NVarChar.</param>
    ''' <param name="strCompanyCode">Type NVarChar.</param>
    ''' <param name="guidSpotlessOrderID">Type UniqueIdentifier.</param>
    ''' <param name="dtCreated">Type DateTime.</param>
    Friend Shared Sub Update _
    (ByVal scConnection As SqlClient.SqlConnection, _
    ByVal guidSpotlessRequestID As System.Guid, _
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
    ByVal guidSpotlessOrderID As System.Guid, _
    ByVal dtCreated As Date)

        ' This overload neither opens nor closes scConnection: the caller must pass an open
        ' connection and keeps ownership of it. A closed connection makes ExecuteNonQuery throw
        ' InvalidOperationException, which the Catch wraps.
        Try

            Const strStmt As String = _
            "UPDATE [SpotlessRequest] SET " & _
            "[RequestType] = @RequestType, " & _
            "[RequestDate] = @RequestDate, " & _
            "[RequestOrderID] = @RequestOrderID, " & _
            "[RequestTotal] = @RequestTotal, " & _
            "[ShipToName] = @ShipToName, " & _
            "[ShipToDeliverTo] = @ShipToDeliverTo, " & _
            "[ShipToStreet] = @ShipToStreet, " & _
            "[ShipToCity] = @ShipToCity, " & _
            "[ShipToState] = @ShipToState, " & _
            "[ShipToPostalCode] = @ShipToPostalCode, " & _
            "[ShipToCountry] = @ShipToCountry, " & _
            "[BillToName] = @BillToName, " & _
            "[PaymentTerm] = @PaymentTerm, " & _
            "[CompanyCode] = @CompanyCode, " & _
            "[SpotlessOrderID] = @SpotlessOrderID, " & _
            "[Created] = @Created " & _
            "WHERE [SpotlessRequestID] = @SpotlessRequestID"

            ' No transaction is given to the command. If scConnection has a local SqlTransaction
            ' pending, SqlClient refuses to execute a command without it, and the overload taking
            ' stTransaction covers that case.
            Using thisCommand As New SqlClient.SqlCommand(strStmt, scConnection)

                thisCommand.CommandTimeout = 15

                ' Binding matches the first overload field for field; only the source of the
                ' connection differs.
                thisCommand.Parameters.Add( _
                "@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = _
                guidSpotlessRequestID

                thisCommand.Parameters.Add( _
                "@RequestType", SqlDbType.NVarChar).Value = _
                strRequestType

                thisCommand.Parameters.Add( _
                "@RequestDate", SqlDbType.NVarChar).Value = _
                strRequestDate

                thisCommand.Parameters.Add( _
                "@RequestOrderID", SqlDbType.NVarChar).Value = _
                strRequestOrderID

                thisCommand.Parameters.Add( _
                "@RequestTotal", SqlDbType.NVarChar).Value = _
                strRequestTotal

                thisCommand.Parameters.Add( _
                "@ShipToName", SqlDbType.NVarChar).Value = _
                strShipToName

                thisCommand.Parameters.Add( _
                "@ShipToDeliverTo", SqlDbType.NVarChar).Value = _
                strShipToDeliverTo

                thisCommand.Parameters.Add( _
                "@ShipToStreet", SqlDbType.NVarChar).Value = _
                strShipToStreet

                thisCommand.Parameters.Add( _
                "@ShipToCity", SqlDbType.NVarChar).Value = _
                strShipToCity

                thisCommand.Parameters.Add( _
                "@ShipToState", SqlDbType.NVarChar).Value = _
                strShipToState

                thisCommand.Parameters.Add( _
                "@ShipToPostalCode", SqlDbType.NVarChar).Value = _
                strShipToPostalCode

                thisCommand.Parameters.Add( _
                "@ShipToCountry", SqlDbType.NVarChar).Value = _
                strShipToCountry

                thisCommand.Parameters.Add( _
                "@BillToName", SqlDbType.NVarChar).Value = _
                strBillToName

                thisCommand.Parameters.Add( _
                "@PaymentTerm", SqlDbType.NVarChar).Value = _
                strPaymentTerm

                thisCommand.Parameters.Add( _
                "@CompanyCode", SqlDbType.NVarChar).Value = _
                strCompanyCode

                thisCommand.Parameters.Add( _
                "@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = _
                guidSpotlessOrderID

                thisCommand.Parameters.Add( _
                "@Created", SqlDbType.DateTime).Value = _
                dtCreated

                ' The command is disposed at End Using, but scConnection stays open for the
                ' caller's further work.
                thisCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As System.Exception

            Throw New System.ApplicationException("clsRalbetoDbSpotlessRequest.Update: Error updating record in table ""SpotlessRequest"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Update Record - clsRalbetoDrSpotlessRequest parameter - SqlConnection passed in"

    ''' <summary>Update a record in the SpotlessRequest table using a clsRalbetoDrSpotlessRequest object.</summary>
    ''' <param name="scConnection">Type SqlConnection.</param>
    ''' <param name="drRow">Type clsRalbetoDrSpotlessRequest.</param>
    Friend Shared Sub Update _
    (ByVal scConnection As SqlClient.SqlConnection, _
    ByVal drRow As clsRalbetoDbSpotlessRequest.clsRalbetoDrSpotlessRequest)

        ' This is the row-based update on the caller's connection: values come from drRow as in
        ' the second overload. The connection must already be open and must have no pending
        ' transaction.
        Try

            Const strStmt As String = _
            "UPDATE [SpotlessRequest] SET " & _
            "[RequestType] = @RequestType, " & _
            "[RequestDate] = @RequestDate, " & _
            "[RequestOrderID] = @RequestOrderID, " & _
            "[RequestTotal] = @RequestTotal, " & _
            "[ShipToName] = @ShipToName, " & _
            "[ShipToDeliverTo] = @ShipToDeliverTo, " & _
            "[ShipToStreet] = @ShipToStreet, " & _
            "[ShipToCity] = @ShipToCity, " & _
            "[ShipToState] = @ShipToState, " & _
            "[ShipToPostalCode] = @ShipToPostalCode, " & _
            "[ShipToCountry] = @ShipToCountry, " & _
            "[BillToName] = @BillToName, " & _
            "[PaymentTerm] = @PaymentTerm, " & _
            "[CompanyCode] = @CompanyCode, " & _
            "[SpotlessOrderID] = @SpotlessOrderID, " & _
            "[Created] = @Created " & _
            "WHERE [SpotlessRequestID] = @SpotlessRequestID"

            ' scConnection is used as given, and its state is not checked before executing.
            Using thisCommand As New SqlClient.SqlCommand(strStmt, scConnection)

                thisCommand.CommandTimeout = 15

                ' The key read from drRow picks the row to change. Because the key column is not
                ' in the SET list, a changed key in drRow targets a different row instead of
                ' renaming one.
                thisCommand.Parameters.Add( _
                "@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = _
                drRow(clsRalbetoDbSpotlessRequest.FieldNameSpotlessRequestID)

                thisCommand.Parameters.Add( _
                "@RequestType", SqlDbType.NVarChar).Value = _
                drRow(clsRalbetoDbSpotlessRequest.FieldNameRequestType)

                thisCommand.Parameters.Add( _
                "@RequestDate", SqlDbType.NVarChar).Value = _
                drRow(clsRalbetoDbSpotlessRequest.FieldNameRequestDate)

                thisCommand.Parameters.Add( _
                "@RequestOrderID", SqlDbType.NVarChar).Value = _
                drRow(clsRalbetoDbSpotlessRequest.FieldNameRequestOrderID)

                thisCommand.Parameters.Add( _
                "@RequestTotal", SqlDbType.NVarChar).Value = _
                drRow(clsRalbetoDbSpotlessRequest.FieldNameRequestTotal)

                thisCommand.Parameters.Add( _
                "@ShipToName", SqlDbType.NVarChar).Value = _
                drRow(clsRalbetoDbSpotlessRequest.FieldNameShipToName)

                thisCommand.Parameters.Add( _
                "@ShipToDeliverTo", SqlDbType.NVarChar).Value = _
                drRow(clsRalbetoDbSpotlessRequest.FieldNameShipToDeliverTo)

                thisCommand.Parameters.Add( _
                "@ShipToStreet", SqlDbType.NVarChar).Value = _
                drRow(clsRalbetoDbSpotlessRequest.FieldNameShipToStreet)

                thisCommand.Parameters.Add( _
                "@ShipToCity", SqlDbType.NVarChar).Value = _
                drRow(clsRalbetoDbSpotlessRequest.FieldNameShipToCity)

                thisCommand.Parameters.Add( _
                "@ShipToState", SqlDbType.NVarChar).Value = _
                drRow(clsRalbetoDbSpotlessRequest.FieldNameShipToState)

                thisCommand.Parameters.Add( _
                "@ShipToPostalCode", SqlDbType.NVarChar).Value = _
                drRow(clsRalbetoDbSpotlessRequest.FieldNameShipToPostalCode)

                thisCommand.Parameters.Add( _
                "@ShipToCountry", SqlDbType.NVarChar).Value = _
                drRow(clsRalbetoDbSpotlessRequest.FieldNameShipToCountry)

                thisCommand.Parameters.Add( _
                "@BillToName", SqlDbType.NVarChar).Value = _
                drRow(clsRalbetoDbSpotlessRequest.FieldNameBillToName)

                thisCommand.Parameters.Add( _
                "@PaymentTerm", SqlDbType.NVarChar).Value = _
                drRow(clsRalbetoDbSpotlessRequest.FieldNamePaymentTerm)

                thisCommand.Parameters.Add( _
                "@CompanyCode", SqlDbType.NVarChar).Value = _
                drRow(clsRalbetoDbSpotlessRequest.FieldNameCompanyCode)

                thisCommand.Parameters.Add( _
                "@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = _
                drRow(clsRalbetoDbSpotlessRequest.FieldNameSpotlessOrderID)

                thisCommand.Parameters.Add( _
                "@Created", SqlDbType.DateTime).Value = _
                drRow(clsRalbetoDbSpotlessRequest.FieldNameCreated)

                ' A row whose key matches nothing leaves the table unchanged and raises no error.
                thisCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As System.Exception

            Throw New System.ApplicationException("clsRalbetoDbSpotlessRequest.Update: Error updating record in table ""SpotlessRequest"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Update Record - DbParameter parameters - SqlConnection passed in"

    ''' <summary>Update a record in the SpotlessRequest table.</summary>
    ''' <param name="scConnection">Type SqlConnection.</param>
    ''' <param name="guidSpotlessRequestID">Mandatory.</param>
    ''' <param name="aspParams">One or more SqlParameter objects.</param>
    Friend Shared Sub Update _
    (ByVal scConnection As SqlClient.SqlConnection, _
    ByVal guidSpotlessRequestID As System.Guid, _
    ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' This overload builds the SET clause the same way as the third overload, but runs it on
        ' the caller's open connection.
        Dim strParameters As List(Of String)

        Try

            strParameters = New List(Of String)

            ' Validation runs before the command is created, so a bad name throws without touching
            ' scConnection.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                strParameters.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            Const strStmtFmt As String = _
            "UPDATE [SpotlessRequest] SET" & _
            " {0}" & _
            " WHERE [SpotlessRequestID] = @SpotlessRequestID"
            Dim strStmt = String.Format(strStmtFmt, String.Join(", ", strParameters.ToArray))

            ' No transaction is set on this command either, so the rule about a pending
            ' transaction on scConnection applies here too.
            Using thisCommand As New SqlClient.SqlCommand(strStmt, scConnection)

                thisCommand.CommandTimeout = 15

                thisCommand.Parameters.Add( _
                "@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = _
                guidSpotlessRequestID

                ' As in the third overload, these are the caller's instances, and they become
                ' members of this command's collection.
                thisCommand.Parameters.AddRange(aspParams)

                ' The affected-row count is dropped here as well, so an unknown key returns
                ' without error.
                thisCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As System.Exception

            Throw New System.ApplicationException("clsRalbetoDbSpotlessRequest.Update: Error updating record in table ""SpotlessRequest"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Update Record - native parameter list - SqlConnection and SqlTransaction passed in"

    ''' <summary>Update a record in the SpotlessRequest table.</summary>
    ''' <param name="scConnection">Type SqlConnection.</param>
    ''' <param name="stTransaction">Type SqlTransaction.</param>
    ''' <param name="guidSpotlessRequestID">Type UniqueIdentifier.</param>
    ''' <param name="strRequestType">Type NVarChar.</param>
    ''' <param name="strRequestDate">Type NVarChar.</param>
    ''' <param name="strRequestOrderID">Type NVarChar.</param>
    ''' <param name="strRequestTotal">Type NVarChar.</param>
    ''' <param name="strShipToName">Type NVarChar.</param>
    ''' <param name="strShipToDeliverTo">Type NVarChar.</param>
    ''' <param name="strShipToStreet">Type NVarChar.</param>
    ''' <param name="strShipToCity">Type NVarChar.</param>
    ''' <param name="strShipToState">Type NVarChar.</param>
    ''' <param name="strShipToPostalCode">Type NVarChar.</param>
    ''' <param name="strShipToCountry">Type NVarChar.</param>
    ''' <param name="strBillToName">Type NVarChar.</param>
    ''' <param name="strPaymentTerm">Type NVarChar.</param>
    ''' <param name="strCompanyCode">Type NVarChar.</param>
    ''' <param name="guidSpotlessOrderID">Type UniqueIdentifier.</param>
    ''' <param name="dtCreated">Type DateTime.</param>
    Friend Shared Sub Update _
    (ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal guidSpotlessRequestID As System.Guid, _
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
    ByVal guidSpotlessOrderID As System.Guid, _
    ByVal dtCreated As Date)

        ' stTransaction must have been begun on scConnection. This method neither commits nor
        ' rolls back, so after a failure that decision rests with the caller's handler of the
        ' wrapped exception.
        Try

            Const strStmt As String = _
            "UPDATE [SpotlessRequest] SET " & _
            "[RequestType] = @RequestType, " & _
            "[RequestDate] = @RequestDate, " & _
            "[RequestOrderID] = @RequestOrderID, " & _
            "[RequestTotal] = @RequestTotal, " & _
            "[ShipToName] = @ShipToName, " & _
            "[ShipToDeliverTo] = @ShipToDeliverTo, " & _
            "[ShipToStreet] = @ShipToStreet, " & _
            "[ShipToCity] = @ShipToCity, " & _
            "[ShipToState] = @ShipToState, " & _
            "[ShipToPostalCode] = @ShipToPostalCode, " & _
            "[ShipToCountry] = @ShipToCountry, " & _
            "[BillToName] = @BillToName, " & _
            "[PaymentTerm] = @PaymentTerm, " & _
            "[CompanyCode] = @CompanyCode, " & _
            "[SpotlessOrderID] = @SpotlessOrderID, " & _
            "[Created] = @Created " & _
            "WHERE [SpotlessRequestID] = @SpotlessRequestID"

            ' Passing stTransaction to the constructor enlists the command, so the update becomes
            ' permanent only when the caller commits. A transaction that belongs to a different
            ' connection makes SqlClient throw on execution.
            Using thisCommand As New SqlClient.SqlCommand(strStmt, scConnection, stTransaction)

                thisCommand.CommandTimeout = 15

                thisCommand.Parameters.Add( _
                "@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = _
                guidSpotlessRequestID

                thisCommand.Parameters.Add( _
                "@RequestType", SqlDbType.NVarChar).Value = _
                strRequestType

                thisCommand.Parameters.Add( _
                "@RequestDate", SqlDbType.NVarChar).Value = _
                strRequestDate

                thisCommand.Parameters.Add( _
                "@RequestOrderID", SqlDbType.NVarChar).Value = _
                strRequestOrderID

                thisCommand.Parameters.Add( _
                "@RequestTotal", SqlDbType.NVarChar).Value = _
                strRequestTotal

                thisCommand.Parameters.Add( _
                "@ShipToName", SqlDbType.NVarChar).Value = _
                strShipToName

                thisCommand.Parameters.Add( _
                "@ShipToDeliverTo", SqlDbType.NVarChar).Value = _
                strShipToDeliverTo

                thisCommand.Parameters.Add( _
                "@ShipToStreet", SqlDbType.NVarChar).Value = _
                strShipToStreet

                thisCommand.Parameters.Add( _
                "@ShipToCity", SqlDbType.NVarChar).Value = _
                strShipToCity

                thisCommand.Parameters.Add( _
                "@ShipToState", SqlDbType.NVarChar).Value = _
                strShipToState

                thisCommand.Parameters.Add( _
                "@ShipToPostalCode", SqlDbType.NVarChar).Value = _
                strShipToPostalCode

                thisCommand.Parameters.Add( _
                "@ShipToCountry", SqlDbType.NVarChar).Value = _
                strShipToCountry

                thisCommand.Parameters.Add( _
                "@BillToName", SqlDbType.NVarChar).Value = _
                strBillToName

                thisCommand.Parameters.Add( _
                "@PaymentTerm", SqlDbType.NVarChar).Value = _
                strPaymentTerm

                thisCommand.Parameters.Add( _
                "@CompanyCode", SqlDbType.NVarChar).Value = _
                strCompanyCode

                thisCommand.Parameters.Add( _
                "@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = _
                guidSpotlessOrderID

                thisCommand.Parameters.Add( _
                "@Created", SqlDbType.DateTime).Value = _
                dtCreated

                ' After this returns, the row is changed inside the transaction, and a later
                ' Rollback on stTransaction reverses it together with the transaction's other
                ' work.
                thisCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As System.Exception

            ' The wrapped exception reaches the caller with the transaction in whatever state the
            ' server left it, since this method does not touch stTransaction after a failure.
            Throw New System.ApplicationException("clsRalbetoDbSpotlessRequest.Update: Error updating record in table ""SpotlessRequest"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

End Class
