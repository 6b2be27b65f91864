' Reads rows of the Pallet table into DataSets through ADO.NET, in two families that build their
' SELECT the same way. The GetDataSet and GetRecord methods run on a connection and transaction
' the caller supplies and return a new clsDsPallet. The Fill methods open their own connection
' from Connection.PcsConnectionString, run without a transaction and add rows to the caller's
' DataSet. Filtered variants turn each SqlParameter name into a column condition joined with AND,
' the Like variants switch string values to LIKE, and the Sort variants append an ORDER BY built
' by OrderByTerm. Every method wraps failures, except thread aborts, in an ApplicationException
' that keeps the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPallet

#Region " Public Methods "

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPallet

        Try
            Dim sSelect As String
            Dim asWhere As New List(Of String)
            sSelect = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Names without a leading '@' are rejected before any SQL is sent, because each
                ' name serves as both the column name and the placeholder. This
                ' ApplicationException is itself caught below and wrapped a second time.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips '@' from both ends of the name to form the bracketed column. The
                ' untouched name stays as the placeholder that the parameter binds to once
                ' AddRange adds it to the command.
                asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Joining with AND means every condition must hold; these parameters give no way to
            ' express OR.
            If asWhere.Count > 0 Then sSelect &= " WHERE " & Join(asWhere.ToArray, " AND ")

            ' strOrderBy is inserted as SQL text, for example "[fldPalletDateTime] DESC,
            ' [fldPalletID]".
            sSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Passing stTransaction enlists the command in the caller's transaction. SqlCommand
            ' refuses to run on a connection with a pending local transaction unless that
            ' transaction is set here. This method neither opens nor closes the connection.
            Using scCommand As New SqlCommand(sSelect, scConnection, stTransaction)
                ' Each query gets 30 seconds before the client raises a timeout, which reaches the
                ' caller wrapped as an ApplicationException.
                scCommand.CommandTimeout = 30
                ' The same parameter objects produced the WHERE text, so every placeholder written
                ' above has a matching value.
                scCommand.Parameters.AddRange(aspParams)
                ' SqlDataAdapter.Fill opens the connection itself if it is closed and closes it
                ' again afterwards; an already open connection is left open.
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Assigning to the function name sets the return value. If Fill throws, the
                    ' Catch below turns the failure into an exception and no dataset is returned.
                    GetDataSetSort = New clsDsPallet
                    ' Rows go into the dataset's 'Pallet' table; no match leaves that table empty
                    ' rather than returning Nothing.
                    daAdapter.Fill(GetDataSetSort, "Pallet")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that it is not disguised as a data error.
            Throw
        Catch exError As Exception
            ' Any other failure, including the missing '@' check above, becomes an
            ' ApplicationException. Its message carries the original text, and its InnerException
            ' keeps the original exception with its type and stack.
            Throw New ApplicationException("clsDbPallet.GetDataSet: Error retrieving data from table ""Pallet"": " & exError.Message, exError)
        End Try

    End Function

    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPallet

        Try
            Dim sSelect As String
            Dim asWhere As New List(Of String)
            sSelect = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The branch depends on the runtime type of Value. A Nothing or DBNull value is
                ' not a String, so it falls to the '=' branch, and numeric or date values are
                ' compared exactly.
                If TypeOf spParam.Value Is String Then
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Conditions are joined with AND, so a pallet must satisfy every pattern and value at
            ' once.
            If asWhere.Count > 0 Then sSelect &= " WHERE " & Join(asWhere.ToArray, " AND ")

            ' Runs on the caller's connection and in the caller's transaction, with the same
            ' 30-second limit as the other queries.
            Using scCommand As New SqlCommand(sSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataSetLike = New clsDsPallet
                    daAdapter.Fill(GetDataSetLike, "Pallet")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPallet.GetDataSet: Error retrieving data from table ""Pallet"": " & exError.Message, exError)
        End Try

    End Function

    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPallet

        Try
            Dim sSelect As String
            Dim asWhere As New List(Of String)
            sSelect = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' A parameter with a non-string value keeps an exact comparison even when it
                    ' sits alongside LIKE patterns in the same call.
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If asWhere.Count > 0 Then sSelect &= " WHERE " & Join(asWhere.ToArray, " AND ")

            ' strOrderBy goes through OrderByTerm into the SQL text itself, unlike the filter
            ' values, which travel as parameters.
            sSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(sSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataSetLikeSort = New clsDsPallet
                    daAdapter.Fill(GetDataSetLikeSort, "Pallet")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPallet.GetDataSet: Error retrieving data from table ""Pallet"": " & exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    ''' Fetches the Pallet row whose fldPalletID equals lngfldPalletID into a new clsDsPallet, using
    ''' the caller's connection and transaction; no match gives an empty 'Pallet' table. The query
    ''' text and the result match the Int64 overload of GetRecord; only the label in a wrapped error
    ''' message differs.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldPalletID As Int64) As clsDsPallet

        Try
            ' The id is matched through the @fldPalletID placeholder rather than written into the
            ' text.
            Dim sSelect As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet] WHERE [fldPalletID] = @fldPalletID"

            Using scCommand As New SqlCommand(sSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Int64 argument, so the id is sent as a
                ' bigint.
                scCommand.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsPallet
                    daAdapter.Fill(GetDataSet, "Pallet")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPallet.GetDataSet: Error retrieving data from table ""Pallet"": " & exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    ''' Same single-id lookup as GetDataSet. An Int64 argument can bind only to this overload,
    ''' because it does not convert to the SqlParameter type of the ParamArray overload.
    ''' </summary>
    Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldPalletID As Int64) As clsDsPallet

        Try
            Dim sSelect As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet] WHERE [fldPalletID] = @fldPalletID"

            Using scCommand As New SqlCommand(sSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetRecord = New clsDsPallet
                    daAdapter.Fill(GetRecord, "Pallet")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPallet.GetRecord: Error retrieving data from table ""Pallet"": " & exError.Message, exError)
        End Try

    End Function

    Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPallet

        Try
            Dim sSelect As String
            Dim asWhere As New List(Of String)
            sSelect = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If asWhere.Count > 0 Then sSelect &= " WHERE " & Join(asWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(sSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetRecord = New clsDsPallet
                    daAdapter.Fill(GetRecord, "Pallet")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPallet.GetRecord: Error retrieving data from table ""Pallet"": " & exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    ''' LIKE counterpart of the filtered GetRecord. String parameter values are matched as patterns
    ''' and other values exactly, and every matching row is returned in a new clsDsPallet in no set
    ''' order.
    ''' </summary>
    Friend Shared Overloads Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPallet

        Try
            Dim sSelect As String
            Dim asWhere As New List(Of String)
            sSelect = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If asWhere.Count > 0 Then sSelect &= " WHERE " & Join(asWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(sSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetRecordLike = New clsDsPallet
                    daAdapter.Fill(GetRecordLike, "Pallet")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPallet.GetRecord: Error retrieving data from table ""Pallet"": " & exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    ''' Adds every row of the Pallet table to the caller's dataset under the table name 'Pallet'.
    ''' Unlike the methods above, it takes no connection or transaction: it opens its own connection
    ''' from Connection.PcsConnectionString and so runs outside any transaction the caller holds.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

        Try
            Dim sSelect As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            ' The connection lives only for this call; the Using block disposes it even when the
            ' query throws.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(sSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        ' Fill merges into dsDataSet. If a 'Pallet' table already holds rows, new
                        ' rows are appended, and where the table has a primary key, rows with
                        ' matching keys are refreshed instead.
                        daAdapter.Fill(dsDataSet, "Pallet")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Callers therefore see an ApplicationException whether opening the connection failed
            ' or the query itself failed.
            Throw New ApplicationException("clsDbPallet.Fill: Error retrieving data from table ""Pallet"": " & exError.Message, exError)
        End Try

    End Sub

    ''' <summary>
    ''' Same as Fill but ordered by strOrderBy, which is inserted as SQL text; an empty one
    ''' leaves the rows unsorted.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

        ' The ORDER BY goes straight onto the unfiltered SELECT, since this overload builds no
        ' WHERE clause.
        Try
            Dim sSelect As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet] ORDER BY " & OrderByTerm(strOrderBy)

            ' Opens its own connection from Connection.PcsConnectionString, as Fill does, and runs
            ' with no transaction.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(sSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        daAdapter.Fill(dsDataSet, "Pallet")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPallet.Fill: Error retrieving data from table ""Pallet"": " & exError.Message, exError)
        End Try

    End Sub

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim sSelect As String
            Dim asWhere As New List(Of String)
            sSelect = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If asWhere.Count > 0 Then sSelect &= " WHERE " & Join(asWhere.ToArray, " AND ")

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(sSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The parameters are attached before Fill runs, so each placeholder in the
                    ' WHERE text has its value when the query executes.
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        daAdapter.Fill(dsDataSet, "Pallet")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPallet.Fill: Error retrieving data from table ""Pallet"": " & exError.Message, exError)
        End Try

    End Sub

    ''' <summary>
    ''' Filtered and sorted fill over its own connection. Conditions use equality only, joined with
    ''' AND, and the ORDER BY from OrderByTerm follows the WHERE clause. Rows are added to the
    ''' 'Pallet' table of dsDataSet rather than to a new dataset.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim sSelect As String
            Dim asWhere As New List(Of String)
            sSelect = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If asWhere.Count > 0 Then sSelect &= " WHERE " & Join(asWhere.ToArray, " AND ")

            sSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(sSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        daAdapter.Fill(dsDataSet, "Pallet")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPallet.Fill: Error retrieving data from table ""Pallet"": " & exError.Message, exError)
        End Try

    End Sub

    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim sSelect As String
            Dim asWhere As New List(Of String)
            sSelect = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If asWhere.Count > 0 Then sSelect &= " WHERE " & Join(asWhere.ToArray, " AND ")

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(sSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        daAdapter.Fill(dsDataSet, "Pallet")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPallet.Fill: Error retrieving data from table ""Pallet"": " & exError.Message, exError)
        End Try

    End Sub

    ''' <summary>
    ''' The most general fill variant combines LIKE matching for string values, equality for others,
    ''' an ORDER BY after the WHERE clause, and a connection opened from
    ''' Connection.PcsConnectionString for the duration of the call.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim sSelect As String
            Dim asWhere As New List(Of String)
            sSelect = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Value is checked at call time, so a number given as a string, such as '5' for
                ' '@fldPalletState', still produces a LIKE comparison.
                If TypeOf spParam.Value Is String Then
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If asWhere.Count > 0 Then sSelect &= " WHERE " & Join(asWhere.ToArray, " AND ")

            ' The ORDER BY must come after the WHERE clause, which is why it is appended only once
            ' every condition has been added.
            sSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(sSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        daAdapter.Fill(dsDataSet, "Pallet")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Failures are wrapped with the label 'clsDbPallet.Fill', as in each Fill variant, and
            ' the original exception is kept as InnerException.
            Throw New ApplicationException("clsDbPallet.Fill: Error retrieving data from table ""Pallet"": " & exError.Message, exError)
        End Try

    End Sub

#End Region

End Class
