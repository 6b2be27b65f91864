' Reads rows of the Delivery table into a DataSet and deletes rows from it through ADO.NET. Most
' methods work on a connection the caller supplies, and some also take the caller's transaction;
' two of the deletes open their own connection from modGlobals.Connection.PcsConnectionString. The
' ParamArray overloads turn each SqlParameter name into a column condition and join the conditions
' with AND. The Like variants compare string values with LIKE, and the Sort variants append an
' ORDER BY built by OrderByTerm. Every failure except a thread abort is rethrown as an
' ApplicationException that wraps the original.
Partial Friend NotInheritable Class clsDbDelivery

#Region "Fill Methods"

    ''' <summary>
    ''' Loads the six Delivery columns, keeping only rows that equal every supplied parameter, and
    ''' runs with no transaction. With no parameters the WHERE clause is left off and every Delivery
    ''' row is loaded.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ParamArray aspParams As SqlClient.SqlParameter())
        Try
            Dim strSQL As String
            ' acParams collects one condition text per parameter, in argument order, for the WHERE
            ' clause.
            Dim acParams As New List(Of String)

            strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Names are checked before any SQL is sent, so a bad name fails with the offending
                ' name in the message. The throw sits inside Try, so it reaches the caller wrapped
                ' again by the general handler below.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips "@" from both ends of the name, so "@fldOperatorCode" gives
                ' "[fldOperatorCode] = @fldOperatorCode". Each parameter name must therefore be an
                ' exact Delivery column name with "@" in front.
                acParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If acParams.Count > 0 Then
                ' For example, @fldCustomerID and @fldOperatorCode give " WHERE [fldCustomerID] =
                ' @fldCustomerID AND [fldOperatorCode] = @fldOperatorCode", so a row must match
                ' all conditions.
                strSQL &= " WHERE " & Join(acParams.ToArray, " AND ")
            End If

            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' The timeout is in seconds; a query that runs longer raises an exception, which
                ' is wrapped by the handler below.
                scmdCommand.CommandTimeout = 30
                ' The same parameter objects whose names produced the WHERE text are attached
                ' here, so each placeholder in the text has a matching value.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    ' If the connection is closed, the adapter opens it and closes it again
                    ' afterwards; an open connection is left open. Rows go into the DataSet table
                    ' named "Delivery", which is created on first use, so repeated calls add to or
                    ' merge into that table rather than replace it.
                    sdaDataAdapter.Fill(dsDataSet, "Delivery")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException

            ' A thread abort is rethrown unchanged so that the next handler does not present it as
            ' an ApplicationException.
            Throw

        Catch exp As Exception
            ' The original exception is kept as InnerException and its message is appended, so
            ' callers can catch ApplicationException alone and still see the database error.
            Throw New ApplicationException("clsDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & exp.Message, exp)

        End Try
    End Sub

    ''' <summary>
    ''' Uses the same equality filter as the ParamArray Fill and then appends an ORDER BY. When no
    ''' parameters are given, the ORDER BY follows FROM directly.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ParamArray aspParams As SqlClient.SqlParameter())
        Try
            Dim strSQL As String
            Dim acParams As New List(Of String)

            strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                acParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If acParams.Count > 0 Then
                strSQL &= " WHERE " & Join(acParams.ToArray, " AND ")
            End If
            ' The order text goes into the SQL as written, after the WHERE clause, e.g.
            ' "[fldDeliveryDespatchDate] DESC". It must be valid ORDER BY syntax for the Delivery
            ' columns.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Delivery")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException

            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & exp.Message, exp)

        End Try
    End Sub

    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ParamArray aspParams As SqlClient.SqlParameter())
        Try
            Dim strSQL As String
            Dim acParams As New List(Of String)

            strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice depends on the runtime type of Value, not on the parameter's declared
                ' SqlDbType. A non-String value object, including DBNull, therefore gets "=".
                If TypeOf spParam.Value Is String Then
                    acParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Numbers, dates and other non-string values keep an equality test; for
                    ' example, a Long @fldCustomerID gives "[fldCustomerID] = @fldCustomerID".
                    acParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If acParams.Count > 0 Then
                ' Conditions of both kinds can mix, as in "[fldDeliveryNote] LIKE @fldDeliveryNote
                ' AND [fldCustomerID] = @fldCustomerID".
                strSQL &= " WHERE " & Join(acParams.ToArray, " AND ")
            End If

            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Delivery")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException

            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & exp.Message, exp)

        End Try
    End Sub

    ''' <summary>
    ''' Builds FillLike's mixed LIKE and equality conditions and then appends the ORDER BY from
    ''' OrderByTerm, so the ordering always comes after the WHERE clause when one exists.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ParamArray aspParams As SqlClient.SqlParameter())
        Try
            Dim strSQL As String
            Dim acParams As New List(Of String)

            strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    acParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    acParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If acParams.Count > 0 Then
                strSQL &= " WHERE " & Join(acParams.ToArray, " AND ")
            End If
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Delivery")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException

            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & exp.Message, exp)

        End Try
    End Sub

    ''' <summary>
    ''' Loads the rows whose fldDeliveryID equals the given value. The key is bound as a typed
    ''' parameter instead of coming from a ParamArray, so no name check is needed. An ID with no
    ''' match adds no rows and raises no error.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldDeliveryID As Long)
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]" & " WHERE " & "[fldDeliveryID]" & " = " & "@fldDeliveryID"

            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                ' AddWithValue takes the parameter type from the Long argument, which maps to a
                ' SQL bigint.
                scmdCommand.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Delivery")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException

            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & exp.Message, exp)

        End Try
    End Sub

    ''' <summary>
    ''' Performs the same ID lookup as the single-key Fill, with an ORDER BY appended after the
    ''' WHERE clause.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldDeliveryID As Long)
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]" & " WHERE " & "[fldDeliveryID]" & " = " & "@fldDeliveryID"

            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Delivery")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException

            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & exp.Message, exp)

        End Try
    End Sub

    ''' <summary>
    ''' Loads every Delivery row without a filter on a connection that may have a pending local
    ''' transaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"

            ' When the connection has a pending local transaction, SqlCommand refuses to execute
            ' unless that transaction is set on the command. Passing it here also makes the read
            ' part of the caller's unit of work.
            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Delivery")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException

            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & exp.Message, exp)

        End Try
    End Sub

    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
        Try
            Dim strSQL As String

            ' With no filter, the ORDER BY follows FROM directly.
            strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]" & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Delivery")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException

            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & exp.Message, exp)

        End Try
    End Sub

    ''' <summary>
    ''' Works like the equality-filtered ParamArray Fill inside the caller's transaction. It builds
    ''' the same WHERE text, and an empty parameter list loads all rows.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray aspParams As SqlClient.SqlParameter())
        Try
            Dim strSQL As String
            Dim acParams As New List(Of String)

            strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                acParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If acParams.Count > 0 Then
                strSQL &= " WHERE " & Join(acParams.ToArray, " AND ")
            End If

            ' The transaction is attached at construction, before the parameters, and is used for
            ' the adapter's select.
            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Delivery")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException

            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & exp.Message, exp)

        End Try
    End Sub

    ''' <summary>
    ''' Works like FillSort inside the caller's transaction: equality conditions joined with AND,
    ''' then the ORDER BY.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray aspParams As SqlClient.SqlParameter())
        Try
            Dim strSQL As String
            Dim acParams As New List(Of String)

            strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                acParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If acParams.Count > 0 Then
                strSQL &= " WHERE " & Join(acParams.ToArray, " AND ")
            End If
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Delivery")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException

            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & exp.Message, exp)

        End Try
    End Sub

    ''' <summary>
    ''' Works like FillLike inside the caller's transaction: LIKE for String values and "=" for
    ''' everything else.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray aspParams As SqlClient.SqlParameter())
        Try
            Dim strSQL As String
            Dim acParams As New List(Of String)

            strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    acParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    acParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If acParams.Count > 0 Then
                strSQL &= " WHERE " & Join(acParams.ToArray, " AND ")
            End If

            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Delivery")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException

            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & exp.Message, exp)

        End Try
    End Sub

    ''' <summary>
    ''' Works like FillLikeSort inside the caller's transaction, with conditions first and then the
    ''' ordering from OrderByTerm.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray aspParams As SqlClient.SqlParameter())
        Try
            Dim strSQL As String
            Dim acParams As New List(Of String)

            strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    acParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    acParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If acParams.Count > 0 Then
                strSQL &= " WHERE " & Join(acParams.ToArray, " AND ")
            End If
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Delivery")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException

            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & exp.Message, exp)

        End Try
    End Sub

    ''' <summary>
    ''' Performs the single-ID load inside the caller's transaction, binding the key as a Long
    ''' parameter in the same way as the connection-only version.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldDeliveryID As Long)
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]" & " WHERE " & "[fldDeliveryID]" & " = " & "@fldDeliveryID"

            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Delivery")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException

            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & exp.Message, exp)

        End Try
    End Sub

#End Region

#Region "Delete Methods"

    ''' <summary>
    ''' Deletes by ID on a connection it creates and opens from the global connection string. The
    ''' delete runs as its own statement, outside any transaction a caller may hold elsewhere.
    ''' </summary>
    Friend Shared Sub Delete(ByVal lngfldDeliveryID As Long)
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [Delivery]" & " WHERE " & "[fldDeliveryID]" & " = " & "@fldDeliveryID"

            Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' ExecuteNonQuery needs an open connection and, unlike the adapter's Fill, does
                ' not open one itself, so the connection is opened explicitly.
                scnConnection.Open()
                Using scmdCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmdCommand.CommandTimeout = 30
                    scmdCommand.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
                    ' The count of affected rows is discarded, so deleting an ID that does not
                    ' exist completes silently.
                    scmdCommand.ExecuteNonQuery()
                End Using
                scnConnection.Close()
            End Using

        Catch exp As Threading.ThreadAbortException

            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbDelivery.Delete: Error deleting data from table ""Delivery"": " & exp.Message, exp)

        End Try
    End Sub

    ''' <summary>
    ''' Deletes rows matching every supplied parameter on its own connection. With no parameters the
    ''' statement has no WHERE clause and removes every row of Delivery.
    ''' </summary>
    Friend Shared Sub Delete(ParamArray aspParams As SqlClient.SqlParameter())
        Try
            Dim strSQL As String
            Dim acParams As New List(Of String)

            strSQL = "DELETE FROM [Delivery]"
            Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection is opened before the names are checked, so a bad parameter name
                ' throws after opening. The Using block still disposes the connection on the way
                ' out.
                scnConnection.Open()
                For Each spParam As SqlClient.SqlParameter In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    acParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                Next spParam
                If acParams.Count > 0 Then
                    ' The conditions use the same format as the Fill methods; for example,
                    ' @fldCustomerID alone gives "DELETE FROM [Delivery] WHERE [fldCustomerID] =
                    ' @fldCustomerID".
                    strSQL &= " WHERE " & Join(acParams.ToArray, " AND ")
                End If

                Using scmdCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmdCommand.CommandTimeout = 30
                    scmdCommand.Parameters.AddRange(aspParams)
                    ' All conditions are bound through the same parameter objects, and the
                    ' affected-row count is not returned to the caller.
                    scmdCommand.ExecuteNonQuery()
                End Using
                scnConnection.Close()
            End Using
        Catch exp As Threading.ThreadAbortException

            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbDelivery.Delete: Error deleting data from table ""Delivery"": " & exp.Message, exp)

        End Try
    End Sub

    ''' <summary>
    ''' Deletes by ID on a connection the caller supplies. The connection must already be open,
    ''' because ExecuteNonQuery does not open it, and this method neither opens nor closes it.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldDeliveryID As Long)
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [Delivery]" & " WHERE " & "[fldDeliveryID]" & " = " & "@fldDeliveryID"

            ' The command carries no transaction, and SqlCommand refuses to run on a connection
            ' that has a pending local transaction. Callers inside one therefore cannot use this
            ' overload.
            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
                ' A missing ID deletes nothing and raises no error, because the affected-row count
                ' is ignored.
                scmdCommand.ExecuteNonQuery()
            End Using

        Catch exp As Threading.ThreadAbortException

            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbDelivery.Delete: Error deleting data from table ""Delivery"": " & exp.Message, exp)

        End Try
    End Sub

    ''' <summary>
    ''' Performs the filtered delete on the caller's open connection. As in the self-contained
    ''' version, an empty parameter list leaves out WHERE and deletes every Delivery row.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ParamArray aspParams As SqlClient.SqlParameter())
        Try
            Dim strSQL As String
            Dim acParams As New List(Of String)

            strSQL = "DELETE FROM [Delivery]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Names are validated before the command exists, so a bad name stops the delete
                ' before anything is sent to the server.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                acParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If acParams.Count > 0 Then
                strSQL &= " WHERE " & Join(acParams.ToArray, " AND ")
            End If

            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                ' The statement runs on whatever state the caller's connection is in; the method
                ' does not close the connection, so the caller keeps ownership of it.
                scmdCommand.ExecuteNonQuery()
            End Using

        Catch exp As Threading.ThreadAbortException

            Throw

        Catch exp As Exception
            ' The delete error is wrapped the same way as in the Fill methods, with the inner
            ' exception kept and its message appended.
            Throw New ApplicationException("clsDbDelivery.Delete: Error deleting data from table ""Delivery"": " & exp.Message, exp)

        End Try
    End Sub

#End Region

End Class
