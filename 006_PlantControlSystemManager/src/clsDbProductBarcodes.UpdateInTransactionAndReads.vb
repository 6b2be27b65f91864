' Reads and updates rows of the ProductBarcodes table, using the pair fldProductCode and
' fldProductAltBarcodes as the key. Every read opens its own connection from
' modGlobals.Connection.PcsConnectionString and builds a SELECT of the same four columns. It then
' fills a typed table or data set, and the single-row reads return only the first filled row.
' Filters passed as SqlParameter arrays become WHERE terms named after each parameter without its
' '@', joined with AND; the Like variants switch string-valued terms to LIKE. Update alone runs on
' a connection and transaction supplied by the caller.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductBarcodes

#Region "Update Methods"

    ''' <summary>
    ''' Runs inside the caller's open connection and transaction and neither commits nor rolls back,
    ''' so the change becomes permanent only when the caller commits. The two key arguments locate
    ''' the row, and each extra parameter names one column to set, its name minus the leading '@'
    ''' being the column name.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String, ByVal lngfldProductAltBarcodes As Long, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSql As String
        Dim alsFields As New List(Of String)

        Try

            ' Each parameter turns into one SET term: for example, a parameter named
            ' @fldProductAltSupplier yields "[fldProductAltSupplier] = @fldProductAltSupplier".
            ' The name is pasted into the SQL text as written, so it must match a real column.
            For Each spParam As SqlParameter In aspParams
                ' A name without '@' would yield a term like "[x] = x", a column on the right side
                ' instead of a placeholder, so it is rejected before any SQL is sent.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    alsFields.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' With no extra parameters the SET list is empty, the server rejects the statement,
            ' and the error reaches the caller as an ApplicationException. The WHERE placeholders
            ' are filled from the two key arguments, not from aspParams.
            strSql = "UPDATE [ProductBarcodes]" & " SET " & String.Join(", ", alsFields.ToArray()) & " WHERE [fldProductCode] = @fldProductCode AND [fldProductAltBarcodes] = @fldProductAltBarcodes"
            ' The transaction must be passed because SqlClient refuses to execute a command on a
            ' connection with a pending local transaction unless the command is enlisted in it.
            Using scmdUpdate As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' Thirty seconds is the SqlCommand default, set here explicitly as in every method
                ' below.
                scmdUpdate.CommandTimeout = 30
                ' The key types are declared explicitly as VarChar and BigInt instead of being
                ' inferred from the .NET values.
                scmdUpdate.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                scmdUpdate.Parameters.Add("@fldProductAltBarcodes", SqlDbType.BigInt).Value = lngfldProductAltBarcodes
                ' The caller's parameters are bound by name, so their position after the key
                ' parameters in the collection does not matter.
                scmdUpdate.Parameters.AddRange(aspParams)
                ' The affected-row count is discarded, so a key pair that matches no row completes
                ' without any error.
                scmdUpdate.ExecuteNonQuery()
            End Using


        Catch exp As Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort is not disguised as a data error; the runtime
            ' would re-raise it at the end of the catch block in any case.
            Throw
        Catch exp As Exception
            ' The wrapper adds the method and table name, and the inner exception keeps the
            ' original SqlException or validation error for diagnosis.
            Throw New ApplicationException("clsDbProductBarcodes.Update: Error updating record in table ""ProductBarcodes"": " & exp.Message, exp)
        End Try

    End Sub

#End Region

#Region "GetDataRow Methods"

    ''' <summary>
    ''' Returns the first row of the unfiltered SELECT, or Nothing when the table is empty. Without
    ''' ORDER BY, SQL Server guarantees no row order, so which row comes first is not fixed.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDbProductBarcodes.clsDrProductBarcodes
        Dim objProductBarcodes As clsDbProductBarcodes.clsDrProductBarcodes = Nothing
        Dim strSql As String

        Try
            strSql = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes]"
            ' A fresh connection per call means this read runs outside any transaction a caller
            ' holds open for Update.
            Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdSelect As New SqlClient.SqlCommand(strSql, scnConnection)
                    scmdSelect.CommandTimeout = 30
                    Using sdaSearch As New SqlClient.SqlDataAdapter(scmdSelect)
                        Using objData As New clsDbProductBarcodes.clsDtProductBarcodes
                            ' Fill loads every selected row into memory even though only the first
                            ' one is kept.
                            sdaSearch.Fill(objData)
                            ' An empty result leaves objProductBarcodes at Nothing, which is what
                            ' the caller receives; otherwise the first row is cast to the typed
                            ' row class.
                            If objData.Rows.Count > 0 Then
                                objProductBarcodes = CType(objData.Rows(0), clsDbProductBarcodes.clsDrProductBarcodes)
                            End If
                        End Using
                    End Using
                End Using
                ' Close ends the connection before End Using disposes it; calling both is allowed.
                scnConnection.Close()
            End Using


        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataRow: Error retrieving data from table ""ProductBarcodes"": " & exp.Message, exp)
        End Try

        Return objProductBarcodes

    End Function

    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDbProductBarcodes.clsDrProductBarcodes
        Dim objProductBarcodes As clsDbProductBarcodes.clsDrProductBarcodes = Nothing
        Dim strSql As String
        Dim alsParams As New List(Of String)

        Try
            strSql = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Trim removes '@' from both ends of the parameter name to form the bracketed
                    ' column name.
                    alsParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' The WHERE clause is added only when at least one filter exists, so an empty array
            ' returns the first row of the whole table.
            If alsParams.Count > 0 Then
                ' Join here is the Visual Basic string Join, taking the array first and the
                ' delimiter second.
                strSql &= " WHERE " & Join(alsParams.ToArray(), " AND ")
            End If
            Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdSelect As New SqlClient.SqlCommand(strSql, scnConnection)
                    scmdSelect.CommandTimeout = 30
                    ' The same SqlParameter objects whose names built the WHERE text now supply
                    ' its values, so every placeholder has a matching value.
                    scmdSelect.Parameters.AddRange(aspParams)
                    Using sdaSearch As New SqlClient.SqlDataAdapter(scmdSelect)
                        Using objData As New clsDbProductBarcodes.clsDtProductBarcodes
                            sdaSearch.Fill(objData)
                            If objData.Rows.Count > 0 Then
                                objProductBarcodes = CType(objData.Rows(0), clsDbProductBarcodes.clsDrProductBarcodes)
                            End If
                        End Using
                    End Using
                End Using
                scnConnection.Close()
            End Using


        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataRow: Error retrieving data from table ""ProductBarcodes"": " & exp.Message, exp)
        End Try

        Return objProductBarcodes

    End Function

    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDbProductBarcodes.clsDrProductBarcodes
        Dim objProductBarcodes As clsDbProductBarcodes.clsDrProductBarcodes = Nothing
        Dim strSql As String
        Dim alsParams As New List(Of String)

        Try
            strSql = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The test is on the runtime type of Value, not on SqlDbType, so a parameter
                    ' declared VarChar whose Value is still unset falls to the equality branch.
                    If TypeOf spParam.Value Is String Then
                        alsParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        alsParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            If alsParams.Count > 0 Then
                strSql &= " WHERE " & Join(alsParams.ToArray(), " AND ")
            End If
            Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdSelect As New SqlClient.SqlCommand(strSql, scnConnection)
                    scmdSelect.CommandTimeout = 30
                    scmdSelect.Parameters.AddRange(aspParams)
                    Using sdaSearch As New SqlClient.SqlDataAdapter(scmdSelect)
                        Using objData As New clsDbProductBarcodes.clsDtProductBarcodes
                            sdaSearch.Fill(objData)
                            If objData.Rows.Count > 0 Then
                                objProductBarcodes = CType(objData.Rows(0), clsDbProductBarcodes.clsDrProductBarcodes)
                            End If
                        End Using
                    End Using
                End Using
                scnConnection.Close()
            End Using


        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataRow: Error retrieving data from table ""ProductBarcodes"": " & exp.Message, exp)
        End Try

        Return objProductBarcodes

    End Function

    ''' <summary>
    ''' Looks up rows by both key columns and returns the first. AddWithValue infers NVarChar for
    ''' the String and BigInt for the Long, whereas Update declares the code as VarChar.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal strfldProductCode As String, ByVal lngfldProductAltBarcodes As Long) As clsDbProductBarcodes.clsDrProductBarcodes
        Dim objProductBarcodes As clsDbProductBarcodes.clsDrProductBarcodes = Nothing
        Dim strSql As String

        Try
            strSql = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes] WHERE [fldProductCode] = @fldProductCode AND [fldProductAltBarcodes] = @fldProductAltBarcodes"
            Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdSelect As New SqlClient.SqlCommand(strSql, scnConnection)
                    scmdSelect.CommandTimeout = 30
                    ' Names given here must match the placeholders in strSql exactly, including
                    ' the '@'.
                    scmdSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    scmdSelect.Parameters.AddWithValue("@fldProductAltBarcodes", lngfldProductAltBarcodes)
                    Using sdaSearch As New SqlClient.SqlDataAdapter(scmdSelect)
                        Using objData As New clsDbProductBarcodes.clsDtProductBarcodes
                            sdaSearch.Fill(objData)
                            ' No match returns Nothing; if several rows share the key pair, only
                            ' the first is returned.
                            If objData.Rows.Count > 0 Then
                                objProductBarcodes = CType(objData.Rows(0), clsDbProductBarcodes.clsDrProductBarcodes)
                            End If
                        End Using
                    End Using
                End Using
                scnConnection.Close()
            End Using


        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataRow: Error retrieving data from table ""ProductBarcodes"": " & exp.Message, exp)
        End Try

        Return objProductBarcodes

    End Function

#End Region

#Region "GetDataTable Methods"

    ''' <summary>
    ''' Returns every row of the table. On success the result is never Nothing: an empty table
    ''' yields a typed table with no rows.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDbProductBarcodes.clsDtProductBarcodes
        Dim objProductBarcodes As clsDbProductBarcodes.clsDtProductBarcodes
        Dim strSql As String

        Try
            strSql = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes]"
            Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdSelect As New SqlClient.SqlCommand(strSql, scnConnection)
                    scmdSelect.CommandTimeout = 30
                    Using sdaSearch As New SqlClient.SqlDataAdapter(scmdSelect)
                        ' The table is created inside the Using blocks but not disposed, since it
                        ' passes to the caller.
                        objProductBarcodes = New clsDbProductBarcodes.clsDtProductBarcodes
                        sdaSearch.Fill(objProductBarcodes)
                    End Using
                End Using
                scnConnection.Close()
            End Using


        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataTable: Error retrieving data from table ""ProductBarcodes"": " & exp.Message, exp)
        End Try

        Return objProductBarcodes

    End Function

    ''' <summary>
    ''' strOrderBy is inserted as SQL text, not as a parameter, so it must be an ORDER BY list the
    ''' server accepts, such as "[fldProductAltBarcodes] DESC". An empty string leaves the rows
    ''' unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDbProductBarcodes.clsDtProductBarcodes
        Dim objProductBarcodes As clsDbProductBarcodes.clsDtProductBarcodes
        Dim strSql As String

        Try
            ' ORDER BY is always emitted here, so whatever OrderByTerm returns must form a
            ' complete ordering expression on its own.
            strSql = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes] ORDER BY " & OrderByTerm(strOrderBy)
            Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdSelect As New SqlClient.SqlCommand(strSql, scnConnection)
                    scmdSelect.CommandTimeout = 30
                    Using sdaSearch As New SqlClient.SqlDataAdapter(scmdSelect)
                        objProductBarcodes = New clsDbProductBarcodes.clsDtProductBarcodes
                        sdaSearch.Fill(objProductBarcodes)
                    End Using
                End Using
                scnConnection.Close()
            End Using


        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataTable: Error retrieving data from table ""ProductBarcodes"": " & exp.Message, exp)
        End Try

        Return objProductBarcodes

    End Function

    ''' <summary>
    ''' Returns all rows that equal every given parameter. An empty array returns the whole table,
    ''' the same as the parameterless GetDataTable.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDbProductBarcodes.clsDtProductBarcodes
        Dim objProductBarcodes As clsDbProductBarcodes.clsDtProductBarcodes
        Dim strSql As String
        Dim alsParams As New List(Of String)

        Try
            strSql = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    alsParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If alsParams.Count > 0 Then
                strSql &= " WHERE " & Join(alsParams.ToArray(), " AND ")
            End If
            Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdSelect As New SqlClient.SqlCommand(strSql, scnConnection)
                    scmdSelect.CommandTimeout = 30
                    ' Parameters are attached only after the WHERE text is built from their names,
                    ' so names and placeholders stay in step.
                    scmdSelect.Parameters.AddRange(aspParams)
                    Using sdaSearch As New SqlClient.SqlDataAdapter(scmdSelect)
                        objProductBarcodes = New clsDbProductBarcodes.clsDtProductBarcodes
                        sdaSearch.Fill(objProductBarcodes)
                    End Using
                End Using
                scnConnection.Close()
            End Using


        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataTable: Error retrieving data from table ""ProductBarcodes"": " & exp.Message, exp)
        End Try

        Return objProductBarcodes

    End Function

    ''' <summary>
    ''' Combines the equality filter of the filtered GetDataTable with the ordering of
    ''' GetDataTableSort. strOrderBy comes first because a ParamArray must be the last parameter.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDbProductBarcodes.clsDtProductBarcodes
        Dim objProductBarcodes As clsDbProductBarcodes.clsDtProductBarcodes
        Dim strSql As String
        Dim alsParams As New List(Of String)

        Try
            strSql = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    alsParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If alsParams.Count > 0 Then
                strSql &= " WHERE " & Join(alsParams.ToArray(), " AND ")
            End If
            ' T-SQL requires ORDER BY after WHERE, so it is appended only once the filter terms
            ' are in place.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdSelect As New SqlClient.SqlCommand(strSql, scnConnection)
                    scmdSelect.CommandTimeout = 30
                    scmdSelect.Parameters.AddRange(aspParams)
                    Using sdaSearch As New SqlClient.SqlDataAdapter(scmdSelect)
                        objProductBarcodes = New clsDbProductBarcodes.clsDtProductBarcodes
                        sdaSearch.Fill(objProductBarcodes)
                    End Using
                End Using
                scnConnection.Close()
            End Using


        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataTable: Error retrieving data from table ""ProductBarcodes"": " & exp.Message, exp)
        End Try

        Return objProductBarcodes

    End Function

    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDbProductBarcodes.clsDtProductBarcodes
        Dim objProductBarcodes As clsDbProductBarcodes.clsDtProductBarcodes
        Dim strSql As String
        Dim alsParams As New List(Of String)

        Try
            strSql = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Any string value uses LIKE, even one without explicit wildcards, so a "_" or
                    ' "%" inside a plain value such as "A_1" still acts as a wildcard.
                    If TypeOf spParam.Value Is String Then
                        alsParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        alsParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            If alsParams.Count > 0 Then
                strSql &= " WHERE " & Join(alsParams.ToArray(), " AND ")
            End If
            Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdSelect As New SqlClient.SqlCommand(strSql, scnConnection)
                    scmdSelect.CommandTimeout = 30
                    scmdSelect.Parameters.AddRange(aspParams)
                    Using sdaSearch As New SqlClient.SqlDataAdapter(scmdSelect)
                        objProductBarcodes = New clsDbProductBarcodes.clsDtProductBarcodes
                        sdaSearch.Fill(objProductBarcodes)
                    End Using
                End Using
                scnConnection.Close()
            End Using


        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataTable: Error retrieving data from table ""ProductBarcodes"": " & exp.Message, exp)
        End Try

        Return objProductBarcodes

    End Function

    ''' <summary>
    ''' Applies the same filter rules as GetDataTableLike, then orders the rows by the term built
    ''' from strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDbProductBarcodes.clsDtProductBarcodes
        Dim objProductBarcodes As clsDbProductBarcodes.clsDtProductBarcodes
        Dim strSql As String
        Dim alsParams As New List(Of String)

        Try
            strSql = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        alsParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        alsParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            If alsParams.Count > 0 Then
                strSql &= " WHERE " & Join(alsParams.ToArray(), " AND ")
            End If
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdSelect As New SqlClient.SqlCommand(strSql, scnConnection)
                    scmdSelect.CommandTimeout = 30
                    scmdSelect.Parameters.AddRange(aspParams)
                    Using sdaSearch As New SqlClient.SqlDataAdapter(scmdSelect)
                        objProductBarcodes = New clsDbProductBarcodes.clsDtProductBarcodes
                        ' The filled typed table belongs to the caller once returned; no row is
                        ' cast or picked out.
                        sdaSearch.Fill(objProductBarcodes)
                    End Using
                End Using
                scnConnection.Close()
            End Using


        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataTable: Error retrieving data from table ""ProductBarcodes"": " & exp.Message, exp)
        End Try

        Return objProductBarcodes

    End Function

    ''' <summary>
    ''' Returns the rows for one key pair as a table instead of a single row, so a caller gets an
    ''' empty table rather than Nothing when nothing matches.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal strfldProductCode As String, ByVal lngfldProductAltBarcodes As Long) As clsDbProductBarcodes.clsDtProductBarcodes
        Dim objProductBarcodes As clsDbProductBarcodes.clsDtProductBarcodes
        Dim strSql As String

        Try
            strSql = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes] WHERE [fldProductCode] = @fldProductCode AND [fldProductAltBarcodes] = @fldProductAltBarcodes"
            Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdSelect As New SqlClient.SqlCommand(strSql, scnConnection)
                    scmdSelect.CommandTimeout = 30
                    scmdSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    scmdSelect.Parameters.AddWithValue("@fldProductAltBarcodes", lngfldProductAltBarcodes)
                    Using sdaSearch As New SqlClient.SqlDataAdapter(scmdSelect)
                        objProductBarcodes = New clsDbProductBarcodes.clsDtProductBarcodes
                        sdaSearch.Fill(objProductBarcodes)
                    End Using
                End Using
                scnConnection.Close()
            End Using


        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataTable: Error retrieving data from table ""ProductBarcodes"": " & exp.Message, exp)
        End Try

        Return objProductBarcodes

    End Function

    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal strfldProductCode As String, ByVal lngfldProductAltBarcodes As Long) As clsDbProductBarcodes.clsDtProductBarcodes
        Dim objProductBarcodes As clsDbProductBarcodes.clsDtProductBarcodes
        Dim strSql As String

        Try
            ' The key values are bound as parameters; only the ordering is spliced into the
            ' statement text.
            strSql = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes] WHERE [fldProductCode] = @fldProductCode AND [fldProductAltBarcodes] = @fldProductAltBarcodes ORDER BY " & OrderByTerm(strOrderBy)
            Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdSelect As New SqlClient.SqlCommand(strSql, scnConnection)
                    scmdSelect.CommandTimeout = 30
                    scmdSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    scmdSelect.Parameters.AddWithValue("@fldProductAltBarcodes", lngfldProductAltBarcodes)
                    Using sdaSearch As New SqlClient.SqlDataAdapter(scmdSelect)
                        objProductBarcodes = New clsDbProductBarcodes.clsDtProductBarcodes
                        sdaSearch.Fill(objProductBarcodes)
                    End Using
                End Using
                scnConnection.Close()
            End Using


        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataTable: Error retrieving data from table ""ProductBarcodes"": " & exp.Message, exp)
        End Try

        Return objProductBarcodes

    End Function

#End Region

#Region "GetDataSet Methods"

    ''' <summary>
    ''' Loads the whole table into a new typed data set instead of a lone table.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet() As clsDsProductBarcodes
        Dim dtsProductBarcodes As clsDsProductBarcodes
        Dim strSql As String

        Try
            strSql = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes]"
            Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdSelect As New SqlClient.SqlCommand(strSql, scnConnection)
                    scmdSelect.CommandTimeout = 30
                    Using sdaSearch As New SqlClient.SqlDataAdapter(scmdSelect)
                        dtsProductBarcodes = New clsDsProductBarcodes
                        ' Fill puts the rows into the data set's table named ProductBarcodes,
                        ' creating one if none has that name. The name must match for the typed
                        ' data set's own table to receive them.
                        sdaSearch.Fill(dtsProductBarcodes, "ProductBarcodes")
                    End Using
                End Using
                scnConnection.Close()
            End Using


        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataSet: Error retrieving data from table ""ProductBarcodes"": " & exp.Message, exp)
        End Try

        ' On success the data set is returned even when no rows were read.
        Return dtsProductBarcodes

    End Function

    ''' <summary>
    ''' Reads the whole table ordered by OrderByTerm(strOrderBy) into a new typed data set, with the
    ''' same table name rule as GetDataSet.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String) As clsDsProductBarcodes
        Dim dtsProductBarcodes As clsDsProductBarcodes
        Dim strSql As String

        Try
            strSql = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes] ORDER BY " & OrderByTerm(strOrderBy)
            Using scnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdSelect As New SqlClient.SqlCommand(strSql, scnConnection)
                    scmdSelect.CommandTimeout = 30
                    Using sdaSearch As New SqlClient.SqlDataAdapter(scmdSelect)
                        dtsProductBarcodes = New clsDsProductBarcodes
                        ' The table name given to Fill must match the one used in GetDataSet so
                        ' both overloads fill the same table of the typed data set.
                        sdaSearch.Fill(dtsProductBarcodes, "ProductBarcodes")
                    End Using
                End Using
                scnConnection.Close()
            End Using


        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataSet: Error retrieving data from table ""ProductBarcodes"": " & exp.Message, exp)
        End Try

        Return dtsProductBarcodes

    End Function

#End Region

End Class
