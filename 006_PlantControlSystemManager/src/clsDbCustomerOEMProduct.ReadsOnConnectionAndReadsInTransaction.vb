' Reads rows of the CustomerOEMProduct table, either into the typed dataset
' clsDsCustomerOEMProduct or as a single typed row. The filtered variants turn each SqlParameter
' into a WHERE condition: the leading '@' is removed to get the column name, and the conditions
' are joined with AND. The Like variants use LIKE for string values, and the Sort variants append
' an ORDER BY built by OrderByTerm. The dataset readers run on the connection alone, while the
' GetDataRow variants also take a SqlTransaction so they can read inside a transaction the caller
' has open on that connection. Every method rethrows ThreadAbortException as it is and wraps any
' other failure, including the '@' check, in an ApplicationException that names the method and the
' table; no method commits, rolls back or disposes the caller's connection or transaction.
Partial Friend NotInheritable Class clsDbCustomerOEMProduct

#Region "Public Shared Methods"


#Region "GetDataSet Methods"

    Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
    As PlantControlSystemManager.clsDsCustomerOEMProduct

        Try

            Dim strSQL As String
            Dim alWhereClauses As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]"
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                ' The '@' check runs before any SQL is built. Its ApplicationException is raised
                ' inside the Try, so the caller receives it wrapped by the general Catch below,
                ' with the table message in front.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips '@' from both ends of the name, so "@fldProductCode" yields
                ' "[fldProductCode] = @fldProductCode". The bracketed column and the placeholder
                ' come from the same name, so the name must match a real column of the table.
                alWhereClauses.Add("[" & spParam.ParameterName.Trim({CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            ' Conditions are joined with AND, so two parameters give "WHERE [fldCustomerOEMID] =
            ' @fldCustomerOEMID AND [fldProductCode] = @fldProductCode". With an empty ParamArray
            ' the clause is skipped and every row is returned.
            If alWhereClauses.Count > 0 Then strSQL &= (" WHERE " & Join(alWhereClauses.ToArray(), " AND "))

            ' The Using blocks dispose the command and the adapter once Fill returns or throws;
            ' the connection is not disposed and stays with the caller.
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                ' Each execution is allowed thirty seconds; a slower query raises a timeout
                ' SqlException, which the Catch below wraps.
                scCommand.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached, so their values, types and
                ' sizes reach the server exactly as built, and the placeholders in the WHERE text
                ' bind to them by name.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Dim dsDataSet As New PlantControlSystemManager.clsDsCustomerOEMProduct
                    ' Fill opens the connection if it is closed and closes it again afterwards; an
                    ' already open connection is left open. Rows go into the dataset table named
                    ' "CustomerOEMProduct", matching the name passed here.
                    sdaAdapter.Fill(dsDataSet, "CustomerOEMProduct")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' ThreadAbortException is rethrown unchanged so it keeps its own type instead of being
            ' wrapped by the general Catch below.
            Throw

        Catch ex As Exception

            ' The original exception is kept as InnerException, so SQL error details remain
            ' reachable for callers that need them.
            Throw New System.ApplicationException("clsDbCustomerOEMProduct.GetDataSet: " & _
                "Error retrieving data from table ""CustomerOEMProduct"": " & _
                ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Uses the same equality filter as GetDataSet, with the rows ordered by strOrderBy. strOrderBy
    ''' comes first because a ParamArray must be the last parameter.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
    As PlantControlSystemManager.clsDsCustomerOEMProduct

        Try

            Dim strSQL As String
            Dim alWhereClauses As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]"
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alWhereClauses.Add("[" & spParam.ParameterName.Trim({CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            If alWhereClauses.Count > 0 Then strSQL &= (" WHERE " & Join(alWhereClauses.ToArray(), " AND "))
            ' ORDER BY must follow the WHERE clause, so it is appended last. strOrderBy is
            ' inserted as SQL text rather than as a parameter, so it has to be a valid list such
            ' as "[fldProductCode] DESC". An empty string leaves the rows unsorted.
            strSQL &= (" ORDER BY " & OrderByTerm(strOrderBy))

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Dim dsDataSet As New PlantControlSystemManager.clsDsCustomerOEMProduct
                    sdaAdapter.Fill(dsDataSet, "CustomerOEMProduct")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbCustomerOEMProduct.GetDataSet: " & _
                "Error retrieving data from table ""CustomerOEMProduct"": " & _
                ex.Message, ex)

        End Try

    End Function

#Region "GetDataSetLike Methods"

    Friend Shared Function GetDataSetLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
    As PlantControlSystemManager.clsDsCustomerOEMProduct

        Try

            Dim strSQL As String
            Dim alWhereClauses As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]"
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice depends on the runtime type of Value, not on DbType. An Int64 value
                ' uses "=", and so does DBNull.Value, which is not a String; under the default
                ' ANSI_NULLS setting, "=" with NULL matches no rows.
                If TypeOf spParam.Value Is String Then
                    ' A string with no % or _ is still a valid LIKE pattern and matches just that
                    ' text, so plain values behave much like equality.
                    alWhereClauses.Add("[" & spParam.ParameterName.Trim({CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    alWhereClauses.Add("[" & spParam.ParameterName.Trim({CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alWhereClauses.Count > 0 Then strSQL &= (" WHERE " & Join(alWhereClauses.ToArray(), " AND "))

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using ad As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Dim dsDataSet As New PlantControlSystemManager.clsDsCustomerOEMProduct
                    ad.Fill(dsDataSet, "CustomerOEMProduct")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbCustomerOEMProduct.GetDataSet: " & _
                "Error retrieving data from table ""CustomerOEMProduct"": " & _
                ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Combines the LIKE filtering of GetDataSetLike with the ordering of GetDataSetSort. The ORDER
    ''' BY is added after the WHERE clause, as SQL requires.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
    As PlantControlSystemManager.clsDsCustomerOEMProduct

        Try

            Dim strSQL As String
            Dim alWhereClauses As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]"
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    alWhereClauses.Add("[" & spParam.ParameterName.Trim({CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    alWhereClauses.Add("[" & spParam.ParameterName.Trim({CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alWhereClauses.Count > 0 Then strSQL &= (" WHERE " & Join(alWhereClauses.ToArray(), " AND "))
            strSQL &= (" ORDER BY " & OrderByTerm(strOrderBy))

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using ad As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Dim dsDataSet As New PlantControlSystemManager.clsDsCustomerOEMProduct
                    ad.Fill(dsDataSet, "CustomerOEMProduct")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbCustomerOEMProduct.GetDataSet: " & _
                "Error retrieving data from table ""CustomerOEMProduct"": " & _
                ex.Message, ex)

        End Try

    End Function

#End Region


#End Region

    ''' <summary>
    ''' Looks up rows by the two columns fldCustomerOEMID and fldProductCode with a fixed WHERE
    ''' clause, so callers need not build SqlParameters. The result is a dataset whose table holds
    ''' the matching rows, or no rows if nothing matches.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal lngfldCustomerOEMID As Int64, ByVal strfldProductCode As String) As PlantControlSystemManager.clsDsCustomerOEMProduct

        Try

            Dim strSQL As String
            ' The fixed text uses the same placeholder names that the two AddWithValue calls below
            ' supply; renaming one side without the other leaves a placeholder without a value.
            strSQL = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct] WHERE [fldCustomerOEMID] = @fldCustomerOEMID AND [fldProductCode] = @fldProductCode"
            Using cmDb As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmDb.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET value, so Int64 is sent as bigint
                ' and String as nvarchar.
                cmDb.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                cmDb.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using daDb As New System.Data.SqlClient.SqlDataAdapter(cmDb)
                    Dim dsDataSet As New PlantControlSystemManager.clsDsCustomerOEMProduct
                    daDb.Fill(dsDataSet, "CustomerOEMProduct")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbCustomerOEMProduct.GetDataSet: " & _
                "Error retrieving data from table ""CustomerOEMProduct"": " & _
                ex.Message, ex)

        End Try

    End Function
    ''' <summary>
    ''' Performs the same two-column lookup as the overload above, with ORDER BY appended to the
    ''' fixed SQL text. The placeholders stay parameterised, while the ordering text is
    ''' concatenated.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal lngfldCustomerOEMID As Int64, ByVal strfldProductCode As String) As PlantControlSystemManager.clsDsCustomerOEMProduct

        Try

            Dim strSQL As String
            strSQL = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct] WHERE [fldCustomerOEMID] = @fldCustomerOEMID AND [fldProductCode] = @fldProductCode ORDER BY " & OrderByTerm(strOrderBy)
            Using cmDb As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmDb.CommandTimeout = 30
                cmDb.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                cmDb.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using daDb As New System.Data.SqlClient.SqlDataAdapter(cmDb)
                    Dim dsDataSet As New PlantControlSystemManager.clsDsCustomerOEMProduct
                    daDb.Fill(dsDataSet, "CustomerOEMProduct")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbCustomerOEMProduct.GetDataSet: " & _
                "Error retrieving data from table ""CustomerOEMProduct"": " & _
                ex.Message, ex)

        End Try

    End Function
#Region "GetRecord Methods"

    ''' <summary>
    ''' Runs the same query and returns the same result as the two-column overload of GetDataSet;
    ''' only the method name in the error message differs. The caller reads the row from the
    ''' dataset's "CustomerOEMProduct" table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal lngfldCustomerOEMID As Int64, ByVal strfldProductCode As String) As PlantControlSystemManager.clsDsCustomerOEMProduct

        Try

            Dim strSQL As String
            strSQL = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct] WHERE [fldCustomerOEMID] = @fldCustomerOEMID AND [fldProductCode] = @fldProductCode"

            Using cmDb As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmDb.CommandTimeout = 30
                cmDb.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                cmDb.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using daDb As New System.Data.SqlClient.SqlDataAdapter(cmDb)
                    Dim dsDataSet As New PlantControlSystemManager.clsDsCustomerOEMProduct
                    daDb.Fill(dsDataSet, "CustomerOEMProduct")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbCustomerOEMProduct.GetRecord: " & _
                "Error retrieving data from table ""CustomerOEMProduct"": " & _
                ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Builds the equality filter from the parameters as GetDataSet does. Any number of rows can
    ''' come back, since nothing limits the result to one.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
    As PlantControlSystemManager.clsDsCustomerOEMProduct

        Try

            Dim strSQL As String
            Dim alWhereClauses As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]"
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alWhereClauses.Add("[" & spParam.ParameterName.Trim({CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            If alWhereClauses.Count > 0 Then strSQL &= (" WHERE " & Join(alWhereClauses.ToArray(), " AND "))

            Using cmDb As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmDb.CommandTimeout = 30
                cmDb.Parameters.AddRange(aspParams)
                Using daDb As New System.Data.SqlClient.SqlDataAdapter(cmDb)
                    Dim dsDataSet As New PlantControlSystemManager.clsDsCustomerOEMProduct
                    daDb.Fill(dsDataSet, "CustomerOEMProduct")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbCustomerOEMProduct.GetRecord: " & _
                "Error retrieving data from table ""CustomerOEMProduct"": " & _
                ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Uses LIKE filtering as in GetDataSetLike and returns the whole dataset; failures are
    ''' reported under the GetRecord prefix.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
    As PlantControlSystemManager.clsDsCustomerOEMProduct

        Try

            Dim strSQL As String
            Dim alWhereClauses As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]"
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    alWhereClauses.Add("[" & spParam.ParameterName.Trim({CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    alWhereClauses.Add("[" & spParam.ParameterName.Trim({CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alWhereClauses.Count > 0 Then strSQL &= (" WHERE " & Join(alWhereClauses.ToArray(), " AND "))

            Using cmDb As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmDb.CommandTimeout = 30
                cmDb.Parameters.AddRange(aspParams)
                Using daDb As New System.Data.SqlClient.SqlDataAdapter(cmDb)
                    Dim dsDataSet As New PlantControlSystemManager.clsDsCustomerOEMProduct
                    daDb.Fill(dsDataSet, "CustomerOEMProduct")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbCustomerOEMProduct.GetRecord: " & _
                "Error retrieving data from table ""CustomerOEMProduct"": " & _
                ex.Message, ex)

        End Try

    End Function

#End Region

#Region "GetDataRow Methods"

    ''' <summary>
    ''' Returns the first row of the whole table as a typed row, or Nothing when the table is empty.
    ''' The query has no ORDER BY, so which row comes first is left to the server.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction) _
    As PlantControlSystemManager.clsDbCustomerOEMProduct.clsDrCustomerOEMProduct

        ' Starts as Nothing so that the Return after the Try yields Nothing when no row is read;
        ' on an error the method throws instead.
        Dim drDataRow As PlantControlSystemManager.clsDbCustomerOEMProduct.clsDrCustomerOEMProduct = Nothing

        Try

            Dim strSQL As String
            strSQL = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]"
            ' Passing stTransaction enlists the command in the caller's transaction. SqlClient
            ' refuses to run a command on a connection with a pending local transaction unless the
            ' command carries that transaction; Nothing is accepted when no transaction is open.
            Using cmDb As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmDb.CommandTimeout = 30
                Using daDb As New System.Data.SqlClient.SqlDataAdapter(cmDb)
                    ' Fill targets this table directly rather than a dataset, so no table name
                    ' mapping is needed.
                    Using dtDataTable As New PlantControlSystemManager.clsDbCustomerOEMProduct.clsDtCustomerOEMProduct
                        daDb.Fill(dtDataTable)
                        ' Rows(0) is typed as DataRow, so assigning it to clsDrCustomerOEMProduct
                        ' is a runtime conversion that succeeds only when the table creates rows
                        ' of that class. Disposing the table at End Using does not clear its rows,
                        ' so the returned row keeps its values.
                        If dtDataTable.Rows.Count > 0 Then drDataRow = dtDataTable.Rows(0)
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbCustomerOEMProduct.GetDataRow: " & _
                "Error retrieving data from table ""CustomerOEMProduct"": " & _
                ex.Message, ex)

        End Try

        Return drDataRow

    End Function

    ''' <summary>
    ''' Uses the equality filter of GetDataSet inside stTransaction and returns only the first
    ''' matching row, or Nothing. With an empty ParamArray it behaves like the overload above.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
    As PlantControlSystemManager.clsDbCustomerOEMProduct.clsDrCustomerOEMProduct

        Dim drDataRow As PlantControlSystemManager.clsDbCustomerOEMProduct.clsDrCustomerOEMProduct = Nothing

        Try

            Dim strSQL As String
            Dim alWhereClauses As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]"
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                ' As in the dataset readers, a bad name stops the method before the command is
                ' created, and the caller receives the error wrapped under the GetDataRow prefix.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alWhereClauses.Add("[" & spParam.ParameterName.Trim({CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            If alWhereClauses.Count > 0 Then strSQL &= (" WHERE " & Join(alWhereClauses.ToArray(), " AND "))

            Using cmDb As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmDb.CommandTimeout = 30
                cmDb.Parameters.AddRange(aspParams)
                Using daDb As New System.Data.SqlClient.SqlDataAdapter(cmDb)
                    Using dtDataTable As New PlantControlSystemManager.clsDbCustomerOEMProduct.clsDtCustomerOEMProduct
                        daDb.Fill(dtDataTable)
                        ' When the parameters match several rows, all of them are read into the
                        ' table, but only Rows(0) is returned and the rest are discarded.
                        If dtDataTable.Rows.Count > 0 Then drDataRow = dtDataTable.Rows(0)
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbCustomerOEMProduct.GetDataRow: " & _
                "Error retrieving data from table ""CustomerOEMProduct"": " & _
                ex.Message, ex)

        End Try

        Return drDataRow

    End Function

    ''' <summary>
    ''' Uses the LIKE filtering of GetDataSetLike inside stTransaction and returns the first match,
    ''' or Nothing. A pattern such as "AB%" can match many rows, and which one comes first is not
    ''' fixed because the query has no ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
    As PlantControlSystemManager.clsDbCustomerOEMProduct.clsDrCustomerOEMProduct

        Dim drDataRow As PlantControlSystemManager.clsDbCustomerOEMProduct.clsDrCustomerOEMProduct = Nothing

        Try

            Dim strSQL As String
            Dim alWhereClauses As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]"
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    alWhereClauses.Add("[" & spParam.ParameterName.Trim({CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    alWhereClauses.Add("[" & spParam.ParameterName.Trim({CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alWhereClauses.Count > 0 Then strSQL &= (" WHERE " & Join(alWhereClauses.ToArray(), " AND "))

            Using cmDb As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmDb.CommandTimeout = 30
                cmDb.Parameters.AddRange(aspParams)
                Using daDb As New System.Data.SqlClient.SqlDataAdapter(cmDb)
                    Using dtDataTable As New PlantControlSystemManager.clsDbCustomerOEMProduct.clsDtCustomerOEMProduct
                        daDb.Fill(dtDataTable)
                        If dtDataTable.Rows.Count > 0 Then drDataRow = dtDataTable.Rows(0)
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New System.ApplicationException("clsDbCustomerOEMProduct.GetDataRow: " & _
                "Error retrieving data from table ""CustomerOEMProduct"": " & _
                ex.Message, ex)

        End Try

        Return drDataRow

    End Function

#End Region


#End Region

End Class
