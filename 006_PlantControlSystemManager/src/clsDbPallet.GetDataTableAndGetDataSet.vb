' Reads rows of the Pallet table into either a new clsDtPallet or a new clsDsPallet, through a
' family of Shared functions that differ only in how they filter and sort. Each function builds
' one SELECT of the same 18 columns. It may add a WHERE clause built from the names of the
' caller's SqlParameter objects, or from a pallet ID, and may append an ORDER BY term produced by
' OrderByTerm. It then opens its own connection from Connection.PcsConnectionString and fills the
' result with a SqlDataAdapter. No state is kept between calls, and any failure other than a
' thread abort reaches the caller as an ApplicationException wrapping the original error.
Option Strict Off
Option Explicit On

Imports PlantControlSystemManager.modGlobals.Connection
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPallet

	#Region "Routines to get data from database" 

    ''' <summary>
    ''' Returns the Pallet rows that match every supplied parameter by equality, ordered by the term
    ''' OrderByTerm builds from strOrderBy. With no parameters the WHERE clause is left out, so all
    ''' rows come back in that order. The caller's SqlParameter objects are attached to the command
    ''' itself, and ADO.NET lets a parameter belong to only one command's collection at a time. So a
    ''' caller should pass fresh SqlParameter objects to each call rather than reusing them.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtPallet
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstFilter As New List(Of String)

            ' The same column list is repeated word for word in every query in this partial class.
            ' A column added to or dropped from the table has to be changed in each copy.
            strSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            For Each aspParam In aspParams
                ' The text after '@' becomes the column name. Without the prefix, the clause would
                ' read "[name] = name", comparing the column with itself instead of with the
                ' parameter. Such names are therefore rejected before any SQL is sent.
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Example: a parameter named "@fldPalletState" yields "[fldPalletState] =
                ' @fldPalletState". Trim strips '@' from both ends, and the string "@" is accepted
                ' as a Char only because Option Strict is Off. The name goes straight into the SQL
                ' text, so it must be an exact Pallet column name. An unknown column makes the
                ' server reject the query, which surfaces as the wrapped exception below.
                lstFilter.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
            Next

            If lstFilter.Count > 0 Then
                ' The clauses are joined with AND, so a row must satisfy every parameter. For
                ' example, two parameters give "WHERE [a] = @a AND [b] = @b".
                strSQL = strSQL & " WHERE " & Join(lstFilter.ToArray(), " AND ")
            End If

            ' strOrderBy is pasted in as SQL text, not as a parameter.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            ' A new connection is made for each call. The Using blocks dispose the connection,
            ' command and adapter even when Fill throws. In that case the explicit Close below is
            ' skipped, and disposal is what closes the connection.
            Using sqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    ' The query must finish within 30 seconds, or SqlClient raises a timeout that
                    ' the general catch below wraps.
                    sqlCommand.CommandTimeout = 30
                    ' AddRange binds the caller's objects by name to the placeholders written into
                    ' the WHERE clause above. Because both come from the same names, every
                    ' placeholder has a matching parameter.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        ' Assigning to the function name sets the return value. The caller
                        ' receives the table only when Fill completes, because any exception turns
                        ' the call into a throw.
                        GetDataTableSort = New clsDtPallet()
                        sqlDataAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is passed on unchanged, so it is not reported as a data-access error.
            Throw
        Catch ex As System.Exception
            ' Every other failure is wrapped in an ApplicationException, including the missing-'@'
            ' exception thrown above. Its message carries the original text, and its
            ' InnerException keeps the original error and type.
            Throw New System.ApplicationException("clsDbPallet.GetDataTable: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Overloads Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtPallet
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstFilter As New List(Of String)

            strSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on the parameter's
                ' SqlDbType. A String value gets LIKE. A number, a date, DBNull or Nothing gets
                ' "=". For example, "@fldPalletQuantity" with value 5 yields "[fldPalletQuantity]
                ' = @fldPalletQuantity".
                If TypeOf aspParam.Value Is String Then
                    lstFilter.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstFilter.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
                End If
            Next

            If lstFilter.Count > 0 Then
                ' A mix of string and non-string parameters is still joined with AND. For example,
                ' "[fldPalletBatchNo] LIKE @fldPalletBatchNo AND [fldPalletQuantity] =
                ' @fldPalletQuantity" requires both to hold.
                strSQL = strSQL & " WHERE " & Join(lstFilter.ToArray(), " AND ")
            End If

            Using sqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' The same parameter object fills either a LIKE placeholder or an "="
                    ' placeholder; only the clause text differs.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataTableLike = New clsDtPallet()
                        sqlDataAdapter.Fill(GetDataTableLike)
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbPallet.GetDataTable: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE-or-equality filter of GetDataTableLike with the ordering of
    ''' GetDataTableSort. With no parameters it returns every row, sorted.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtPallet
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstFilter As New List(Of String)

            strSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    lstFilter.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstFilter.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
                End If
            Next

            If lstFilter.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstFilter.ToArray(), " AND ")
            End If

            ' The ORDER BY is appended only after the WHERE clause has been added, because SQL
            ' requires WHERE to come before ORDER BY.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataTableLikeSort = New clsDtPallet()
                        sqlDataAdapter.Fill(GetDataTableLikeSort)
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbPallet.GetDataTable: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows whose fldPalletID equals the given value, in no particular order. An ID
    ''' with no matching row gives an empty table, not Nothing and not an error.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(ByVal lngfldPalletID As Long) As clsDtPallet
        Try
            Dim strSQL As String

            ' The placeholder is fixed in the text, so the single parameter added below must use
            ' exactly the name "@fldPalletID".
            strSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet] WHERE [fldPalletID] = @fldPalletID"

            Using sqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the .NET Long, so the value is sent as
                    ' bigint.
                    sqlCommand.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataTable = New clsDtPallet()
                        sqlDataAdapter.Fill(GetDataTable)
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbPallet.GetDataTable: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Does the ID lookup of GetDataTable with ordering added. A numeric second argument selects
    ''' this overload, while one or more SqlParameter objects select the ParamArray
    ''' GetDataTableSort.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldPalletID As Long) As clsDtPallet
        Try
            Dim strSQL As String

            ' Here the ORDER BY follows the fixed WHERE directly in one string. The term from
            ' OrderByTerm is the only part of this statement not written in the code.
            strSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet] WHERE [fldPalletID] = @fldPalletID ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataTableSort = New clsDtPallet()
                        ' Fill adds the matching rows to the new table. Its return value, the
                        ' number of rows, is not used.
                        sqlDataAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbPallet.GetDataTable: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Returns every Pallet row inside a new clsDsPallet, unfiltered and unsorted. A call with no
    ''' arguments resolves to this overload rather than the ParamArray GetDataSet, because Visual
    ''' Basic prefers a candidate that needs no ParamArray expansion.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsPallet
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            Using sqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    ' The query has no placeholders, so no parameters are added.
                    sqlCommand.CommandTimeout = 30

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataSet = New clsDsPallet
                        ' Passing a table name makes Fill put the rows into the dataset's table
                        ' named "Pallet", creating a table of that name if the dataset has none.
                        ' Every dataset variant here uses the same name, so callers read the
                        ' result the same way whichever overload they call.
                        sqlDataAdapter.Fill(GetDataSet, "Pallet")
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbPallet.GetDataSet: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows in the order given by OrderByTerm(strOrderBy). It is the only sorted
    ''' variant with no filter at all.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsPallet
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet] ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataSetSort = New clsDsPallet
                        sqlDataAdapter.Fill(GetDataSetSort, "Pallet")
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbPallet.GetDataSet: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The dataset counterpart of the equality filter, following the same '@' and column-name rules
    ''' as GetDataTableSort. It is reached when one or more SqlParameter objects, or an explicit
    ''' array, are passed.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsPallet
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstFilter As New List(Of String)

            strSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Every value here is compared with "=", even a string. So '%' or '_' in a value
                ' is matched as ordinary text, not as a wildcard.
                lstFilter.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
            Next

            If lstFilter.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstFilter.ToArray(), " AND ")
            End If

            Using sqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' As in the table variants, the caller's parameter objects become owned by
                    ' this command's collection for the rest of their life.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataSet = New clsDsPallet()
                        ' The result is the same as the table form but wrapped in a dataset, with
                        ' the rows in its "Pallet" table.
                        sqlDataAdapter.Fill(GetDataSet, "Pallet")
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbPallet.GetDataSet: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equality-filtered rows in a dataset, ordered by OrderByTerm(strOrderBy). With no parameters
    ''' it returns the same rows as GetDataSetSort(strOrderBy) with only the order term.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsPallet
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstFilter As New List(Of String)

            strSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                lstFilter.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
            Next

            If lstFilter.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstFilter.ToArray(), " AND ")
            End If

            ' Appended after the WHERE clause for the same reason as in the table variants.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataSetSort = New clsDsPallet()
                        sqlDataAdapter.Fill(GetDataSetSort, "Pallet")
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbPallet.GetDataSet: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The dataset counterpart of GetDataTableLike. String values are matched with LIKE and
    ''' everything else with "=", and the rows come back unsorted in the "Pallet" table.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsPallet
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstFilter As New List(Of String)

            strSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The same runtime-type test on Value as in the table variants decides between
                ' LIKE and "=".
                If TypeOf aspParam.Value Is String Then
                    lstFilter.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstFilter.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
                End If
            Next

            If lstFilter.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstFilter.ToArray(), " AND ")
            End If

            Using sqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataSetLike = New clsDsPallet()
                        sqlDataAdapter.Fill(GetDataSetLike, "Pallet")
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbPallet.GetDataSet: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The dataset counterpart of GetDataTableLikeSort. It filters with LIKE or "=" per parameter,
    ''' then orders by the OrderByTerm result.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsPallet
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstFilter As New List(Of String)

            strSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    lstFilter.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstFilter.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
                End If
            Next

            If lstFilter.Count > 0 Then
                ' With no parameters the WHERE is skipped, and the query goes straight from FROM
                ' [Pallet] to ORDER BY.
                strSQL = strSQL & " WHERE " & Join(lstFilter.ToArray(), " AND ")
            End If

            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataSetLikeSort = New clsDsPallet()
                        sqlDataAdapter.Fill(GetDataSetLikeSort, "Pallet")
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbPallet.GetDataSet: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Looks up rows by pallet ID into a dataset's "Pallet" table. A missing ID leaves that table
    ''' empty rather than failing.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal lngfldPalletID As Long) As clsDsPallet
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet] WHERE [fldPalletID] = @fldPalletID"

            Using sqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' The ID is sent as a bigint parameter inferred from the Long. The value is
                    ' never placed in the SQL text.
                    sqlCommand.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataSet = New clsDsPallet()
                        sqlDataAdapter.Fill(GetDataSet, "Pallet")
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbPallet.GetDataSet: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Does the ID lookup of GetDataSet with ordering added. As with the table form, a numeric
    ''' second argument picks this overload over the ParamArray GetDataSetSort.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldPalletID As Long) As clsDsPallet
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet] WHERE [fldPalletID] = @fldPalletID ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataSetSort = New clsDsPallet()
                        ' The rows land in the "Pallet" table of the new dataset, ordered as the
                        ' ORDER BY term sets.
                        sqlDataAdapter.Fill(GetDataSetSort, "Pallet")
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            ' The message names GetDataSet for every dataset variant. The InnerException shows the
            ' actual cause of the failure.
            Throw New System.ApplicationException("clsDbPallet.GetDataSet: Error retrieving data from table ""Pallet"": " & ex.Message, ex)
        End Try
    End Function

    #End Region

End Class
