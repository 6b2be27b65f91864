' Reads rows of the Photos table, always the same ten columns, into the typed table
' clsRalbetoDtPhotos or into the "Photos" table of the typed dataset clsRalbetoDsPhotos. Variants
' filter by nothing, by one PhotoID, or by caller SqlParameters whose names minus "@" become
' column names. Those are matched by equality, or in the Like variants by LIKE for string values,
' and the Sort variants append ORDER BY with OrderByTerm's result. Get functions use the caller's
' connection and optional transaction and return a new object, while the Fill subs open their own
' connection and load a DataSet the caller passes. ThreadAbortException passes through unchanged,
' and other failures are wrapped in ApplicationException.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared


Partial Friend NotInheritable Class clsRalbetoDbPhotos

    ''' <summary>
    ''' Returns a strongly typed DataTable.
    ''' </summary>
    ''' <param name="strOrderBy">Columns to sort by.</param>
    ''' <param name="scConnection">SqlConnection to be used</param>
    ''' <param name="stTransaction">SqlTransaction to be used, or Nothing</param>
    ''' <param name="aspParams">SqlParameter list to select records that match *all* parameters.</param>
    ''' <returns>strongly typed DataTable of all records that match the given parameters</returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                                ByVal scConnection As SqlConnection, _
                                                ByVal stTransaction As SqlTransaction, _
                                                ByVal ParamArray aspParams() As SqlParameter) _
                                                As clsRalbetoDtPhotos
        ' Everything, including the '@' check below, runs inside this Try, so each failure reaches
        ' the caller through one of the two Catch blocks at the end of the function.
        Try
            Dim strSQL As String
            Dim sp As SqlParameter

            ' Holds one SQL condition per parameter. The conditions are later joined with AND, so
            ' a row must satisfy all of them to be returned.
            Dim alParams As New List(Of String)

            ' Fill maps result columns to the typed table by name. A column renamed here but not
            ' in clsRalbetoDtPhotos leaves the typed column empty and adds an extra untyped column.
            strSQL = "SELECT " & _
                        "[PhotoID], " & _
                        "[VehicleID], " & _
                        "[EmployeeID], " & _
                        "[Source], " & _
                        "[InvoiceNo], " & _
                        "[TimeStamp], " & _
                        "[Image], " & _
                        "[DeliveryEventID], " & _
                        "[ReturnID], " & _
                        "[CompanyName] " & _
                        "FROM [Photos]"
            ' When the caller passes no parameters, the ParamArray is an empty array and the loop
            ' does nothing. No WHERE is added, and every row of Photos is returned in the
            ' requested order.
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    ' This exception is raised inside the Try, so the caller receives it wrapped:
                    ' the outer ApplicationException message starts with
                    ' "clsRalbetoDbPhotos.GetDataTable: Error retrieving data" and this exception
                    ' is its InnerException. The check runs before any SQL is sent to the server.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    ' The choice depends on the runtime type of Value, not on the parameter's
                    ' SqlDbType. A String value gives LIKE, so "%" and "_" in it act as wildcards.
                    ' An Int32, a DateTime or any other non-string value gives an equality test.
                    If TypeOf sp.Value Is System.String Then
                        ' Trim removes '@' from both ends of the name, so "@Source" becomes
                        ' "[Source] LIKE @Source". The parameter name therefore has to equal a
                        ' Photos column name, and a value such as "Cam%" matches every Source that
                        ' begins with those letters.
                        alParams.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & sp.ParameterName)
                    Else
                        ' For example, "@VehicleID" with the Int32 value 12 becomes "[VehicleID] =
                        ' @VehicleID". The value itself stays in the parameter and is never pasted
                        ' into the SQL text.
                        alParams.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
                    End If
                End If
            Next
            ' With the two parameters @VehicleID and @Source, the text becomes "... FROM [Photos]
            ' WHERE [VehicleID] = @VehicleID AND [Source] LIKE @Source". The check on Count keeps
            ' an empty WHERE out of the statement.
            If alParams.Count > 0 Then strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            ' strOrderBy is appended as raw SQL text, not as a parameter, so it must be a valid
            ' column list such as "[TimeStamp] DESC".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            ' When scConnection has a pending transaction, SqlCommand requires that same
            ' transaction here or execution fails. Nothing is accepted only when no transaction is
            ' open on the connection.
            Using scmdFill As New SqlCommand(strSQL, scConnection, stTransaction)
                ' CommandTimeout is in seconds. A query still running after 15 seconds is
                ' cancelled with a SqlException, which the general Catch below wraps.
                scmdFill.CommandTimeout = 15
                ' The caller's SqlParameter objects are attached to this command, not copied.
                ' ADO.NET lets a SqlParameter belong to only one collection at a time, so the same
                ' instances cannot be passed again to another call; build new parameters each
                ' time.
                scmdFill.Parameters.AddRange(aspParams)
                ' SqlDataAdapter.Fill opens scConnection itself if it is closed and closes it
                ' again afterwards. An already open connection is left open for the caller.
                Using sdaFill As New SqlDataAdapter(scmdFill)
                    ' The function result is set before Fill, so a query that returns no rows
                    ' still yields an empty typed table rather than Nothing.
                    GetDataTableLikeSort = New clsRalbetoDtPhotos
                    sdaFill.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The original exception, such as a SqlException for an unknown column or a timeout,
            ' is kept as InnerException, and its message is appended to the new one.
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataTable: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly typed DataTable.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to be used</param>
    ''' <param name="stTransaction">SqlTransaction to be used, or Nothing</param>
    ''' <param name="intPhotoID">Retrieve only rows that match this parameter</param>
    ''' <returns>strongly typed DataTable of the matching records</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction, _
                                        ByVal intPhotoID As Int32) _
                                        As clsRalbetoDtPhotos
        ' Exactly one equality filter on PhotoID. Unlike the ParamArray overloads, there is no
        ' name check or LIKE handling here.
        Try
            ' Selects the same ten columns as every other query in this class, so each column of
            ' the typed table receives data.
            Dim strSQL As String = "SELECT " & _
                                        "[PhotoID], " & _
                                        "[VehicleID], " & _
                                        "[EmployeeID], " & _
                                        "[Source], " & _
                                        "[InvoiceNo], " & _
                                        "[TimeStamp], " & _
                                        "[Image], " & _
                                        "[DeliveryEventID], " & _
                                        "[ReturnID], " & _
                                        "[CompanyName] " & _
                                     "FROM [Photos] " & _
                                     "WHERE [PhotoID] = @PhotoID"
            Using scmdFill As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdFill.CommandTimeout = 15
                ' AddWithValue with an Int32 infers SqlDbType.Int, so the id travels as a typed
                ' parameter. Calling with 42 returns the rows whose PhotoID is 42, or an empty
                ' table when none match.
                scmdFill.Parameters.AddWithValue("@PhotoID", intPhotoID)
                Using sdaFill As New SqlDataAdapter(scmdFill)
                    GetDataTable = New clsRalbetoDtPhotos
                    sdaFill.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataTable: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly typed DataTable.
    ''' </summary>
    ''' <param name="strOrderBy">Columns to sort by.</param>
    ''' <param name="scConnection">SqlConnection to be used</param>
    ''' <param name="stTransaction">SqlTransaction to be used, or Nothing</param>
    ''' <param name="intPhotoID">Retrieve only rows that match this parameter</param>
    ''' <returns>strongly typed DataTable of the matching records</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction, _
                                            ByVal intPhotoID As Int32) _
                                            As clsRalbetoDtPhotos
        Try
            ' Combines the PhotoID filter with the ORDER BY text. The ordering only changes the
            ' result when more than one row carries the requested PhotoID.
            Dim strSQL As String = "SELECT " & _
                                        "[PhotoID], " & _
                                        "[VehicleID], " & _
                                        "[EmployeeID], " & _
                                        "[Source], " & _
                                        "[InvoiceNo], " & _
                                        "[TimeStamp], " & _
                                        "[Image], " & _
                                        "[DeliveryEventID], " & _
                                        "[ReturnID], " & _
                                        "[CompanyName] " & _
                                   "FROM [Photos] " & _
                                   "WHERE [PhotoID] = @PhotoID " & _
                                   "ORDER BY " & OrderByTerm(strOrderBy)
            ' Because the caller's transaction is used, rows written earlier in that transaction
            ' but not yet committed are visible to this read.
            Using scmdFill As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdFill.CommandTimeout = 15
                ' The placeholder @PhotoID in the text must match this name exactly, including the
                ' '@'. Otherwise SQL Server rejects the statement and the failure is wrapped
                ' below.
                scmdFill.Parameters.AddWithValue("@PhotoID", intPhotoID)
                Using sdaFill As New SqlDataAdapter(scmdFill)
                    GetDataTableSort = New clsRalbetoDtPhotos
                    sdaFill.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataTable: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly typed DataSet.
    ''' </summary>
    '''<param name="scConnection">SqlConnection to be used</param>
    '''<param name="stTransaction">SqlTransaction to be used, or Nothing</param>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction) _
                                     As clsRalbetoDsPhotos
        Try
            ' No WHERE clause is used, so every row of Photos is loaded into memory at once, each
            ' row carrying its Image column.
            Dim strSQL As String = "SELECT " & _
                                        "[PhotoID], " & _
                                        "[VehicleID], " & _
                                        "[EmployeeID], " & _
                                        "[Source], " & _
                                        "[InvoiceNo], " & _
                                        "[TimeStamp], " & _
                                        "[Image], " & _
                                        "[DeliveryEventID], " & _
                                        "[ReturnID], " & _
                                        "[CompanyName] " & _
                                    "FROM [Photos]"
            ' Runs on the caller's connection and transaction, just like the typed-table readers.
            ' Only the result container differs.
            Using scmdFill As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdFill.CommandTimeout = 15
                Using sdaFill As New SqlDataAdapter(scmdFill)
                    ' A fresh typed dataset is created on each call. Only its "Photos" table is
                    ' filled here.
                    GetDataSet = New clsRalbetoDsPhotos
                    ' Rows go into the typed dataset's "Photos" table. If that name did not match
                    ' a table in clsRalbetoDsPhotos, Fill would create a new untyped table beside it.
                    sdaFill.Fill(GetDataSet, "Photos")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataSet: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly typed DataSet.
    ''' </summary>
    '''<param name="strOrderBy">Columns to sort by.</param>
    '''<param name="scConnection">SqlConnection to be used</param>
    '''<param name="stTransaction">SqlTransaction to be used, or Nothing</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                     ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction) _
                                     As clsRalbetoDsPhotos
        ' Builds the same unfiltered query as GetDataSet, with the ORDER BY term appended.
        Try
            ' strOrderBy is inserted verbatim after ORDER BY. An empty value leaves the rows
            ' unsorted.
            Dim strSQL As String = "SELECT " & _
                                        "[PhotoID], " & _
                                        "[VehicleID], " & _
                                        "[EmployeeID], " & _
                                        "[Source], " & _
                                        "[InvoiceNo], " & _
                                        "[TimeStamp], " & _
                                        "[Image], " & _
                                        "[DeliveryEventID], " & _
                                        "[ReturnID], " & _
                                        "[CompanyName] " & _
                                    "FROM [Photos] " & _
                                    "ORDER BY " & OrderByTerm(strOrderBy)
            ' Shares the caller's connection and transaction exactly as GetDataSet does. Only the
            ' ORDER BY differs.
            Using scmdFill As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdFill.CommandTimeout = 15
                Using sdaFill As New SqlDataAdapter(scmdFill)
                    GetDataSetSort = New clsRalbetoDsPhotos
                    ' Rows are added in the order the server returns them, which is the order
                    ' given by the ORDER BY clause.
                    sdaFill.Fill(GetDataSetSort, "Photos")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataSet: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly typed DataSet.
    ''' </summary>
    '''<param name="scConnection">SqlConnection to be used</param>
    '''<param name="stTransaction">SqlTransaction to be used, or Nothing</param>
    '''<param name="aspParams">SqlParameter list to select records that match *all* parameters.</param>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) _
                                      As clsRalbetoDsPhotos
        Try
            Dim strSQL As String
            Dim sp As SqlParameter

            Dim alParams As New List(Of String)

            strSQL = "SELECT " & _
                         "[PhotoID], " & _
                         "[VehicleID], " & _
                         "[EmployeeID], " & _
                         "[Source], " & _
                         "[InvoiceNo], " & _
                         "[TimeStamp], " & _
                         "[Image], " & _
                         "[DeliveryEventID], " & _
                         "[ReturnID], " & _
                         "[CompanyName] " & _
                     "FROM [Photos]"
            ' Unlike the Like variants, this loop always produces "=" conditions, even for string
            ' values. A "%" or "_" in a string value is therefore matched literally.
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    ' A parameter "@EmployeeID" with value 5 produces "[EmployeeID] =
                    ' @EmployeeID". A name with no matching column makes SQL Server reject the
                    ' statement, which reaches the caller as a wrapped SqlException.
                    alParams.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
                End If
            Next
            ' With no parameters, no WHERE is added and the whole table is loaded.
            If alParams.Count > 0 Then strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            Using scmdFill As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdFill.CommandTimeout = 15
                ' The text and the collection are built from the same array, so every placeholder
                ' written above has a matching parameter value.
                scmdFill.Parameters.AddRange(aspParams)
                Using sdaFill As New SqlDataAdapter(scmdFill)
                    GetDataSet = New clsRalbetoDsPhotos
                    sdaFill.Fill(GetDataSet, "Photos")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataSet: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly typed DataSet.
    ''' </summary>
    '''<param name="strOrderBy">Columns to sort by.</param>
    '''<param name="scConnection">SqlConnection to be used</param>
    '''<param name="stTransaction">SqlTransaction to be used, or Nothing</param>
    '''<param name="aspParams">SqlParameter list to select records that match *all* parameters.</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter) _
                                          As clsRalbetoDsPhotos
        Try
            Dim strSQL As String
            Dim sp As SqlParameter

            Dim alParams As New List(Of String)

            strSQL = "SELECT " & _
                         "[PhotoID], " & _
                         "[VehicleID], " & _
                         "[EmployeeID], " & _
                         "[Source], " & _
                         "[InvoiceNo], " & _
                         "[TimeStamp], " & _
                         "[Image], " & _
                         "[DeliveryEventID], " & _
                         "[ReturnID], " & _
                         "[CompanyName] " & _
                     "FROM [Photos]"
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    ' Produces equality only, as in the unsorted ParamArray overload. The ORDER BY
                    ' is added after the loop.
                    alParams.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
                End If
            Next
            ' The WHERE clause must come before ORDER BY, because SQL requires that clause order.
            ' With no parameters, the text goes straight from FROM [Photos] to ORDER BY.
            If alParams.Count > 0 Then strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmdFill As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdFill.CommandTimeout = 15
                ' The same single-collection rule for SqlParameter applies, so fresh parameter
                ' objects are needed for each call.
                scmdFill.Parameters.AddRange(aspParams)
                Using sdaFill As New SqlDataAdapter(scmdFill)
                    GetDataSetSort = New clsRalbetoDsPhotos
                    sdaFill.Fill(GetDataSetSort, "Photos")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataSet: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly typed DataSet.
    ''' </summary>
    '''<param name="scConnection">SqlConnection to be used</param>
    '''<param name="stTransaction">SqlTransaction to be used, or Nothing</param>
    '''<param name="aspParams">SqlParameter list to select records that match *all* parameters.</param>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter) _
                                          As clsRalbetoDsPhotos
        Try
            Dim strSQL As String
            Dim sp As SqlParameter

            Dim alParams As New List(Of String)

            strSQL = "SELECT " & _
                         "[PhotoID], " & _
                         "[VehicleID], " & _
                         "[EmployeeID], " & _
                         "[Source], " & _
                         "[InvoiceNo], " & _
                         "[TimeStamp], " & _
                         "[Image], " & _
                         "[DeliveryEventID], " & _
                         "[ReturnID], " & _
                         "[CompanyName] " & _
                     "FROM [Photos]"
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    ' String and non-string values may be mixed. With "@Source" = "Cam%" and
                    ' "@VehicleID" = 12, the filter becomes "[Source] LIKE @Source AND [VehicleID]
                    ' = @VehicleID".
                    If TypeOf sp.Value Is System.String Then
                        alParams.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & sp.ParameterName)
                    Else
                        alParams.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
                    End If
                End If
            Next
            ' Conditions are joined with AND, so each LIKE pattern and each equality must hold for
            ' a row to be returned.
            If alParams.Count > 0 Then strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            Using scmdFill As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdFill.CommandTimeout = 15
                scmdFill.Parameters.AddRange(aspParams)
                Using sdaFill As New SqlDataAdapter(scmdFill)
                    GetDataSetLike = New clsRalbetoDsPhotos
                    ' Unlike GetDataTableLikeSort, the rows land in the "Photos" table of a new
                    ' typed dataset, and no ORDER BY is applied.
                    sdaFill.Fill(GetDataSetLike, "Photos")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataSet: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly typed DataSet.
    ''' </summary>
    '''<param name="strOrderBy">Columns to sort by.</param>
    '''<param name="scConnection">SqlConnection to be used</param>
    '''<param name="stTransaction">SqlTransaction to be used, or Nothing</param>
    '''<param name="aspParams">SqlParameter list to select records that match *all* parameters.</param>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter) _
                                          As clsRalbetoDsPhotos
        Try
            Dim strSQL As String
            Dim sp As SqlParameter

            Dim alParams As New List(Of String)

            strSQL = "SELECT " & _
                         "[PhotoID], " & _
                         "[VehicleID], " & _
                         "[EmployeeID], " & _
                         "[Source], " & _
                         "[InvoiceNo], " & _
                         "[TimeStamp], " & _
                         "[Image], " & _
                         "[DeliveryEventID], " & _
                         "[ReturnID], " & _
                         "[CompanyName] " & _
                     "FROM [Photos]"
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    ' Same per-value choice as GetDataSetLike: strings become LIKE patterns and
                    ' all other values become equality tests.
                    If TypeOf sp.Value Is System.String Then
                        alParams.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & sp.ParameterName)
                    Else
                        alParams.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
                    End If
                End If
            Next
            If alParams.Count > 0 Then strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            ' The ORDER BY is appended after the WHERE, so the sort applies only to the rows that
            ' passed every condition.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmdFill As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdFill.CommandTimeout = 15
                scmdFill.Parameters.AddRange(aspParams)
                Using sdaFill As New SqlDataAdapter(scmdFill)
                    GetDataSetLikeSort = New clsRalbetoDsPhotos
                    ' A new typed dataset is returned on each call, with its "Photos" table
                    ' holding the filtered, sorted rows.
                    sdaFill.Fill(GetDataSetLikeSort, "Photos")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataSet: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns strongly typed DataSet.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to be used</param>
    ''' <param name="stTransaction">SqlTransaction to be used, or Nothing</param>
    ''' <param name="intPhotoID">Parameter for select</param>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal intPhotoID As Int32) _
                                     As clsRalbetoDsPhotos
        Try
            ' Runs the same PhotoID query as GetDataTable, but the rows go into the "Photos" table
            ' of a typed dataset instead of a standalone typed table.
            Dim strSQL As String = "SELECT " & _
                                        "[PhotoID], " & _
                                        "[VehicleID], " & _
                                        "[EmployeeID], " & _
                                        "[Source], " & _
                                        "[InvoiceNo], " & _
                                        "[TimeStamp], " & _
                                        "[Image], " & _
                                        "[DeliveryEventID], " & _
                                        "[ReturnID], " & _
                                        "[CompanyName] " & _
                                   "FROM [Photos] " & _
                                   "WHERE [PhotoID] = @PhotoID"
            Using scmdFill As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdFill.CommandTimeout = 15
                scmdFill.Parameters.AddWithValue("@PhotoID", intPhotoID)
                Using sdaFill As New SqlDataAdapter(scmdFill)
                    GetDataSet = New clsRalbetoDsPhotos
                    ' If no row has the given PhotoID, the dataset comes back with an empty
                    ' "Photos" table rather than Nothing.
                    sdaFill.Fill(GetDataSet, "Photos")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataSet: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Returns strongly typed DataSet, including DBNulls.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to be used</param>
    ''' <param name="stTransaction">SqlTransaction to be used, or Nothing</param>
    ''' <param name="intPhotoID">Parameter for select</param>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal intPhotoID As Int32) _
                                     As clsRalbetoDsPhotos
        Try
            ' Builds the same statement and parameter as the GetDataSet overload that takes
            ' intPhotoID. The two differ only in the method name carried by the error message.
            Dim strSQL As String = "SELECT " & _
                                        "[PhotoID], " & _
                                        "[VehicleID], " & _
                                        "[EmployeeID], " & _
                                        "[Source], " & _
                                        "[InvoiceNo], " & _
                                        "[TimeStamp], " & _
                                        "[Image], " & _
                                        "[DeliveryEventID], " & _
                                        "[ReturnID], " & _
                                        "[CompanyName] " & _
                                   "FROM [Photos] " & _
                                   "WHERE [PhotoID] = @PhotoID"
            Using scmdFill As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdFill.CommandTimeout = 15

                scmdFill.Parameters.AddWithValue("@PhotoID", intPhotoID)
                Using sdaFill As New SqlDataAdapter(scmdFill)
                    GetRecord = New clsRalbetoDsPhotos
                    sdaFill.Fill(GetRecord, "Photos")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message names GetRecord, which lets a caller tell this failure apart from the
            ' GetDataSet readers.
            Throw New ApplicationException("clsRalbetoDbPhotos.GetRecord: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns strongly typed DataSet.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to be used</param>
    ''' <param name="stTransaction">SqlTransaction to be used, or Nothing</param>
    ''' <param name="aspParams">SqlParameter list to select records that match *all* parameters.</param>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal ParamArray aspParams() As SqlParameter) _
                                     As clsRalbetoDsPhotos
        Try
            Dim strSQL As String
            Dim sp As SqlParameter

            Dim alParams As New List(Of String)

            strSQL = "SELECT " & _
                         "[PhotoID], " & _
                         "[VehicleID], " & _
                         "[EmployeeID], " & _
                         "[Source], " & _
                         "[InvoiceNo], " & _
                         "[TimeStamp], " & _
                         "[Image], " & _
                         "[DeliveryEventID], " & _
                         "[ReturnID], " & _
                         "[CompanyName] " & _
                     "FROM [Photos]"
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    ' Equality only, as in the GetDataSet overload with a ParamArray. For the same
                    ' parameters, both produce the same SQL.
                    alParams.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
                End If
            Next
            If alParams.Count > 0 Then strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            Using scmdFill As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdFill.CommandTimeout = 15
                scmdFill.Parameters.AddRange(aspParams)
                Using sdaFill As New SqlDataAdapter(scmdFill)
                    GetRecord = New clsRalbetoDsPhotos
                    sdaFill.Fill(GetRecord, "Photos")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetRecord: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns strongly typed DataSet.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to be used</param>
    ''' <param name="stTransaction">SqlTransaction to be used, or Nothing</param>
    ''' <param name="aspParams">SqlParameter list to select records that match *all* parameters.</param>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                         ByVal stTransaction As SqlTransaction, _
                                         ByVal ParamArray aspParams() As SqlParameter) _
                                         As clsRalbetoDsPhotos
        Try
            Dim strSQL As String
            Dim sp As SqlParameter

            Dim alParams As New List(Of String)

            strSQL = "SELECT " & _
                         "[PhotoID], " & _
                         "[VehicleID], " & _
                         "[EmployeeID], " & _
                         "[Source], " & _
                         "[InvoiceNo], " & _
                         "[TimeStamp], " & _
                         "[Image], " & _
                         "[DeliveryEventID], " & _
                         "[ReturnID], " & _
                         "[CompanyName] " & _
                     "FROM [Photos]"
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    ' String values use LIKE here, as in GetDataSetLike, so wildcard characters in
                    ' a string value widen the match.
                    If TypeOf sp.Value Is System.String Then
                        alParams.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & sp.ParameterName)
                    Else
                        alParams.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
                    End If
                End If
            Next
            If alParams.Count > 0 Then strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            Using scmdFill As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdFill.CommandTimeout = 15
                scmdFill.Parameters.AddRange(aspParams)
                Using sdaFill As New SqlDataAdapter(scmdFill)
                    GetRecordLike = New clsRalbetoDsPhotos
                    sdaFill.Fill(GetRecordLike, "Photos")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetRecord: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Fills a strongly typed DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        ' Loads every row of Photos, with no filter and no ordering.
        Try
            Dim strSQL As String = "SELECT " & _
                                        "[PhotoID], " & _
                                        "[VehicleID], " & _
                                        "[EmployeeID], " & _
                                        "[Source], " & _
                                        "[InvoiceNo], " & _
                                        "[TimeStamp], " & _
                                        "[Image], " & _
                                        "[DeliveryEventID], " & _
                                        "[ReturnID], " & _
                                        "[CompanyName] " & _
                                    "FROM [Photos]"
            ' This opens its own connection from modGlobals.Connection.RalbetoConnectionString. The
            ' read is therefore never part of a caller's transaction, and rows the caller has
            ' written but not committed are not seen through it.
            Using scnConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' Opened explicitly because this method owns the connection. The Using block
                ' disposes it even when Fill throws.
                scnConnection.Open()
                Using scmdFill As New SqlCommand(strSQL, scnConnection)
                    scmdFill.CommandTimeout = 15
                    Using sdaFill As New SqlDataAdapter(scmdFill)
                        ' Rows are added to the existing "Photos" table of dsDataSet, or to a new
                        ' untyped table of that name if the DataSet has none. Rows already present
                        ' are kept. When the table has a primary key, incoming rows with a
                        ' matching key overwrite the existing ones instead of being duplicated.
                        sdaFill.Fill(dsDataSet, "Photos")
                    End Using
                End Using
                ' On the normal path, closing returns the connection to the pool. On the error
                ' path this line is skipped, and Dispose at End Using releases the connection
                ' instead.
                scnConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.Fill: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a strongly typed DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled</param>
    ''' <param name="strOrderBy">Columns to sort by.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        ' Same table load as Fill, with the ORDER BY term appended to the query.
        Try
            ' strOrderBy is appended as raw SQL text after FROM.
            Dim strSQL As String = "SELECT " & _
                                        "[PhotoID], " & _
                                        "[VehicleID], " & _
                                        "[EmployeeID], " & _
                                        "[Source], " & _
                                        "[InvoiceNo], " & _
                                        "[TimeStamp], " & _
                                        "[Image], " & _
                                        "[DeliveryEventID], " & _
                                        "[ReturnID], " & _
                                        "[CompanyName] " & _
                                    "FROM [Photos]" & _
                                    " ORDER BY " & OrderByTerm(strOrderBy)
            ' Uses the same connection string as Fill and is independent of any connection or
            ' transaction the caller holds. The only thing shared with the caller is dsDataSet.
            Using scnConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scnConnection.Open()
                Using scmdFill As New SqlCommand(strSQL, scnConnection)
                    scmdFill.CommandTimeout = 15
                    Using sdaFill As New SqlDataAdapter(scmdFill)
                        ' When rows are appended to a table without a primary key that already
                        ' holds rows, the old rows stay first. The ORDER BY orders only the newly
                        ' added rows relative to each other.
                        sdaFill.Fill(dsDataSet, "Photos")
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.Fill: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a strongly typed DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled</param>
    ''' <param name="aspParams">SqlParameter list to select records that match *all* parameters.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' Filters by caller parameters using equality only, like the GetDataSet ParamArray
        ' overload, but on its own connection.
        Try
            Dim strSQL As String
            Dim sp As SqlParameter

            Dim alParams As New List(Of String)

            strSQL = "SELECT " & _
                         "[PhotoID], " & _
                         "[VehicleID], " & _
                         "[EmployeeID], " & _
                         "[Source], " & _
                         "[InvoiceNo], " & _
                         "[TimeStamp], " & _
                         "[Image], " & _
                         "[DeliveryEventID], " & _
                         "[ReturnID], " & _
                         "[CompanyName] " & _
                     "FROM [Photos]"
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    ' "@InvoiceNo" becomes "[InvoiceNo] = @InvoiceNo" regardless of the value's
                    ' type.
                    alParams.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
                End If
            Next
            If alParams.Count > 0 Then strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            ' The filter is built before the connection opens, so a name without '@' fails without
            ' contacting the database.
            Using scnConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scnConnection.Open()
                Using scmdFill As New SqlCommand(strSQL, scnConnection)
                    scmdFill.CommandTimeout = 15
                    ' The parameters join this method's own command. Because a SqlParameter can
                    ' sit in only one collection, the same objects cannot be reused in a later
                    ' call.
                    scmdFill.Parameters.AddRange(aspParams)
                    Using sdaFill As New SqlDataAdapter(scmdFill)
                        sdaFill.Fill(dsDataSet, "Photos")
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.Fill: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Sub

End Class
