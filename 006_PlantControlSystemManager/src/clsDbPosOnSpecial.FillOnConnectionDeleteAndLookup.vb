' Reads rows of the PosOnSpecial table into a DataSet, deletes rows from that table, and finds one
' row in an already loaded typed table. Each SQL method builds its statement the same way: a fixed
' column list or DELETE head, an optional WHERE clause built from the names of caller-supplied
' SqlParameter objects, and, in the Sort variants, an ORDER BY term from OrderByTerm. Overloads
' differ in taking a connection, a transaction, a single ID or a parameter list, and in whether
' string values match with LIKE. Failures other than a thread abort are rethrown as
' ApplicationException with the original kept as inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosOnSpecial

    ''' <summary>
    ''' Filters without a transaction, sorts the result, and compares string parameters with LIKE
    ''' instead of equality. The caller must put any wildcard characters, such as % or _, into the
    ''' parameter value itself.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As System.Data.SqlClient.SqlParameter
            Dim liWheres As New List(Of String)

            strSQL = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] FROM [PosOnSpecial]"

            For Each spParam In aspParams
                ' Each parameter name doubles as the column name, so it must start with "@". This
                ' throw is inside the Try, so the caller gets it wrapped in a second
                ' ApplicationException by the general Catch below.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Only a value whose runtime type is String gets LIKE. Numbers, dates, booleans
                ' and DBNull all fall through to an equality test.
                If TypeOf spParam.Value Is String Then
                    ' Trim strips "@" from both ends of the name, so "@ProductCode" with value
                    ' "AB%" becomes "[ProductCode] LIKE @ProductCode" and matches every product
                    ' code starting with AB.
                    liWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    liWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' With an empty parameter array no WHERE is added and every row of the table is
            ' returned. Otherwise conditions are ANDed, e.g. two parameters give "WHERE
            ' [ProductCode] LIKE @ProductCode AND [Enabled] = @Enabled".
            If liWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(liWheres.ToArray(), " AND ")
            End If

            ' The ORDER BY text comes from OrderByTerm for strOrderBy and is concatenated into the
            ' SQL rather than passed as a parameter.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                ' 30 seconds, the same limit every command in this class uses.
                scCommand.CommandTimeout = 30

                ' The caller's own SqlParameter objects are added to this command. ADO.NET lets a
                ' parameter belong to only one collection at a time, so callers should build fresh
                ' parameters for each call.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    ' The adapter opens the connection if it is closed and closes it again
                    ' afterwards. Rows go into the DataSet table named "PosOnSpecial", which the
                    ' adapter creates if absent; repeated calls add to or refresh rows already
                    ' there.
                    daAdapter.Fill(dsDataSet, "PosOnSpecial")
                End Using
            End Using

        Catch expException As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so it is not disguised as a data error.
            Throw
        Catch expException As System.Exception
            ' Every Fill variant uses this same message prefix; the original exception is kept as
            ' InnerException for diagnosis.
            Throw New System.ApplicationException("clsDbPosOnSpecial.Fill: Error retrieving data from table ""PosOnSpecial"": " & expException.Message, expException)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the single row whose ID equals intID, without a transaction. If no row has that ID,
    ''' the DataSet table just gains no rows.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal intID As Integer)

        Try
            Dim strSQL As String

            strSQL = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] FROM [PosOnSpecial] WHERE [ID] = @ID"

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                ' AddWithValue infers an int parameter from the Integer argument.
                scCommand.Parameters.AddWithValue("@ID", intID)

                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "PosOnSpecial")
                End Using
            End Using

        Catch expException As System.Threading.ThreadAbortException
            Throw
        Catch expException As System.Exception
            Throw New System.ApplicationException("clsDbPosOnSpecial.Fill: Error retrieving data from table ""PosOnSpecial"": " & expException.Message, expException)
        End Try

    End Sub

    ''' <summary>
    ''' Same query as the ID Fill above but with an ORDER BY appended. Since ID selects at most one
    ''' row, the sort only matters if IDs are not unique.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal intID As Integer)

        Try
            Dim strSQL As String

            strSQL = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] FROM [PosOnSpecial] WHERE [ID] = @ID ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@ID", intID)

                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "PosOnSpecial")
                End Using
            End Using

        Catch expException As System.Threading.ThreadAbortException
            Throw
        Catch expException As System.Exception
            Throw New System.ApplicationException("clsDbPosOnSpecial.Fill: Error retrieving data from table ""PosOnSpecial"": " & expException.Message, expException)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the whole table inside the given transaction, with no filter.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction)

        Try
            Dim strSQL As String

            strSQL = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] FROM [PosOnSpecial]"

            ' When the connection has a pending local transaction, SqlCommand requires it to be
            ' set on the command, otherwise execution throws InvalidOperationException.
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "PosOnSpecial")
                End Using
            End Using

        Catch expException As System.Threading.ThreadAbortException
            Throw
        Catch expException As System.Exception
            Throw New System.ApplicationException("clsDbPosOnSpecial.Fill: Error retrieving data from table ""PosOnSpecial"": " & expException.Message, expException)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the whole table inside the transaction, sorted by the OrderByTerm result.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction)

        Try
            Dim strSQL As String

            strSQL = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] FROM [PosOnSpecial] ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "PosOnSpecial")
                End Using
            End Using

        Catch expException As System.Threading.ThreadAbortException
            Throw
        Catch expException As System.Exception
            Throw New System.ApplicationException("clsDbPosOnSpecial.Fill: Error retrieving data from table ""PosOnSpecial"": " & expException.Message, expException)
        End Try

    End Sub

    ''' <summary>
    ''' Transactional filter where every parameter, string or not, is compared with equality, so "%"
    ''' in a string value is matched literally.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As System.Data.SqlClient.SqlParameter
            Dim liWheres As New List(Of String)

            strSQL = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] FROM [PosOnSpecial]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example "@Enabled" produces "[Enabled] = @Enabled"; the value itself stays
                ' in the parameter and never enters the SQL text.
                liWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If liWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(liWheres.ToArray(), " AND ")
            End If

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Parameter names in the collection must match the placeholders just written,
                ' which holds because both come from the same objects.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "PosOnSpecial")
                End Using
            End Using

        Catch expException As System.Threading.ThreadAbortException
            Throw
        Catch expException As System.Exception
            Throw New System.ApplicationException("clsDbPosOnSpecial.Fill: Error retrieving data from table ""PosOnSpecial"": " & expException.Message, expException)
        End Try

    End Sub

    ''' <summary>
    ''' Equality filter inside the transaction, followed by the ORDER BY term; an empty parameter
    ''' list sorts the whole table.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As System.Data.SqlClient.SqlParameter
            Dim liWheres As New List(Of String)

            strSQL = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] FROM [PosOnSpecial]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                liWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If liWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(liWheres.ToArray(), " AND ")
            End If

            ' ORDER BY follows WHERE, so it is appended only after the conditions are joined.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "PosOnSpecial")
                End Using
            End Using

        Catch expException As System.Threading.ThreadAbortException
            Throw
        Catch expException As System.Exception
            Throw New System.ApplicationException("clsDbPosOnSpecial.Fill: Error retrieving data from table ""PosOnSpecial"": " & expException.Message, expException)
        End Try

    End Sub

    ''' <summary>
    ''' Transactional counterpart of the LIKE filter, without sorting.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As System.Data.SqlClient.SqlParameter
            Dim liWheres As New List(Of String)

            strSQL = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] FROM [PosOnSpecial]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Same String test as the other LIKE builders: only String values switch to LIKE.
                If TypeOf spParam.Value Is String Then
                    liWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    liWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If liWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(liWheres.ToArray(), " AND ")
            End If

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "PosOnSpecial")
                End Using
            End Using

        Catch expException As System.Threading.ThreadAbortException
            Throw
        Catch expException As System.Exception
            Throw New System.ApplicationException("clsDbPosOnSpecial.Fill: Error retrieving data from table ""PosOnSpecial"": " & expException.Message, expException)
        End Try

    End Sub

    ''' <summary>
    ''' Transactional LIKE filter with sorting; combines the WHERE building of FillLike with the
    ''' ORDER BY step of FillSort.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As System.Data.SqlClient.SqlParameter
            Dim liWheres As New List(Of String)

            strSQL = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] FROM [PosOnSpecial]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    liWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    liWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If liWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(liWheres.ToArray(), " AND ")
            End If

            ' Appended whether or not a WHERE clause was added.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "PosOnSpecial")
                End Using
            End Using

        Catch expException As System.Threading.ThreadAbortException
            Throw
        Catch expException As System.Exception
            Throw New System.ApplicationException("clsDbPosOnSpecial.Fill: Error retrieving data from table ""PosOnSpecial"": " & expException.Message, expException)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the single row with the given ID inside the transaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal intID As Integer)

        Try
            Dim strSQL As String

            strSQL = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted] FROM [PosOnSpecial] WHERE [ID] = @ID"

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@ID", intID)

                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "PosOnSpecial")
                End Using
            End Using

        Catch expException As System.Threading.ThreadAbortException
            Throw
        Catch expException As System.Exception
            Throw New System.ApplicationException("clsDbPosOnSpecial.Fill: Error retrieving data from table ""PosOnSpecial"": " & expException.Message, expException)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes one row by ID on a connection it opens itself from
    ''' modGlobals.Connection.PcsConnectionString, so it cannot take part in a caller's transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal intID As Integer)

        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [PosOnSpecial] WHERE [ID] = @ID"

            ' The Using block closes and disposes the connection even when the delete throws.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' ExecuteNonQuery needs an open connection, unlike the adapter fills above.
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.AddWithValue("@ID", intID)

                    ' An ID that matches nothing deletes zero rows and raises no error; the
                    ' affected-row count is discarded.
                    scCommand.ExecuteNonQuery()
                End Using

                ' Explicit close before the Using block disposes the connection; disposal alone
                ' would also close it.
                scConnection.Close()

            End Using

        Catch expException As System.Threading.ThreadAbortException
            Throw
        Catch expException As System.Exception
            Throw New ApplicationException("clsDbPosOnSpecial.Delete: Error deleting data from table ""PosOnSpecial"": " & expException.Message, expException)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes every row matching all given column values, on a connection it opens itself.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As System.Data.SqlClient.SqlParameter
            Dim liWheres As New List(Of String)

            strSQL = "DELETE FROM [PosOnSpecial]"

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                ' Names are checked after the connection is opened; a bad name throws and the
                ' Using block closes the connection again.
                For Each spParam In aspParams
                    If spParam.ParameterName.StartsWith("@") = False Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    liWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                Next

                ' With no parameters the statement stays "DELETE FROM [PosOnSpecial]" and removes
                ' every row in the table.
                If liWheres.Count > 0 Then
                    strSQL &= " WHERE " & Join(liWheres.ToArray(), " AND ")
                End If

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Values travel as parameters; only the column names taken from the parameter
                    ' names become part of the SQL text.
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()

            End Using

        Catch expException As System.Threading.ThreadAbortException
            Throw
        Catch expException As System.Exception
            Throw New System.ApplicationException("clsDbPosOnSpecial.Delete: Error deleting data from table ""PosOnSpecial"": " & expException.Message, expException)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes by ID on a connection the caller supplies; it must already be open, because
    ''' ExecuteNonQuery does not open it, and it is left open.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal intID As Integer)

        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [PosOnSpecial] WHERE [ID] = @ID"

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@ID", intID)

                ' Runs without a transaction, so this fails if the connection has a pending local
                ' transaction.
                scCommand.ExecuteNonQuery()
            End Using

        Catch expException As System.Threading.ThreadAbortException
            Throw
        Catch expException As System.Exception
            Throw New System.ApplicationException("clsDbPosOnSpecial.Delete: Error deleting data from table ""PosOnSpecial"": " & expException.Message, expException)
        End Try

    End Sub

    ''' <summary>
    ''' Caller-supplied open connection, equality conditions from the parameter list; the connection
    ''' stays open afterwards.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As System.Data.SqlClient.SqlParameter
            Dim liWheres As New List(Of String)

            strSQL = "DELETE FROM [PosOnSpecial]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                liWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' An empty parameter array again means no WHERE clause and deletion of the whole
            ' table.
            If liWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(liWheres.ToArray(), " AND ")
            End If

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()
            End Using

        Catch expException As System.Threading.ThreadAbortException
            Throw
        Catch expException As System.Exception
            Throw New System.ApplicationException("clsDbPosOnSpecial.Delete: Error deleting data from table ""PosOnSpecial"": " & expException.Message, expException)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes by ID as part of the caller's transaction; the row is only removed for good when
    ''' that transaction commits.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal intID As Integer)

        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [PosOnSpecial] WHERE [ID] = @ID"

            ' The transaction must belong to scConnection, otherwise SqlCommand rejects it at
            ' execution.
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@ID", intID)

                scCommand.ExecuteNonQuery()
            End Using

        Catch expException As System.Threading.ThreadAbortException
            Throw
        Catch expException As System.Exception
            Throw New System.ApplicationException("clsDbPosOnSpecial.Delete: Error deleting data from table ""PosOnSpecial"": " & expException.Message, expException)
        End Try

    End Sub

    ''' <summary>
    ''' Transactional delete by column values; an empty parameter list deletes all rows within the
    ''' transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As System.Data.SqlClient.SqlParameter
            Dim liWheres As New List(Of String)

            strSQL = "DELETE FROM [PosOnSpecial]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                liWheres.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Conditions are ANDed, so a row is deleted only if every listed column matches.
            If liWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(liWheres.ToArray(), " AND ")
            End If

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()
            End Using

        Catch expException As System.Threading.ThreadAbortException
            Throw
        Catch expException As System.Exception
            Throw New System.ApplicationException("clsDbPosOnSpecial.Delete: Error deleting data from table ""PosOnSpecial"": " & expException.Message, expException)
        End Try

    End Sub

    ''' <summary>
    ''' Searches an already filled typed table in memory, not the database, and returns the first
    ''' row whose columns equal all the parameter values, or Nothing if none match. It builds a
    ''' DataTable.Select filter expression, so values are written into the text as literals instead
    ''' of being bound as parameters.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDbPosOnSpecial.clsDtPosOnSpecial, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDbPosOnSpecial.clsDrPosOnSpecial

        Dim liWheres As New List(Of String)

        Try
            Dim spParam As System.Data.SqlClient.SqlParameter

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Types are tested in order: String, Boolean, Date, numeric, Guid. The first match
                ' decides the literal format.
                If TypeOf spParam.Value Is String Then

                    ' Substring(1) drops just the leading "@" and the column name is left
                    ' unbracketed. Single quotes are doubled, so value O'Neil becomes ProductCode
                    ' = 'O''Neil'.
                    liWheres.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")

                ElseIf TypeOf spParam.Value Is Boolean Then

                    ' The Boolean becomes the text True or False, which the filter expression
                    ' syntax accepts as a boolean literal.
                    liWheres.Add(spParam.ParameterName.Substring(1) & " = " & CType(CBool(spParam.Value), String))

                ElseIf TypeOf spParam.Value Is Date Then

                    ' Dates are written between # signs in month/day/year order with seven
                    ' fractional digits, using the invariant culture so the result does not depend
                    ' on the machine's regional settings.
                    liWheres.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))

                ElseIf IsNumeric(spParam.Value) Then

                    ' Numbers are formatted with the invariant culture, so 12.5 gives PriceIncTax
                    ' = 12.5 with a dot even where the local decimal separator is a comma.
                    liWheres.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))

                ElseIf TypeOf spParam.Value Is System.Guid Then

                    ' A Guid is written as its standard string form in single quotes.
                    liWheres.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")

                Else
                    ' Any other type, including DBNull, is rejected here. A Nothing value fails
                    ' when its type is read, and that error is wrapped by the Catch below instead.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If

            Next

            Dim objRow() As clsDbPosOnSpecial.clsDrPosOnSpecial
            ' With no parameters the joined filter is empty and Select returns every row, so the
            ' first row of the table comes back.
            objRow = dtTable.Select(String.Join(" AND ", liWheres.ToArray()))

            ' Only the first of several matches is returned; the caller cannot tell whether more
            ' than one row matched.
            If objRow Is Nothing OrElse objRow.Length = 0 Then
                Return Nothing
            Else
                Return objRow(0)
            End If

        Catch expException As System.Threading.ThreadAbortException
            Throw
        Catch expException As System.Exception
            ' Filter syntax errors from Select, such as an unknown column name, also end up
            ' wrapped here.
            Throw New System.ApplicationException("clsDbPosOnSpecial.LookupDataRowFromTable: Error filtering data in table ""PosOnSpecial"": " & expException.Message, expException)
        End Try

    End Function

End Class
