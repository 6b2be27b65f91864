' Reads rows of the PosSpecialProducts table through a caller-supplied SqlConnection and returns
' them as a single typed row, a typed DataTable or a typed DataSet. Every method selects the same
' four columns and runs one SqlCommand with a 30-second timeout through a SqlDataAdapter. That
' adapter's Fill opens a closed connection for the call and closes it again, but leaves an already
' open connection open. Filtered variants turn each SqlParameter name into a column condition
' joined with AND, the Like variants compare string values with LIKE, and the Sort variants append
' an ORDER BY built by OrderByTerm. Failures other than thread aborts reach the caller as an
' ApplicationException with the original exception as InnerException.
Partial Friend NotInheritable Class clsDbPosSpecialProducts

    ''' <summary>
    ''' No WHERE clause is applied, so the result is whichever row the server sends first; with no
    ''' ORDER BY that row can differ between calls. Nothing comes back only for an empty table. A
    ''' call with just a connection binds here rather than to the ParamArray overload, since VB
    ''' prefers the candidate that needs no ParamArray expansion.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsDrPosSpecialProducts

        ' Function returns a single record, using primary key.

        Dim drPosSpecialProducts As clsDrPosSpecialProducts = Nothing

        Try
            ' Set connection and command strings.
            Dim strSql As String = _
                  "SELECT " & _
                  "[SpecialProductID], " & _
                  "[SpecialProductSpecialID], " & _
                  "[SpecialProductProductCode], " & _
                  "[SpecialProductQuantity] " & _
                  "FROM [PosSpecialProducts]"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                ' A read slower than 30 seconds raises a SqlException, which the general Catch
                ' below wraps.
                scCommand.CommandTimeout = 30

                ' Open data adapter.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Fill dataset.
                    Using dtPosSpecialProducts As New clsDtPosSpecialProducts
                        ' Fill opens scConnection if it is closed and closes it afterwards; a
                        ' connection the caller already opened stays open.
                        sdaAdapter.Fill(dtPosSpecialProducts)
                        ' Return DataRow.
                        If dtPosSpecialProducts.Rows.Count > 0 Then
                            ' Only the first row is kept. The temporary table is disposed at End
                            ' Using, but the returned row keeps its values and its link to that
                            ' table.
                            drPosSpecialProducts = dtPosSpecialProducts.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch eA As System.Threading.ThreadAbortException
            ' This Catch sits before the general Catch so a thread abort propagates as itself
            ' instead of being wrapped in an ApplicationException.
            Throw
        Catch eX As Exception
            ' Keeping eX as the inner exception lets callers still reach the SqlException number
            ' and server message behind the combined text.
            Throw New ApplicationException("clsDbPosSpecialProducts.GetDataRow: Error retrieving data from table ""PosSpecialProducts"": " & eX.Message, eX)
        End Try
        ' Nothing here always means no row was found, because every error path leaves through a
        ' Throw before this line.
        Return drPosSpecialProducts

    End Function

    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrPosSpecialProducts

        ' Function returns a single record, according to parameters passed.

        Dim drPosSpecialProducts As clsDrPosSpecialProducts = Nothing

        Try
            ' Set connection and command strings.
            Dim lstConditions As New List(Of String)
            Dim strSql As String = _
                  "SELECT " & _
                  "[SpecialProductID], " & _
                  "[SpecialProductSpecialID], " & _
                  "[SpecialProductProductCode], " & _
                  "[SpecialProductQuantity] " & _
                  "FROM [PosSpecialProducts]"
            ' Loop thru parameters and set WHERE clause.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The leading '@' is required because the same name serves as the SQL placeholder
                ' and, once stripped, as the column name. This check runs inside the Try, so its
                ' exception is caught and wrapped again by the general Catch.
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips every leading and trailing '@', so "@SpecialProductQuantity" becomes
                ' "[SpecialProductQuantity] = @SpecialProductQuantity". Only the value travels as
                ' a parameter, while the name becomes part of the SQL text. A name that is not a
                ' column of the table fails at Fill as a SQL error.
                lstConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            ' Two parameters give " WHERE [SpecialProductSpecialID] = @SpecialProductSpecialID AND
            ' [SpecialProductQuantity] = @SpecialProductQuantity". An empty ParamArray leaves the
            ' list empty, and the WHERE keyword is then skipped.
            If lstConditions.Count > 0 Then strSql &= " WHERE " & Join(lstConditions.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The caller's SqlParameter objects are attached to this command. A SqlParameter
                ' can belong to only one parameter collection, and disposing the command does not
                ' detach it, so each call needs fresh parameter objects.
                scCommand.Parameters.AddRange(aspParams)

                ' Open data adapter.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Fill dataset.
                    Using dtPosSpecialProducts As New clsDtPosSpecialProducts
                        sdaAdapter.Fill(dtPosSpecialProducts)
                        ' Return DataRow.
                        If dtPosSpecialProducts.Rows.Count > 0 Then
                            drPosSpecialProducts = dtPosSpecialProducts.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch eA As System.Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbPosSpecialProducts.GetDataRow: Error retrieving data from table ""PosSpecialProducts"": " & eX.Message, eX)
        End Try
        Return drPosSpecialProducts

    End Function

    Friend Shared Overloads Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrPosSpecialProducts

        ' Function returns a single record, according to parameters passed. String parameters use LIKE comparison.

        Dim drPosSpecialProducts As clsDrPosSpecialProducts = Nothing

        Try
            ' Set connection and command strings.
            Dim lstConditions As New List(Of String)
            Dim strSql As String = _
                  "SELECT " & _
                  "[SpecialProductID], " & _
                  "[SpecialProductSpecialID], " & _
                  "[SpecialProductProductCode], " & _
                  "[SpecialProductQuantity] " & _
                  "FROM [PosSpecialProducts]"
            ' Loop thru parameters and set WHERE clause.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The test reads the runtime type of Value, not the parameter's SqlDbType, so only
                ' a value that actually is a String switches the condition to LIKE.
                If TypeOf spParam.Value Is String Then
                    lstConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If lstConditions.Count > 0 Then strSql &= " WHERE " & Join(lstConditions.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                ' Open data adapter.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Fill dataset.
                    Using dtPosSpecialProducts As New clsDtPosSpecialProducts
                        sdaAdapter.Fill(dtPosSpecialProducts)
                        ' Return DataRow.
                        If dtPosSpecialProducts.Rows.Count > 0 Then
                            ' A pattern can match many rows; only the first is returned, and
                            ' without ORDER BY the server decides which row that is.
                            drPosSpecialProducts = dtPosSpecialProducts.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch eA As System.Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            ' This reader reports errors under the same GetDataRow prefix as the other single-row
            ' readers.
            Throw New ApplicationException("clsDbPosSpecialProducts.GetDataRow: Error retrieving data from table ""PosSpecialProducts"": " & eX.Message, eX)
        End Try
        Return drPosSpecialProducts

    End Function

    ''' <summary>
    ''' The fixed WHERE on SpecialProductID selects only rows carrying the given ID, and Nothing
    ''' means the ID is not in the table.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal guidSpecialProductID As Guid) As clsDrPosSpecialProducts

        ' Function returns a single record, using primary key.

        Dim drPosSpecialProducts As clsDrPosSpecialProducts = Nothing

        Try
            ' Set connection and command strings.
            Dim strSql As String = _
                  "SELECT " & _
                  "[SpecialProductID], " & _
                  "[SpecialProductSpecialID], " & _
                  "[SpecialProductProductCode], " & _
                  "[SpecialProductQuantity] " & _
                  "FROM [PosSpecialProducts] " & _
                  "WHERE [SpecialProductID] = @SpecialProductID"

            ' AddWithValue infers a uniqueidentifier parameter from the Guid argument, so no
            ' SqlDbType has to be set for @SpecialProductID.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' Set filter.
                scCommand.Parameters.AddWithValue("@SpecialProductID", guidSpecialProductID)

                ' Open data adapter.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Fill dataset.
                    Using dtPosSpecialProducts As New clsDtPosSpecialProducts
                        sdaAdapter.Fill(dtPosSpecialProducts)
                        ' Return DataRow.
                        If dtPosSpecialProducts.Rows.Count > 0 Then
                            drPosSpecialProducts = dtPosSpecialProducts.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch eA As System.Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbPosSpecialProducts.GetDataRow: Error retrieving data from table ""PosSpecialProducts"": " & eX.Message, eX)
        End Try
        ' A Nothing result separates "ID not found" from failures, which always arrive as
        ' exceptions.
        Return drPosSpecialProducts

    End Function

    ''' <summary>
    ''' Returns every row in server order. An empty table gives an empty clsDtPosSpecialProducts,
    ''' never Nothing.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsDtPosSpecialProducts

        ' Function returns all records.

        Dim dtPosSpecialProducts As clsDtPosSpecialProducts

        Try
            ' Set connection and command strings.
            Dim strSql As String = _
                  "SELECT " & _
                  "[SpecialProductID], " & _
                  "[SpecialProductSpecialID], " & _
                  "[SpecialProductProductCode], " & _
                  "[SpecialProductQuantity] " & _
                  "FROM [PosSpecialProducts]"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                ' Open data adapter.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Fill dataset.
                    dtPosSpecialProducts = New clsDtPosSpecialProducts
                    ' The table is not in a Using block because it is handed to the caller, who
                    ' then holds and disposes it.
                    sdaAdapter.Fill(dtPosSpecialProducts)
                End Using
            End Using

        Catch eA As System.Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbPosSpecialProducts.GetDataTable: Error retrieving data from table ""PosSpecialProducts"": " & eX.Message, eX)
        End Try
        ' If Fill fails, the Throw leaves before this Return, so a partly filled table never
        ' reaches the caller.
        Return dtPosSpecialProducts

    End Function

    ''' <summary>
    ''' strOrderBy is put into the SQL text as given and must be a valid ORDER BY list, for example
    ''' "[SpecialProductQuantity] DESC". An empty string leaves the rows unsorted.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDtPosSpecialProducts

        ' Function returns all records, sorted by parameters passed.

        Dim dtPosSpecialProducts As clsDtPosSpecialProducts

        ' The ORDER BY keyword is always emitted. OrderByTerm therefore has to return text that
        ' keeps the statement valid for every strOrderBy it accepts. Because it runs inside the
        ' Try, any exception it raises is wrapped like a query error.
        Try
            ' Set connection and command strings.
            Dim strSql As String = _
                  "SELECT " & _
                  "[SpecialProductID], " & _
                  "[SpecialProductSpecialID], " & _
                  "[SpecialProductProductCode], " & _
                  "[SpecialProductQuantity] " & _
                  "FROM [PosSpecialProducts] " & _
                  "ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                ' Open data adapter.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Fill dataset.
                    dtPosSpecialProducts = New clsDtPosSpecialProducts
                    ' Rows enter the table in the order the server sends them, so the requested
                    ' sort shows up directly in Rows order.
                    sdaAdapter.Fill(dtPosSpecialProducts)
                End Using
            End Using

        Catch eA As System.Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            ' This reader uses the GetDataTable prefix, so a logged message reads the same for the
            ' sorted and unsorted table readers.
            Throw New ApplicationException("clsDbPosSpecialProducts.GetDataTable: Error retrieving data from table ""PosSpecialProducts"": " & eX.Message, eX)
        End Try
        Return dtPosSpecialProducts

    End Function

    ''' <summary>
    ''' Returns every row that matches all parameters by equality. With no parameters it returns the
    ''' whole table, though a call with only a connection resolves to the connection-only overload.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPosSpecialProducts

        ' Function returns records according to parameters passed.

        Dim dtPosSpecialProducts As clsDtPosSpecialProducts

        Try
            ' Set connection and command strings.
            Dim lstConditions As New List(Of String)
            Dim strSql As String = _
                  "SELECT " & _
                  "[SpecialProductID], " & _
                  "[SpecialProductSpecialID], " & _
                  "[SpecialProductProductCode], " & _
                  "[SpecialProductQuantity] " & _
                  "FROM [PosSpecialProducts]"
            ' Loop thru parameters and set WHERE clause.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Each condition uses '='; this overload never switches to LIKE, even for String
                ' values.
                lstConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            If lstConditions.Count > 0 Then strSql &= " WHERE " & Join(lstConditions.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' As in the other filtered readers, the parameters now belong to this command and
                ' cannot be added to another one.
                scCommand.Parameters.AddRange(aspParams)

                ' Open data adapter.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Fill dataset.
                    dtPosSpecialProducts = New clsDtPosSpecialProducts
                    sdaAdapter.Fill(dtPosSpecialProducts)
                End Using
            End Using

        Catch eA As System.Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbPosSpecialProducts.GetDataTable: Error retrieving data from table ""PosSpecialProducts"": " & eX.Message, eX)
        End Try
        Return dtPosSpecialProducts

    End Function

    ''' <summary>
    ''' Combines the equality filter of the ParamArray GetDataTable with the sort of
    ''' GetDataTableSort.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPosSpecialProducts

        ' Function returns records according to parameters passed.

        Dim dtPosSpecialProducts As clsDtPosSpecialProducts

        Try
            ' Set connection and command strings.
            Dim lstConditions As New List(Of String)
            Dim strSql As String = _
                  "SELECT " & _
                  "[SpecialProductID], " & _
                  "[SpecialProductSpecialID], " & _
                  "[SpecialProductProductCode], " & _
                  "[SpecialProductQuantity] " & _
                  "FROM [PosSpecialProducts]"
            ' Loop thru parameters and set WHERE and ORDER BY clauses.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            If lstConditions.Count > 0 Then strSql &= " WHERE " & Join(lstConditions.ToArray, " AND ")
            ' The ORDER BY is appended only after the WHERE clause is built, because SQL requires
            ' that order. Swapping the two steps would put the conditions after the sort, and the
            ' statement would fail at Fill.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                ' Open data adapter.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Fill dataset.
                    dtPosSpecialProducts = New clsDtPosSpecialProducts
                    sdaAdapter.Fill(dtPosSpecialProducts)
                End Using
            End Using

        Catch eA As System.Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbPosSpecialProducts.GetDataTable: Error retrieving data from table ""PosSpecialProducts"": " & eX.Message, eX)
        End Try
        Return dtPosSpecialProducts

    End Function

    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPosSpecialProducts

        ' Function returns records according to parameters passed. String parameters use LIKE comparison.

        Dim dtPosSpecialProducts As clsDtPosSpecialProducts

        Try
            ' Set connection and command strings.
            Dim lstConditions As New List(Of String)
            Dim strSql As String = _
                  "SELECT " & _
                  "[SpecialProductID], " & _
                  "[SpecialProductSpecialID], " & _
                  "[SpecialProductProductCode], " & _
                  "[SpecialProductQuantity] " & _
                  "FROM [PosSpecialProducts]"
            ' Loop thru parameters and set WHERE clause.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A parameter whose Value is Nothing or DBNull is not a String here, so it falls
                ' to the '=' branch.
                If TypeOf spParam.Value Is String Then
                    lstConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            ' With no parameters the WHERE keyword is skipped and every row is returned, whatever
            ' the Like naming suggests.
            If lstConditions.Count > 0 Then strSql &= " WHERE " & Join(lstConditions.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                ' Open data adapter.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Fill dataset.
                    dtPosSpecialProducts = New clsDtPosSpecialProducts
                    sdaAdapter.Fill(dtPosSpecialProducts)
                End Using
            End Using

        Catch eA As System.Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbPosSpecialProducts.GetDataTable: Error retrieving data from table ""PosSpecialProducts"": " & eX.Message, eX)
        End Try
        Return dtPosSpecialProducts

    End Function

    ''' <summary>
    ''' Applies the same LIKE rules as GetDataTableLike, then sorts through OrderByTerm.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPosSpecialProducts

        ' Function returns records according to parameters passed. String parameters use LIKE comparison.

        Dim dtPosSpecialProducts As clsDtPosSpecialProducts

        Try
            ' Set connection and command strings.
            Dim lstConditions As New List(Of String)
            Dim strSql As String = _
                  "SELECT " & _
                  "[SpecialProductID], " & _
                  "[SpecialProductSpecialID], " & _
                  "[SpecialProductProductCode], " & _
                  "[SpecialProductQuantity] " & _
                  "FROM [PosSpecialProducts]"
            ' Loop thru parameters and set WHERE and ORDER BY clauses.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If lstConditions.Count > 0 Then strSql &= " WHERE " & Join(lstConditions.ToArray, " AND ")
            ' Adding the sort after the WHERE clause keeps the statement in valid SELECT … WHERE …
            ' ORDER BY form, even when no conditions were added.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                ' Open data adapter.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Fill dataset.
                    dtPosSpecialProducts = New clsDtPosSpecialProducts
                    sdaAdapter.Fill(dtPosSpecialProducts)
                End Using
            End Using

        Catch eA As System.Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbPosSpecialProducts.GetDataTable: Error retrieving data from table ""PosSpecialProducts"": " & eX.Message, eX)
        End Try
        Return dtPosSpecialProducts

    End Function

    ''' <summary>
    ''' Uses the same ID filter as the Guid GetDataRow overload but returns the whole result table,
    ''' so a missing ID yields an empty table instead of Nothing.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal guidSpecialProductID As Guid) As clsDtPosSpecialProducts

        ' Function returns records according to parameters passed.

        Dim dtPosSpecialProducts As clsDtPosSpecialProducts

        Try
            ' Set connection and command strings.
            Dim strSql As String = _
                  "SELECT " & _
                  "[SpecialProductID], " & _
                  "[SpecialProductSpecialID], " & _
                  "[SpecialProductProductCode], " & _
                  "[SpecialProductQuantity] " & _
                  "FROM [PosSpecialProducts] " & _
                  "WHERE [SpecialProductID] = @SpecialProductID"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' Set filter.
                scCommand.Parameters.AddWithValue("@SpecialProductID", guidSpecialProductID)

                ' Open data adapter.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Fill dataset.
                    dtPosSpecialProducts = New clsDtPosSpecialProducts
                    sdaAdapter.Fill(dtPosSpecialProducts)
                End Using
            End Using

        Catch eA As System.Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbPosSpecialProducts.GetDataTable: Error retrieving data from table ""PosSpecialProducts"": " & eX.Message, eX)
        End Try
        Return dtPosSpecialProducts

    End Function

    ''' <summary>
    ''' The ID filter and the ORDER BY are built in one expression before the command exists. An
    ''' exception from OrderByTerm therefore surfaces wrapped, with no query sent.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal guidSpecialProductID As Guid) As clsDtPosSpecialProducts

        ' Function returns records according to parameters passed.

        Dim dtPosSpecialProducts As clsDtPosSpecialProducts

        Try
            ' Set connection and command strings.
            Dim strSql As String = _
                  "SELECT " & _
                  "[SpecialProductID], " & _
                  "[SpecialProductSpecialID], " & _
                  "[SpecialProductProductCode], " & _
                  "[SpecialProductQuantity] " & _
                  "FROM [PosSpecialProducts] " & _
                  "WHERE [SpecialProductID] = @SpecialProductID" & _
                  " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' Set filter.
                scCommand.Parameters.AddWithValue("@SpecialProductID", guidSpecialProductID)

                ' Open data adapter.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Fill dataset.
                    dtPosSpecialProducts = New clsDtPosSpecialProducts
                    sdaAdapter.Fill(dtPosSpecialProducts)
                End Using
            End Using

        Catch eA As System.Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbPosSpecialProducts.GetDataTable: Error retrieving data from table ""PosSpecialProducts"": " & eX.Message, eX)
        End Try
        Return dtPosSpecialProducts

    End Function

    ''' <summary>
    ''' Loads every row into a new clsDsPosSpecialProducts instead of a standalone table. Callers
    ''' then reach the rows through the DataSet's "PosSpecialProducts" table.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsPosSpecialProducts

        ' Function returns all records.

        Dim dsPosSpecialProducts As clsDsPosSpecialProducts

        Try
            ' Set connection and command strings.
            Dim strSql As String = _
                  "SELECT " & _
                  "[SpecialProductID], " & _
                  "[SpecialProductSpecialID], " & _
                  "[SpecialProductProductCode], " & _
                  "[SpecialProductQuantity] " & _
                  "FROM [PosSpecialProducts]"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                ' Open data adapter.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Fill dataset.
                    dsPosSpecialProducts = New clsDsPosSpecialProducts
                    ' With no table mappings, Fill writes into the DataSet table named
                    ' "PosSpecialProducts", reusing it if the DataSet already defines one and
                    ' otherwise creating it. Changing this string changes which table receives the
                    ' rows.
                    sdaAdapter.Fill(dsPosSpecialProducts, "PosSpecialProducts")
                End Using
            End Using

        Catch eA As System.Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbPosSpecialProducts.GetDataSet: Error retrieving data from table ""PosSpecialProducts"": " & eX.Message, eX)
        End Try
        ' As with the table readers, a failed Fill never returns a partly loaded DataSet, because
        ' the Throw leaves first.
        Return dsPosSpecialProducts

    End Function

    ''' <summary>
    ''' Loads the sorted result into a new clsDsPosSpecialProducts.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDsPosSpecialProducts

        ' Function returns all records, sorted by parameters passed.

        Dim dsPosSpecialProducts As clsDsPosSpecialProducts

        Try
            ' Set connection and command strings.
            Dim strSql As String = _
                  "SELECT " & _
                  "[SpecialProductID], " & _
                  "[SpecialProductSpecialID], " & _
                  "[SpecialProductProductCode], " & _
                  "[SpecialProductQuantity] " & _
                  "FROM [PosSpecialProducts] " & _
                  "ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                ' Open data adapter.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Fill dataset.
                    dsPosSpecialProducts = New clsDsPosSpecialProducts
                    ' Rows land in the "PosSpecialProducts" table in ORDER BY order, which is the
                    ' same target table the unsorted GetDataSet uses.
                    sdaAdapter.Fill(dsPosSpecialProducts, "PosSpecialProducts")
                End Using
            End Using

        Catch eA As System.Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            ' Sorted and unsorted DataSet readers share this GetDataSet message prefix.
            Throw New ApplicationException("clsDbPosSpecialProducts.GetDataSet: Error retrieving data from table ""PosSpecialProducts"": " & eX.Message, eX)
        End Try
        Return dsPosSpecialProducts

    End Function

    ''' <summary>
    ''' Loads only the rows matching every parameter by equality into a new DataSet. An empty
    ''' ParamArray loads the whole table.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosSpecialProducts

        ' Function returns records according to parameters passed.

        Dim dsPosSpecialProducts As clsDsPosSpecialProducts

        Try
            ' Set connection and command strings.
            Dim lstConditions As New List(Of String)
            Dim strSql As String = _
                  "SELECT " & _
                  "[SpecialProductID], " & _
                  "[SpecialProductSpecialID], " & _
                  "[SpecialProductProductCode], " & _
                  "[SpecialProductQuantity] " & _
                  "FROM [PosSpecialProducts]"
            ' Loop thru parameters and set WHERE clause.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The same '@' rule as the other filtered readers applies. A bad name aborts the
                ' call before any SQL is sent.
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            ' An empty ParamArray skips WHERE, so the DataSet receives every row.
            If lstConditions.Count > 0 Then strSql &= " WHERE " & Join(lstConditions.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The parameters stay attached to this command after it is disposed, so they
                ' cannot be passed to a later call.
                scCommand.Parameters.AddRange(aspParams)

                ' Open data adapter.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Fill dataset.
                    dsPosSpecialProducts = New clsDsPosSpecialProducts
                    sdaAdapter.Fill(dsPosSpecialProducts, "PosSpecialProducts")
                End Using
            End Using

        Catch eA As System.Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbPosSpecialProducts.GetDataSet: Error retrieving data from table ""PosSpecialProducts"": " & eX.Message, eX)
        End Try
        Return dsPosSpecialProducts

    End Function

    ''' <summary>
    ''' Combines the equality filter of the ParamArray GetDataSet with the sort of GetDataSetSort,
    ''' in a single query.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosSpecialProducts

        ' Function returns records according to parameters passed.

        Dim dsPosSpecialProducts As clsDsPosSpecialProducts

        Try
            ' Set connection and command strings.
            Dim lstConditions As New List(Of String)
            Dim strSql As String = _
                  "SELECT " & _
                  "[SpecialProductID], " & _
                  "[SpecialProductSpecialID], " & _
                  "[SpecialProductProductCode], " & _
                  "[SpecialProductQuantity] " & _
                  "FROM [PosSpecialProducts]"
            ' Loop thru parameters and set WHERE and ORDER BY clauses.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' A parameter name such as "@SpecialProductQuantity" both picks the column and
                ' names the placeholder.
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            If lstConditions.Count > 0 Then strSql &= " WHERE " & Join(lstConditions.ToArray, " AND ")
            ' Appending ORDER BY after the optional WHERE keeps the statement valid with or
            ' without conditions.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                ' Open data adapter.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Fill dataset.
                    dsPosSpecialProducts = New clsDsPosSpecialProducts
                    ' The filtered, sorted rows go into the same "PosSpecialProducts" table name
                    ' as every other DataSet reader here, so callers read all of them the same
                    ' way.
                    sdaAdapter.Fill(dsPosSpecialProducts, "PosSpecialProducts")
                End Using
            End Using

        Catch eA As System.Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsDbPosSpecialProducts.GetDataSet: Error retrieving data from table ""PosSpecialProducts"": " & eX.Message, eX)
        End Try
        ' The caller receives a DataSet whose "PosSpecialProducts" table may be empty but is never
        ' Nothing on success.
        Return dsPosSpecialProducts

    End Function

End Class
