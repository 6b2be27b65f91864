Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbSpotlessItems

    ''' <summary>Retrieves a single data row from the SpotlessItems database table.</summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSpotlessItems
        ' Stays Nothing when no row matches, so callers must test the result for Nothing; a
        ' missing row does not raise an exception.
        Dim drReturn As clsRalbetoDrSpotlessItems = Nothing

        Try
            Dim strSQL As String
            Dim lstWheres As New List(Of String)
            ' With no parameters no WHERE is added, so the call returns the first row of the whole
            ' table.
            strSQL = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"

            For Each par As SqlParameter In aspParams
                ' The '@' check runs before any SQL is built or any connection opens, so one badly
                ' named parameter aborts the whole call; the outer Catch wraps this throw like any
                ' other failure.
                If Not par.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
                lstWheres.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] = " & par.ParameterName)
            Next
            If lstWheres.Count > 0 Then
                ' Two parameters @Quantity and @UnitPrice give "... WHERE [Quantity] = @Quantity
                ' AND [UnitPrice] = @UnitPrice", so a row must satisfy every condition.
                strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
            End If

            Using cnn As New SqlConnection(Connection.RalbetoConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 15
                    ' The caller's SqlParameter objects are attached to this command, and ADO.NET
                    ' lets a parameter belong to only one collection, so each call needs freshly
                    ' built parameter objects.
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        Using tbl As New clsRalbetoDtSpotlessItems
                            ' The connection is already open, so Fill uses it as is and leaves it
                            ' open for the Close below.
                            da.Fill(tbl)

                            If tbl.Rows.Count > 0 Then
                                ' Only the first row is kept even when several match; the
                                ' assignment needs the table to produce rows of the typed row
                                ' class, or the cast fails and is reported through the Catch.
                                drReturn = tbl.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                cnn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so it is not reported as a data error; this
            ' Catch must stay ahead of the general one, which would otherwise wrap it.
            Throw
        Catch ex As Exception
            ' Connection, timeout, SQL and cast failures all surface as ApplicationException, with
            ' the original kept as InnerException for diagnosis.
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.GetDataRow: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function

    ''' <summary>Retrieves a single data row from the SpotlessItems database table.</summary>
    ''' <remarks>
    ''' This method uses a LIKE comparison for string parameters:
    ''' A %-sign represents any string of 0 or more characters.
    ''' </remarks>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSpotlessItems
        ' Same contract as GetDataRow: Nothing when no row matches the filter.
        Dim drReturn As clsRalbetoDrSpotlessItems = Nothing

        Try
            Dim strSQL As String
            Dim lstWheres As New List(Of String)
            strSQL = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"

            For Each par As SqlParameter In aspParams
                If Not par.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)

                ' Only String values get LIKE; numbers, dates, Guids and DBNull keep equality.
                ' With @Description = "Bolt%" and @Quantity = 5 the filter becomes "[Description]
                ' LIKE @Description AND [Quantity] = @Quantity", matching any description that
                ' begins with "Bolt".
                If TypeOf par.Value Is String Then
                    lstWheres.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & par.ParameterName)
                Else
                    lstWheres.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] = " & par.ParameterName)
                End If
            Next
            If lstWheres.Count > 0 Then
                ' Conditions are joined in the order the parameters were passed; the order does
                ' not change which rows match.
                strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
            End If

            Using cnn As New SqlConnection(Connection.RalbetoConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 15
                    ' Parameter names must match the placeholders written into strSQL above, which
                    ' they do because both come from the same ParameterName.
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        Using tbl As New clsRalbetoDtSpotlessItems
                            da.Fill(tbl)

                            If tbl.Rows.Count > 0 Then
                                ' Without an ORDER BY the server fixes no row order, so when a
                                ' LIKE pattern matches several rows, which one is returned is not
                                ' guaranteed.
                                drReturn = tbl.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                cnn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort passes through without being wrapped.
            Throw
        Catch ex As Exception
            ' Wraps every other failure with the original as InnerException.
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.GetDataRow: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function


    ''' <summary>Retrieves a single data row from the SpotlessItems database table.</summary>
    Friend Shared Function GetDataRow(ByVal guidSpotlessItemID As Guid) As clsRalbetoDrSpotlessItems
        ' Nothing when no row carries this ID.
        Dim drReturn As clsRalbetoDrSpotlessItems = Nothing
        Try
            Dim strSQL As String
            strSQL = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems] WHERE [SpotlessItemID] = @SpotlessItemID"

            ' Open connection.
            Using cnn As New SqlConnection(Connection.RalbetoConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 15
                    cmd.Parameters.AddWithValue("@SpotlessItemID", guidSpotlessItemID)

                    ' Execute query.
                    Using da As New SqlDataAdapter(cmd)
                        Using tbl As New clsRalbetoDtSpotlessItems
                            da.Fill(tbl)
                            If tbl.Rows.Count > 0 Then
                                ' Keeps the first of any rows with this ID; further matches are
                                ' dropped.
                                drReturn = tbl.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                ' Closes the connection explicitly; if an exception leaves early, the Using block
                ' still disposes it.
                cnn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unwrapped.
            Throw
        Catch ex As Exception
            ' Other failures become an ApplicationException that keeps the original as
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.GetDataRow: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function

    ''' <summary>Retrieves all rows from the SpotlessItems database table.</summary>
    Friend Overloads Shared Function GetDataTable() As clsRalbetoDtSpotlessItems
        ' Left unassigned on purpose: every normal path through the Try assigns it and every
        ' failure throws, so Return never sees a missing table.
        Dim tblReturn As clsRalbetoDtSpotlessItems

        Try
            Dim strSQL As String
            ' No WHERE or ORDER BY, so the whole table is loaded into memory in whatever order the
            ' server returns it.
            strSQL = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"


            Using cnn As New SqlConnection(Connection.RalbetoConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 15

                    Using da As New SqlDataAdapter(cmd)
                        ' Created here and not in a Using block, because the table is handed to
                        ' the caller and must stay alive after the method returns.
                        tblReturn = New clsRalbetoDtSpotlessItems
                        da.Fill(tblReturn)
                    End Using
                End Using
                cnn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unwrapped.
            Throw
        Catch ex As Exception
            ' Wraps the failure, keeping the original as InnerException.
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.GetDataTable: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)
        End Try

        Return tblReturn
    End Function

    ''' <summary>Retrieves all rows from the SpotlessItems database table, with a specified ORDER BY clause. </summary>
    ''' <param name="strOrderBy">Contents for the ORDER BY clause.</param>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtSpotlessItems
        ' Assigned only inside the Try; failures throw before the Return.
        Dim tblReturn As clsRalbetoDtSpotlessItems

        Try
            ' Only column names, each with an optional ASC or DESC, pass, so "[Created] DESC,
            ' [Quantity]" is accepted while a value with quotes, parentheses, hyphens or
            ' semicolons is rejected before any connection opens.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            Dim strSQL As String
            ' SQL Server does not take column names as parameters, so the sort text goes into the
            ' statement itself and nothing is added to cmd.Parameters.
            strSQL = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems] ORDER BY " & OrderByTerm(strOrderBy)

            ' Open connection.
            Using cnn As New SqlConnection(Connection.RalbetoConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    ' The same 15-second limit applies with sorting; a timeout arrives as a
                    ' SqlException and is wrapped below.
                    cmd.CommandTimeout = 15

                    Using da As New SqlDataAdapter(cmd)
                        tblReturn = New clsRalbetoDtSpotlessItems
                        ' Rows arrive in the requested order and keep that order in the table.
                        da.Fill(tblReturn)
                    End Using
                End Using
                cnn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unwrapped.
            Throw
        Catch ex As Exception
            ' Invalid sort text and query errors both reach the caller as ApplicationException.
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.GetDataTable: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)
        End Try

        Return tblReturn
    End Function

    ''' <summary>Retrieves a list of SpotlessItems based on the parameters given.</summary>
    Friend Overloads Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpotlessItems
        ' Assigned only after the query runs; failures throw before the Return.
        Dim tblReturn As clsRalbetoDtSpotlessItems

        Try
            Dim strSQL As String
            Dim lstWheres As New List(Of String)
            ' An explicitly empty parameter array adds no WHERE, so every row is returned, as with
            ' GetDataTable().
            strSQL = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"

            ' Each parameter name, without its leading '@', names the column to filter on.
            For Each par As SqlParameter In aspParams
                If Not par.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
                ' Every value is compared with '=', string values included, so wildcards such as
                ' '%' are matched as literal characters here.
                lstWheres.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] = " & par.ParameterName)
            Next
            If lstWheres.Count > 0 Then
                ' For example @Domain and @ItemCategory give "WHERE [Domain] = @Domain AND
                ' [ItemCategory] = @ItemCategory".
                strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
            End If

            Using cnn As New SqlConnection(Connection.RalbetoConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 15
                    ' These parameter objects now belong to this command's collection, so callers
                    ' must not pass them to another call.
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        tblReturn = New clsRalbetoDtSpotlessItems
                        ' No match gives an empty table, not Nothing.
                        da.Fill(tblReturn)
                    End Using
                End Using
                cnn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unwrapped.
            Throw
        Catch ex As Exception
            ' Wraps the failure with the original as InnerException.
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.GetDataTable: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)
        End Try

        Return tblReturn
    End Function


    ''' <summary>Retrieves a list of SpotlessItems based on the parameters given sorted by ORDER BY.</summary>
    ''' <param name="strOrderBy">The fields to order the list by.</param>
    ''' <param name="aspParams">Query parameters to filter the query by.</param>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpotlessItems
        ' Assigned only after the query succeeds.
        Dim tblReturn As clsRalbetoDtSpotlessItems

        Try
            ' The sort text is checked before any WHERE is built, so rejected text fails without
            ' touching the parameters or opening a connection.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            Dim strSQL As String
            Dim lstWheres As New List(Of String)
            strSQL = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"

            ' Each parameter name, without its leading '@', names the column to filter on.
            For Each par As SqlParameter In aspParams
                If Not par.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
                lstWheres.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] = " & par.ParameterName)
            Next
            If lstWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
            End If
            ' ORDER BY has to follow WHERE, so this append must come after the filter; with
            ' @Domain and "[Created] DESC" the text ends "WHERE [Domain] = @Domain ORDER BY "
            ' followed by OrderByTerm's result.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnn As New SqlConnection(Connection.RalbetoConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 15
                    ' Only the filter values travel as parameters; the sort is already part of
                    ' strSQL.
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        tblReturn = New clsRalbetoDtSpotlessItems
                        ' The table keeps the server's sorted order.
                        da.Fill(tblReturn)
                    End Using
                End Using
                cnn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unwrapped.
            Throw
        Catch ex As Exception
            ' Other failures are wrapped with the original as InnerException.
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.GetDataTable: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)
        End Try

        Return tblReturn
    End Function

    ''' <summary>Retrieves a list of SpotlessItems based on the parameters given.</summary>
    ''' <remarks>
    ''' This method uses a LIKE comparison for string parameters:
    ''' A %-sign represents any string of 0 or more characters.
    ''' </remarks>
    Friend Overloads Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpotlessItems
        ' Assigned only after a successful Fill.
        Dim tblReturn As clsRalbetoDtSpotlessItems

        Try
            Dim strSQL As String
            Dim lstWheres As New List(Of String)
            strSQL = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"

            ' Each parameter name, without its leading '@', names the column to filter on.
            For Each par As SqlParameter In aspParams
                If Not par.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)

                ' The value's runtime type picks the operator: @SupplierPartID = "%Valve%" matches
                ' any part ID containing "Valve", while @Quantity = 5 stays an exact comparison.
                If TypeOf par.Value Is String Then
                    ' A string without wildcards behaves like equality, but '_' and '[' inside it
                    ' still act as LIKE pattern characters.
                    lstWheres.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & par.ParameterName)
                Else
                    lstWheres.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] = " & par.ParameterName)
                End If
            Next
            If lstWheres.Count > 0 Then
                ' Every LIKE and equality condition must hold together for a row to be returned.
                strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
            End If

            Using cnn As New SqlConnection(Connection.RalbetoConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 15
                    ' Parameter names match the placeholders because both come from the same
                    ' ParameterName.
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        tblReturn = New clsRalbetoDtSpotlessItems
                        ' All matching rows are kept, so broad patterns such as "%" on their own
                        ' return the full table.
                        da.Fill(tblReturn)
                    End Using
                End Using
                cnn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unwrapped.
            Throw
        Catch ex As Exception
            ' Wraps the failure with the original as InnerException.
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.GetDataTable: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)
        End Try

        Return tblReturn
    End Function

    ''' <summary>Retrieves a list of SpotlessItems based on the parameters given, sorted by ORDER BY.</summary>
    ''' <remarks>
    ''' This method uses a LIKE comparison for string parameters:
    ''' A %-sign represents any string of 0 or more characters.
    ''' </remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpotlessItems
        ' Assigned only after the query runs.
        Dim tblReturn As clsRalbetoDtSpotlessItems

        Try
            ' Validation comes first, so bad sort text is rejected before the LIKE conditions are
            ' built.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            Dim strSQL As String
            Dim lstWheres As New List(Of String)
            strSQL = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"

            ' Each parameter name, without its leading '@', names the column to filter on.
            For Each par As SqlParameter In aspParams
                If Not par.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)

                ' String values use LIKE and every other type uses equality, as in
                ' GetDataTableLike.
                If TypeOf par.Value Is String Then
                    lstWheres.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & par.ParameterName)
                Else
                    lstWheres.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] = " & par.ParameterName)
                End If
            Next
            If lstWheres.Count > 0 Then
                ' The joined conditions come before the ORDER BY appended next.
                strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
            End If
            ' The sort comes from OrderByTerm after validation; with "[DeliveryDate]" and
            ' @Description = "Pipe%" the text ends "WHERE [Description] LIKE @Description ORDER BY
            ' " followed by OrderByTerm's result.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnn As New SqlConnection(Connection.RalbetoConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 15
                    ' Wildcards stay inside the parameter values and are never copied into the SQL
                    ' text.
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        tblReturn = New clsRalbetoDtSpotlessItems
                        ' Matching rows arrive in sorted order.
                        da.Fill(tblReturn)
                    End Using
                End Using
                cnn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unwrapped.
            Throw
        Catch ex As Exception
            ' Wraps the failure with the original as InnerException.
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.GetDataTable: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)
        End Try

        Return tblReturn
    End Function

    ''' <summary>Retrieves the rows with the given SpotlessItemID from the SpotlessItems database table.</summary>
    Friend Overloads Shared Function GetDataTable(ByVal guidSpotlessItemID As Guid) As clsRalbetoDtSpotlessItems
        ' Assigned only after the query succeeds.
        Dim tblReturn As clsRalbetoDtSpotlessItems

        Try
            Dim strSQL As String
            ' Returns a table instead of a row, so an unknown ID gives an empty table, not
            ' Nothing, and every row with the ID is kept.
            strSQL = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems] WHERE [SpotlessItemID] = @SpotlessItemID"


            Using cnn As New SqlConnection(Connection.RalbetoConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 15
                    cmd.Parameters.AddWithValue("@SpotlessItemID", guidSpotlessItemID)

                    Using da As New SqlDataAdapter(cmd)
                        tblReturn = New clsRalbetoDtSpotlessItems
                        ' Zero, one or several rows, depending on how many rows carry the ID.
                        da.Fill(tblReturn)
                    End Using
                End Using
                cnn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unwrapped.
            Throw
        Catch ex As Exception
            ' Wraps the failure with the original as InnerException.
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.GetDataTable: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)
        End Try

        Return tblReturn
    End Function


    ''' <summary>Retrieves the rows with the given SpotlessItemID from the SpotlessItems database table, sorted by ORDER BY.</summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal guidSpotlessItemID As Guid) As clsRalbetoDtSpotlessItems
        ' Assigned only after the query succeeds.
        Dim tblReturn As clsRalbetoDtSpotlessItems

        Try
            ' The same check as the other sort variants; Nothing skips it.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            Dim strSQL As String
            ' The ID filter is fixed text, so only the sort part varies between calls.
            strSQL = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems] WHERE [SpotlessItemID] = @SpotlessItemID ORDER BY " & OrderByTerm(strOrderBy)

            ' Open connection.
            Using cnn As New SqlConnection(Connection.RalbetoConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 15
                    ' Only the ID travels as a parameter; the sort is part of the statement text.
                    cmd.Parameters.AddWithValue("@SpotlessItemID", guidSpotlessItemID)

                    Using da As New SqlDataAdapter(cmd)
                        tblReturn = New clsRalbetoDtSpotlessItems
                        ' The rows for this ID arrive in the requested order.
                        da.Fill(tblReturn)
                    End Using
                End Using
                cnn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unwrapped.
            Throw
        Catch ex As Exception
            ' Wraps the failure with the original as InnerException.
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.GetDataTable: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)
        End Try

        Return tblReturn
    End Function

    ''' <summary>Loads the SpotlessItems database table into a DataSet.</summary>
    Friend Shared Function GetDataSet() As clsRalbetoDsSpotlessItems
        ' Assigned only after the fill succeeds.
        Dim dsReturn As clsRalbetoDsSpotlessItems

        Try
            Dim strSQL As String
            ' Reads the whole table, with no filter or sort.
            strSQL = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"

            ' Open connection.
            Using cnn As New SqlConnection(Connection.RalbetoConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 15

                    ' Execute query.
                    Using da As New SqlDataAdapter(cmd)
                        dsReturn = New clsRalbetoDsSpotlessItems
                        da.Fill(dsReturn, "SpotlessItems")
                    End Using

                End Using
                cnn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unwrapped.
            Throw
        Catch ex As Exception
            ' Wraps the failure with the original as InnerException.
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.GetDataSet: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)
        End Try

        Return dsReturn
    End Function


    ''' <summary>Loads the SpotlessItems database table into a DataSet, sorted by the ORDER BY.</summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsSpotlessItems
        ' Assigned only after the fill succeeds.
        Dim dsReturn As clsRalbetoDsSpotlessItems

        Try
            ' Sort text is checked before the DataSet is created or a connection opens.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            Dim strSQL As String
            ' The whole table, sorted by OrderByTerm's result, with no WHERE.
            strSQL = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems] ORDER BY " & OrderByTerm(strOrderBy)

            ' Open connection.
            Using cnn As New SqlConnection(Connection.RalbetoConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 15

                    ' Execute query.
                    Using da As New SqlDataAdapter(cmd)
                        dsReturn = New clsRalbetoDsSpotlessItems
                        ' Same table name as GetDataSet, so both results are read the same way.
                        da.Fill(dsReturn, "SpotlessItems")
                    End Using

                End Using
                cnn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unwrapped.
            Throw
        Catch ex As Exception
            ' Wraps the failure with the original as InnerException.
            Throw New ApplicationException("clsRalbetoDbSpotlessItems.GetDataSet: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)
        End Try

        Return dsReturn
    End Function
End Class
