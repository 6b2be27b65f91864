' Reads rows of the Delivery table into typed containers. Methods that open their own connection
' from modGlobals.Connection.PcsConnectionString return a clsDsDelivery set. Methods that run on a
' connection the caller passes in return a clsDtDelivery table or a single clsDrDelivery row.
' Every query selects the same six columns; the parameter-driven methods turn each SqlParameter's
' name, minus its leading '@', into a column test joined with AND, using LIKE for string values in
' the Like variants and = elsewhere. Sort variants append an ORDER BY whose text must first pass
' ValidateDeliveryOrderBy. Failures other than thread aborts come back as ApplicationException,
' with the original kept as the inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbDelivery

    '---------------------------------------------------------------------------------------
    ' Procedure : GetDataSetLike
    ' DateTime  : 03/11/2010 12:36
    ' Purpose   : Gets all records from tblDelivery using values supplied
    '             as parameters using a LIKE command for strings
    '---------------------------------------------------------------------------------------
    '
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsDelivery

        ' The Try also covers building the SQL, so a parameter name without '@' is caught by the
        ' general handler below. It reaches the caller wrapped, e.g. "clsDbDelivery.GetDataSet:
        ' Error retrieving data from table "Delivery": Parameter name missing leading '@'...".
        Try

            Dim sbSql As String
            Dim spParameter As SqlParameter
            ' Collects one condition per parameter, in the order the parameters were passed; they
            ' are joined with AND, so a row must satisfy every condition to be returned.
            Dim lstAllFields As New List(Of String)

            ' The column list is fixed. Each condition added below names its column after the
            ' parameter, so a parameter must be named after a real Delivery column or the server
            ' rejects the whole query.
            sbSql = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"

            For Each spParameter In aspParams
                ' Checked before any SQL is sent: the name serves both as the column name and as
                ' the placeholder, so '@' must be its first character.
                If Not spParameter.ParameterName.StartsWith("@") Then
                Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' Only a String value picks LIKE; numbers, dates, Nothing and DBNull are not
                ' String and fall to the = test. The value is passed to the server unchanged, so
                ' wildcards such as % or _ must already be part of it; without them LIKE compares
                ' against the whole value.
                If TypeOf spParameter.Value Is String Then
                    ' Trim removes '@' from both ends of the name, so '@fldDeliveryNote' becomes
                    ' the column [fldDeliveryNote] while the untrimmed name stays as the
                    ' placeholder. Example: @fldCustomerID = 12 and @fldDeliveryNote = 'AB%' give
                    ' WHERE [fldCustomerID] = @fldCustomerID AND [fldDeliveryNote] LIKE
                    ' @fldDeliveryNote.
                    lstAllFields.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParameter.ParameterName)
                Else
                    lstAllFields.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"}) & "] = " & spParameter.ParameterName)
                End If
            Next

            ' With no parameters the list is empty, no WHERE is added and every row of Delivery is
            ' returned.
            If lstAllFields.Count > 0 Then
                ' Join puts ' AND ' only between conditions, so a single parameter gives a single
                ' condition with no dangling AND.
                sbSql = sbSql & " WHERE " & Join(lstAllFields.ToArray, " AND ")
            End If
            ' This method owns its connection: it is created here and disposed by the Using on
            ' every path, including when an exception leaves the block.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Because the connection is already open, SqlDataAdapter.Fill leaves it open after
                ' filling instead of closing it itself; the Close below ends it.
                scConnection.Open()
                Using scCommand As New SqlCommand(sbSql, scConnection)
                    ' The timeout is in seconds; a query running longer raises a SqlException,
                    ' which the general handler below wraps.
                    scCommand.CommandTimeout = 30
                    ' The caller's SqlParameter objects themselves are attached to this command
                    ' and supply the values for the placeholders written into the WHERE text.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' A new set is created on every call, so the result never carries rows
                        ' from an earlier call.
                        GetDataSetLike = New clsDsDelivery
                        ' Fill loads the rows into the set's table named "Delivery", creating it
                        ' if the set has none by that name.
                        sdaAdapter.Fill(GetDataSetLike, "Delivery")
                    End Using
                End Using
                ' Close gives the connection back before the Using disposes it; if an exception
                ' skips this line, the Using still disposes it.
                scConnection.Close()
            End Using
        Catch e As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not turned into an ApplicationException
            ' by the general handler below.
            Throw
        Catch e As Exception
            ' Everything else, including the missing-'@' exception thrown above, is wrapped with a
            ' method prefix; the original is kept as InnerException for callers that need the
            ' database error.
            Throw New ApplicationException("clsDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & e.Message, e)
        End Try

    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : GetDataSetLikeSort
    ' DateTime  : 03/11/2010 12:38
    ' Purpose   : Gets all records from tblDelivery using values supplied
    '             as parameters and sorted according to the supplied list of
    '             fields using a LIKE command for strings
    '---------------------------------------------------------------------------------------
    '
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsDelivery

        ' Builds the filter the same way as GetDataSetLike, then adds an ORDER BY. A sort text
        ' rejected by ValidateDeliveryOrderBy is thrown inside this Try, so it is wrapped like any
        ' other failure.
        Try

            Dim sbSql As String
            Dim spParameter As SqlParameter
            Dim lstAllFields As New List(Of String)

            sbSql = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                If TypeOf spParameter.Value Is String Then
                    lstAllFields.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParameter.ParameterName)
                Else
                    lstAllFields.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"}) & "] = " & spParameter.ParameterName)
                End If
            Next

            If lstAllFields.Count > 0 Then
                sbSql = sbSql & " WHERE " & Join(lstAllFields.ToArray, " AND ")
            End If
            ' ORDER BY is always appended after the WHERE, keeping the clause order valid.
            ' Example: 'fldDeliveryDespatchDate DESC' passes validation unchanged and ends the
            ' query with ORDER BY fldDeliveryDespatchDate DESC.
            sbSql = sbSql & " ORDER BY " & ValidateDeliveryOrderBy(strOrderBy)
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(sbSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetLikeSort = New clsDsDelivery
                        sdaAdapter.Fill(GetDataSetLikeSort, "Delivery")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & e.Message, e)
        End Try

    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : GetDataSet
    ' DateTime  : 07-Mar-2005 08:33
    ' Purpose   : Gets all records from tblDeliveryby primary key
    '---------------------------------------------------------------------------------------
    '
    Friend Shared Function GetDataSet(ByVal lngfldDeliveryID As Long) As clsDsDelivery

        Try
            Dim sbSql As String
            ' A fixed query with one placeholder; unlike the ParamArray methods, no part of the
            ' SQL text depends on input.
            sbSql = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery] WHERE [fldDeliveryID] = @fldDeliveryID"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(sbSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long argument, so the ID is sent
                    ' as bigint.
                    scCommand.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSet = New clsDsDelivery
                        ' An ID with no matching row gives a set whose Delivery table is empty; no
                        ' exception is raised for a missing ID.
                        sdaAdapter.Fill(GetDataSet, "Delivery")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & e.Message, e)
        End Try

    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : GetDataSetSort
    ' DateTime  : 07-Mar-2005 08:33
    ' Purpose   : Gets all records from tblDelivery by primary key sorted
    '             according to the supplied list of fields
    '---------------------------------------------------------------------------------------
    '
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldDeliveryID As Long) As clsDsDelivery

        Try
            Dim sbSql As String
            ' The validated sort text is the only part built from input, and the ID still travels
            ' as a parameter. If ValidateDeliveryOrderBy throws, no connection is opened.
            sbSql = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery] WHERE [fldDeliveryID] = @fldDeliveryID ORDER BY " & ValidateDeliveryOrderBy(strOrderBy)
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(sbSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsDsDelivery
                        sdaAdapter.Fill(GetDataSetSort, "Delivery")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & e.Message, e)
        End Try

    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : GetRecord
    ' DateTime  : 07-Mar-2005 08:33
    ' Purpose   : Gets all records from tblDelivery by primary key as a dataset
    '---------------------------------------------------------------------------------------
    '
    Friend Shared Function GetRecord(ByVal lngfldDeliveryID As Long) As clsDsDelivery

        Try
            Dim sbSql As String
            ' Same SQL and parameter as GetDataSet(Long); only the method name in the wrapped
            ' error message differs.
            sbSql = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery] WHERE [fldDeliveryID] = @fldDeliveryID"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(sbSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecord = New clsDsDelivery
                        sdaAdapter.Fill(GetRecord, "Delivery")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbDelivery.GetRecord: Error retrieving data from table ""Delivery"": " & e.Message, e)
        End Try

    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : GetRecord
    ' DateTime  : 09/11/2010 11:06
    ' Purpose   : Get a record using equals
    '---------------------------------------------------------------------------------------
    '
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsDelivery
        Try
            Dim sbSql As String
            Dim spParameter As SqlParameter
            Dim lstAllFields As New List(Of String)

            sbSql = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' Unlike GetRecordLike, every parameter, strings included, becomes an exact =
                ' test, so a value such as 'AB%' is compared literally rather than as a pattern.
                lstAllFields.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"}) & "] = " & spParameter.ParameterName)
            Next

            If lstAllFields.Count > 0 Then
                sbSql = sbSql & " WHERE " & Join(lstAllFields.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(sbSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecord = New clsDsDelivery
                        sdaAdapter.Fill(GetRecord, "Delivery")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbDelivery.GetRecord: Error retrieving data from table ""Delivery"": " & e.Message, e)
        End Try

    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : GetRecordLike
    ' DateTime  : 09/11/2010 11:03
    ' Purpose   : Get recordset using LIKE
    '---------------------------------------------------------------------------------------
    '
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsDelivery
        Try
            Dim sbSql As String
            Dim spParameter As SqlParameter
            Dim lstAllFields As New List(Of String)

            sbSql = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' Same LIKE-for-strings rule as GetDataSetLike; it pairs with the GetRecord
                ' overload above, which uses = for every type.
                If TypeOf spParameter.Value Is String Then
                    lstAllFields.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParameter.ParameterName)
                Else
                    lstAllFields.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"}) & "] = " & spParameter.ParameterName)
                End If
            Next

            If lstAllFields.Count > 0 Then
                sbSql = sbSql & " WHERE " & Join(lstAllFields.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(sbSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecordLike = New clsDsDelivery
                        sdaAdapter.Fill(GetRecordLike, "Delivery")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbDelivery.GetRecord: Error retrieving data from table ""Delivery"": " & e.Message, e)
        End Try

    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : GetDataRow
    ' DateTime  : 07-Mar-2005 08:33
    ' Purpose   : Gets the first record from tblDelivery using an existing sqlconnection
    '             as a clsDrDelivery
    '---------------------------------------------------------------------------------------
    '
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrDelivery

        Try
            Dim sbSql As String
            ' No WHERE or ORDER BY, so the row kept below is whichever row the server happens to
            ' return first.
            sbSql = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"
            ' The caller's connection is used as given; this method never opens, closes or
            ' disposes it. SqlDataAdapter.Fill opens a closed connection just for the fill and
            ' closes it again, and leaves an already open one open.
            Using scCommand As New SqlCommand(sbSql, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtDelivery
                        ' Every row of the table is read into memory, even though only one row is
                        ' handed back.
                        sdaAdapter.Fill(dtTable)
                        ' On an empty result the function value is never assigned, so Nothing is
                        ' returned and callers must test for it.
                        If dtTable.Rows.Count > 0 Then
                            GetDataRow = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbDelivery.GetDataRow: Error retrieving data from table ""Delivery"": " & e.Message, e)
        End Try

    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : GetDataRow
    ' DateTime  : 07-Mar-2005 08:33
    ' Purpose   : Gets a record from tblDelivery using values supplied as parameters
    '             and an existing SqlConnection as a clsDrDelivery
    '---------------------------------------------------------------------------------------
    '
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrDelivery

        Try
            Dim sbSql As String
            Dim spParameter As SqlParameter
            Dim lstAllFields As New List(Of String)

            sbSql = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' Equality only, as in the GetRecord overload that takes parameters. With several
                ' matches, or no parameters at all, only the first row the server returns is kept.
                lstAllFields.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"}) & "] = " & spParameter.ParameterName)
            Next

            If lstAllFields.Count > 0 Then
                sbSql = sbSql & " WHERE " & Join(lstAllFields.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(sbSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtDelivery
                        sdaAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            GetDataRow = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbDelivery.GetDataRow: Error retrieving data from table ""Delivery"": " & e.Message, e)
        End Try

    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : GetDataRowLike
    ' DateTime  : 09/11/2010 11:06
    ' Purpose   : Get a record using LIKE
    '---------------------------------------------------------------------------------------
    '
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrDelivery
        Try
            Dim sbSql As String
            Dim spParameter As SqlParameter
            Dim lstAllFields As New List(Of String)

            sbSql = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' String values use LIKE here, so a pattern such as 'AB%' can match many rows;
                ' only the first one returned comes back.
                If TypeOf spParameter.Value Is String Then
                    lstAllFields.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParameter.ParameterName)
                Else
                    lstAllFields.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"}) & "] = " & spParameter.ParameterName)
                End If
            Next

            If lstAllFields.Count > 0 Then
                sbSql = sbSql & " WHERE " & Join(lstAllFields.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(sbSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtDelivery
                        sdaAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            GetDataRowLike = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbDelivery.GetDataRow: Error retrieving data from table ""Delivery"": " & e.Message, e)
        End Try

    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : GetDataRow
    ' DateTime  : 07-Mar-2005 08:33
    ' Purpose   : Gets all records from tblDelivery by primary key using an existing SqlConnection
    '             as a clsDrDelivery
    '---------------------------------------------------------------------------------------
    '
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngfldDeliveryID As Long) As clsDrDelivery

        Try
            Dim sbSql As String
            sbSql = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery] WHERE [fldDeliveryID] = @fldDeliveryID"
            Using scCommand As New SqlCommand(sbSql, scConnection)
                scCommand.CommandTimeout = 30
                ' Returns Nothing when no row has this ID, the same empty-result rule as the other
                ' GetDataRow overloads.
                scCommand.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtDelivery
                        sdaAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            GetDataRow = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbDelivery.GetDataRow: Error retrieving data from table ""Delivery"": " & e.Message, e)
        End Try

    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : GetDataTable
    ' DateTime  : 07-Mar-2005 08:33
    ' Purpose   : Gets all records from tblDelivery using an existing sqlconnection
    '             as a clsDtDelivery
    '---------------------------------------------------------------------------------------
    '
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtDelivery

        Try
            Dim sbSql As String
            sbSql = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"
            ' Runs on the caller's connection in the same way as GetDataRow. It returns every row,
            ' or an empty table when Delivery has none.
            Using scCommand As New SqlCommand(sbSql, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtDelivery
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & e.Message, e)
        End Try

    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : GetDataTableSort
    ' DateTime  : 07-Mar-2005 08:33
    ' Purpose   : Gets all records from tblDelivery using an existing sqlconnection
    '             sorted according to the supplied string
    '---------------------------------------------------------------------------------------
    '
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtDelivery

        Try
            Dim sbSql As String
            ' Validation runs while the SQL string is built, so an invalid sort throws before the
            ' connection is used.
            sbSql = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery] ORDER BY " & ValidateDeliveryOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(sbSql, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtDelivery
                    ' The table holds rows in the validated order; with null or empty sort text,
                    ' the order is whatever the server produces.
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & e.Message, e)
        End Try

    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : GetDataTable
    ' DateTime  : 07-Mar-2005 08:33
    ' Purpose   : Gets all records from tblDelivery using an existing sqlconnection
    '             as a clsDtDelivery
    '---------------------------------------------------------------------------------------
    '
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtDelivery

        Try
            Dim sbSql As String
            Dim spParameter As SqlParameter
            Dim lstAllFields As New List(Of String)

            sbSql = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' Exact-match filter as in the GetRecord overload with parameters; the result is a
                ' bare table rather than a set.
                lstAllFields.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"}) & "] = " & spParameter.ParameterName)
            Next

            If lstAllFields.Count > 0 Then
                sbSql = sbSql & " WHERE " & Join(lstAllFields.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(sbSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtDelivery
                    ' An empty parameter list fills the table with every row, as the
                    ' connection-only GetDataTable does.
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & e.Message, e)
        End Try

    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : GetDataTableSort
    ' DateTime  : 07-Mar-2005 08:33
    ' Purpose   : Gets all records from tblDelivery using an existing sqlconnection
    '             as a clsDtDelivery
    '---------------------------------------------------------------------------------------
    '
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtDelivery

        Try
            Dim sbSql As String
            Dim spParameter As SqlParameter
            Dim lstAllFields As New List(Of String)

            sbSql = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                lstAllFields.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"}) & "] = " & spParameter.ParameterName)
            Next

            If lstAllFields.Count > 0 Then
                sbSql = sbSql & " WHERE " & Join(lstAllFields.ToArray, " AND ")
            End If
            ' The sort is validated only after the parameter names are checked, so when both are
            ' wrong the missing '@' is the error reported.
            sbSql = sbSql & " ORDER BY " & ValidateDeliveryOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(sbSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtDelivery
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & e.Message, e)
        End Try

    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : ValidateDeliveryOrderBy
    ' Purpose   : Accepts only a comma separated list of known columns,
    '             each optionally followed by ASC or DESC
    '---------------------------------------------------------------------------------------
    '
    Private Shared Function ValidateDeliveryOrderBy(ByVal strOrderBy As String) As String

        Dim strItem As String

        ' Null or empty text gives a term that leaves the rows unsorted.
        If String.IsNullOrEmpty(strOrderBy) Then
            ' Callers always append ' ORDER BY ' before this result, so an empty return would
            ' leave the keyword with no term; this subquery fills that place with a valid
            ' expression.
            Return "(SELECT NULL)"
        End If
        ' Each comma-separated item is tested on its own. A trailing comma yields an empty item
        ' that fails the pattern, so 'fldDeliveryID,' is rejected, as is text made only of spaces.
        For Each strItem In strOrderBy.Split(","c)
            ' The pattern allows optional spaces, one of the six selected column names with
            ' optional square brackets, then optional spaces and ASC or DESC, then optional
            ' spaces. IgnoreCase lets 'fldcustomerid desc' pass too. Example: 'fldCustomerID DESC,
            ' [fldDeliveryNote]' splits into 'fldCustomerID DESC' and ' [fldDeliveryNote]'; both
            ' match.
            If Not Regex.IsMatch(strItem, "^\s*\[?(fldDeliveryID|fldDeliveryTruckRegNo|fldOperatorCode|fldCustomerID|fldDeliveryNote|fldDeliveryDespatchDate)\]?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
                ' One bad item rejects the whole text, and the message quotes the full input.
                ' Every caller runs this inside its Try, so the error reaches code outside as that
                ' caller's wrapped ApplicationException.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next
        ' The input is returned exactly as given, so its spacing, brackets and case reach the SQL
        ' unchanged; only its shape was checked, not rewritten.
        Return strOrderBy

    End Function

End Class
