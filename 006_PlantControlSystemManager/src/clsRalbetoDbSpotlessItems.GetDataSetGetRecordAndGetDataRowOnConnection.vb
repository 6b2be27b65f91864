Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSpotlessItems

#Region " Dataset Functions "

#Region " SELECT "

#Region "GetDataSet"

    <System.Diagnostics.DebuggerNonUserCode()> _
     Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessItems

        ' Everything, including the '@' check below, runs inside this Try, so that check's
        ' ApplicationException is itself caught and wrapped again by the generic handler at the
        ' end.
        Try
            'Build the SELECT statement
            Dim strParamList As New List(Of String)
            ' The column list is written out rather than using *, so a column added to the table
            ' is not returned until it is also added to this list.
            Dim strSelect As String = _
             "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], " & _
             "[Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], " & _
             "[BuyerPartID], [SpotlessRequestID], [Created]" & _
             " FROM [SpotlessItems]"

            ' Parameter names become both the bracketed column and the placeholder; values never
            ' enter the SQL text and travel only through the command's parameter collection.
            For Each parameter As SqlParameter In aspParams
                ' Without the leading '@' the generated placeholder would not be a valid SQL
                ' variable, so a name such as "Quantity" stops the call before any connection is
                ' opened.
                If Not parameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If

                ' Trim strips '@' from both ends of the name, so "@Quantity" gives "[Quantity] =
                ' @Quantity".
                strParamList.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
            Next
            ' Two parameters @Domain and @ItemAction produce " WHERE [Domain] = @Domain AND
            ' [ItemAction] = @ItemAction"; conditions are ANDed in the order the parameters were
            ' passed.
            If strParamList.Count > 0 Then
                strSelect &= " WHERE " & Join(strParamList.ToArray(), " AND ")
            End If

            'There are no TEXT/NTEXT/IMAGE fields
            'Fill dataset by executing SELECT statement with parameters
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As SqlCommand = New SqlCommand(strSelect, cnConnection)
                    ' CommandTimeout is in seconds; a query running longer than 15 raises a
                    ' SqlException, which the handler below wraps.
                    cmCommand.CommandTimeout = 15
                    ' The caller's SqlParameter objects are added as they are, and a parameter can
                    ' belong to only one parameter collection at a time, so passing one already
                    ' attached to another command makes AddRange throw; build new parameters for
                    ' each call.
                    cmCommand.Parameters.AddRange(aspParams)
                    Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)
                        GetDataSet = New clsRalbetoDsSpotlessItems()
                        adpAdapter.Fill(GetDataSet, "SpotlessItems")
                    End Using
                End Using
                ' Close hands the connection back to the pool on the normal path; on an exception
                ' the Using block's Dispose does the same.
                cnConnection.Close()
            End Using

        Catch exAppDb As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so callers still see a ThreadAbortException
            ' rather than a wrapped ApplicationException.
            Throw

        Catch ex As Exception
            ' All other errors, including SqlException from the server and the parameter-name
            ' check above, are wrapped with the table name and keep the original as the inner
            ' exception.
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.GetDataSet: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region "GetDataSetSort"

    ''' <summary>
    ''' Same equality filtering as GetDataSet with parameters, then sorts by the ORDER BY text that
    ''' OrderByTerm derives from strOrderBy. The ORDER BY is appended even when no parameters are
    ''' passed, in which case the whole table comes back sorted.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
     Friend Shared Function GetDataSetSort( _
     ByVal strOrderBy As String, _
     ByVal ParamArray aspParams() As SqlParameter _
     ) As clsRalbetoDsSpotlessItems

        Try
            'Build the SELECT statement
            Dim strParamList As New List(Of String)
            Dim strSelect As String = _
             "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], " & _
             "[Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], " & _
             "[BuyerPartID], [SpotlessRequestID], [Created]" & _
             " FROM [SpotlessItems]"

            For Each parameter As SqlParameter In aspParams
                If Not parameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If

                strParamList.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
            Next
            ' The WHERE text is completed here before the ORDER BY is added below, since SQL
            ' requires ORDER BY to follow WHERE.
            If strParamList.Count > 0 Then
                strSelect &= " WHERE " & Join(strParamList.ToArray(), " AND ")
            End If

            ' strOrderBy is appended as given, so it must be valid ORDER BY text such as
            ' "[DeliveryDate] DESC".
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            'There are no TEXT/NTEXT/IMAGE fields
            'Fill dataset by executing SELECT statement with parameters
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As SqlCommand = New SqlCommand(strSelect, cnConnection)
                    cmCommand.CommandTimeout = 15
                    ' The parameters attached here are the same objects whose names built the
                    ' WHERE text, so every placeholder in the statement has a matching parameter.
                    cmCommand.Parameters.AddRange(aspParams)
                    Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)
                        GetDataSetSort = New clsRalbetoDsSpotlessItems()
                        adpAdapter.Fill(GetDataSetSort, "SpotlessItems")
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch exAppDb As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.GetDataSet: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region "GetDataSetLike"

    <System.Diagnostics.DebuggerNonUserCode()> _
     Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessItems

        Try
            'Build the SELECT statement
            Dim strParamList As New List(Of String)
            Dim strSelect As String = _
             "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], " & _
             "[Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], " & _
             "[BuyerPartID], [SpotlessRequestID], [Created]" & _
             " FROM [SpotlessItems]"

            For Each parameter As SqlParameter In aspParams
                If Not parameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If

                ' The choice depends on the runtime type of Value, not on the parameter's
                ' SqlDbType, so a DBNull value or a boxed number gets '=' even on a text column.
                If TypeOf parameter.Value Is String Then
                    ' For example @Description = "%valve%" yields "[Description] LIKE
                    ' @Description", matching any description that contains valve.
                    strParamList.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parameter.ParameterName)
                Else
                    strParamList.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
                End If
            Next
            If strParamList.Count > 0 Then
                strSelect &= " WHERE " & Join(strParamList.ToArray(), " AND ")
            End If

            'There are no TEXT/NTEXT/IMAGE fields
            'Fill dataset by executing SELECT statement with parameters
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As SqlCommand = New SqlCommand(strSelect, cnConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddRange(aspParams)
                    Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)
                        GetDataSetLike = New clsRalbetoDsSpotlessItems()
                        adpAdapter.Fill(GetDataSetLike, "SpotlessItems")
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch exAppDb As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.GetDataSet: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region "GetDataSetLikeSort"

    ''' <summary>
    ''' Combines the LIKE-or-equality choice of GetDataSetLike with the ORDER BY of GetDataSetSort,
    ''' so a pattern filter and a sort can be applied in one query.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
     Friend Shared Function GetDataSetLikeSort( _
     ByVal strOrderBy As String, _
     ByVal ParamArray aspParams() As SqlParameter _
     ) As clsRalbetoDsSpotlessItems

        Try
            'Build the SELECT statement
            Dim strParamList As New List(Of String)
            Dim strSelect As String = _
             "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], " & _
             "[Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], " & _
             "[BuyerPartID], [SpotlessRequestID], [Created]" & _
             " FROM [SpotlessItems]"

            For Each parameter As SqlParameter In aspParams
                If Not parameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If

                ' String values take LIKE and all others take '=', exactly as in GetDataSetLike.
                If TypeOf parameter.Value Is String Then
                    strParamList.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parameter.ParameterName)
                Else
                    strParamList.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
                End If
            Next
            If strParamList.Count > 0 Then
                strSelect &= " WHERE " & Join(strParamList.ToArray(), " AND ")
            End If

            ' Appended after the WHERE clause, which keeps the statement valid whether or not any
            ' filter was added.
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            'There are no TEXT/NTEXT/IMAGE fields
            'Fill dataset by executing SELECT statement with parameters
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As SqlCommand = New SqlCommand(strSelect, cnConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddRange(aspParams)
                    Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)
                        GetDataSetLikeSort = New clsRalbetoDsSpotlessItems()
                        adpAdapter.Fill(GetDataSetLikeSort, "SpotlessItems")
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch exAppDb As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.GetDataSet: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region "GetDataSet by key"

    <System.Diagnostics.DebuggerNonUserCode()> _
     Friend Shared Function GetDataSet(ByVal guidSpotlessItemID As System.Guid) As clsRalbetoDsSpotlessItems

        Try
            'Build the SELECT statement
            Dim strSelect As String = _
             "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], " & _
             "[Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], " & _
             "[BuyerPartID], [SpotlessRequestID], [Created]" & _
             " FROM [SpotlessItems] WHERE [SpotlessItemID] = @SpotlessItemID"

            'There are no TEXT/NTEXT/IMAGE fields
            'Fill dataset by executing SELECT statement with parameters
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As SqlCommand = New SqlCommand(strSelect, cnConnection)
                    cmCommand.CommandTimeout = 15
                    ' AddWithValue infers SqlDbType.UniqueIdentifier from the Guid, so the key is
                    ' compared as a native uniqueidentifier value.
                    cmCommand.Parameters.AddWithValue("@SpotlessItemID", guidSpotlessItemID)
                    Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)
                        GetDataSet = New clsRalbetoDsSpotlessItems()
                        adpAdapter.Fill(GetDataSet, "SpotlessItems")
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch exAppDb As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.GetDataSet: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Key lookup with an ORDER BY appended; the WHERE text is fixed, so OrderByTerm's output is
    ''' the only variable part of the statement.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
     Friend Shared Function GetDataSetSort( _
     ByVal strOrderBy As String, _
     ByVal guidSpotlessItemID As System.Guid _
     ) As clsRalbetoDsSpotlessItems

        Try
            'Build the SELECT statement
            Dim strSelect As String = _
             "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], " & _
             "[Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], " & _
             "[BuyerPartID], [SpotlessRequestID], [Created]" & _
             " FROM [SpotlessItems] WHERE [SpotlessItemID] = @SpotlessItemID" & _
             " ORDER BY " & OrderByTerm(strOrderBy)

            'There are no TEXT/NTEXT/IMAGE fields
            'Fill dataset by executing SELECT statement with parameters
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As SqlCommand = New SqlCommand(strSelect, cnConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddWithValue("@SpotlessItemID", guidSpotlessItemID)
                    Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)
                        GetDataSetSort = New clsRalbetoDsSpotlessItems()
                        adpAdapter.Fill(GetDataSetSort, "SpotlessItems")
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch exAppDb As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.GetDataSet: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region "GetRecord"

    <System.Diagnostics.DebuggerNonUserCode()> _
     Friend Shared Function GetRecord(ByVal guidSpotlessItemID As System.Guid) As clsRalbetoDsSpotlessItems

        Try
            'Build the SELECT statement
            Dim strSelect As String = _
             "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], " & _
             "[Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], " & _
             "[BuyerPartID], [SpotlessRequestID], [Created]" & _
             " FROM [SpotlessItems] WHERE [SpotlessItemID] = @SpotlessItemID"

            'There are no TEXT/NTEXT/IMAGE fields
            'Fill dataset by executing SELECT statement with parameters
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As SqlCommand = New SqlCommand(strSelect, cnConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddWithValue("@SpotlessItemID", guidSpotlessItemID)
                    Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)
                        GetRecord = New clsRalbetoDsSpotlessItems()
                        adpAdapter.Fill(GetRecord, "SpotlessItems")
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch exAppDb As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.GetRecord: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Same equality filtering and result as GetDataSet with parameters; only the function name in
    ''' the error message differs.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
     Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessItems

        Try
            'Build the SELECT statement
            Dim strParamList As New List(Of String)
            Dim strSelect As String = _
             "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], " & _
             "[Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], " & _
             "[BuyerPartID], [SpotlessRequestID], [Created]" & _
             " FROM [SpotlessItems]"

            For Each parameter As SqlParameter In aspParams
                If Not parameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If

                strParamList.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
            Next
            If strParamList.Count > 0 Then
                strSelect &= " WHERE " & Join(strParamList.ToArray(), " AND ")
            End If

            'There are no TEXT/NTEXT/IMAGE fields
            'Fill dataset by executing SELECT statement with parameters
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As SqlCommand = New SqlCommand(strSelect, cnConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddRange(aspParams)
                    Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)
                        GetRecord = New clsRalbetoDsSpotlessItems()
                        adpAdapter.Fill(GetRecord, "SpotlessItems")
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch exAppDb As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.GetRecord: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region "GetRecordLike"

    ''' <summary>
    ''' Same statement building as GetDataSetLike, returning the full dataset of matches, so a
    ''' string pattern can bring back many rows.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
     Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessItems

        Try
            'Build the SELECT statement
            Dim strParamList As New List(Of String)
            Dim strSelect As String = _
             "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], " & _
             "[Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], " & _
             "[BuyerPartID], [SpotlessRequestID], [Created]" & _
             " FROM [SpotlessItems]"

            For Each parameter As SqlParameter In aspParams
                If Not parameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If

                If TypeOf parameter.Value Is String Then
                    strParamList.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parameter.ParameterName)
                Else
                    strParamList.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
                End If
            Next
            If strParamList.Count > 0 Then
                strSelect &= " WHERE " & Join(strParamList.ToArray(), " AND ")
            End If

            'There are no TEXT/NTEXT/IMAGE fields
            'Fill dataset by executing SELECT statement with parameters
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As SqlCommand = New SqlCommand(strSelect, cnConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddRange(aspParams)
                    Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)
                        GetRecordLike = New clsRalbetoDsSpotlessItems()
                        ' The dataset is new and empty before Fill, so the result holds only this
                        ' query's rows.
                        adpAdapter.Fill(GetRecordLike, "SpotlessItems")
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch exAppDb As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.GetRecord: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#End Region

#End Region

#Region " Typed Datarow Functions "

    ''' <summary>
    ''' Reads the whole table on the caller's connection and returns its first row, or Nothing when
    ''' the table is empty. With no WHERE or ORDER BY, which row comes first is up to the server.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
     Friend Shared Function GetDataRow( _
     ByVal scConnection As SqlConnection) As clsRalbetoDrSpotlessItems

        ' Nothing is the result whenever the query returns no rows; on an exception nothing is
        ' returned, because the error is rethrown wrapped.
        GetDataRow = Nothing

        Try
            'Build the SELECT statement
            Dim strSelect As String = _
             "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], " & _
             "[Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], " & _
             "[BuyerPartID], [SpotlessRequestID], [Created]" & _
             " FROM [SpotlessItems]"

            'There are no TEXT/NTEXT/IMAGE fields
            'Fill datatable by executing SELECT statement with parameters
            Using cmCommand As SqlCommand = New SqlCommand(strSelect, scConnection)
                cmCommand.CommandTimeout = 15
                Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)
                    Using dtTemp As clsRalbetoDtSpotlessItems = New clsRalbetoDtSpotlessItems()
                        ' Fill opens scConnection if it is closed and closes it again afterwards,
                        ' and leaves an already open connection open, so the caller keeps control
                        ' of the connection's state.
                        adpAdapter.Fill(dtTemp)
                        ' Only row 0 is kept; any further rows are read and then dropped along
                        ' with dtTemp.
                        If dtTemp.Rows.Count > 0 Then
                            ' The returned row remains in dtTemp's Rows collection even after the
                            ' Using block disposes the table object.
                            GetDataRow = CType(dtTemp.Rows(0), clsRalbetoDrSpotlessItems)
                        End If
                    End Using
                End Using
            End Using

        Catch exAppDb As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The message names the function and table, and the inner exception carries the server
            ' or parameter error.
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.GetDataRow: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Applies the same equality WHERE built from parameter names as GetDataSet, runs it on the
    ''' caller's connection, and returns the first matching row or Nothing. A scConnection of
    ''' Nothing still lets the command be built but fails at Fill, and that failure is wrapped like
    ''' any other.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
     Friend Shared Function GetDataRow( _
     ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter _
     ) As clsRalbetoDrSpotlessItems

        GetDataRow = Nothing

        Try
            'Build the SELECT statement
            Dim strParamList As New List(Of String)
            Dim strSelect As String = _
             "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], " & _
             "[Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], " & _
             "[BuyerPartID], [SpotlessRequestID], [Created]" & _
             " FROM [SpotlessItems]"
            For Each parameter As SqlParameter In aspParams
                If Not parameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If

                ' Same column-from-name rule: "@BuyerPartID" becomes "[BuyerPartID] =
                ' @BuyerPartID".
                strParamList.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
            Next
            If strParamList.Count > 0 Then
                strSelect &= " WHERE " & Join(strParamList.ToArray(), " AND ")
            End If


            'There are no TEXT/NTEXT/IMAGE fields
            'Fill datatable by executing SELECT statement with parameters
            Using cmCommand As SqlCommand = New SqlCommand(strSelect, scConnection)
                cmCommand.CommandTimeout = 15
                ' These parameter objects stay attached to this command's collection after the
                ' call, so reusing them in a later call makes AddRange throw.
                cmCommand.Parameters.AddRange(aspParams)
                Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)
                    Using dtTemp As clsRalbetoDtSpotlessItems = New clsRalbetoDtSpotlessItems()
                        adpAdapter.Fill(dtTemp)
                        ' No match leaves the Nothing set at the start; several matches return
                        ' just the first.
                        If dtTemp.Rows.Count > 0 Then
                            GetDataRow = CType(dtTemp.Rows(0), clsRalbetoDrSpotlessItems)
                        End If
                    End Using
                End Using
            End Using

        Catch exAppDb As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.GetDataRow: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Row counterpart of GetDataSetLike: string values use LIKE and others use '=', and only the
    ''' first matching row is returned, so a broad pattern such as "%" on a text column yields
    ''' whichever match the server sends first.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
     Friend Shared Function GetDataRowLike( _
     ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter _
     ) As clsRalbetoDrSpotlessItems

        ' Set first so the function yields Nothing when the filtered query returns no rows.
        GetDataRowLike = Nothing

        Try
            'Build the SELECT statement
            Dim strParamList As New List(Of String)
            Dim strSelect As String = _
             "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], " & _
             "[Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], " & _
             "[BuyerPartID], [SpotlessRequestID], [Created]" & _
             " FROM [SpotlessItems]"
            For Each parameter As SqlParameter In aspParams
                If Not parameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If

                If TypeOf parameter.Value Is String Then
                    strParamList.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parameter.ParameterName)
                Else
                    strParamList.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parameter.ParameterName)
                End If
            Next
            If strParamList.Count > 0 Then
                strSelect &= " WHERE " & Join(strParamList.ToArray(), " AND ")
            End If


            'There are no TEXT/NTEXT/IMAGE fields
            'Fill datatable by executing SELECT statement with parameters
            Using cmCommand As SqlCommand = New SqlCommand(strSelect, scConnection)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddRange(aspParams)
                Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)
                    Using dtTemp As clsRalbetoDtSpotlessItems = New clsRalbetoDtSpotlessItems()
                        ' As in the other row functions, Fill leaves an open scConnection open and
                        ' reopens and closes a closed one itself.
                        adpAdapter.Fill(dtTemp)
                        If dtTemp.Rows.Count > 0 Then
                            GetDataRowLike = CType(dtTemp.Rows(0), clsRalbetoDrSpotlessItems)
                        End If
                    End Using
                End Using
            End Using

        Catch exAppDb As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.GetDataRow: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)

        End Try

    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
     Friend Shared Function GetDataRow( _
     ByVal scConnection As SqlConnection, _
     ByVal guidSpotlessItemID As System.Guid) As clsRalbetoDrSpotlessItems

        GetDataRow = Nothing

        Try
            'Build the SELECT statement
            Dim strSelect As String = _
             "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], " & _
             "[Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], " & _
             "[BuyerPartID], [SpotlessRequestID], [Created]" & _
             " FROM [SpotlessItems] WHERE [SpotlessItemID] = @SpotlessItemID"

            'There are no TEXT/NTEXT/IMAGE fields
            'Fill datatable by executing SELECT statement with parameters
            Using cmCommand As SqlCommand = New SqlCommand(strSelect, scConnection)
                cmCommand.CommandTimeout = 15
                ' The Guid is sent as a uniqueidentifier parameter, so the key never appears in
                ' the SQL text.
                cmCommand.Parameters.AddWithValue("@SpotlessItemID", guidSpotlessItemID)
                Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)
                    Using dtTemp As clsRalbetoDtSpotlessItems = New clsRalbetoDtSpotlessItems()
                        adpAdapter.Fill(dtTemp)
                        If dtTemp.Rows.Count > 0 Then
                            GetDataRow = CType(dtTemp.Rows(0), clsRalbetoDrSpotlessItems)
                        End If
                    End Using
                End Using
            End Using

        Catch exAppDb As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The message names GetDataRow, as the other row functions do, and the SQL error is
            ' carried as the inner exception.
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.GetDataRow: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)

        End Try

    End Function

#End Region

End Class
