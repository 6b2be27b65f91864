' Reads rows of the BatchProduct table into DataSets in one of two ways: through the caller's
' connection and transaction (the GetDataSet and GetRecord families, which return a new
' clsDsBatchProduct), or through a connection opened from
' modGlobals.Connection.PcsConnectionString (the Fill family, which loads into a DataSet the
' caller passes). Optional filters arrive as SqlParameters, and each name, without its leading
' "@", picks the column. ColumnName checks each name against the fixed astrColumnNames list, so
' only known identifiers enter the SQL text while the values stay parameterized. The Like variants
' compare string values with LIKE, and the Sort variants rebuild the caller's order string through
' OrderByClause. Each Get and Fill method wraps its failures in ApplicationException, except for
' ThreadAbortException.
Option Strict On
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Partial Friend NotInheritable Class clsDbBatchProduct

    ''' <summary>
    ''' Builds a WHERE clause from the parameters and runs it on the caller's connection inside
    ''' stTransaction. It returns a fresh typed DataSet, so nothing the caller already holds is
    ''' changed. Every condition is an exact match, and the conditions are joined with AND.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBatchProduct
        Try
            Dim sSelect As String
            Dim spParam As SqlClient.SqlParameter
            Dim aWhereArray As New List(Of String)

            ' Build the query string. Begin with a suitable SELECT statement.
            sSelect = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]"

            ' Each parameter name both names the column and serves as the placeholder. Trim strips
            ' every leading and trailing "@", so "@fldbatchid" becomes the column "[fldBatchID]"
            ' compared with "@fldbatchid". A name that ColumnName does not recognise throws before
            ' any SQL is sent.
            For Each spParam In aspParams
                ' A name without "@" could not bind as a SqlClient placeholder, so it is rejected
                ' here. The exception is caught by the outer Catch and rewrapped, so the caller
                ' sees this text after the method prefix.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aWhereArray.Add("[" & ColumnName(spParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & spParam.ParameterName)
            Next spParam

            ' With no parameters the list stays empty and no WHERE is appended, so the call
            ' returns every row of the table.
            If aWhereArray.Count > 0 Then
                sSelect &= " WHERE " & Join(aWhereArray.ToArray, " AND ")
            End If

            ' The transaction must be passed on when the connection holds a pending local
            ' transaction, otherwise SqlClient refuses to run the command. The connection is
            ' neither opened nor closed here; that stays the caller's job.
            Using scCommand As New SqlClient.SqlCommand(sSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached, so their names must match
                ' the placeholders written into sSelect above.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim ds_retVal As New clsDsBatchProduct()

                    ' Fill loads the rows into the table named "BatchProduct" of the new DataSet.
                    ' No match gives an empty table, not an exception.
                    daAdapter.Fill(ds_retVal, "BatchProduct")

                    Return ds_retVal
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that it is not hidden inside the
            ' ApplicationException below.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is appended to
            ' this prefix for logging.
            Throw New ApplicationException("clsDbBatchProduct.GetDataSet: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same filtering as the exact-match GetDataSet, followed by a validated ORDER BY. strOrderBy
    ''' is never inserted as written; OrderByClause rebuilds it from known columns and the words ASC
    ''' or DESC.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBatchProduct
        Try
            Dim sSelect As String
            Dim spParam As SqlClient.SqlParameter
            Dim aWhereArray As New List(Of String)

            ' Build the query string. Begin with a suitable SELECT statement.
            sSelect = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aWhereArray.Add("[" & ColumnName(spParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & spParam.ParameterName)
            Next spParam

            If aWhereArray.Count > 0 Then
                sSelect &= " WHERE " & Join(aWhereArray.ToArray, " AND ")
            End If

            ' ORDER BY must follow WHERE, so it is appended last. For example, "fldbatchid desc"
            ' becomes " ORDER BY [fldBatchID] DESC". A Nothing or badly formed order string throws
            ' inside this Try, so it surfaces as the wrapped ApplicationException.
            sSelect &= " ORDER BY " & OrderByClause(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(sSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim ds_retVal As New clsDsBatchProduct()

                    daAdapter.Fill(ds_retVal, "BatchProduct")

                    Return ds_retVal
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures here are reported under the GetDataSet prefix, so a log line alone does not
            ' tell which of these methods ran.
            Throw New ApplicationException("clsDbBatchProduct.GetDataSet: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Like GetDataSet, but string-valued parameters are matched with LIKE, so the caller must put
    ''' any wildcards in the value itself. Non-string values such as numbers still use "=".
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBatchProduct
        Try
            Dim sSelect As String
            Dim spParam As SqlClient.SqlParameter
            Dim aWhereArray As New List(Of String)

            ' Build the query string. Begin with a suitable SELECT statement.
            sSelect = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice depends on the runtime type of Value: Nothing and DBNull.Value are
                ' not String, so they fall through to "=".
                If TypeOf (spParam.Value) Is String Then
                    ' Example: @fldProductCode = "AB%" and @fldBatchID = 7 give "WHERE
                    ' [fldProductCode] LIKE @fldProductCode AND [fldBatchID] = @fldBatchID". A
                    ' string value with no wildcard behaves like an exact match.
                    aWhereArray.Add("[" & ColumnName(spParam.ParameterName.Trim(New Char() {"@"c})) & "] LIKE " & spParam.ParameterName)
                Else
                    aWhereArray.Add("[" & ColumnName(spParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If aWhereArray.Count > 0 Then
                sSelect &= " WHERE " & Join(aWhereArray.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(sSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim ds_retVal As New clsDsBatchProduct()

                    daAdapter.Fill(ds_retVal, "BatchProduct")

                    Return ds_retVal
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.GetDataSet: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE filtering of GetDataSetLike with the validated ordering of GetDataSetSort,
    ''' on the caller's connection and transaction.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBatchProduct
        Try
            Dim sSelect As String
            Dim spParam As SqlClient.SqlParameter
            Dim aWhereArray As New List(Of String)

            ' Build the query string. Begin with a suitable SELECT statement.
            sSelect = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    aWhereArray.Add("[" & ColumnName(spParam.ParameterName.Trim(New Char() {"@"c})) & "] LIKE " & spParam.ParameterName)
                Else
                    aWhereArray.Add("[" & ColumnName(spParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If aWhereArray.Count > 0 Then
                sSelect &= " WHERE " & Join(aWhereArray.ToArray, " AND ")
            End If

            ' The WHERE clause, if any, is already complete at this point, so ORDER BY can be
            ' appended safely.
            sSelect &= " ORDER BY " & OrderByClause(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(sSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim ds_retVal As New clsDsBatchProduct()

                    daAdapter.Fill(ds_retVal, "BatchProduct")

                    Return ds_retVal
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' This message also uses the GetDataSet prefix.
            Throw New ApplicationException("clsDbBatchProduct.GetDataSet: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Looks up rows by fldBatchProductID through a fixed, fully parameterized statement. Because
    ''' no names come from the caller, no column validation is needed.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldBatchProductID As Long) As clsDsBatchProduct
        Try
            Dim sSelect As String
            sSelect = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct] WHERE [fldBatchProductID] = @fldBatchProductID"

            Using scCommand As New SqlClient.SqlCommand(sSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long argument, which maps to bigint.
                scCommand.Parameters.AddWithValue("@fldBatchProductID", lngfldBatchProductID)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim ds_retVal As New clsDsBatchProduct()

                    ' An ID that does not exist gives an empty BatchProduct table, so callers must
                    ' check the row count rather than expect an exception.
                    daAdapter.Fill(ds_retVal, "BatchProduct")

                    Return ds_retVal
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.GetDataSet: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same statement and returns the same shape as the ID overload of GetDataSet; only
    ''' the method prefix in its error message differs.
    ''' </summary>
    Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldBatchProductID As Long) As clsDsBatchProduct
        Try
            Dim sSelect As String
            sSelect = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct] WHERE [fldBatchProductID] = @fldBatchProductID"

            Using scCommand As New SqlClient.SqlCommand(sSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldBatchProductID", lngfldBatchProductID)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim ds_retVal As New clsDsBatchProduct()

                    daAdapter.Fill(ds_retVal, "BatchProduct")

                    Return ds_retVal
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.GetRecord: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Despite the name, nothing limits the result to one row. Every row that matches all the
    ''' exact-match conditions is returned, and with no parameters that means the whole table.
    ''' </summary>
    Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBatchProduct
        Try
            Dim sSelect As String
            Dim spParam As SqlClient.SqlParameter
            Dim aWhereArray As New List(Of String)

            ' Build the query string. Begin with a suitable SELECT statement.
            sSelect = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aWhereArray.Add("[" & ColumnName(spParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & spParam.ParameterName)
            Next spParam

            If aWhereArray.Count > 0 Then
                sSelect &= " WHERE " & Join(aWhereArray.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(sSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim ds_retVal As New clsDsBatchProduct()

                    daAdapter.Fill(ds_retVal, "BatchProduct")

                    Return ds_retVal
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.GetRecord: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' LIKE-matching form of GetRecord, with the same rule that string values use LIKE and all
    ''' other values use "=". It may return any number of rows.
    ''' </summary>
    Friend Overloads Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBatchProduct
        Try
            Dim sSelect As String
            Dim spParam As SqlClient.SqlParameter
            Dim aWhereArray As New List(Of String)

            ' Build the query string. Begin with a suitable SELECT statement.
            sSelect = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    aWhereArray.Add("[" & ColumnName(spParam.ParameterName.Trim(New Char() {"@"c})) & "] LIKE " & spParam.ParameterName)
                Else
                    aWhereArray.Add("[" & ColumnName(spParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If aWhereArray.Count > 0 Then
                sSelect &= " WHERE " & Join(aWhereArray.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(sSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim ds_retVal As New clsDsBatchProduct()

                    daAdapter.Fill(ds_retVal, "BatchProduct")

                    Return ds_retVal
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' This message uses the GetRecord prefix, not a GetRecordLike one.
            Throw New ApplicationException("clsDbBatchProduct.GetRecord: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Loads the whole table, unfiltered, into the caller's DataSet over a connection of its own,
    ''' so it runs outside any transaction the caller may hold.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try
            Dim sSelect As String
            sSelect = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]"

            ' Each Fill call opens a new connection from the global connection string, and
            ' disposal releases it when the block ends.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(sSelect, scConnection)
                    scCommand.CommandTimeout = 30

                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' Rows are added to the table named "BatchProduct" of the caller's
                        ' DataSet, which is created if it is missing. Calling this again on the
                        ' same DataSet adds the rows again, unless that table has a primary key,
                        ' in which case rows with matching keys are refreshed.
                        daAdapter.Fill(dsDataSet, "BatchProduct")
                    End Using
                End Using

                ' This Close runs only on success; if an exception is thrown, the enclosing Using
                ' still disposes the connection.
                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.Fill: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads every row, sorted, into the caller's DataSet. The order string must be valid even
    ''' though there is no filter.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            Dim sSelect As String
            ' OrderByClause runs inside the Try, so an invalid term surfaces as the wrapped
            ' ApplicationException with the Fill prefix.
            sSelect = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct] ORDER BY " & OrderByClause(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(sSelect, scConnection)
                    scCommand.CommandTimeout = 30

                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        daAdapter.Fill(dsDataSet, "BatchProduct")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.Fill: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Exact-match filtered load into the caller's DataSet over its own connection. The parameter
    ''' rules are the same as in the GetDataSet overload that takes parameters.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim sSelect As String
            Dim spParam As SqlClient.SqlParameter
            Dim aWhereArray As New List(Of String)

            ' Build the query string. Begin with a suitable SELECT statement.
            sSelect = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aWhereArray.Add("[" & ColumnName(spParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & spParam.ParameterName)
            Next spParam

            If aWhereArray.Count > 0 Then
                sSelect &= " WHERE " & Join(aWhereArray.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(sSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The parameters are bound on this connection's command, so they can carry any
                    ' column in astrColumnNames without a transaction.
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        daAdapter.Fill(dsDataSet, "BatchProduct")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.Fill: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Exact-match filter plus validated ordering, loaded into the caller's DataSet over its own
    ''' connection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim sSelect As String
            Dim spParam As SqlClient.SqlParameter
            Dim aWhereArray As New List(Of String)

            ' Build the query string. Begin with a suitable SELECT statement.
            sSelect = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aWhereArray.Add("[" & ColumnName(spParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & spParam.ParameterName)
            Next spParam

            If aWhereArray.Count > 0 Then
                sSelect &= " WHERE " & Join(aWhereArray.ToArray, " AND ")
            End If

            ' The ORDER BY is added after the WHERE clause, once the parameter loop has finished.
            sSelect &= " ORDER BY " & OrderByClause(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(sSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        daAdapter.Fill(dsDataSet, "BatchProduct")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.Fill: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' LIKE-style filtered load into the caller's DataSet. Strings use LIKE and everything else
    ''' uses "=", as in GetDataSetLike.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim sSelect As String
            Dim spParam As SqlClient.SqlParameter
            Dim aWhereArray As New List(Of String)

            ' Build the query string. Begin with a suitable SELECT statement.
            sSelect = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A numeric value passed as text (for example "12") still takes the LIKE branch,
                ' because only the runtime type of Value decides.
                If TypeOf (spParam.Value) Is String Then
                    aWhereArray.Add("[" & ColumnName(spParam.ParameterName.Trim(New Char() {"@"c})) & "] LIKE " & spParam.ParameterName)
                Else
                    aWhereArray.Add("[" & ColumnName(spParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If aWhereArray.Count > 0 Then
                sSelect &= " WHERE " & Join(aWhereArray.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(sSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        daAdapter.Fill(dsDataSet, "BatchProduct")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.Fill: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' LIKE-style filter plus validated ordering, loaded over a connection opened here rather than
    ''' in any caller transaction.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim sSelect As String
            Dim spParam As SqlClient.SqlParameter
            Dim aWhereArray As New List(Of String)

            ' Build the query string. Begin with a suitable SELECT statement.
            sSelect = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    aWhereArray.Add("[" & ColumnName(spParam.ParameterName.Trim(New Char() {"@"c})) & "] LIKE " & spParam.ParameterName)
                Else
                    aWhereArray.Add("[" & ColumnName(spParam.ParameterName.Trim(New Char() {"@"c})) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If aWhereArray.Count > 0 Then
                sSelect &= " WHERE " & Join(aWhereArray.ToArray, " AND ")
            End If

            ' The sort is validated only after all filter names have passed ColumnName, so a bad
            ' filter name is reported before a bad sort term.
            sSelect &= " ORDER BY " & OrderByClause(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(sSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        daAdapter.Fill(dsDataSet, "BatchProduct")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.Fill: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the rows for one fldBatchProductID into the caller's DataSet over its own connection.
    ''' Repeated calls with different IDs add their rows to the same table.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldBatchProductID As Long)
        Try
            Dim sSelect As String
            sSelect = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct] WHERE [fldBatchProductID] = @fldBatchProductID"

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(sSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The value is bound as bigint here too, matching the transaction overload.
                    scCommand.Parameters.AddWithValue("@fldBatchProductID", lngfldBatchProductID)

                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        daAdapter.Fill(dsDataSet, "BatchProduct")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.Fill: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This whitelist of identifiers may appear in generated SQL. It must list the same columns as
    ''' the SELECT strings above, or filters and sorts on a column left out will be rejected.
    ''' </summary>
    Private Shared ReadOnly astrColumnNames() As String = {"fldBatchProductID", "fldBatchID", "fldProductCode", "fldBatchProductQuantity", "fldBatchProductWeight", "fldBatchProductBatchNo", "fldBatchProductUsedBy"}

    ''' <summary>
    ''' Maps a caller-supplied name to its canonical column spelling, ignoring case, and rejects
    ''' anything not in the whitelist. Both WHERE and ORDER BY construction depend on it.
    ''' </summary>
    Private Shared Function ColumnName(ByVal strName As String) As String
        For Each strColumn As String In astrColumnNames
            ' The stored spelling is returned, not the input, so "FLDBATCHID" goes into the SQL as
            ' "fldBatchID".
            If String.Equals(strColumn, strName, StringComparison.OrdinalIgnoreCase) Then Return strColumn
        Next strColumn
        ' Names with extra spaces or brackets also fail here, because the comparison is exact
        ' apart from case.
        Throw New ApplicationException("Unknown column name: " & strName)
    End Function

    ''' <summary>
    ''' Rebuilds a comma-separated sort specification from validated parts, so no caller text
    ''' reaches the SQL except a known column and an uppercased ASC or DESC.
    ''' </summary>
    Private Shared Function OrderByClause(ByVal strOrderBy As String) As String
        Dim aTerms As New List(Of String)
        ' An empty string, a doubled comma or a trailing comma produces an empty term, which the
        ' length check below rejects. A Nothing argument throws on Split.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Splitting on spaces, tabs and line breaks while dropping empty entries lets terms
            ' like "  fldBatchID\tDESC " reduce to exactly two parts.
            Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' Zero parts means an empty term. More than two, such as "fldBatchID DESC NULLS", is
            ' refused rather than passed on.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then Throw New ApplicationException("Invalid ORDER BY term: " & strTerm)
            Dim strColumn As String = astrParts(0)
            ' One pair of surrounding brackets is removed, so "[fldBatchID]" validates like
            ' "fldBatchID". "[]" becomes an empty name and fails in ColumnName.
            If strColumn.Length >= 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then strColumn = strColumn.Substring(1, strColumn.Length - 2)
            Dim strClause As String = "[" & ColumnName(strColumn) & "]"
            If astrParts.Length = 2 Then
                ' Only ASC or DESC is accepted as the second word, in any case, and it is written
                ' out uppercased. A term with no direction gets none, so SQL Server's ascending
                ' default applies.
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strClause &= " " & astrParts(1).ToUpperInvariant()
                Else
                    Throw New ApplicationException("Invalid ORDER BY direction: " & astrParts(1))
                End If
            End If
            aTerms.Add(strClause)
        Next strTerm
        ' Example: "fldbatchid desc, [fldProductCode]" becomes "[fldBatchID] DESC,
        ' [fldProductCode]".
        Return String.Join(", ", aTerms.ToArray)
    End Function

End Class
