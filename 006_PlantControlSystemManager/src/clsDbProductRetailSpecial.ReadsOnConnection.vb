' Reads rows of the ProductRetailSpecial table over a connection the caller supplies, and returns
' them either in a typed table (clsDtProductRetailSpecial) or in a typed data set
' (clsDsProductRetailSpecial) whose table is named "ProductRetailSpecial". Every method selects
' the same thirteen columns. They differ in how rows are filtered: by the fixed key of product
' code and company ID, by no filter, or by a WHERE clause built from the caller's SqlParameter
' array, where each parameter's name without its '@' names a column. The Sort variants also pass
' strOrderBy through OrderByTerm into an ORDER BY clause. Failures other than ThreadAbortException
' come back as ApplicationException with the original exception as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductRetailSpecial

#Region "Selects"

    Friend Shared Overloads Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtProductRetailSpecial
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstWhere As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            For Each aspParam In aspParams
                ' The name check runs before any SQL is sent. Its exception is raised inside the
                ' Try, so the caller receives it wrapped in the retrieval error below rather than
                ' as it stands here.
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If TypeOf aspParam.Value Is String Then
                    ' Only the column name goes into the SQL text; the value stays in the
                    ' parameter. Trim removes '@' from both ends, so "@fldProductCode" becomes
                    ' [fldProductCode]. The parameter name must therefore spell an existing column
                    ' exactly, or the server rejects the query.
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(CChar("@")) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(CChar("@")) & "] = " & aspParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                ' Conditions can only be combined with AND. A single parameter yields one
                ' condition and no AND.
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' The Using blocks dispose the command and the adapter but not the connection, which
            ' stays owned by the caller.
            Using scmDb As New SqlClient.SqlCommand(strSQL, scConnection)
                ' The timeout is 30 seconds. A slower query raises a SqlException, which is then
                ' wrapped by the Catch below.
                scmDb.CommandTimeout = 30
                ' AddRange attaches the caller's own SqlParameter objects. ADO.NET lets a
                ' SqlParameter belong to only one parameter collection at a time, so build fresh
                ' parameters for each call rather than reusing them.
                scmDb.Parameters.AddRange(aspParams)
                Using sdaDb As New SqlClient.SqlDataAdapter(scmDb)
                    Dim dtDb As New clsDtProductRetailSpecial
                    ' Fill opens the connection if it is closed and closes it again afterwards. A
                    ' connection that is already open is left open, which lets callers run several
                    ' reads, or a transaction, on one connection.
                    sdaDb.Fill(dtDb)
                    Return dtDb
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is passed on unchanged so that it is not turned into an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' The server's message is copied into the new message and the original exception is
            ' kept as InnerException, so the SqlException details remain available.
            Throw New ApplicationException("clsDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same LIKE-or-equals filter as GetDataTableLike, then adds sorting. strOrderBy comes
    ''' first because a ParamArray must be the last parameter.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtProductRetailSpecial
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstWhere As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            For Each aspParam In aspParams
                ' Same name rule as the unsorted variant: every parameter name must begin with
                ' '@'.
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If TypeOf aspParam.Value Is String Then
                    ' A String value such as "12" still goes through LIKE. Without wildcards this
                    ' behaves like an equality test, subject to the server's collation.
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(CChar("@")) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(CChar("@")) & "] = " & aspParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' strOrderBy is appended as SQL text, not as a parameter, and must come after the
            ' WHERE clause. It must hold valid column names, such as
            ' "[fldProductRetailSpecialStartDate] DESC". An empty string leaves the rows unsorted.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmDb As New SqlClient.SqlCommand(strSQL, scConnection)
                scmDb.CommandTimeout = 30
                ' The parameter objects are added only after the SQL text is complete. Their names
                ' must match the placeholders written into lstWhere above.
                scmDb.Parameters.AddRange(aspParams)
                Using sdaDb As New SqlClient.SqlDataAdapter(scmDb)
                    Dim dtDb As New clsDtProductRetailSpecial
                    sdaDb.Fill(dtDb)
                    Return dtDb
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Fetches the rows for one product code and one company ID. Both values are bound with
    ''' AddWithValue, so their SQL types are inferred from the .NET types: String is sent as
    ''' nvarchar and Long as bigint.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal strfldProductCode As String, _
            ByVal lngfldProductRetailSpecialCompanyID As Long _
            ) As clsDtProductRetailSpecial
        Try
            ' Both key columns are compared with =. A wildcard in strfldProductCode is therefore
            ' matched literally, unlike in the Like variants.
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"

            Using scmDb As New SqlClient.SqlCommand(strSQL, scConnection)
                scmDb.CommandTimeout = 30
                ' The parameter names must match the placeholders in strSQL exactly, including the
                ' '@'.
                scmDb.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scmDb.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)
                Using sdaDb As New SqlClient.SqlDataAdapter(scmDb)
                    Dim dtDb As New clsDtProductRetailSpecial
                    ' If no row matches, the returned table is empty rather than Nothing, so
                    ' callers should test Rows.Count.
                    sdaDb.Fill(dtDb)
                    Return dtDb
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' This message shares its method name with the other table readers, so the inner
            ' exception is what tells them apart.
            Throw New ApplicationException("clsDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same key lookup as GetDataTable, with the ORDER BY term placed directly after the fixed
    ''' WHERE clause.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal strfldProductCode As String, _
            ByVal lngfldProductRetailSpecialCompanyID As Long _
            ) As clsDtProductRetailSpecial
        Try
            ' The ORDER BY term is appended to the constant text, so it cannot be placed anywhere
            ' other than after the WHERE clause.
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID ORDER BY " _
                & OrderByTerm(strOrderBy)

            Using scmDb As New SqlClient.SqlCommand(strSQL, scConnection)
                scmDb.CommandTimeout = 30
                scmDb.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scmDb.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)
                Using sdaDb As New SqlClient.SqlDataAdapter(scmDb)
                    Dim dtDb As New clsDtProductRetailSpecial
                    ' The rows arrive in the order set by the ORDER BY term, and the typed table
                    ' keeps that order.
                    sdaDb.Fill(dtDb)
                    Return dtDb
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads the whole table into the typed data set, with no filter.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsProductRetailSpecial
        Try
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            Using scmDb As New SqlClient.SqlCommand(strSQL, scConnection)
                scmDb.CommandTimeout = 30
                Using sdaDb As New SqlClient.SqlDataAdapter(scmDb)
                    Dim dsDb As New clsDsProductRetailSpecial
                    ' The table name argument makes Fill put the rows into the DataTable named
                    ' "ProductRetailSpecial", creating it if the data set does not already have
                    ' it. Code reading the result should look it up by that name.
                    sdaDb.Fill(dsDb, "ProductRetailSpecial")
                    Return dsDb
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures are wrapped the same way as in the table readers, but the message names
            ' GetDataSet.
            Throw New ApplicationException("clsDbProductRetailSpecial.GetDataSet: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row of the table, sorted by the term built from strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDsProductRetailSpecial
        Try
            ' There is no WHERE clause, so ORDER BY follows FROM directly.
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] ORDER BY " _
                & OrderByTerm(strOrderBy)
            Using scmDb As New SqlClient.SqlCommand(strSQL, scConnection)
                scmDb.CommandTimeout = 30
                Using sdaDb As New SqlClient.SqlDataAdapter(scmDb)
                    Dim dsDb As New clsDsProductRetailSpecial
                    sdaDb.Fill(dsDb, "ProductRetailSpecial")
                    Return dsDb
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.GetDataSet: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter _
        ) As clsDsProductRetailSpecial
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstWhere As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            For Each aspParam In aspParams
                ' A name without the leading '@' aborts the whole call before the command is
                ' created.
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' The column name comes from the parameter name, so a misspelt name fails on the
                ' server, not here.
                lstWhere.Add("[" & aspParam.ParameterName.Trim(CChar("@")) & "] = " & aspParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                ' If aspParams is empty, the SQL is left without a WHERE clause and the whole
                ' table is read.
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scmDb As New SqlClient.SqlCommand(strSQL, scConnection)
                scmDb.CommandTimeout = 30
                ' Each parameter supplies the value for the placeholder of the same name written
                ' into lstWhere.
                scmDb.Parameters.AddRange(aspParams)
                Using sdaDb As New SqlClient.SqlDataAdapter(scmDb)
                    Dim dsDb As New clsDsProductRetailSpecial
                    ' The rows go into the typed data set's "ProductRetailSpecial" table, as in
                    ' the other data set readers.
                    sdaDb.Fill(dsDb, "ProductRetailSpecial")
                    Return dsDb
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.GetDataSet: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same equality-only filter as the parameter version of GetDataSet, plus sorting.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter _
        ) As clsDsProductRetailSpecial
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstWhere As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Every condition uses =, whatever the parameter's value type.
                lstWhere.Add("[" & aspParam.ParameterName.Trim(CChar("@")) & "] = " & aspParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' The ORDER BY clause is added after the optional WHERE clause. With no parameters it
            ' follows FROM directly.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmDb As New SqlClient.SqlCommand(strSQL, scConnection)
                scmDb.CommandTimeout = 30
                ' The parameters are added only after the SQL text, including the ORDER BY, is
                ' complete.
                scmDb.Parameters.AddRange(aspParams)
                Using sdaDb As New SqlClient.SqlDataAdapter(scmDb)
                    Dim dsDb As New clsDsProductRetailSpecial
                    sdaDb.Fill(dsDb, "ProductRetailSpecial")
                    Return dsDb
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.GetDataSet: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The data set counterpart of GetDataTableLike: String values are matched with LIKE and all
    ''' other values with =, and the conditions are joined with AND.
    ''' </summary>
    Friend Shared Function GetDataSetLike( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter _
        ) As clsDsProductRetailSpecial
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstWhere As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' The choice between LIKE and = depends on the runtime type of Value, not on the
                ' parameter's SqlDbType. A parameter set up as nvarchar but holding DBNull is
                ' therefore matched with =.
                If TypeOf aspParam.Value Is String Then
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(CChar("@")) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(CChar("@")) & "] = " & aspParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                ' With no parameters the query has no WHERE clause and returns the whole table.
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scmDb As New SqlClient.SqlCommand(strSQL, scConnection)
                scmDb.CommandTimeout = 30
                ' The caller's parameter objects are moved into this command's collection and are
                ' not copied.
                scmDb.Parameters.AddRange(aspParams)
                Using sdaDb As New SqlClient.SqlDataAdapter(scmDb)
                    Dim dsDb As New clsDsProductRetailSpecial
                    sdaDb.Fill(dsDb, "ProductRetailSpecial")
                    Return dsDb
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.GetDataSet: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE-or-equals filter of GetDataSetLike with the ORDER BY term, which is
    ''' appended after the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter _
        ) As clsDsProductRetailSpecial
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstWhere As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If TypeOf aspParam.Value Is String Then
                    ' String values such as "%X%" are matched by pattern. The caller decides where
                    ' wildcards go, because none are added here.
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(CChar("@")) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(CChar("@")) & "] = " & aspParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' The ORDER BY clause is added whether or not any WHERE conditions were built.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmDb As New SqlClient.SqlCommand(strSQL, scConnection)
                scmDb.CommandTimeout = 30
                scmDb.Parameters.AddRange(aspParams)
                Using sdaDb As New SqlClient.SqlDataAdapter(scmDb)
                    Dim dsDb As New clsDsProductRetailSpecial
                    ' Fill runs the sorted query and loads the rows, in that order, into the
                    ' "ProductRetailSpecial" table of the new data set.
                    sdaDb.Fill(dsDb, "ProductRetailSpecial")
                    Return dsDb
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.GetDataSet: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Key lookup on product code and company ID, returning a typed data set instead of a table.
    ''' </summary>
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal strfldProductCode As String, _
            ByVal lngfldProductRetailSpecialCompanyID As Long _
        ) As clsDsProductRetailSpecial
        Try
            ' Both key columns are compared with =, so an exact product code is required.
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"

            Using scmDb As New SqlClient.SqlCommand(strSQL, scConnection)
                scmDb.CommandTimeout = 30
                scmDb.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                ' The Long company ID is bound as a bigint parameter, so no text conversion
                ' happens on the server.
                scmDb.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)
                Using sdaDb As New SqlClient.SqlDataAdapter(scmDb)
                    Dim dsDb As New clsDsProductRetailSpecial
                    ' If no row matches, the data set still holds an empty "ProductRetailSpecial"
                    ' table.
                    sdaDb.Fill(dsDb, "ProductRetailSpecial")
                    Return dsDb
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.GetDataSet: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Key lookup returning a data set, with the ORDER BY term placed after the fixed WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal strfldProductCode As String, _
            ByVal lngfldProductRetailSpecialCompanyID As Long _
        ) As clsDsProductRetailSpecial
        Try
            ' strOrderBy becomes part of the SQL text here, after the key conditions.
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID ORDER BY " _
                & OrderByTerm(strOrderBy)

            Using scmDb As New SqlClient.SqlCommand(strSQL, scConnection)
                scmDb.CommandTimeout = 30
                ' The key values are bound after the SQL text has been built, under the same names
                ' as its placeholders.
                scmDb.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scmDb.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)
                Using sdaDb As New SqlClient.SqlDataAdapter(scmDb)
                    Dim dsDb As New clsDsProductRetailSpecial
                    sdaDb.Fill(dsDb, "ProductRetailSpecial")
                    Return dsDb
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.GetDataSet: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same key query as the key version of GetDataSet and returns the same typed data
    ''' set. The only difference is that its error message names GetRecord.
    ''' </summary>
    Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal strfldProductCode As String, ByVal lngfldProductRetailSpecialCompanyID As Long) As clsDsProductRetailSpecial
        Try
            Dim strSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"

            Using scmDb As New SqlClient.SqlCommand(strSQL, scConnection)
                scmDb.CommandTimeout = 30
                ' The product code is bound as nvarchar through AddWithValue and compared with =
                ' against [fldProductCode].
                scmDb.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scmDb.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)
                Using sdaDb As New SqlClient.SqlDataAdapter(scmDb)
                    Dim dsDb As New clsDsProductRetailSpecial
                    ' An absent record gives an empty "ProductRetailSpecial" table, not an
                    ' exception, so the caller must check the row count.
                    sdaDb.Fill(dsDb, "ProductRetailSpecial")
                    Return dsDb
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message names GetRecord, which tells this failure apart from the GetDataSet
            ' failures that share the same query.
            Throw New ApplicationException("clsDbProductRetailSpecial.GetRecord: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
        End Try
    End Function

#End Region

End Class
