Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSpotlessItems

#Region "Retrieve data from SpotlessItems"
    ''' <summary>
    ''' This method returns a DataTable of all rows from the SpotlessItems table.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection) _
     As clsRalbetoDtSpotlessItems
        ' No WHERE and no ORDER BY are added here, so every row comes back in whatever order the
        ' server produces.
        Try
            ' The string fragments end either in ", " or in a trailing space, so the concatenation
            ' stays valid SQL; "[Created] " followed by "FROM" gives "[Created] FROM". Fill
            ' matches result columns to the typed table's columns by name, so renaming or dropping
            ' one of these fifteen columns has to be matched in clsRalbetoDtSpotlessItems.
            Dim strSQL As String = "SELECT [SpotlessItemID], " & _
                    "[DeliveryDate], " & _
                    "[SupplierPartID], " & _
                    "[Quantity], " & _
                    "[UnitPrice], " & _
                    "[Description], " & _
                    "[UnitOfMeasure], " & _
                    "[Domain], " & _
                    "[ItemAction], " & _
                    "[ItemCategory], " & _
                    "[PriceUnit], " & _
                    "[ItemValue], " & _
                    "[BuyerPartID], " & _
                    "[SpotlessRequestID], " & _
                    "[Created] " & _
              "FROM [SpotlessItems]"

            ' The command runs on the caller's connection, and this method never opens or closes
            ' it itself. The nested Using blocks dispose the command and the adapter even when the
            ' Return inside them leaves the method early or when Fill throws.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' CommandTimeout is in seconds. When a query runs longer than 15 seconds it fails
                ' with a SqlException, which the general Catch below wraps.
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsRalbetoDtSpotlessItems()
                    ' SqlDataAdapter.Fill opens the connection if it is closed and closes it again
                    ' afterwards, and it leaves an already open connection open. Either connection
                    ' state is therefore accepted. If the table matches no rows it is returned
                    ' empty, not Nothing.
                    sdaAdapter.Fill(dtDataTable)
                    ' The filled table does not depend on the command or the adapter, so it stays
                    ' usable after the Using blocks dispose them on the way out.
                    Return dtDataTable
                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException
            'Do nothing, the thread was aborted probably because the report was closed
            Throw

        Catch excError As Exception
            Throw New ApplicationException( _
                 "clsRalbetoDbSpotlessItems.GetDataTable: Error retrieving data from table ""SpotlessItems"": " _
                 & excError.Message, excError)

        End Try
    End Function
#End Region

#Region "Retrieve data from SpotlessItems - Sorted"
    ''' <summary>
    ''' This method returns a sorted DataTable of all rows from the SpotlessItems table.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection) _
     As clsRalbetoDtSpotlessItems
        ' This is the unsorted all-rows query with an ORDER BY added. Because no WHERE is
        ' involved, the ORDER BY follows the FROM clause directly.
        Try
            ' strOrderBy is appended exactly as given. It must be a complete ORDER BY list, for
            ' example "[DeliveryDate] DESC, [Quantity]".
            Dim strSQL As String = "SELECT [SpotlessItemID], " & _
                    "[DeliveryDate], " & _
                    "[SupplierPartID], " & _
                    "[Quantity], " & _
                    "[UnitPrice], " & _
                    "[Description], " & _
                    "[UnitOfMeasure], " & _
                    "[Domain], " & _
                    "[ItemAction], " & _
                    "[ItemCategory], " & _
                    "[PriceUnit], " & _
                    "[ItemValue], " & _
                    "[BuyerPartID], " & _
                    "[SpotlessRequestID], " & _
                    "[Created] " & _
              "FROM [SpotlessItems] ORDER BY " & OrderByTerm(strOrderBy)

            ' Everything from here on is the same as in the unsorted overload. Only the SQL text
            ' differs.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsRalbetoDtSpotlessItems()
                    sdaAdapter.Fill(dtDataTable)
                    ' The rows arrive in the order the ORDER BY produces, and the DataTable keeps
                    ' them in that insertion order.
                    Return dtDataTable
                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException
            'Do nothing, the thread was aborted probably because the report was closed
            Throw

        Catch excError As Exception
            Throw New ApplicationException( _
                 "clsRalbetoDbSpotlessItems.GetDataTable: Error retrieving data from table ""SpotlessItems"": " _
                 & excError.Message, excError)

        End Try
    End Function
#End Region

#Region "Retrieve selective data from SpotlessItems"
    ''' <summary>
    ''' This method returns a DataTable of the rows from the SpotlessItems table
    ''' that match the given parameters.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) _
     As clsRalbetoDtSpotlessItems
        ' strOrderBy is taken first in the sorted overloads because a ParamArray has to be the
        ' last parameter. Here the filter comes only from aspParams, and calling with none of them
        ' returns the whole table.
        Try
            'Create a place to dynamically store the Where clause
            Dim strWhere As New List(Of String)
            'Build the basic SQL
            Dim strSQL As String = "SELECT [SpotlessItemID], " & _
                    "[DeliveryDate], " & _
                    "[SupplierPartID], " & _
                    "[Quantity], " & _
                    "[UnitPrice], " & _
                    "[Description], " & _
                    "[UnitOfMeasure], " & _
                    "[Domain], " & _
                    "[ItemAction], " & _
                    "[ItemCategory], " & _
                    "[PriceUnit], " & _
                    "[ItemValue], " & _
                    "[BuyerPartID], " & _
                    "[SpotlessRequestID], " & _
                    "[Created] " & _
              "FROM [SpotlessItems]"

            'Append a Where clause for each name/value pair
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                         "Parameter name missing leading '@'. " & _
                         "Parameter: " & spParam.ParameterName)
                End If
                strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                 spParam.ParameterName)
            Next
            ' With an empty ParamArray the list stays empty and no WHERE is written, so the query
            ' matches the all-rows overload.
            If strWhere.Count > 0 Then
                ' Conditions are combined with AND only. For "@Domain" and "@Quantity" the text
                ' becomes " WHERE [Domain] = @Domain AND [Quantity] = @Quantity", and a row must
                ' satisfy both.
                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                ' The same SqlParameter objects are attached to the command, so their names must
                ' match the names written into the WHERE text. The values travel as parameters and
                ' are not pasted into the SQL.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsRalbetoDtSpotlessItems()
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException
            'Do nothing, the thread was aborted probably because the report was closed
            Throw

        Catch excError As Exception
            Throw New ApplicationException( _
                 "clsRalbetoDbSpotlessItems.GetDataTable: Error retrieving data from table ""SpotlessItems"": " _
                 & excError.Message, excError)

        End Try
    End Function
#End Region

#Region "Retrieve selective data from SpotlessItems - Sorted"
    ''' <summary>
    ''' This method returns a sorted DataTable of the rows from the SpotlessItems table
    ''' that match the given parameters.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) _
     As clsRalbetoDtSpotlessItems
        ' This combines the parameter filter of the overload above with sorting. The WHERE is
        ' built first and the ORDER BY is added after it.
        Try
            'Create a place to dynamically store the Where clause
            Dim strWhere As New List(Of String)
            'Build the basic SQL
            Dim strSQL As String = "SELECT [SpotlessItemID], " & _
                    "[DeliveryDate], " & _
                    "[SupplierPartID], " & _
                    "[Quantity], " & _
                    "[UnitPrice], " & _
                    "[Description], " & _
                    "[UnitOfMeasure], " & _
                    "[Domain], " & _
                    "[ItemAction], " & _
                    "[ItemCategory], " & _
                    "[PriceUnit], " & _
                    "[ItemValue], " & _
                    "[BuyerPartID], " & _
                    "[SpotlessRequestID], " & _
                    "[Created] " & _
              "FROM [SpotlessItems]"

            'Append a Where clause for each name/value pair
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                         "Parameter name missing leading '@'. " & _
                         "Parameter: " & spParam.ParameterName)
                End If
                strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                 spParam.ParameterName)
            Next
            If strWhere.Count > 0 Then
                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            ' SQL requires ORDER BY to follow WHERE, so this append has to come after the WHERE
            ' step. Otherwise a filtered, sorted call would produce invalid SQL.
            strSQL += " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                ' Parameters are attached only after the text is complete. The order does not
                ' matter to the server, but every name used in the text must be in this collection
                ' before Fill runs.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsRalbetoDtSpotlessItems()
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException
            'Do nothing, the thread was aborted probably because the report was closed
            Throw

        Catch excError As Exception
            Throw New ApplicationException( _
                 "clsRalbetoDbSpotlessItems.GetDataTable: Error retrieving data from table ""SpotlessItems"": " _
                 & excError.Message, excError)

        End Try
    End Function
#End Region

#Region "Retrieve selective data from SpotlessItems - allows use of LIKE"
    ''' <summary>
    ''' This method returns a DataTable of the rows from the SpotlessItems table
    ''' that match the given parameters, using LIKE for string values.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) _
     As clsRalbetoDtSpotlessItems
        ' This works like the parameter-filtered GetDataTable, except that the operator for each
        ' parameter is chosen from the runtime type of its Value.
        Try
            'Create a place to dynamically store the Where clause
            Dim strWhere As New List(Of String)
            'Build the basic SQL
            Dim strSQL As String = "SELECT [SpotlessItemID], " & _
                    "[DeliveryDate], " & _
                    "[SupplierPartID], " & _
                    "[Quantity], " & _
                    "[UnitPrice], " & _
                    "[Description], " & _
                    "[UnitOfMeasure], " & _
                    "[Domain], " & _
                    "[ItemAction], " & _
                    "[ItemCategory], " & _
                    "[PriceUnit], " & _
                    "[ItemValue], " & _
                    "[BuyerPartID], " & _
                    "[SpotlessRequestID], " & _
                    "[Created] " & _
              "FROM [SpotlessItems]"

            'Append a Where clause for each name/value pair
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                         "Parameter name missing leading '@'. " & _
                         "Parameter: " & spParam.ParameterName)
                End If
                ' Only a Value whose runtime type is String gets LIKE; every other type, including
                ' DBNull and numbers stored as objects, gets "=". With "@Description" = "%bolt%"
                ' and "@Quantity" = 5, the result is "[Description] LIKE @Description AND
                ' [Quantity] = @Quantity".
                If TypeOf spParam.Value Is String Then
                    ' With LIKE, the caller's string carries the pattern, so % and _ act as
                    ' wildcards. A string without wildcards matches only equal text under the
                    ' column's collation.
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " _
                     & spParam.ParameterName)
                Else
                    ' Non-string values compare exactly, the same way as in the plain
                    ' parameter-filtered overload.
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " _
                     & spParam.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then
                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsRalbetoDtSpotlessItems()
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException
            'Do nothing, the thread was aborted probably because the report was closed
            Throw

        Catch excError As Exception
            Throw New ApplicationException( _
                 "clsRalbetoDbSpotlessItems.GetDataTable: Error retrieving data from table ""SpotlessItems"": " _
                 & excError.Message, excError)

        End Try
    End Function
#End Region

#Region "Retrieve selective data from SpotlessItems - allows use of LIKE - Sorted"
    ''' <summary>
    ''' This method returns a sorted DataTable of the rows from the SpotlessItems table
    ''' that match the given parameters, using LIKE for string values.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                                ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) _
     As clsRalbetoDtSpotlessItems
        ' This is the LIKE filter of GetDataTableLike followed by an ORDER BY, so string values
        ' can be matched by pattern and the result still comes back sorted.
        Try
            'Create a place to dynamically store the Where clause
            Dim strWhere As New List(Of String)
            'Build the basic SQL
            Dim strSQL As String = "SELECT [SpotlessItemID], " & _
                    "[DeliveryDate], " & _
                    "[SupplierPartID], " & _
                    "[Quantity], " & _
                    "[UnitPrice], " & _
                    "[Description], " & _
                    "[UnitOfMeasure], " & _
                    "[Domain], " & _
                    "[ItemAction], " & _
                    "[ItemCategory], " & _
                    "[PriceUnit], " & _
                    "[ItemValue], " & _
                    "[BuyerPartID], " & _
                    "[SpotlessRequestID], " & _
                    "[Created] " & _
              "FROM [SpotlessItems]"

            'Append a Where clause for each name/value pair
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                         "Parameter name missing leading '@'. " & _
                         "Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the type of Value, not on SqlDbType. A parameter declared
                ' as a string type but holding a non-String object still gets "=".
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " _
                     & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " _
                     & spParam.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then
                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            ' As in the other sorted filters, the ORDER BY is added after the WHERE, or directly
            ' after FROM when no parameters were passed.
            strSQL += " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                ' The caller's parameters are bound here, including those whose string values
                ' carry LIKE patterns. The pattern text is sent as a value and is not part of the
                ' SQL string.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsRalbetoDtSpotlessItems()
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException
            'Do nothing, the thread was aborted probably because the report was closed
            Throw

        Catch excError As Exception
            Throw New ApplicationException( _
                 "clsRalbetoDbSpotlessItems.GetDataTable: Error retrieving data from table ""SpotlessItems"": " _
                 & excError.Message, excError)

        End Try
    End Function
#End Region

#Region "Retrieve selective row data from SpotlessItems"
    ''' <summary>
    ''' This method returns a DataTable of a single row from the SpotlessItems table.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal guidSpotlessItemID As Guid _
    ) As clsRalbetoDtSpotlessItems
        Try
            Dim strSQL As String = "SELECT [SpotlessItemID], " & _
                    "[DeliveryDate], " & _
                    "[SupplierPartID], " & _
                    "[Quantity], " & _
                    "[UnitPrice], " & _
                    "[Description], " & _
                    "[UnitOfMeasure], " & _
                    "[Domain], " & _
                    "[ItemAction], " & _
                    "[ItemCategory], " & _
                    "[PriceUnit], " & _
                    "[ItemValue], " & _
                    "[BuyerPartID], " & _
                    "[SpotlessRequestID], " & _
                    "[Created] " & _
              "FROM [SpotlessItems] " & _
                    "WHERE [SpotlessItemID] = @SpotlessItemID"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                ' AddWithValue infers the parameter type from the Guid, so the comparison is made
                ' as a uniqueidentifier. Guid.Empty is sent like any other value.
                scCommand.Parameters.AddWithValue("@SpotlessItemID", guidSpotlessItemID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsRalbetoDtSpotlessItems()
                    ' An ID that matches nothing yields an empty table, so callers should check
                    ' Rows.Count rather than test for Nothing.
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException
            'Do nothing, the thread was aborted probably because the report was closed
            Throw

        Catch excError As Exception
            Throw New ApplicationException( _
                 "clsRalbetoDbSpotlessItems.GetDataTable: Error retrieving data from table ""SpotlessItems"": " _
                 & excError.Message, excError)

        End Try

    End Function
#End Region

#Region "Retrieve selective row data from SpotlessItems - Sorted"
    ''' <summary>
    ''' This method returns a DataTable of a single row from the SpotlessItems table.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal guidSpotlessItemID As Guid _
    ) As clsRalbetoDtSpotlessItems
        ' Same single-ID filter as the unsorted overload. strOrderBy follows the WHERE clause
        ' verbatim, and an empty string leaves the rows unsorted.
        Try
            ' Here the ORDER BY is appended to the fixed ID filter inside the same string, because
            ' no dynamic WHERE step exists in this overload.
            Dim strSQL As String = "SELECT [SpotlessItemID], " & _
                    "[DeliveryDate], " & _
                    "[SupplierPartID], " & _
                    "[Quantity], " & _
                    "[UnitPrice], " & _
                    "[Description], " & _
                    "[UnitOfMeasure], " & _
                    "[Domain], " & _
                    "[ItemAction], " & _
                    "[ItemCategory], " & _
                    "[PriceUnit], " & _
                    "[ItemValue], " & _
                    "[BuyerPartID], " & _
                    "[SpotlessRequestID], " & _
                    "[Created] " & _
              "FROM [SpotlessItems] " & _
                    "WHERE [SpotlessItemID] = @SpotlessItemID ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@SpotlessItemID", guidSpotlessItemID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsRalbetoDtSpotlessItems()
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException
            'Do nothing, the thread was aborted probably because the report was closed
            Throw

        Catch excError As Exception
            Throw New ApplicationException( _
                 "clsRalbetoDbSpotlessItems.GetDataTable: Error retrieving data from table ""SpotlessItems"": " _
                 & excError.Message, excError)

        End Try

    End Function
#End Region

#Region "Retrieve data from SpotlessItems inside a dataset"
    ''' <summary>
    ''' This method returns a DataSet of all rows from the SpotlessItems table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) _
     As clsRalbetoDsSpotlessItems
        ' This returns the whole table wrapped in the typed dataset instead of as a bare typed
        ' table, and applies no filter and no sort.
        Try
            Dim strSQL As String = "SELECT [SpotlessItemID], " & _
                    "[DeliveryDate], " & _
                    "[SupplierPartID], " & _
                    "[Quantity], " & _
                    "[UnitPrice], " & _
                    "[Description], " & _
                    "[UnitOfMeasure], " & _
                    "[Domain], " & _
                    "[ItemAction], " & _
                    "[ItemCategory], " & _
                    "[PriceUnit], " & _
                    "[ItemValue], " & _
                    "[BuyerPartID], " & _
                    "[SpotlessRequestID], " & _
                    "[Created] " & _
              "FROM [SpotlessItems]"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtDataSet As New clsRalbetoDsSpotlessItems()
                    sdaAdapter.Fill(dtDataSet, "SpotlessItems")
                    ' The dataset is newly created on each call, so callers share no rows between
                    ' calls.
                    Return dtDataSet
                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException
            'Do nothing, the thread was aborted probably because the report was closed
            Throw

        Catch excError As Exception
            ' Dataset-returning methods use the GetDataSet prefix in their wrapped message. The
            ' inner exception still holds the underlying SqlException or ArgumentException.
            Throw New ApplicationException( _
                 "clsRalbetoDbSpotlessItems.GetDataSet: Error retrieving data from table ""SpotlessItems"": " _
                 & excError.Message, excError)

        End Try
    End Function
#End Region

#Region "Retrieve data from SpotlessItems inside a dataset - Sorted"
    ''' <summary>
    ''' This method returns a sorted DataSet of all rows from the SpotlessItems table.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection) _
     As clsRalbetoDsSpotlessItems
        Try
            ' This is the dataset form of the sorted all-rows query, with the ORDER BY placed
            ' directly after FROM.
            Dim strSQL As String = "SELECT [SpotlessItemID], " & _
                    "[DeliveryDate], " & _
                    "[SupplierPartID], " & _
                    "[Quantity], " & _
                    "[UnitPrice], " & _
                    "[Description], " & _
                    "[UnitOfMeasure], " & _
                    "[Domain], " & _
                    "[ItemAction], " & _
                    "[ItemCategory], " & _
                    "[PriceUnit], " & _
                    "[ItemValue], " & _
                    "[BuyerPartID], " & _
                    "[SpotlessRequestID], " & _
                    "[Created] " & _
              "FROM [SpotlessItems] ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtDataSet As New clsRalbetoDsSpotlessItems()
                    sdaAdapter.Fill(dtDataSet, "SpotlessItems")
                    Return dtDataSet
                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException
            'Do nothing, the thread was aborted probably because the report was closed
            Throw

        Catch excError As Exception
            Throw New ApplicationException( _
                 "clsRalbetoDbSpotlessItems.GetDataSet: Error retrieving data from table ""SpotlessItems"": " _
                 & excError.Message, excError)

        End Try
    End Function
#End Region

#Region "Retrieve selective data from SpotlessItems inside a dataset"
    ''' <summary>
    ''' This method returns a DataSet of the rows from the SpotlessItems table
    ''' that match the given parameters.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) _
     As clsRalbetoDsSpotlessItems
        ' This is the dataset form of the parameter-filtered query. It builds the WHERE from
        ' parameter names in the same way as the table-returning overload.
        Try
            'Create a place to dynamically store the Where clause
            Dim strWhere As New List(Of String)
            'Build the basic SQL
            Dim strSQL As String = "SELECT [SpotlessItemID], " & _
                    "[DeliveryDate], " & _
                    "[SupplierPartID], " & _
                    "[Quantity], " & _
                    "[UnitPrice], " & _
                    "[Description], " & _
                    "[UnitOfMeasure], " & _
                    "[Domain], " & _
                    "[ItemAction], " & _
                    "[ItemCategory], " & _
                    "[PriceUnit], " & _
                    "[ItemValue], " & _
                    "[BuyerPartID], " & _
                    "[SpotlessRequestID], " & _
                    "[Created] " & _
              "FROM [SpotlessItems]"

            'Append a Where clause for each name/value pair
            For Each spParam As SqlParameter In aspParams
                ' The check runs before any SQL is sent, so a badly named parameter fails fast,
                ' and it reaches the caller wrapped with the GetDataSet prefix.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                         "Parameter name missing leading '@'. " & _
                         "Parameter: " & spParam.ParameterName)
                End If
                ' As elsewhere, "@ItemCategory" is turned into "[ItemCategory] = @ItemCategory".
                ' Only equality is used in this overload, even for string values.
                strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                 spParam.ParameterName)
            Next
            If strWhere.Count > 0 Then
                ' With no parameters this is skipped, and the result is the same as from
                ' GetDataSet(scConnection).
                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                ' The parameters are added to this command's collection, so the caller's
                ' SqlParameter objects end up attached to it.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtDataSet As New clsRalbetoDsSpotlessItems()
                    sdaAdapter.Fill(dtDataSet, "SpotlessItems")
                    Return dtDataSet
                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException
            'Do nothing, the thread was aborted probably because the report was closed
            Throw

        Catch excError As Exception
            Throw New ApplicationException( _
                 "clsRalbetoDbSpotlessItems.GetDataSet: Error retrieving data from table ""SpotlessItems"": " _
                 & excError.Message, excError)

        End Try
    End Function
#End Region

#Region "Retrieve selective data from SpotlessItems inside a dataset - Sorted"
    ''' <summary>
    ''' This method returns a sorted DataSet of the rows from the SpotlessItems table
    ''' that match the given parameters.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) _
     As clsRalbetoDsSpotlessItems
        ' This is the dataset form of the filtered and sorted query, and it builds the WHERE and
        ' then the ORDER BY in the same way as GetDataTableSort with parameters.
        Try
            'Create a place to dynamically store the Where clause
            Dim strWhere As New List(Of String)
            'Build the basic SQL
            Dim strSQL As String = "SELECT [SpotlessItemID], " & _
                    "[DeliveryDate], " & _
                    "[SupplierPartID], " & _
                    "[Quantity], " & _
                    "[UnitPrice], " & _
                    "[Description], " & _
                    "[UnitOfMeasure], " & _
                    "[Domain], " & _
                    "[ItemAction], " & _
                    "[ItemCategory], " & _
                    "[PriceUnit], " & _
                    "[ItemValue], " & _
                    "[BuyerPartID], " & _
                    "[SpotlessRequestID], " & _
                    "[Created] " & _
              "FROM [SpotlessItems]"

            'Append a Where clause for each name/value pair
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                         "Parameter name missing leading '@'. " & _
                         "Parameter: " & spParam.ParameterName)
                End If
                ' Equality only. A string value such as "%bolt%" is compared literally here, so
                ' the wildcard matching of the Like variants does not apply.
                strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                 spParam.ParameterName)
            Next
            If strWhere.Count > 0 Then
                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            ' Appended last so that the clause order is FROM, WHERE, ORDER BY. With no parameters
            ' it directly follows FROM.
            strSQL += " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtDataSet As New clsRalbetoDsSpotlessItems()
                    ' The sort order from the server is kept as the row order of the dataset
                    ' table.
                    sdaAdapter.Fill(dtDataSet, "SpotlessItems")
                    Return dtDataSet
                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException
            'Do nothing, the thread was aborted probably because the report was closed
            Throw

        Catch excError As Exception
            Throw New ApplicationException( _
                 "clsRalbetoDbSpotlessItems.GetDataSet: Error retrieving data from table ""SpotlessItems"": " _
                 & excError.Message, excError)

        End Try
    End Function
#End Region

#Region "Retrieve selective data from SpotlessItems inside a dataset - allows use of LIKE"
    ''' <summary>
    ''' This method returns a DataSet of the rows from the SpotlessItems table
    ''' that match the given parameters, using LIKE for string values.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) _
     As clsRalbetoDsSpotlessItems
        ' This is the dataset form of the LIKE-capable filter. String values are matched as
        ' patterns, and all other values must be equal.
        Try
            'Create a place to dynamically store the Where clause
            Dim strWhere As New List(Of String)
            'Build the basic SQL
            Dim strSQL As String = "SELECT [SpotlessItemID], " & _
                    "[DeliveryDate], " & _
                    "[SupplierPartID], " & _
                    "[Quantity], " & _
                    "[UnitPrice], " & _
                    "[Description], " & _
                    "[UnitOfMeasure], " & _
                    "[Domain], " & _
                    "[ItemAction], " & _
                    "[ItemCategory], " & _
                    "[PriceUnit], " & _
                    "[ItemValue], " & _
                    "[BuyerPartID], " & _
                    "[SpotlessRequestID], " & _
                    "[Created] " & _
              "FROM [SpotlessItems]"

            'Append a Where clause for each name/value pair
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                         "Parameter name missing leading '@'. " & _
                         "Parameter: " & spParam.ParameterName)
                End If
                ' The operator is decided per parameter, so one call can mix LIKE on text columns
                ' with "=" on numeric or date columns.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " _
                     & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " _
                     & spParam.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then
                ' Every condition is joined with AND, whatever its operator. "[Description] LIKE
                ' @Description AND [Domain] LIKE @Domain" returns only rows matching both
                ' patterns.
                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                ' The pattern strings are sent as parameter values, so the server applies them to
                ' the LIKE comparisons written above.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtDataSet As New clsRalbetoDsSpotlessItems()
                    sdaAdapter.Fill(dtDataSet, "SpotlessItems")
                    Return dtDataSet
                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException
            'Do nothing, the thread was aborted probably because the report was closed
            Throw

        Catch excError As Exception
            Throw New ApplicationException( _
                 "clsRalbetoDbSpotlessItems.GetDataSet: Error retrieving data from table ""SpotlessItems"": " _
                 & excError.Message, excError)

        End Try
    End Function
#End Region

#Region "Retrieve selective data from SpotlessItems inside a dataset - allows use of LIKE - Sorted"
    ''' <summary>
    ''' This method returns a sorted DataSet of the rows from the SpotlessItems table
    ''' that match the given parameters, using LIKE for string values.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                              ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) _
     As clsRalbetoDsSpotlessItems
        ' This is the most general dataset query in the group. It builds a LIKE or equality filter
        ' from the parameters and then an ORDER BY from strOrderBy.
        Try
            'Create a place to dynamically store the Where clause
            Dim strWhere As New List(Of String)
            'Build the basic SQL
            Dim strSQL As String = "SELECT [SpotlessItemID], " & _
                    "[DeliveryDate], " & _
                    "[SupplierPartID], " & _
                    "[Quantity], " & _
                    "[UnitPrice], " & _
                    "[Description], " & _
                    "[UnitOfMeasure], " & _
                    "[Domain], " & _
                    "[ItemAction], " & _
                    "[ItemCategory], " & _
                    "[PriceUnit], " & _
                    "[ItemValue], " & _
                    "[BuyerPartID], " & _
                    "[SpotlessRequestID], " & _
                    "[Created] " & _
              "FROM [SpotlessItems]"

            'Append a Where clause for each name/value pair
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                         "Parameter name missing leading '@'. " & _
                         "Parameter: " & spParam.ParameterName)
                End If
                ' When a String value such as "ABC%" is used, the condition is written as LIKE, so
                ' it matches values that begin with "ABC". Passing the same text in a non-Like
                ' overload would match only the literal "ABC%".
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " _
                     & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " _
                     & spParam.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then
                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            ' The sort is appended after the filter, and an empty strOrderBy leaves the rows
            ' unsorted.
            strSQL += " ORDER BY " & OrderByTerm(strOrderBy)

            ' From here on it is the shared execute step: a 15 second timeout, the caller's
            ' parameters bound, and Fill into a fresh dataset.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtDataSet As New clsRalbetoDsSpotlessItems()
                    sdaAdapter.Fill(dtDataSet, "SpotlessItems")
                    Return dtDataSet
                End Using
            End Using

        Catch excError As System.Threading.ThreadAbortException
            'Do nothing, the thread was aborted probably because the report was closed
            Throw

        Catch excError As Exception
            ' A missing '@', a timeout, or an unknown column or sort term all arrive here and are
            ' rethrown as one ApplicationException, with the original error kept as
            ' InnerException.
            Throw New ApplicationException( _
                 "clsRalbetoDbSpotlessItems.GetDataSet: Error retrieving data from table ""SpotlessItems"": " _
                 & excError.Message, excError)

        End Try
    End Function
#End Region

End Class
