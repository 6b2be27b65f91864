Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Guid
Partial Friend NotInheritable Class clsRalbetoDbSpotlessItems

#Region "Methods"

#Region " CheckOrderBy() "
''' <summary>
''' Validates a caller-supplied ORDER BY text, because the sort methods splice it into the SQL
''' unparameterised. It returns normally when the text is acceptable and throws ApplicationException
''' otherwise.
''' </summary>
Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)

    ' One sort item is a column written bare (word characters) or in brackets, with an optional
    ' dotted second part and an optional ASC or DESC. Bracketed names may not contain brackets,
    ' semicolons or single quotes, so an item cannot close its bracket early or start another
    ' statement.
    Dim strItem As String = "(\[[^\[\];']+\]|\w+)(\.(\[[^\[\];']+\]|\w+))?(\s+(ASC|DESC))?"
    ' Anchors one item followed by any number of comma-separated items, with optional whitespace
    ' around them. For example, "[DeliveryDate] DESC, Quantity" passes. An empty string fails
    ' because at least one item is required. "Quantity; DELETE" fails because the semicolon
    ' matches neither form.
    Dim strPattern As String = "^\s*" & strItem & "(\s*,\s*" & strItem & ")*\s*$"

    ' Nothing is tested first because Regex.IsMatch throws ArgumentNullException on a null input.
    ' The short-circuiting OrElse turns that case into the same ApplicationException as a pattern
    ' mismatch.
    If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, strPattern, RegexOptions.IgnoreCase) Then
        Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
    End If

End Sub
#End Region


#Region " GetDataTableLikeSort() "
Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                    ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                    ByVal ParamArray aspParams As SqlParameter()) _
                    As clsRalbetoDtSpotlessItems

    Try

        Dim strSql As String
        Dim param As SqlParameter
        Dim listCriteria As New Generic.List(Of String)

        ' The sort text is checked before any SQL is built, so a bad value fails without touching
        ' the database. Because the check sits inside the Try, its exception reaches the caller
        ' wrapped in the outer ApplicationException.
        CheckOrderBy(strOrderBy)

        ' The column list is spelled out rather than using *, so the result lines up with the
        ' columns of the typed table that Fill loads into.
        strSql = "SELECT [SpotlessItemID], " & _
                    "[DeliveryDate], [SupplierPartID], [Quantity], " & _
                    "[UnitPrice], [Description], [UnitOfMeasure], " & _
                    "[Domain], [ItemAction], [ItemCategory], [PriceUnit], " & _
                    "[ItemValue], [BuyerPartID], " & _
                    "[SpotlessRequestID], [Created] FROM [SpotlessItems]"

        ' Add WHERE statement if any parameters
        For Each param In aspParams
            ' Each parameter name doubles as the column name, so the '@' prefix is required.
            ' Without it the placeholder in the SQL would not bind to the parameter.
            If Not param.ParameterName.StartsWith("@") Then
                Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If
            ' The comparison operator depends on the runtime type of the value. A String value
            ' gets LIKE, so the caller supplies any wildcards in the value itself. For example,
            ' @Description = "Bolt%" yields "[Description] LIKE @Description". Guids, numbers and
            ' dates get '='.
            If TypeOf param.Value Is String Then
                ' Trim("@"c) strips the '@' from both ends to get the column name. For example,
                ' "@SupplierPartID" becomes "[SupplierPartID] LIKE @SupplierPartID".
                listCriteria.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName)
            Else
                listCriteria.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
            End If
        Next
        ' Criteria are joined with AND, so every parameter must match. With @Quantity = 5 and
        ' @Domain = "A%" the clause is " WHERE [Quantity] = @Quantity AND [Domain] LIKE @Domain".
        ' An empty ParamArray adds no WHERE clause, so all rows are returned.
        If listCriteria.Count > 0 Then strSql &= " WHERE " & Join(listCriteria.ToArray, " AND ")
        ' ORDER BY must come after the WHERE clause, so it is appended only once the criteria are
        ' in place.
        strSql &= " ORDER BY " & strOrderBy

        ' Passing stTransaction binds the command to the caller's transaction. SqlCommand refuses
        ' to run on a connection that has a pending local transaction unless the command is
        ' enlisted in it.
        Using scmdSelectCommand As New SqlCommand(strSql, scConnection, stTransaction)

            ' Create the command and set its properties
            scmdSelectCommand.CommandTimeout = 15

            ' Add the parameters
            scmdSelectCommand.Parameters.AddRange(aspParams)

            ' Create and fill the table
            Using sdaDataAdapter As New SqlDataAdapter(scmdSelectCommand)

                ' Create and fill the datatable
                Dim dtDataTable As New clsRalbetoDtSpotlessItems
                ' Fill loads the rows straight into the new typed table. No matching rows gives an
                ' empty table, not Nothing.
                sdaDataAdapter.Fill(dtDataTable)
                Return dtDataTable

            End Using
        End Using

    Catch ex As System.Threading.ThreadAbortException
        ' A thread abort is rethrown unchanged, so it is not wrapped into the ApplicationException
        ' below.
        Throw
    Catch ex As Exception
        ' The original exception is kept as InnerException, and its message is appended so the
        ' database error text shows at the top level.
        Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.GetDataTable: " & _
            "Error retrieving data from table ""SpotlessItems"": " & _
            ex.Message, ex)
    End Try

End Function
#End Region


#Region " GetDataTable() "
Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                    ByVal guidSpotlessItemID As Guid) _
                    As clsRalbetoDtSpotlessItems

    Try

        Dim strSql As String

        strSql = "SELECT [SpotlessItemID], " & _
                    "[DeliveryDate], [SupplierPartID], [Quantity], " & _
                    "[UnitPrice], [Description], [UnitOfMeasure], " & _
                    "[Domain], [ItemAction], [ItemCategory], [PriceUnit], " & _
                    "[ItemValue], [BuyerPartID], " & _
                    "[SpotlessRequestID], [Created] FROM [SpotlessItems] WHERE [SpotlessItemID] = @SpotlessItemID"

        ' The command is enlisted in the caller's transaction. The caller opens, commits and
        ' closes; this method does none of that.
        Using scmdSelectCommand As New SqlCommand(strSql, scConnection, stTransaction)

            ' Create the command and set its properties
            scmdSelectCommand.CommandTimeout = 15

            ' Add the parameters
            scmdSelectCommand.Parameters.AddWithValue("@SpotlessItemID", guidSpotlessItemID)

            ' Create and fill the table
            Using sdaDataAdapter As New SqlDataAdapter(scmdSelectCommand)

                ' Create and fill the datatable
                Dim dtDataTable As New clsRalbetoDtSpotlessItems
                ' The Using blocks dispose the adapter and command after the return value has been
                ' taken, so the returned table stays valid.
                sdaDataAdapter.Fill(dtDataTable)
                Return dtDataTable

            End Using
        End Using

    Catch ex As System.Threading.ThreadAbortException
        Throw
    Catch ex As Exception
        Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.GetDataTable: " & _
            "Error retrieving data from table ""SpotlessItems"": " & _
            ex.Message, ex)
    End Try

End Function


#End Region


#Region " GetDataTableSort() "
Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                    ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                    ByVal guidSpotlessItemID As Guid) _
                    As clsRalbetoDtSpotlessItems

    Try

        Dim strSql As String

        ' Validated first, because strOrderBy is concatenated directly onto the SQL text below.
        CheckOrderBy(strOrderBy)

        ' The sort text follows the fixed WHERE clause, so the whole statement is complete in a
        ' single concatenation.
        strSql = "SELECT [SpotlessItemID], " & _
                    "[DeliveryDate], [SupplierPartID], [Quantity], " & _
                    "[UnitPrice], [Description], [UnitOfMeasure], " & _
                    "[Domain], [ItemAction], [ItemCategory], [PriceUnit], " & _
                    "[ItemValue], [BuyerPartID], " & _
                    "[SpotlessRequestID], [Created] FROM [SpotlessItems] WHERE [SpotlessItemID] = @SpotlessItemID ORDER BY " & strOrderBy

        Using scmdSelectCommand As New SqlCommand(strSql, scConnection, stTransaction)

            ' Create the command and set its properties
            scmdSelectCommand.CommandTimeout = 15

            ' Add the parameters
            scmdSelectCommand.Parameters.AddWithValue("@SpotlessItemID", guidSpotlessItemID)

            ' Create and fill the table
            Using sdaDataAdapter As New SqlDataAdapter(scmdSelectCommand)

                ' Create and fill the datatable
                Dim dtDataTable As New clsRalbetoDtSpotlessItems
                sdaDataAdapter.Fill(dtDataTable)
                Return dtDataTable

            End Using
        End Using

    Catch ex As System.Threading.ThreadAbortException
        Throw
    Catch ex As Exception
        Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.GetDataTable: " & _
            "Error retrieving data from table ""SpotlessItems"": " & _
            ex.Message, ex)
    End Try

End Function
#End Region


#Region " GetDataSet() "
Friend Shared Function GetDataSet( _
                    ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) _
                    As clsRalbetoDsSpotlessItems

    Try

        Dim strSql As String

        ' No WHERE clause and no parameters, so the command is run exactly as written.
        strSql = "SELECT [SpotlessItemID], " & _
                    "[DeliveryDate], [SupplierPartID], [Quantity], " & _
                    "[UnitPrice], [Description], [UnitOfMeasure], " & _
                    "[Domain], [ItemAction], [ItemCategory], [PriceUnit], " & _
                    "[ItemValue], [BuyerPartID], " & _
                    "[SpotlessRequestID], [Created] FROM [SpotlessItems]"

        Using scmdSelectCommand As New SqlCommand(strSql, scConnection, stTransaction)

            ' Create the command and set its properties
            scmdSelectCommand.CommandTimeout = 15

            ' Create and fill the table
            Using sdaDataAdapter As New SqlDataAdapter(scmdSelectCommand)

                ' Create and fill the dataset
                Dim dsDataSet As New clsRalbetoDsSpotlessItems
                sdaDataAdapter.Fill(dsDataSet, "SpotlessItems")
                Return dsDataSet

            End Using
        End Using

    Catch ex As System.Threading.ThreadAbortException
        Throw
    Catch ex As Exception
        Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.GetDataSet: " & _
            "Error retrieving data from table ""SpotlessItems"": " & _
            ex.Message, ex)
    End Try

End Function
#End Region


#Region " GetDataSetSort() "
Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                    ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) _
                    As clsRalbetoDsSpotlessItems

    Try

        Dim strSql As String

        ' An invalid sort text throws here, wrapped by the catch below, before any command is
        ' created.
        CheckOrderBy(strOrderBy)

        strSql = "SELECT [SpotlessItemID], " & _
                    "[DeliveryDate], [SupplierPartID], [Quantity], " & _
                    "[UnitPrice], [Description], [UnitOfMeasure], " & _
                    "[Domain], [ItemAction], [ItemCategory], [PriceUnit], " & _
                    "[ItemValue], [BuyerPartID], " & _
                    "[SpotlessRequestID], [Created] FROM [SpotlessItems] ORDER BY " & strOrderBy

        Using scmdSelectCommand As New SqlCommand(strSql, scConnection, stTransaction)

            ' Create the command and set its properties
            scmdSelectCommand.CommandTimeout = 15

            ' Create and fill the table
            Using sdaDataAdapter As New SqlDataAdapter(scmdSelectCommand)

                ' Create and fill the dataset
                Dim dsDataSet As New clsRalbetoDsSpotlessItems
                sdaDataAdapter.Fill(dsDataSet, "SpotlessItems")
                Return dsDataSet

            End Using
        End Using

    Catch ex As System.Threading.ThreadAbortException
        Throw
    Catch ex As Exception
        Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.GetDataSet: " & _
            "Error retrieving data from table ""SpotlessItems"": " & _
            ex.Message, ex)
    End Try

End Function
#End Region


#Region " GetDataSet(SqlTransaction, ParamArray) "
''' <summary>
''' Returns a typed dataset filtered by exact equality on each parameter, with parameters ANDed
''' together. Unlike the Like variants, string values are compared with '=' here, so '%' in a value
''' is matched as a literal character.
''' </summary>
Friend Shared Function GetDataSet( _
                    ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                    ByVal ParamArray aspParams As SqlParameter()) _
                    As clsRalbetoDsSpotlessItems

    Try

        Dim strSql As String
        Dim param As SqlParameter
        Dim listCriteria As New Generic.List(Of String)

        strSql = "SELECT [SpotlessItemID], " & _
                    "[DeliveryDate], [SupplierPartID], [Quantity], " & _
                    "[UnitPrice], [Description], [UnitOfMeasure], " & _
                    "[Domain], [ItemAction], [ItemCategory], [PriceUnit], " & _
                    "[ItemValue], [BuyerPartID], " & _
                    "[SpotlessRequestID], [Created] FROM [SpotlessItems]"

        ' Add WHERE statement if any parameters
        For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
                Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If
            ' Every parameter becomes "[Column] = @Column", whatever the type of its value. For
            ' example, @ItemCategory = "X" gives "[ItemCategory] = @ItemCategory".
            listCriteria.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
        Next
        ' An empty parameter list leaves the statement unfiltered, so the whole table is returned.
        If listCriteria.Count > 0 Then strSql &= " WHERE " & Join(listCriteria.ToArray, " AND ")

        Using scmdSelectCommand As New SqlCommand(strSql, scConnection, stTransaction)

            ' Create the command and set its properties
            scmdSelectCommand.CommandTimeout = 15

            ' Add the parameters
            scmdSelectCommand.Parameters.AddRange(aspParams)

            ' Create adapter
            Using sdaDataAdapter As New SqlDataAdapter(scmdSelectCommand)

                ' Create and fill the dataset
                Dim dsDataSet As New clsRalbetoDsSpotlessItems
                sdaDataAdapter.Fill(dsDataSet, "SpotlessItems")
                Return dsDataSet

            End Using
        End Using

    Catch ex As System.Threading.ThreadAbortException
        Throw
    Catch ex As Exception
        Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.GetDataSet: " & _
            "Error retrieving data from table ""SpotlessItems"": " & _
            ex.Message, ex)
    End Try

End Function
#End Region


#Region " GetDataSetSort(SqlTransaction, ParamArray) "
''' <summary>
''' Exact-match filtering as in GetDataSet with parameters, followed by an ORDER BY taken from
''' strOrderBy.
''' </summary>
Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                    ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                    ByVal ParamArray aspParams As SqlParameter()) _
                    As clsRalbetoDsSpotlessItems

    Try

        Dim strSql As String
        Dim param As SqlParameter
        Dim listCriteria As New Generic.List(Of String)

        CheckOrderBy(strOrderBy)

        strSql = "SELECT [SpotlessItemID], " & _
                    "[DeliveryDate], [SupplierPartID], [Quantity], " & _
                    "[UnitPrice], [Description], [UnitOfMeasure], " & _
                    "[Domain], [ItemAction], [ItemCategory], [PriceUnit], " & _
                    "[ItemValue], [BuyerPartID], " & _
                    "[SpotlessRequestID], [Created] FROM [SpotlessItems]"

        ' Add WHERE statement if any parameters
        For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
                Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If
            ' Equality only. This is what separates it from GetDataSetLikeSort, which switches to
            ' LIKE for string values.
            listCriteria.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
        Next
        If listCriteria.Count > 0 Then strSql &= " WHERE " & Join(listCriteria.ToArray, " AND ")

        ' Appended after the optional WHERE clause, so it is valid whether or not any parameters
        ' were given.
        strSql &= " ORDER BY " & strOrderBy

        Using scmdSelectCommand As New SqlCommand(strSql, scConnection, stTransaction)

            ' Create the command and set its properties
            scmdSelectCommand.CommandTimeout = 15

            ' Add the parameters
            scmdSelectCommand.Parameters.AddRange(aspParams)

            ' Create adapter
            Using sdaDataAdapter As New SqlDataAdapter(scmdSelectCommand)

                ' Create and fill the dataset
                Dim dsDataSet As New clsRalbetoDsSpotlessItems
                sdaDataAdapter.Fill(dsDataSet, "SpotlessItems")
                Return dsDataSet

            End Using
        End Using

    Catch ex As System.Threading.ThreadAbortException
        Throw
    Catch ex As Exception
        Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.GetDataSet: " & _
            "Error retrieving data from table ""SpotlessItems"": " & _
            ex.Message, ex)
    End Try

End Function
#End Region


#Region " GetDataSetLike(SqlTransaction, ParamArray) "
''' <summary>
''' Returns a typed dataset filtered by the parameters. String values use LIKE and all others use
''' '=', with no sorting.
''' </summary>
Friend Shared Function GetDataSetLike( _
                    ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                    ByVal ParamArray aspParams As SqlParameter()) _
                    As clsRalbetoDsSpotlessItems

    Try

        Dim strSql As String
        Dim param As SqlParameter
        Dim listCriteria As New Generic.List(Of String)

        strSql = "SELECT [SpotlessItemID], " & _
                    "[DeliveryDate], [SupplierPartID], [Quantity], " & _
                    "[UnitPrice], [Description], [UnitOfMeasure], " & _
                    "[Domain], [ItemAction], [ItemCategory], [PriceUnit], " & _
                    "[ItemValue], [BuyerPartID], " & _
                    "[SpotlessRequestID], [Created] FROM [SpotlessItems]"

        ' Add WHERE statement if any parameters
        For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
                Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If
            ' The LIKE-versus-equality choice is made per parameter, so one call can mix a
            ' wildcard text match with an exact match on a Guid or number.
            If TypeOf param.Value Is String Then
                listCriteria.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName)
            Else
                listCriteria.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
            End If
        Next
        If listCriteria.Count > 0 Then strSql &= " WHERE " & Join(listCriteria.ToArray, " AND ")

        Using scmdSelectCommand As New SqlCommand(strSql, scConnection, stTransaction)

            ' Create the command and set its properties
            scmdSelectCommand.CommandTimeout = 15

            ' Add the parameters
            scmdSelectCommand.Parameters.AddRange(aspParams)

            ' Create adapter
            Using sdaDataAdapter As New SqlDataAdapter(scmdSelectCommand)

                ' Create and fill the dataset
                Dim dsDataSet As New clsRalbetoDsSpotlessItems
                sdaDataAdapter.Fill(dsDataSet, "SpotlessItems")
                Return dsDataSet

            End Using
        End Using

    Catch ex As System.Threading.ThreadAbortException
        Throw
    Catch ex As Exception
        Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.GetDataSet: " & _
            "Error retrieving data from table ""SpotlessItems"": " & _
            ex.Message, ex)
    End Try

End Function
#End Region


#Region " GetDataSetLikeSort(SqlTransaction, ParamArray) "
''' <summary>
''' Combines the per-type LIKE/equality filter of GetDataSetLike with a validated ORDER BY.
''' </summary>
Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                    ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                    ByVal ParamArray aspParams As SqlParameter()) _
                    As clsRalbetoDsSpotlessItems

    Try

        Dim strSql As String
        Dim param As SqlParameter
        Dim listCriteria As New Generic.List(Of String)

        CheckOrderBy(strOrderBy)

        strSql = "SELECT [SpotlessItemID], " & _
                    "[DeliveryDate], [SupplierPartID], [Quantity], " & _
                    "[UnitPrice], [Description], [UnitOfMeasure], " & _
                    "[Domain], [ItemAction], [ItemCategory], [PriceUnit], " & _
                    "[ItemValue], [BuyerPartID], " & _
                    "[SpotlessRequestID], [Created] FROM [SpotlessItems]"

        ' Add WHERE statement if any parameters
        For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
                Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If
            If TypeOf param.Value Is String Then
                listCriteria.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName)
            Else
                listCriteria.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
            End If
        Next
        If listCriteria.Count > 0 Then strSql &= " WHERE " & Join(listCriteria.ToArray, " AND ")

        ' strOrderBy has already passed CheckOrderBy above, so only column names, brackets, dots,
        ' commas and ASC/DESC reach this concatenation.
        strSql &= " ORDER BY " & strOrderBy

        Using scmdSelectCommand As New SqlCommand(strSql, scConnection, stTransaction)

            ' Create the command and set its properties
            scmdSelectCommand.CommandTimeout = 15

            ' Add the parameters
            scmdSelectCommand.Parameters.AddRange(aspParams)

            ' Create adapter
            Using sdaDataAdapter As New SqlDataAdapter(scmdSelectCommand)

                ' Create and fill the dataset
                Dim dsDataSet As New clsRalbetoDsSpotlessItems
                sdaDataAdapter.Fill(dsDataSet, "SpotlessItems")
                Return dsDataSet

            End Using
        End Using

    Catch ex As System.Threading.ThreadAbortException
        Throw
    Catch ex As Exception
        Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.GetDataSet: " & _
            "Error retrieving data from table ""SpotlessItems"": " & _
            ex.Message, ex)
    End Try

End Function
#End Region


#Region " GetDataSet(SqlTransaction, guid) "
Friend Shared Function GetDataSet( _
                    ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                    ByVal guidSpotlessItemID As Guid) _
                    As clsRalbetoDsSpotlessItems

    Try

        Dim strSql As String

        strSql = "SELECT [SpotlessItemID], " & _
                    "[DeliveryDate], [SupplierPartID], [Quantity], " & _
                    "[UnitPrice], [Description], [UnitOfMeasure], " & _
                    "[Domain], [ItemAction], [ItemCategory], [PriceUnit], " & _
                    "[ItemValue], [BuyerPartID], " & _
                    "[SpotlessRequestID], [Created] FROM [SpotlessItems] WHERE [SpotlessItemID] = @SpotlessItemID"

        Using scmdSelectCommand As New SqlCommand(strSql, scConnection, stTransaction)

            ' Create the command and set its properties
            scmdSelectCommand.CommandTimeout = 15

            ' Add the parameters
            scmdSelectCommand.Parameters.AddWithValue("@SpotlessItemID", guidSpotlessItemID)

            ' Create and fill the dataset
            Using sdaDataAdapter As New SqlDataAdapter(scmdSelectCommand)

                ' Create and fill the dataset
                Dim dsDataSet As New clsRalbetoDsSpotlessItems
                sdaDataAdapter.Fill(dsDataSet, "SpotlessItems")
                Return dsDataSet

            End Using
        End Using

    Catch ex As System.Threading.ThreadAbortException
        Throw
    Catch ex As Exception
        Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.GetDataSet: " & _
            "Error retrieving data from table ""SpotlessItems"": " & _
            ex.Message, ex)
    End Try

End Function
#End Region


#Region " GetRecord(SqlTransaction, guid) "
''' <summary>
''' Runs the same id lookup and builds the same typed dataset as GetDataSet(connection, transaction,
''' Guid). Only the method name in the wrapped error message differs.
''' </summary>
Friend Shared Function GetRecord( _
                    ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                    ByVal guidSpotlessItemID As Guid) _
                    As clsRalbetoDsSpotlessItems

    Try

        Dim strSql As String

        strSql = "SELECT [SpotlessItemID], " & _
                    "[DeliveryDate], [SupplierPartID], [Quantity], " & _
                    "[UnitPrice], [Description], [UnitOfMeasure], " & _
                    "[Domain], [ItemAction], [ItemCategory], [PriceUnit], " & _
                    "[ItemValue], [BuyerPartID], " & _
                    "[SpotlessRequestID], [Created] FROM [SpotlessItems] WHERE [SpotlessItemID] = @SpotlessItemID"

        Using scmdSelectCommand As New SqlCommand(strSql, scConnection, stTransaction)

            ' Create the command and set its properties
            scmdSelectCommand.CommandTimeout = 15

            ' Add the parameters
            scmdSelectCommand.Parameters.AddWithValue("@SpotlessItemID", guidSpotlessItemID)

            ' Create and fill the table
            Using sdaDataAdapter As New SqlDataAdapter(scmdSelectCommand)

                ' Create and fill the dataset
                Dim dsDataSet As New clsRalbetoDsSpotlessItems
                sdaDataAdapter.Fill(dsDataSet, "SpotlessItems")

                Return dsDataSet

            End Using
        End Using

    Catch ex As System.Threading.ThreadAbortException
        Throw
    Catch ex As Exception
        Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.GetRecord: " & _
            "Error retrieving data from table ""SpotlessItems"": " & _
            ex.Message, ex)
    End Try

End Function
#End Region


#Region " GetRecord(SqlTransaction, ParamArray) "
''' <summary>
''' Returns a typed dataset filtered by exact equality on each given parameter, with its error
''' message labelled GetRecord.
''' </summary>
Friend Shared Function GetRecord( _
                    ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                    ByVal ParamArray aspParams As SqlParameter()) _
                    As clsRalbetoDsSpotlessItems

    Try

        Dim strSql As String
        Dim param As SqlParameter
        Dim listCriteria As New Generic.List(Of String)

        strSql = "SELECT [SpotlessItemID], " & _
                    "[DeliveryDate], [SupplierPartID], [Quantity], " & _
                    "[UnitPrice], [Description], [UnitOfMeasure], " & _
                    "[Domain], [ItemAction], [ItemCategory], [PriceUnit], " & _
                    "[ItemValue], [BuyerPartID], " & _
                    "[SpotlessRequestID], [Created] FROM [SpotlessItems]"

        ' Add WHERE statement if any parameters
        For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
                Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If
            listCriteria.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
        Next
        If listCriteria.Count > 0 Then strSql &= " WHERE " & Join(listCriteria.ToArray, " AND ")

        Using scmdSelectCommand As New SqlCommand(strSql, scConnection, stTransaction)

            ' Create the command and set its properties
            scmdSelectCommand.CommandTimeout = 15

            ' Add the parameters
            scmdSelectCommand.Parameters.AddRange(aspParams)

            ' Create adapter
            Using sdaDataAdapter As New SqlDataAdapter(scmdSelectCommand)

                ' Create and fill the dataset
                Dim dsDataSet As New clsRalbetoDsSpotlessItems
                sdaDataAdapter.Fill(dsDataSet, "SpotlessItems")
                Return dsDataSet

            End Using
        End Using

    Catch ex As System.Threading.ThreadAbortException
        Throw
    Catch ex As Exception
        Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.GetRecord: " & _
            "Error retrieving data from table ""SpotlessItems"": " & _
            ex.Message, ex)
    End Try

End Function
#End Region


#Region " GetRecordLike(SqlTransaction, ParamArray) "
''' <summary>
''' Returns a typed dataset filtered with LIKE for string parameters and '=' for others, with its
''' error message labelled GetRecord.
''' </summary>
Friend Shared Function GetRecordLike( _
                    ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                    ByVal ParamArray aspParams As SqlParameter()) _
                    As clsRalbetoDsSpotlessItems

    Try

        Dim strSql As String
        Dim param As SqlParameter
        Dim listCriteria As New Generic.List(Of String)

        strSql = "SELECT [SpotlessItemID], " & _
                    "[DeliveryDate], [SupplierPartID], [Quantity], " & _
                    "[UnitPrice], [Description], [UnitOfMeasure], " & _
                    "[Domain], [ItemAction], [ItemCategory], [PriceUnit], " & _
                    "[ItemValue], [BuyerPartID], " & _
                    "[SpotlessRequestID], [Created] FROM [SpotlessItems]"

        ' Add WHERE statement if any parameters
        For Each param In aspParams
            If Not param.ParameterName.StartsWith("@") Then
                Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
            End If
            ' A string value containing no wildcard still uses LIKE. In that case it behaves like
            ' an equality test, subject to LIKE's handling of characters such as '_' and '['.
            If TypeOf param.Value Is String Then
                listCriteria.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName)
            Else
                listCriteria.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
            End If
        Next
        If listCriteria.Count > 0 Then strSql &= " WHERE " & Join(listCriteria.ToArray, " AND ")

        Using scmdSelectCommand As New SqlCommand(strSql, scConnection, stTransaction)

            ' Create the command and set its properties
            scmdSelectCommand.CommandTimeout = 15

            ' Add the parameters
            scmdSelectCommand.Parameters.AddRange(aspParams)

            ' Create adapter
            Using sdaDataAdapter As New SqlDataAdapter(scmdSelectCommand)

                ' Create and fill the dataset
                Dim dsDataSet As New clsRalbetoDsSpotlessItems
                sdaDataAdapter.Fill(dsDataSet, "SpotlessItems")
                Return dsDataSet

            End Using
        End Using

    Catch ex As System.Threading.ThreadAbortException
        Throw
    Catch ex As Exception
        Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.GetRecord: " & _
            "Error retrieving data from table ""SpotlessItems"": " & _
            ex.Message, ex)
    End Try

End Function
#End Region


#Region " Fill() "
Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

    Try

        Dim strSql As String

        strSql = "SELECT [SpotlessItemID], " & _
                    "[DeliveryDate], [SupplierPartID], [Quantity], " & _
                    "[UnitPrice], [Description], [UnitOfMeasure], " & _
                    "[Domain], [ItemAction], [ItemCategory], [PriceUnit], " & _
                    "[ItemValue], [BuyerPartID], " & _
                    "[SpotlessRequestID], [Created] FROM [SpotlessItems]"

        ' A fresh connection is built from the shared connection string. The Using block disposes
        ' it even if Open or Fill throws.
        Using scnConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

            scnConnection.Open()

            Using scmdSelectCommand As New SqlCommand(strSql, scnConnection)

                scmdSelectCommand.CommandTimeout = 15

                Using sdaDataAdapter As New SqlDataAdapter(scmdSelectCommand)

                    sdaDataAdapter.Fill(dsDataSet, "SpotlessItems")

                End Using
            End Using

            ' Closes the connection as soon as the rows are loaded. The enclosing Using still
            ' disposes it on both the normal and the error path.
            scnConnection.Close()

        End Using

    Catch ex As System.Threading.ThreadAbortException
        Throw
    Catch ex As Exception
        Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.Fill: " & _
            "Error retrieving data from table ""SpotlessItems"": " & _
            ex.Message, ex)
    End Try

End Sub
#End Region


#Region " FillSort() "
''' <summary>
''' Same as Fill, but the rows are read in the order given by the validated strOrderBy text.
''' </summary>
Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

    Try

        Dim strSql As String

        ' The sort text is validated before the connection is opened, so a bad value costs no
        ' database round trip.
        CheckOrderBy(strOrderBy)

        strSql = "SELECT [SpotlessItemID], " & _
                    "[DeliveryDate], [SupplierPartID], [Quantity], " & _
                    "[UnitPrice], [Description], [UnitOfMeasure], " & _
                    "[Domain], [ItemAction], [ItemCategory], [PriceUnit], " & _
                    "[ItemValue], [BuyerPartID], " & _
                    "[SpotlessRequestID], [Created] FROM [SpotlessItems] ORDER BY " & strOrderBy

        ' Uses its own connection, as Fill does, so this read is not part of any caller
        ' transaction.
        Using scnConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

            scnConnection.Open()

            Using scmdSelectCommand As New SqlCommand(strSql, scnConnection)

                scmdSelectCommand.CommandTimeout = 15

                Using sdaDataAdapter As New SqlDataAdapter(scmdSelectCommand)

                    ' The order of rows appended to the dataset follows the ORDER BY. Rows already
                    ' in the table stay ahead of them.
                    sdaDataAdapter.Fill(dsDataSet, "SpotlessItems")

                End Using
            End Using

            scnConnection.Close()

        End Using

    Catch ex As System.Threading.ThreadAbortException
        Throw
    Catch ex As Exception
        Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.Fill: " & _
            "Error retrieving data from table ""SpotlessItems"": " & _
            ex.Message, ex)
    End Try

End Sub
#End Region

#End Region

End Class
