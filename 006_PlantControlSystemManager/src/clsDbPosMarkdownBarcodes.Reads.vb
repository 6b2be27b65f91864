' Reads rows of the PosMarkdownBarcodes table (ID, Barcode, Amount and Enabled) into typed
' DataTables, typed DataSets or a single typed row. Each method builds one SELECT over those four
' columns. It may add a WHERE clause, either on ID or from SqlParameters the caller passes, and
' may add an ORDER BY from OrderByTerm. It then opens its own connection from
' modGlobals.Connection.PcsConnectionString and fills the result with a SqlDataAdapter, except
' GetDataRow, which runs on a connection the caller supplies. Nothing here keeps state between
' calls. Any failure other than ThreadAbortException is rethrown as an ApplicationException that
' carries the class and a method name and keeps the original exception as InnerException.
Partial Friend NotInheritable Class clsDbPosMarkdownBarcodes

#Region " Public Methods "

    ''' <summary>
    ''' Returns a typed table filtered by the given parameters and sorted by strOrderBy. Parameters
    ''' with String values are matched with LIKE and all others with equality. With no parameters
    ''' the WHERE clause is left out, so every row comes back in the requested order.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbPosMarkdownBarcodes.clsDtPosMarkdownBarcodes
        Try
            ' Collects one condition per parameter; the conditions are joined with AND once the
            ' loop ends.
            Dim saColumns As New List(Of String)

            Dim strSql As String = _
                "SELECT " & _
                    "[ID], " & _
                    "[Barcode], " & _
                    "[Amount], " & _
                    "[Enabled] " & _
                "FROM [PosMarkdownBarcodes]"
            ' Each parameter name, without its '@', is used as the column name, so names must
            ' match columns exactly, e.g. "@Barcode" filters the Barcode column.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The exception thrown here is inside the Try, so the Catch below wraps it. The
                ' caller gets an ApplicationException whose InnerException carries this message.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Only String values get LIKE. For example, @Barcode = "400%" gives "[Barcode]
                ' LIKE @Barcode", matching barcodes that start with 400, while @Enabled = True
                ' gives "[Enabled] = @Enabled". A value of Nothing or DBNull.Value is not a
                ' String, so it takes the "=" branch.
                If TypeOf spParam.Value Is String Then
                    ' Trim removes '@' from both ends of the name: "@Amount" becomes "Amount",
                    ' which is then wrapped as "[Amount]".
                    saColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & _
                        spParam.ParameterName)
                Else
                    saColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & _
                        spParam.ParameterName)
                End If
            Next
            ' Two conditions produce " WHERE [Barcode] LIKE @Barcode AND [Enabled] = @Enabled";
            ' with none, no WHERE is added at all.
            If saColumns.Count > 0 Then
                strSql &= " WHERE " & Join(saColumns.ToArray, " AND ")
            End If
            ' strOrderBy is added as SQL text, not as a parameter, so it must be a complete sort
            ' list such as "[Barcode], [Amount] DESC".
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' A new connection is made for each call, and the Using block disposes it even when
            ' Open, Fill or the SQL fails.
            Using scConnection As New SqlClient.SqlConnection( _
                modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    ' Limits the query to 30 seconds. A timeout raises a SqlException, which the
                    ' Catch below wraps.
                    scCommand.CommandTimeout = 30
                    ' Attaches the caller's own SqlParameter objects. ADO.NET lets a parameter
                    ' belong to only one collection, so callers must build fresh parameters for
                    ' each call; passing instances already held by another command throws
                    ' ArgumentException.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' Fill adds the result rows to this new, empty typed table. When nothing
                        ' matches, the caller gets an empty table, not Nothing.
                        GetDataTableLikeSort = New clsDbPosMarkdownBarcodes.clsDtPosMarkdownBarcodes
                        sdaAdapter.Fill(GetDataTableLikeSort)
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch Ex1 As Threading.ThreadAbortException
            ' A bare Throw rethrows the ThreadAbortException unchanged, with its stack, instead of
            ' wrapping it like the other exceptions.
            Throw
        Catch Ex As Exception
            ' Wraps every other failure, including the '@' check above, and keeps the original
            ' exception as InnerException.
            Throw New ApplicationException( _
                "clsDbPosMarkdownBarcodes.GetDataTable: Error retrieving data from table ""PosMarkdownBarcodes"": " & _
                Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows whose ID equals intID in a typed table. If none match, the table is empty.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable( _
            ByVal intID As Integer) As clsDbPosMarkdownBarcodes.clsDtPosMarkdownBarcodes

        Try
            Dim strSql As String = _
                "SELECT " & _
                    "[ID], " & _
                    "[Barcode], " & _
                    "[Amount], " & _
                    "[Enabled] " & _
                "FROM [PosMarkdownBarcodes] " & _
                "WHERE [ID] = @ID"

            Using scConnection As New SqlClient.SqlConnection( _
                modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the parameter type from the Integer argument, so @ID is
                    ' sent as an int value rather than as text in the SQL.
                    scCommand.Parameters.AddWithValue("@ID", intID)

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetDataTable = New clsDbPosMarkdownBarcodes.clsDtPosMarkdownBarcodes
                        sdaAdapter.Fill(GetDataTable)
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch Ex1 As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsDbPosMarkdownBarcodes.GetDataTable: Error retrieving data from table ""PosMarkdownBarcodes"": " & _
                Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Same ID filter as GetDataTable(intID), with an ORDER BY added. The sort only changes the
    ''' result when more than one row has that ID.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal intID As Integer) As clsDbPosMarkdownBarcodes.clsDtPosMarkdownBarcodes

        Try
            ' The ORDER BY text is concatenated into the statement after the fixed WHERE clause,
            ' because SQL Server parameters carry values and cannot name sort columns.
            Dim strSql As String = _
                "SELECT " & _
                    "[ID], " & _
                    "[Barcode], " & _
                    "[Amount], " & _
                    "[Enabled] " & _
                "FROM [PosMarkdownBarcodes] " & _
                "WHERE [ID] = @ID " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection( _
                modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@ID", intID)

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetDataTableSort = New clsDbPosMarkdownBarcodes.clsDtPosMarkdownBarcodes
                        sdaAdapter.Fill(GetDataTableSort)
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch Ex1 As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsDbPosMarkdownBarcodes.GetDataTable: Error retrieving data from table ""PosMarkdownBarcodes"": " & _
                Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row of the table in a typed DataSet, with no filter and no ORDER BY. Row order
    ''' is whatever the server returns.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsPosMarkdownBarcodes
        Try
            Dim strSql As String = _
                "SELECT " & _
                    "[ID], " & _
                    "[Barcode], " & _
                    "[Amount], " & _
                    "[Enabled] " & _
                "FROM [PosMarkdownBarcodes]"

            Using scConnection As New SqlClient.SqlConnection( _
                modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetDataSet = New clsDsPosMarkdownBarcodes
                        ' Passing "PosMarkdownBarcodes" makes Fill load the rows into the DataSet
                        ' table of that name, and creates that table if the DataSet has none.
                        sdaAdapter.Fill(GetDataSet, "PosMarkdownBarcodes")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch Ex1 As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataSet: Error retrieving data from " & _
                "table ""PosMarkdownBarcodes"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows of the table in a typed DataSet, sorted by strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String) As clsDsPosMarkdownBarcodes

        Try
            Dim strSql As String = _
                "SELECT " & _
                    "[ID], " & _
                    "[Barcode], " & _
                    "[Amount], " & _
                    "[Enabled] " & _
                "FROM [PosMarkdownBarcodes] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection( _
                modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsDsPosMarkdownBarcodes
                        sdaAdapter.Fill(GetDataSetSort, "PosMarkdownBarcodes")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch Ex1 As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataSet: Error retrieving data from " & _
                "table ""PosMarkdownBarcodes"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a typed DataSet filtered by equality on every parameter. Unlike the Like variants,
    ''' String values also use "=", so '%' or '_' in a value is compared literally.
    ''' </summary>
    Friend Shared Function GetDataSet( _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosMarkdownBarcodes

        Try
            Dim saColumns As New List(Of String)

            Dim strSql As String = _
                "SELECT " & _
                    "[ID], " & _
                    "[Barcode], " & _
                    "[Amount], " & _
                    "[Enabled] " & _
                "FROM [PosMarkdownBarcodes]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' For example, @Barcode = "4001" yields "[Barcode] = @Barcode", which matches only
                ' that exact barcode.
                saColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & _
                    spParam.ParameterName)
            Next
            ' With no parameters the statement stays unfiltered, giving the same rows as
            ' GetDataSet().
            If saColumns.Count > 0 Then
                strSql &= " WHERE " & Join(saColumns.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection( _
                modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Parameters go onto this command as given, so each call needs SqlParameter
                    ' objects that no other command holds.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetDataSet = New clsDsPosMarkdownBarcodes
                        sdaAdapter.Fill(GetDataSet, "PosMarkdownBarcodes")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch Ex1 As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataSet: Error retrieving data from " & _
                "table ""PosMarkdownBarcodes"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Equality filter from the parameters, followed by a sort. The WHERE clause must be built
    ''' first because ORDER BY has to follow it in the statement.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosMarkdownBarcodes

        Try
            Dim saColumns As New List(Of String)

            Dim strSql As String = _
                "SELECT " & _
                    "[ID], " & _
                    "[Barcode], " & _
                    "[Amount], " & _
                    "[Enabled] " & _
                "FROM [PosMarkdownBarcodes]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                saColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & _
                    spParam.ParameterName)
            Next
            If saColumns.Count > 0 Then
                strSql &= " WHERE " & Join(saColumns.ToArray, " AND ")
            End If
            ' Appended last, after any WHERE clause, so the statement reads SELECT … FROM … WHERE
            ' … ORDER BY … in that order.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection( _
                modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsDsPosMarkdownBarcodes
                        sdaAdapter.Fill(GetDataSetSort, "PosMarkdownBarcodes")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch Ex1 As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataSet: Error retrieving data from " & _
                "table ""PosMarkdownBarcodes"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Like GetDataSet(params), but String-valued parameters are matched with LIKE, so the caller
    ''' can put wildcards in the value.
    ''' </summary>
    Friend Shared Function GetDataSetLike( _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosMarkdownBarcodes

        Try
            Dim saColumns As New List(Of String)

            Dim strSql As String = _
                "SELECT " & _
                    "[ID], " & _
                    "[Barcode], " & _
                    "[Amount], " & _
                    "[Enabled] " & _
                "FROM [PosMarkdownBarcodes]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' "@Barcode" = "%99" becomes "[Barcode] LIKE @Barcode" and matches barcodes ending
                ' in 99; an Integer "@ID" = 5 becomes "[ID] = @ID".
                If TypeOf spParam.Value Is String Then
                    saColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & _
                        spParam.ParameterName)
                Else
                    saColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & _
                        spParam.ParameterName)
                End If
            Next
            If saColumns.Count > 0 Then
                ' Conditions are always combined with AND, so each added parameter can only narrow
                ' the result.
                strSql &= " WHERE " & Join(saColumns.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection( _
                modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetDataSetLike = New clsDsPosMarkdownBarcodes
                        sdaAdapter.Fill(GetDataSetLike, "PosMarkdownBarcodes")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch Ex1 As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataSet: Error retrieving data from " & _
                "table ""PosMarkdownBarcodes"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines GetDataSetLike's LIKE/equality filter with a sort by strOrderBy, returned as a
    ''' typed DataSet.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort( _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosMarkdownBarcodes

        Try
            Dim saColumns As New List(Of String)

            Dim strSql As String = _
                "SELECT " & _
                    "[ID], " & _
                    "[Barcode], " & _
                    "[Amount], " & _
                    "[Enabled] " & _
                "FROM [PosMarkdownBarcodes]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    saColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & _
                        spParam.ParameterName)
                Else
                    saColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & _
                        spParam.ParameterName)
                End If
            Next
            If saColumns.Count > 0 Then
                strSql &= " WHERE " & Join(saColumns.ToArray, " AND ")
            End If
            ' The sort term comes after the WHERE clause built in the loop; with no parameters it
            ' follows the FROM clause directly.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection( _
                modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetDataSetLikeSort = New clsDsPosMarkdownBarcodes
                        sdaAdapter.Fill(GetDataSetLikeSort, "PosMarkdownBarcodes")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch Ex1 As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataSet: Error retrieving data from " & _
                "table ""PosMarkdownBarcodes"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows with the given ID as a typed DataSet. When nothing matches, the DataSet's
    ''' table is empty.
    ''' </summary>
    Friend Shared Function GetDataSet( _
            ByVal intID As Integer) As clsDsPosMarkdownBarcodes

        Try
            Dim strSql As String = _
                "SELECT " & _
                    "[ID], " & _
                    "[Barcode], " & _
                    "[Amount], " & _
                    "[Enabled] " & _
                "FROM [PosMarkdownBarcodes] " & _
                "WHERE [ID] = @ID"

            Using scConnection As New SqlClient.SqlConnection( _
                modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@ID", intID)

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetDataSet = New clsDsPosMarkdownBarcodes
                        ' The rows go into the DataSet table named "PosMarkdownBarcodes", the same
                        ' target every DataSet method here uses.
                        sdaAdapter.Fill(GetDataSet, "PosMarkdownBarcodes")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch Ex1 As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsDbPosMarkdownBarcodes.GetDataSet: Error retrieving data from table ""PosMarkdownBarcodes"": " & _
                Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' ID filter plus ORDER BY, returned as a typed DataSet. Both clauses are fixed in the SQL text
    ''' before the command is made.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal intID As Integer) As clsDsPosMarkdownBarcodes

        Try
            Dim strSql As String = _
                "SELECT " & _
                    "[ID], " & _
                    "[Barcode], " & _
                    "[Amount], " & _
                    "[Enabled] " & _
                "FROM [PosMarkdownBarcodes] " & _
                "WHERE [ID] = @ID " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection( _
                modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@ID", intID)

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsDsPosMarkdownBarcodes
                        sdaAdapter.Fill(GetDataSetSort, "PosMarkdownBarcodes")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch Ex1 As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsDbPosMarkdownBarcodes.GetDataSet: Error retrieving data from table ""PosMarkdownBarcodes"": " & _
                Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same query as GetDataSet(intID) and returns the same typed DataSet; only the method
    ''' name in the error message differs.
    ''' </summary>
    Friend Shared Function GetRecord( _
            ByVal intID As Integer) As clsDsPosMarkdownBarcodes

        Try
            Dim strSql As String = _
                "SELECT " & _
                    "[ID], " & _
                    "[Barcode], " & _
                    "[Amount], " & _
                    "[Enabled] " & _
                "FROM [PosMarkdownBarcodes] " & _
                "WHERE [ID] = @ID"

            Using scConnection As New SqlClient.SqlConnection( _
                modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@ID", intID)

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetRecord = New clsDsPosMarkdownBarcodes
                        sdaAdapter.Fill(GetRecord, "PosMarkdownBarcodes")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch Ex1 As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsDbPosMarkdownBarcodes.GetRecord: Error retrieving data from table ""PosMarkdownBarcodes"": " & _
                Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds the same equality filter as GetDataSet(params). Every parameter must start with '@'
    ''' and name a column.
    ''' </summary>
    Friend Shared Function GetRecord( _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosMarkdownBarcodes

        Try
            Dim saColumns As New List(Of String)

            Dim strSql As String = _
                "SELECT " & _
                    "[ID], " & _
                    "[Barcode], " & _
                    "[Amount], " & _
                    "[Enabled] " & _
                "FROM [PosMarkdownBarcodes]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Always uses "=", whatever the type of the value, so a String value has to match
                ' the column exactly.
                saColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & _
                    spParam.ParameterName)
            Next
            ' No parameters means no WHERE clause, so the whole table is returned, not a single
            ' record.
            If saColumns.Count > 0 Then
                strSql &= " WHERE " & Join(saColumns.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection( _
                modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetRecord = New clsDsPosMarkdownBarcodes
                        sdaAdapter.Fill(GetRecord, "PosMarkdownBarcodes")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch Ex1 As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsDbPosMarkdownBarcodes.GetRecord: Error retrieving data from table ""PosMarkdownBarcodes"": " & _
                Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds the same LIKE/equality filter as GetDataSetLike. Despite returning a DataSet, it
    ''' returns every match, not only one.
    ''' </summary>
    Friend Shared Function GetRecordLike( _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosMarkdownBarcodes

        Try
            Dim saColumns As New List(Of String)

            Dim strSql As String = _
                "SELECT " & _
                    "[ID], " & _
                    "[Barcode], " & _
                    "[Amount], " & _
                    "[Enabled] " & _
                "FROM [PosMarkdownBarcodes]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The branch depends on the runtime type of Value: a String uses LIKE, and
                ' anything else, including Nothing, uses "=".
                If TypeOf spParam.Value Is String Then
                    saColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & _
                        spParam.ParameterName)
                Else
                    saColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & _
                        spParam.ParameterName)
                End If
            Next
            If saColumns.Count > 0 Then
                strSql &= " WHERE " & Join(saColumns.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection( _
                modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetRecordLike = New clsDsPosMarkdownBarcodes
                        sdaAdapter.Fill(GetRecordLike, "PosMarkdownBarcodes")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch Ex1 As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsDbPosMarkdownBarcodes.GetRecord: Error retrieving data from table ""PosMarkdownBarcodes"": " & _
                Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Reads the table through the caller's connection and returns its first row as a typed row. If
    ''' the table is empty, it returns Nothing.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow( _
            ByVal scConnection As SqlClient.SqlConnection) As clsDbPosMarkdownBarcodes.clsDrPosMarkdownBarcodes

        ' Preset so that an empty result leaves the function returning Nothing instead of a row.
        GetDataRow = Nothing
        Try
            Dim strSql As String = _
                "SELECT " & _
                    "[ID], " & _
                    "[Barcode], " & _
                    "[Amount], " & _
                    "[Enabled] " & _
                "FROM [PosMarkdownBarcodes]"

            ' The caller's connection is neither opened nor closed here. SqlDataAdapter.Fill opens
            ' a closed connection and closes it again, and leaves an already open one open.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' The temporary typed table is disposed at End Using. The row returned from it
                    ' still belongs to that table.
                    Using dt As New clsDbPosMarkdownBarcodes.clsDtPosMarkdownBarcodes
                        sdaAdapter.Fill(dt)

                        ' With no WHERE and no ORDER BY, which row comes first depends on the
                        ' server's read order.
                        If dt.Rows.Count > 0 Then
                            ' The cast relies on the typed table creating rows of
                            ' clsDrPosMarkdownBarcodes. If it does not, the cast throws
                            ' InvalidCastException, which the Catch below wraps.
                            GetDataRow = DirectCast(dt.Rows(0),  _
                                clsDbPosMarkdownBarcodes.clsDrPosMarkdownBarcodes)
                        End If
                    End Using
                End Using
            End Using
        Catch Ex1 As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' As in the other methods, the original exception is kept as InnerException, and its
            ' message is appended after the table name.
            Throw New ApplicationException( _
                "clsDbPosMarkdownBarcodes.GetDataRow: Error retrieving data from table ""PosMarkdownBarcodes"": " & _
                Ex.Message, Ex)
        End Try
    End Function

#End Region

End Class
