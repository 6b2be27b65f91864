' Reads rows of the DeliveryItems table into the typed containers clsDsDeliveryItems,
' clsDtDeliveryItems and clsDrDeliveryItems. GetDataSetSort, GetRecord and GetRecordLike open
' their own connection from modGlobals.Connection.PcsConnectionString and fill a dataset table
' named "DeliveryItems". The other methods run on a SqlConnection the caller owns and return
' either a filled table or its first row. Filters come from the fixed fldDeliveryID/ID pair or
' from SqlParameter arrays whose names double as column names, joined with AND; the "Like"
' variants match string values with LIKE, and the "Sort" variants append the term OrderByTerm
' returns. Every method rethrows ThreadAbortException unchanged and wraps any other failure in an
' ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbDeliveryItems

#Region " Methods - GetDataSet "

   ''' <summary>
   ''' Fetches the rows matching one fldDeliveryID/ID pair into a new clsDsDeliveryItems, sorted by
   ''' the term OrderByTerm returns for strOrderBy. It opens and closes its own connection, so the
   ''' caller supplies none.
   ''' </summary>
   Friend Overloads Shared Function GetDataSetSort(strOrderBy As String, ByVal lngfldDeliveryID As Long, ByVal intID As Integer) As clsDsDeliveryItems

      Try
         ' The WHERE clause is fixed text with placeholders, and only the ORDER BY part varies
         ' with strOrderBy; that part is joined into the SQL string, not passed as a parameter.
         Dim strSQL As String = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], " & _
                                "[fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], " & _
                                "[fldDeliveryPrice] " & _
                                "FROM [DeliveryItems] " & _
                                "WHERE [fldDeliveryID] = @fldDeliveryID " & _
                                "AND [ID] = @ID " & _
                                "ORDER BY " & OrderByTerm(strOrderBy)

         ' The Using block disposes the adapter, command and connection even when Fill throws, so
         ' the explicit Close below runs only on success.
         Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString),
               scCommand As New SqlCommand(strSQL, scConnection),
               sdaAdapter As New SqlDataAdapter(scCommand)

            ' Opening before Fill keeps the connection open for the whole fill; Fill would
            ' otherwise open and close it on its own.
            scConnection.Open()
            scCommand.CommandTimeout = 30
            ' AddWithValue infers the SQL type from the .NET argument, so Long maps to bigint and
            ' Integer to int; e.g. lngfldDeliveryID = 1205 and intID = 3 select the rows whose key
            ' pair is (1205, 3).
            scCommand.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
            scCommand.Parameters.AddWithValue("@ID", intID)

            GetDataSetSort = New clsDsDeliveryItems
            ' Fill writes into the table named "DeliveryItems" in the dataset and creates it if
            ' the dataset has none by that name; when no row matches, that table simply stays
            ' empty.
            sdaAdapter.Fill(GetDataSetSort, "DeliveryItems")

            scConnection.Close()

         End Using

      Catch ex As System.Threading.ThreadAbortException
         ' Rethrowing keeps a thread abort as its own type instead of letting the general handler
         ' below wrap it.
         Throw
      Catch ex As Exception
         ' Any other failure, from opening the connection to the fill, reaches the caller as an
         ' ApplicationException whose message carries the table name and the original text, with
         ' the original kept as InnerException.
         Throw New ApplicationException( _
         "clsDbDeliveryItems.GetDataSet: Error retrieving data from table ""DeliveryItems"": " & _
         ex.Message, ex)
      End Try

   End Function


#End Region

#Region " Methods - GetRecord "

   ''' <summary>
   ''' Same fldDeliveryID/ID lookup as GetDataSetSort but without ORDER BY; the dataset's
   ''' "DeliveryItems" table ends up holding zero or more matching rows.
   ''' </summary>
   Friend Shared Function GetRecord(ByVal lngfldDeliveryID As Long, ByVal intID As Integer) As clsDsDeliveryItems

      Try
         Dim strSQL As String = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], " & _
                                "[fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], " & _
                                "[fldDeliveryPrice] " & _
                                "FROM [DeliveryItems] " & _
                                "WHERE [fldDeliveryID] = @fldDeliveryID " & _
                                "AND [ID] = @ID"

         Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString),
               scCommand As New SqlCommand(strSQL, scConnection),
               sdaAdapter As New SqlDataAdapter(scCommand)

            scConnection.Open()
            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
            scCommand.Parameters.AddWithValue("@ID", intID)

            GetRecord = New clsDsDeliveryItems
            sdaAdapter.Fill(GetRecord, "DeliveryItems")

            scConnection.Close()

         End Using

      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
         "clsDbDeliveryItems.GetRecord: Error retrieving data from table ""DeliveryItems"": " & _
         ex.Message, ex)
      End Try

   End Function

#End Region

#Region " Methods - GetRecord (Dynamic Where)"

   ''' <summary>
   ''' Builds the WHERE clause from the parameters themselves: each parameter name, minus its '@',
   ''' names the column it filters, and the conditions are joined with AND. With no parameters the
   ''' query has no WHERE and returns every row of the table.
   ''' </summary>
   Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsDeliveryItems

      Try
         Dim aliWhere As New List(Of String)
         Dim strSQL As String = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], " & _
                                "[fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], " & _
                                "[fldDeliveryPrice] " & _
                                "FROM [DeliveryItems]"

         For Each spParam As SqlParameter In aspParams
            ' This check runs before any connection is opened, so a name such as "fldSide" without
            ' '@' fails with no database call; the ApplicationException thrown here is then caught
            ' below and wrapped again with the method's prefix.
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' Trim removes '@' from both ends, so "@fldSide" yields "[fldSide] = @fldSide"; the
            ' name must therefore equal a real column name or the server rejects the query.
            aliWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
         Next

         If aliWhere.Count > 0 Then
            ' Example: parameters @fldDeliveryID (Long 1205) and @fldSide give "... FROM
            ' [DeliveryItems] WHERE [fldDeliveryID] = @fldDeliveryID AND [fldSide] = @fldSide".
            strSQL &= " WHERE " & String.Join(" AND ", aliWhere.ToArray)
         End If

         Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString),
               scCommand As New SqlCommand(strSQL, scConnection),
               sdaAdapter As New SqlDataAdapter(scCommand)

            scConnection.Open()
            scCommand.CommandTimeout = 30
            ' AddRange attaches the caller's SqlParameter objects themselves, and a SqlParameter
            ' can belong to only one parameter collection, so each call needs instances not
            ' already added to another command.
            scCommand.Parameters.AddRange(aspParams)

            GetRecord = New clsDsDeliveryItems
            sdaAdapter.Fill(GetRecord, "DeliveryItems")

            scConnection.Close()

         End Using

      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
         "clsDbDeliveryItems.GetRecord: Error retrieving data from table ""DeliveryItems"": " & _
         ex.Message, ex)
      End Try

   End Function

   Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsDeliveryItems

      Try
         Dim aliWhere As New List(Of String)
         Dim strSQL As String = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], " & _
                                "[fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], " & _
                                "[fldDeliveryPrice] " & _
                                "FROM [DeliveryItems]"

         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' The test looks at the runtime type of Value: a Long or Decimal gets "=", and a Value
            ' of Nothing is not a String either, so it also falls through to "=".
            If TypeOf spParam.Value Is String Then
               aliWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
            Else
               aliWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            End If
         Next

         If aliWhere.Count > 0 Then
            strSQL &= " WHERE " & String.Join(" AND ", aliWhere.ToArray)
         End If

         Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString),
               scCommand As New SqlCommand(strSQL, scConnection),
               sdaAdapter As New SqlDataAdapter(scCommand)

            scConnection.Open()
            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddRange(aspParams)

            GetRecordLike = New clsDsDeliveryItems
            sdaAdapter.Fill(GetRecordLike, "DeliveryItems")

            scConnection.Close()

         End Using

      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
         "clsDbDeliveryItems.GetRecord: Error retrieving data from table ""DeliveryItems"": " & _
         ex.Message, ex)
      End Try

   End Function

#End Region

#Region " Methods - GetDataRow "

   ''' <summary>
   ''' Returns the first row of the whole table, read over the caller's connection, or Nothing when
   ''' the table is empty. The connection stays with the caller and is not disposed here; if it is
   ''' closed, Fill opens it and closes it again afterwards.
   ''' </summary>
   Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDbDeliveryItems.clsDrDeliveryItems

      ' Nothing remains the result whenever the fill finds no rows, since the assignment below
      ' happens only for a non-empty table.
      GetDataRow = Nothing

      Try
         Dim strSQL As String = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], " & _
                                "[fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], " & _
                                "[fldDeliveryPrice] " & _
                                "FROM [DeliveryItems]"

         Using scCommand As New SqlCommand(strSQL, scConnection), _
               sdaAdapter As New SqlDataAdapter(scCommand)

            scCommand.CommandTimeout = 30

            ' The row comes from this temporary table; disposing the table afterwards does not
            ' detach its rows, so the returned row still holds the filled values.
            Using dtValue As New clsDbDeliveryItems.clsDtDeliveryItems
               sdaAdapter.Fill(dtValue)
               If dtValue.Rows.Count > 0 Then
                  ' The cast relies on clsDtDeliveryItems creating its rows as clsDrDeliveryItems;
                  ' an InvalidCastException would be wrapped by the handler below. With no ORDER
                  ' BY, the server decides which row comes first when several are returned.
                  GetDataRow = CType(dtValue.Rows(0), clsDbDeliveryItems.clsDrDeliveryItems)
               End If
            End Using

         End Using

      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
         "clsDbDeliveryItems.GetDataRow: Error retrieving data from table ""DeliveryItems"": " & _
         ex.Message, ex)
      End Try

   End Function

#End Region

#Region " Methods - GetDataRow (Dynamic Where)"

   ''' <summary>
   ''' Applies the same dynamic AND filter as GetRecord, but over the caller's connection, and
   ''' returns only the first matching row, or Nothing when none match.
   ''' </summary>
   Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbDeliveryItems.clsDrDeliveryItems

      GetDataRow = Nothing

      Try
         Dim aliWhere As New List(Of String)
         Dim strSQL As String = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], " & _
                                "[fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], " & _
                                "[fldDeliveryPrice] " & _
                                "FROM [DeliveryItems]"

         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            aliWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
         Next

         If aliWhere.Count > 0 Then
            strSQL &= " WHERE " & String.Join(" AND ", aliWhere.ToArray)
         End If

         Using scCommand As New SqlCommand(strSQL, scConnection), _
               sdaAdapter As New SqlDataAdapter(scCommand)

            scCommand.CommandTimeout = 30
            ' The parameters are attached only after the SQL text is final; their names match the
            ' placeholders in the WHERE clause because both come from the same ParameterName.
            scCommand.Parameters.AddRange(aspParams)

            Using dtValue As New clsDbDeliveryItems.clsDtDeliveryItems
               sdaAdapter.Fill(dtValue)
               If dtValue.Rows.Count > 0 Then
                  GetDataRow = CType(dtValue.Rows(0), clsDbDeliveryItems.clsDrDeliveryItems)
               End If
            End Using

         End Using

      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
         "clsDbDeliveryItems.GetDataRow: Error retrieving data from table ""DeliveryItems"": " & _
         ex.Message, ex)
      End Try

   End Function

   ''' <summary>
   ''' LIKE counterpart of the dynamic-where GetDataRow: string values become LIKE tests, other
   ''' values equality tests, and only the first resulting row is returned.
   ''' </summary>
   Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbDeliveryItems.clsDrDeliveryItems

      GetDataRowLike = Nothing

      Try
         Dim aliWhere As New List(Of String)
         Dim strSQL As String = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], " & _
                                "[fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], " & _
                                "[fldDeliveryPrice] " & _
                                "FROM [DeliveryItems]"

         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' E.g. @fldKillNumber given as the String "12%" produces "[fldKillNumber] LIKE
            ' @fldKillNumber", while the Integer 12 produces "[fldKillNumber] = @fldKillNumber";
            ' the value's type, not the column's, picks the operator.
            If TypeOf spParam.Value Is String Then
               aliWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
            Else
               aliWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            End If
         Next

         If aliWhere.Count > 0 Then
            strSQL &= " WHERE " & String.Join(" AND ", aliWhere.ToArray)
         End If

         Using scCommand As New SqlCommand(strSQL, scConnection), _
               sdaAdapter As New SqlDataAdapter(scCommand)

            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddRange(aspParams)

            Using dtValue As New clsDbDeliveryItems.clsDtDeliveryItems
               sdaAdapter.Fill(dtValue)
               If dtValue.Rows.Count > 0 Then
                  GetDataRowLike = CType(dtValue.Rows(0), clsDbDeliveryItems.clsDrDeliveryItems)
               End If
            End Using

         End Using

      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
         "clsDbDeliveryItems.GetDataRow: Error retrieving data from table ""DeliveryItems"": " & _
         ex.Message, ex)
      End Try

   End Function

#End Region

#Region " Methods - GetDataRow (Return Values)"

   ''' <summary>
   ''' Looks up the fldDeliveryID/ID pair over the caller's connection and returns the first match
   ''' as a typed row, or Nothing.
   ''' </summary>
   Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngfldDeliveryID As Long, ByVal intID As Integer) As clsDbDeliveryItems.clsDrDeliveryItems

      GetDataRow = Nothing

      Try
         Dim strSQL As String = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], " & _
                                "[fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], " & _
                                "[fldDeliveryPrice] " & _
                                "FROM [DeliveryItems] " & _
                                "WHERE [fldDeliveryID] = @fldDeliveryID " & _
                                "AND [ID] = @ID"

         Using scCommand As New SqlCommand(strSQL, scConnection), _
               sdaAdapter As New SqlDataAdapter(scCommand)

            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
            scCommand.Parameters.AddWithValue("@ID", intID)

            Using dtValue As New clsDbDeliveryItems.clsDtDeliveryItems
               sdaAdapter.Fill(dtValue)
               ' With zero rows the preset Nothing stays in place, so callers must test for
               ' Nothing before reading fields.
               If dtValue.Rows.Count > 0 Then
                  GetDataRow = CType(dtValue.Rows(0), clsDbDeliveryItems.clsDrDeliveryItems)
               End If
            End Using

         End Using

      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
         "clsDbDeliveryItems.GetDataRow: Error retrieving data from table ""DeliveryItems"": " & _
         ex.Message, ex)
      End Try

   End Function

#End Region

#Region " Methods - GetDataTable "

   ''' <summary>
   ''' Returns every row of DeliveryItems, unfiltered and unsorted, as a new clsDtDeliveryItems
   ''' filled over the caller's connection; an empty table comes back with zero rows, not as
   ''' Nothing.
   ''' </summary>
   Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDbDeliveryItems.clsDtDeliveryItems

      Try
         Dim strSQL As String = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], " & _
                                "[fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], " & _
                                "[fldDeliveryPrice] " & _
                                "FROM [DeliveryItems]"

         Using scCommand As New SqlCommand(strSQL, scConnection), _
               sdaAdapter As New SqlDataAdapter(scCommand)

            scCommand.CommandTimeout = 30

            GetDataTable = New clsDbDeliveryItems.clsDtDeliveryItems
            ' If Fill throws, the partly filled table never reaches the caller, because the
            ' exception leaves the function through the wrapping handler.
            sdaAdapter.Fill(GetDataTable)

         End Using

      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
         "clsDbDeliveryItems.GetDataTable: Error retrieving data from table ""DeliveryItems"": " & _
         ex.Message, ex)
      End Try

   End Function

#End Region

#Region " Methods - GetDataTable (sort)"

   ''' <summary>
   ''' Reads the whole table, unfiltered, in the order given by OrderByTerm(strOrderBy), over the
   ''' caller's connection.
   ''' </summary>
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDbDeliveryItems.clsDtDeliveryItems

      Try
         Dim strSQL As String = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], " & _
                                "[fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], " & _
                                "[fldDeliveryPrice] " & _
                                "FROM [DeliveryItems] " & _
                                "ORDER BY " & OrderByTerm(strOrderBy)

         Using scCommand As New SqlCommand(strSQL, scConnection), _
               sdaAdapter As New SqlDataAdapter(scCommand)

            scCommand.CommandTimeout = 30

            GetDataTableSort = New clsDbDeliveryItems.clsDtDeliveryItems
            sdaAdapter.Fill(GetDataTableSort)

         End Using

      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
         "clsDbDeliveryItems.GetDataTable: Error retrieving data from table ""DeliveryItems"": " & _
         ex.Message, ex)
      End Try

   End Function

#End Region

#Region " Methods - GetDataTable (Dynamic Where)"

   ''' <summary>
   ''' Applies the dynamic equality filter over the caller's connection and returns all matching
   ''' rows; with no parameters it returns the whole table, as the no-filter overload does.
   ''' </summary>
   Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbDeliveryItems.clsDtDeliveryItems

      Try
         Dim aliWhere As New List(Of String)
         Dim strSQL As String = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], " & _
                                "[fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], " & _
                                "[fldDeliveryPrice] " & _
                                "FROM [DeliveryItems]"

         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            aliWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
         Next

         If aliWhere.Count > 0 Then
            strSQL &= " WHERE " & String.Join(" AND ", aliWhere.ToArray)
         End If

         Using scCommand As New SqlCommand(strSQL, scConnection), _
               sdaAdapter As New SqlDataAdapter(scCommand)

            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddRange(aspParams)

            GetDataTable = New clsDbDeliveryItems.clsDtDeliveryItems
            sdaAdapter.Fill(GetDataTable)

         End Using

      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
         "clsDbDeliveryItems.GetDataTable: Error retrieving data from table ""DeliveryItems"": " & _
         ex.Message, ex)
      End Try

   End Function

   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbDeliveryItems.clsDtDeliveryItems

      Try
         Dim aliWhere As New List(Of String)
         Dim strSQL As String = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], " & _
                                "[fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], " & _
                                "[fldDeliveryPrice] " & _
                                "FROM [DeliveryItems]"

         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            aliWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
         Next

         If aliWhere.Count > 0 Then
            strSQL &= " WHERE " & String.Join(" AND ", aliWhere.ToArray)
         End If

         ' ORDER BY must follow the WHERE clause, so it is appended only after the conditions are
         ' added. An empty strOrderBy leaves the rows unsorted.
         strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

         Using scCommand As New SqlCommand(strSQL, scConnection), _
               sdaAdapter As New SqlDataAdapter(scCommand)

            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddRange(aspParams)

            GetDataTableSort = New clsDbDeliveryItems.clsDtDeliveryItems
            sdaAdapter.Fill(GetDataTableSort)

         End Using

      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
         "clsDbDeliveryItems.GetDataTable: Error retrieving data from table ""DeliveryItems"": " & _
         ex.Message, ex)
      End Try

   End Function

   ''' <summary>
   ''' Returns all rows whose string-valued parameters match by LIKE and whose other parameters
   ''' match by equality, over the caller's connection and with no ORDER BY.
   ''' </summary>
   Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbDeliveryItems.clsDtDeliveryItems

      Try
         Dim aliWhere As New List(Of String)
         Dim strSQL As String = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], " & _
                                "[fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], " & _
                                "[fldDeliveryPrice] " & _
                                "FROM [DeliveryItems]"

         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' As in GetRecordLike, the runtime type of each Value decides the operator, so mixing
            ' strings and numbers in one call yields a clause that mixes LIKE and "=" tests.
            If TypeOf spParam.Value Is String Then
               aliWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
            Else
               aliWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            End If
         Next

         If aliWhere.Count > 0 Then
            strSQL &= " WHERE " & String.Join(" AND ", aliWhere.ToArray)
         End If

         Using scCommand As New SqlCommand(strSQL, scConnection), _
               sdaAdapter As New SqlDataAdapter(scCommand)

            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddRange(aspParams)

            GetDataTableLike = New clsDbDeliveryItems.clsDtDeliveryItems
            sdaAdapter.Fill(GetDataTableLike)

         End Using

      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
         "clsDbDeliveryItems.GetDataTable: Error retrieving data from table ""DeliveryItems"": " & _
         ex.Message, ex)
      End Try

   End Function

   ''' <summary>
   ''' LIKE filtering plus sorting: the sort term follows the WHERE conditions as in
   ''' GetDataTableSort, and with no parameters the query reduces to the whole table in sorted
   ''' order.
   ''' </summary>
   Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbDeliveryItems.clsDtDeliveryItems

      Try
         Dim aliWhere As New List(Of String)
         Dim strSQL As String = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], " & _
                                "[fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], " & _
                                "[fldDeliveryPrice] " & _
                                "FROM [DeliveryItems]"

         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            If TypeOf spParam.Value Is String Then
               aliWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
            Else
               aliWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            End If
         Next

         If aliWhere.Count > 0 Then
            strSQL &= " WHERE " & String.Join(" AND ", aliWhere.ToArray)
         End If

         strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

         Using scCommand As New SqlCommand(strSQL, scConnection), _
               sdaAdapter As New SqlDataAdapter(scCommand)

            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddRange(aspParams)

            GetDataTableLikeSort = New clsDbDeliveryItems.clsDtDeliveryItems
            sdaAdapter.Fill(GetDataTableLikeSort)

         End Using

      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
         "clsDbDeliveryItems.GetDataTable: Error retrieving data from table ""DeliveryItems"": " & _
         ex.Message, ex)
      End Try

   End Function


#End Region

#Region " Methods - GetDataTable (Return Values)"

   ''' <summary>
   ''' Table-returning form of the fldDeliveryID/ID lookup; unlike the GetDataRow overload with the
   ''' same arguments it keeps every matching row, so the caller can see whether the pair matched
   ''' zero, one or several rows.
   ''' </summary>
   Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal lngfldDeliveryID As Long, ByVal intID As Integer) As clsDbDeliveryItems.clsDtDeliveryItems

      Try
         Dim strSQL As String = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], " & _
                                "[fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], " & _
                                "[fldDeliveryPrice] " & _
                                "FROM [DeliveryItems] " & _
                                "WHERE [fldDeliveryID] = @fldDeliveryID " & _
                                "AND [ID] = @ID"

         Using scCommand As New SqlCommand(strSQL, scConnection), _
               sdaAdapter As New SqlDataAdapter(scCommand)

            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
            scCommand.Parameters.AddWithValue("@ID", intID)

            GetDataTable = New clsDbDeliveryItems.clsDtDeliveryItems
            ' The table is created before the fill, so a pair with no match returns an empty
            ' clsDtDeliveryItems rather than Nothing.
            sdaAdapter.Fill(GetDataTable)

         End Using

      Catch ex As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
         "clsDbDeliveryItems.GetDataTable: Error retrieving data from table ""DeliveryItems"": " & _
         ex.Message, ex)
      End Try

   End Function

#End Region

End Class
