' Reads rows of the PosSpecialProducts table through SqlClient and returns them as a typed
' dataset, a typed data table or a single typed row. Each method builds a SELECT of the same four
' columns, optionally adds a WHERE clause built from caller-supplied SqlParameters or a
' SpecialProductID guid, optionally appends an ORDER BY from OrderByTerm, and then fills the
' result with a SqlDataAdapter. The dataset-returning methods run on the connection alone, while
' the data-row and data-table methods also bind the caller's transaction so they can read inside
' it. No state is shared between calls, since every method creates and disposes its own command
' and adapter. Failures other than thread aborts are rewrapped in an ApplicationException that
' carries a method label and the table name and keeps the original as the inner exception.
Partial Friend NotInheritable Class clsDbPosSpecialProducts

#Region "Select Functions"
    ''' <summary>
    ''' Return all data in table PosSpecialProducts
    ''' </summary>
    ''' <returns>Typed dataset</returns>
    ''' <remarks>Use this function when retrieving data for later update.</remarks>
    Friend Overloads Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosSpecialProducts

        ' Builds a SELECT over the four columns and filters by the supplied parameters, comparing
        ' string values by pattern and all other values by equality; with no parameters the query
        ' returns every row. The result is a new typed dataset filled under the PosSpecialProducts
        ' table name, and no transaction is attached to the command.
        Dim strSql As String
        Dim spParam As SqlClient.SqlParameter
        Try
            ' Create params concatenation
            Dim aList As New List(Of String)
            ' Create command
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"
            For Each spParam In aspParams
                ' Each parameter name doubles as the column name, so it must carry the '@' prefix.
                ' This exception is raised inside the Try, so the caller receives it wrapped a
                ' second time by the general Catch below.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Worked example: @SpecialProductProductCode with value "AB%" yields
                ' [SpecialProductProductCode] LIKE @SpecialProductProductCode and matches codes
                ' starting with AB, while a Guid or a number such as 5 yields an equality test. A
                ' DBNull value is not a String, so it gets "=", and in SQL an equality against
                ' NULL matches no row.
                If TypeOf spParam.Value Is String Then
                    ' Trim removes '@' from both ends to get the bare column, so
                    ' "@SpecialProductQuantity" becomes SpecialProductQuantity. The untrimmed name
                    ' stays as the placeholder so it lines up with the parameter bound to the
                    ' command below.
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Conditions are joined with AND, so every supplied parameter must match: two
            ' parameters give WHERE a AND b, and an empty array leaves the statement unfiltered.
            If aList.Count > 0 Then
                strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30 '30 second timeout
                ' The same parameter objects whose names produced the WHERE text are bound here,
                ' so every placeholder written above has its value.
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Fill opens the connection when it is closed and closes it again afterwards,
                    ' but leaves an already open connection open, so callers may pass either.
                    GetDataSetLike = New clsDsPosSpecialProducts
                    daAdapter.Fill(GetDataSetLike, "PosSpecialProducts")
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            ' A thread abort is rethrown as itself rather than wrapped, so code that watches for
            ' aborts still sees the original exception type.
            Throw
        Catch ex As Exception
            ' Any other failure, including the missing '@' check above, becomes an
            ' ApplicationException with the table name in the message and the original kept as
            ' InnerException.
            Throw New ApplicationException( _
             "clsDbPosSpecialProducts.GetDataSet: Error retrieving data from table ""PosSpecialProducts"": " & _
             ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Same filtering as GetDataSetLike, plus an ORDER BY built from OrderByTerm(strOrderBy), so
    ''' the dataset rows arrive in that order. strOrderBy comes first in the signature because a
    ''' ParamArray must be the last parameter.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosSpecialProducts

        Dim strSql As String
        Dim spParam As SqlClient.SqlParameter
        Try
            ' Create params concatenation
            Dim aList As New List(Of String)
            ' Create command
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"
            For Each spParam In aspParams
                ' Validation runs while the WHERE text is still being built, so a bad name stops
                ' the call before any SQL reaches the server.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Characters such as % and _ in a string value act as LIKE wildcards here, whereas
                ' the GetRecord, GetDataRow and GetDataTable parameter overloads compare strings
                ' with = and treat them literally.
                If TypeOf spParam.Value Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' strOrderBy is inserted as SQL text, not as a parameter, so it must be a column list
            ' such as "[SpecialProductQuantity] DESC". It has to come after the WHERE clause.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30 '30 second timeout
                ' Parameters are bound only after the full text, including the ORDER BY, is
                ' assembled; the ORDER BY part itself carries no parameters.
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetLikeSort = New clsDsPosSpecialProducts
                    daAdapter.Fill(GetDataSetLikeSort, "PosSpecialProducts")
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbPosSpecialProducts.GetDataSet: Error retrieving data from table ""PosSpecialProducts"": " & _
             ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Return rows in table PosSpecialProducts
    ''' </summary>
    ''' <returns>Typed dataset</returns>
    ''' <remarks>Use this function when retrieving data for later update.</remarks>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal guidSpecialProductID As Guid) As clsDsPosSpecialProducts

        ' Looks up rows by the SpecialProductID guid. AddWithValue infers a uniqueidentifier
        ' parameter from the Guid type, and the dataset holds every matching row, so an unknown id
        ' gives an empty dataset rather than an error.
        Dim strSql As String
        Try
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts] WHERE [SpecialProductID] = @SpecialProductID"
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30 '30 second timeout
                scCommand.Parameters.AddWithValue("@SpecialProductID", guidSpecialProductID)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsPosSpecialProducts
                    daAdapter.Fill(GetDataSet, "PosSpecialProducts")
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbPosSpecialProducts.GetDataSet: Error retrieving data from table ""PosSpecialProducts"": " & _
             ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Guid lookup as in GetDataSet, with the OrderByTerm result appended straight into the SQL
    ''' text; the ordering only shows when more than one row shares the id.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal guidSpecialProductID As Guid) As clsDsPosSpecialProducts

        Dim strSql As String
        Try
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts] WHERE [SpecialProductID] = @SpecialProductID ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30 '30 second timeout
                scCommand.Parameters.AddWithValue("@SpecialProductID", guidSpecialProductID)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsDsPosSpecialProducts
                    daAdapter.Fill(GetDataSetSort, "PosSpecialProducts")
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbPosSpecialProducts.GetDataSet: Error retrieving data from table ""PosSpecialProducts"": " & _
             ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Return one row for table PosSpecialProducts
    ''' </summary>
    ''' <returns>Typed dataset</returns>
    ''' <remarks></remarks>
    Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal guidSpecialProductID As Guid) As clsDsPosSpecialProducts

        ' Runs the same guid query as GetDataSet and also returns a typed dataset; only the method
        ' label in the error message differs.
        Dim strSql As String
        Try
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts] WHERE [SpecialProductID] = @SpecialProductID"
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30 '30 second timeout
                scCommand.Parameters.AddWithValue("@SpecialProductID", guidSpecialProductID)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetRecord = New clsDsPosSpecialProducts
                    daAdapter.Fill(GetRecord, "PosSpecialProducts")
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbPosSpecialProducts.GetRecord: Error retrieving data from table ""PosSpecialProducts"": " & _
             ex.Message, ex)
        End Try
    End Function
    Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosSpecialProducts

        Dim strSql As String
        Dim spParam As SqlClient.SqlParameter
        Try
            ' Create params concatenation
            Dim aList As New List(Of String)
            ' Create command
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"
            ' Add parameters
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trimming '@' off both ends turns "@SpecialProductSpecialID" into the column name
                ' SpecialProductSpecialID, while the placeholder keeps the full name.
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If aList.Count > 0 Then
                strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30 '30 second timeout
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetRecord = New clsDsPosSpecialProducts
                    daAdapter.Fill(GetRecord, "PosSpecialProducts")
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbPosSpecialProducts.GetRecord: Error retrieving data from table ""PosSpecialProducts"": " & _
             ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Pattern-matching variant of GetRecord that uses the same String-to-LIKE and other-to-= split
    ''' as GetDataSetLike; the returned dataset holds every matching row.
    ''' </summary>
    Friend Overloads Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosSpecialProducts

        Dim strSql As String
        Dim spParam As SqlClient.SqlParameter
        Try
            ' Create params concatenation
            Dim aList As New List(Of String)
            ' Create command
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30 '30 second timeout
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetRecordLike = New clsDsPosSpecialProducts
                    daAdapter.Fill(GetRecordLike, "PosSpecialProducts")
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbPosSpecialProducts.GetRecord: Error retrieving data from table ""PosSpecialProducts"": " & _
             ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Return first row for table PosSpecialProducts
    ''' </summary>
    ''' <returns>Typed dataset clsDrPosSpecialProductss</returns>
    ''' <remarks></remarks>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDbPosSpecialProducts.clsDrPosSpecialProducts

        Dim strSql As String

        ' Starting from Nothing makes an empty result return Nothing instead of failing, so
        ' callers must test the result before using it.
        GetDataRow = Nothing
        Try
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"
            ' The transaction is attached because SqlClient rejects a command on a connection with
            ' a pending local transaction unless the command is enlisted in it. Being enlisted
            ' also lets the read see changes made earlier in that same transaction.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 '30 second timeout
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Filling a typed clsDtPosSpecialProducts rather than a plain DataTable lets
                    ' Rows(0) be cast to the typed row class clsDrPosSpecialProducts.
                    Using dtTable As New clsDbPosSpecialProducts.clsDtPosSpecialProducts
                        ' With only a table argument, Fill loads the rows straight into it, so no
                        ' "PosSpecialProducts" name mapping is needed as in the dataset methods.
                        daAdapter.Fill(dtTable)
                        ' With no WHERE and no ORDER BY the server decides which row comes first,
                        ' so when the table holds several rows any one of them may be returned.
                        If dtTable.Rows.Count > 0 Then
                            GetDataRow = CType(dtTable.Rows(0), clsDbPosSpecialProducts.clsDrPosSpecialProducts)
                        End If
                    End Using
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbPosSpecialProducts.GetDataRow: Error retrieving data from table ""PosSpecialProducts"": " & _
             ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Return first row for table PosSpecialProducts
    ''' </summary>
    ''' <returns>Typed dataset clsDrPosSpecialProductss</returns>
    ''' <remarks></remarks>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbPosSpecialProducts.clsDrPosSpecialProducts

        Dim strSql As String
        Dim spParam As SqlClient.SqlParameter

        ' Exact-match filter as in the parameter overload of GetRecord, but run inside the
        ' caller's transaction and reduced to the first matching row, or Nothing when none match.
        GetDataRow = Nothing
        Try
            ' Create params concatenation
            Dim aList As New List(Of String)
            ' Create command
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"
            ' Add parameters
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If aList.Count > 0 Then
                strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 '30 second timeout
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtTable As New clsDbPosSpecialProducts.clsDtPosSpecialProducts
                        daAdapter.Fill(dtTable)
                        ' Only the first row is returned; any further matches stay in the table
                        ' that the Using block ends with.
                        If dtTable.Rows.Count > 0 Then
                            GetDataRow = CType(dtTable.Rows(0), clsDbPosSpecialProducts.clsDrPosSpecialProducts)
                        End If
                    End Using
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbPosSpecialProducts.GetDataRow: Error retrieving data from table ""PosSpecialProducts"": " & _
             ex.Message, ex)
        End Try
    End Function
    Friend Overloads Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbPosSpecialProducts.clsDrPosSpecialProducts

        Dim strSql As String
        Dim spParam As SqlClient.SqlParameter

        ' Same String-to-LIKE and other-to-= split as GetDataSetLike, run in the caller's
        ' transaction. With a pattern such as "AB%" several rows may match, and only the first one
        ' the server returns is handed back.
        GetDataRowLike = Nothing
        Try
            ' Create params concatenation
            Dim aList As New List(Of String)
            ' Create command
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 '30 second timeout
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtTable As New clsDbPosSpecialProducts.clsDtPosSpecialProducts
                        daAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            GetDataRowLike = CType(dtTable.Rows(0), clsDbPosSpecialProducts.clsDrPosSpecialProducts)
                        End If
                    End Using
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbPosSpecialProducts.GetDataRow: Error retrieving data from table ""PosSpecialProducts"": " & _
             ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Return first row for table PosSpecialProducts
    ''' </summary>
    ''' <returns>Typed dataset clsDrPosSpecialProductss</returns>
    ''' <remarks></remarks>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidSpecialProductID As Guid) As clsDbPosSpecialProducts.clsDrPosSpecialProducts

        Dim strSql As String

        ' Id lookup inside the caller's transaction; returns the row for that SpecialProductID, or
        ' Nothing when no row has it.
        GetDataRow = Nothing
        Try
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts] WHERE [SpecialProductID] = @SpecialProductID"
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 '30 second timeout
                scCommand.Parameters.AddWithValue("@SpecialProductID", guidSpecialProductID)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtTable As New clsDbPosSpecialProducts.clsDtPosSpecialProducts
                        daAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            GetDataRow = CType(dtTable.Rows(0), clsDbPosSpecialProducts.clsDrPosSpecialProducts)
                        End If
                    End Using
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbPosSpecialProducts.GetDataRow: Error retrieving data from table ""PosSpecialProducts"": " & _
             ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Return all data and rows in table PosSpecialProducts
    ''' </summary>
    ''' <returns>Data Table</returns>
    ''' <remarks></remarks>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDbPosSpecialProducts.clsDtPosSpecialProducts

        Dim strSql As String

        ' Returns every row of the table, read within the caller's transaction, as a typed table
        ' with no enclosing dataset. An empty table yields an empty clsDtPosSpecialProducts, not
        ' Nothing.
        Try
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 '30 second timeout
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTable = New clsDbPosSpecialProducts.clsDtPosSpecialProducts
                    ' A fresh table per call means the result holds only this query's rows, since
                    ' Fill adds to whatever a table already contains.
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbPosSpecialProducts.GetDataTable: Error retrieving data from table ""PosSpecialProducts"": " & _
             ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Whole-table read in the caller's transaction, ordered by the OrderByTerm result and returned
    ''' as a typed table.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDbPosSpecialProducts.clsDtPosSpecialProducts

        Dim strSql As String

        Try
            ' strOrderBy is inserted as SQL text.
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts] ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 '30 second timeout
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDbPosSpecialProducts.clsDtPosSpecialProducts
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbPosSpecialProducts.GetDataTable: Error retrieving data from table ""PosSpecialProducts"": " & _
             ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Return rows in table PosSpecialProducts
    ''' </summary>
    ''' <returns>Data Table</returns>
    ''' <remarks></remarks>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbPosSpecialProducts.clsDtPosSpecialProducts

        Dim strSql As String
        Dim spParam As SqlClient.SqlParameter

        ' Exact-match filtering as in GetRecord's parameter overload, returned as a typed table
        ' inside the caller's transaction; with no parameters it returns the same rows as the
        ' two-argument GetDataTable.
        Try
            ' Create params concatenation
            Dim aList As New List(Of String)
            ' Create command
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If aList.Count > 0 Then
                strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 '30 second timeout
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTable = New clsDbPosSpecialProducts.clsDtPosSpecialProducts
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbPosSpecialProducts.GetDataTable: Error retrieving data from table ""PosSpecialProducts"": " & _
             ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Combines the exact-match WHERE of the parameter GetDataTable with an ORDER BY, so the
    ''' filtered rows come back sorted. The ParamArray stays last after strOrderBy, the connection
    ''' and the transaction.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbPosSpecialProducts.clsDtPosSpecialProducts

        Dim strSql As String
        Dim spParam As SqlClient.SqlParameter

        Try
            ' Create params concatenation
            Dim aList As New List(Of String)
            ' Create command
            strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If aList.Count > 0 Then
                strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' Appended after the WHERE clause.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 '30 second timeout
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDbPosSpecialProducts.clsDtPosSpecialProducts
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbPosSpecialProducts.GetDataTable: Error retrieving data from table ""PosSpecialProducts"": " & _
             ex.Message, ex)
        End Try
    End Function

#End Region

End Class
