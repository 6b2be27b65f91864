' Loads rows of the FreshStock table into a caller's DataSet through a family of shared overloads
' that vary along four axes. First, whether they open their own connection from
' modGlobals.Connection.PcsConnectionString or use a caller's connection, optionally inside a
' caller's transaction. Second, whether they filter by one ID, by a list of SqlParameters, or not
' at all; third, whether String parameters become LIKE rather than = tests; and fourth, whether an
' ORDER BY is appended. Every overload selects the same eight columns and fills a DataTable named
' FreshStock. Sort text passes through CheckOrderBy before it is spliced into the SQL, and every
' failure except a thread abort surfaces as an ApplicationException wrapping the original error.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbFreshStock

#Region "DB.Fill"
#Region "Fill"
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strFrom As String
            strFrom = "SELECT [fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], [fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode] FROM [FreshStock]"
            Dim dspParam As SqlClient.SqlParameter
            Dim lst As New List(Of String)()
            For Each dspParam In aspParams
                ' The name serves both as the placeholder in the SQL and, once trimmed, as the
                ' column name, so a name without the leading '@' is rejected; this throw is caught
                ' below and rewrapped.
                If Not dspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & dspParam.ParameterName)
                ' The choice rests on the runtime type of Value, so a DBNull or Nothing value
                ' falls to the equality branch; wildcards such as % and _ only take effect in
                ' String values.
                If TypeOf dspParam.Value Is String Then
                    ' Trim removes '@' from both ends of the name, so "@fldProductCode" becomes
                    ' the column [fldProductCode].
                    lst.Add((("[") & (dspParam.ParameterName.Trim(New Char() {"@"c}) & ("] LIKE " & dspParam.ParameterName))))
                Else
                    lst.Add((("[") & (dspParam.ParameterName.Trim(New Char() {"@"c}) & ("] = " & dspParam.ParameterName))))
                End If
            Next dspParam
            ' With no parameters the WHERE clause is omitted and every row of the table is
            ' returned.
            If lst.Count > 0 Then strFrom &= " WHERE " & Join(lst.ToArray(), " AND ")
            strFrom &= " ORDER BY "
            ' CheckOrderBy runs before any connection is opened, so an invalid sort expression
            ' throws without touching the database.
            strFrom &= CheckOrderBy(strOrderBy)
            ' The Using block disposes the connection even when an exception escapes from Open or
            ' Fill.
            Using dbConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                dbConnection.Open()
                Using dbCommand As New SqlClient.SqlCommand(strFrom, dbConnection)
                    ' The timeout is in seconds and applies to the single SELECT that Fill
                    ' executes.
                    dbCommand.CommandTimeout = 30
                    ' The same parameter objects named in the WHERE text are attached here; each
                    ' one joins this command's collection, and ADO.NET lets a parameter belong to
                    ' only one collection at a time.
                    dbCommand.Parameters.AddRange(aspParams)
                    Using dbDataAdapter As New SqlClient.SqlDataAdapter(dbCommand)
                        ' Fill adds rows to the DataSet's FreshStock table, creating it on first
                        ' use; calling again on the same DataSet adds to the existing rows, or
                        ' merges them by key where that table has a primary key.
                        dbDataAdapter.Fill(dsDataSet, "FreshStock")
                    End Using
                End Using
                ' Close is explicit, but disposal at End Using would close the connection too,
                ' including on the exception path.
                dbConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown untouched; this handler must come before the general
            ' Exception handler, which would otherwise wrap it.
            Throw
        Catch ex As Exception
            ' Every other failure, including the ApplicationExceptions thrown above for a bad
            ' parameter name or sort text, is rewrapped with the table name, and the original is
            ' kept as InnerException.
            Throw New ApplicationException("clsDbFreshStock.Fill: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the rows whose fldFreshStockID equals the given value, using a connection opened and
    ''' closed within the call; if nothing matches, no rows are added.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldFreshStockID As Long)
        Try
            Dim strSelect As String
            strSelect = "SELECT [fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], [fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode] FROM [FreshStock] WHERE [fldFreshStockID] = @fldFreshStockID"
            Using dbConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                dbConnection.Open()
                Using dbCommand As New SqlClient.SqlCommand(strSelect, dbConnection)
                    dbCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long argument, which maps to
                    ' bigint.
                    dbCommand.Parameters.AddWithValue("@fldFreshStockID", lngfldFreshStockID)
                    Using dbDataAdapter As New SqlClient.SqlDataAdapter(dbCommand)
                        dbDataAdapter.Fill(dsDataSet, "FreshStock")
                    End Using
                End Using
                dbConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.Fill: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same single-ID query as the ID overload of Fill, with ORDER BY appended; because
    ''' CheckOrderBy is evaluated while the string is built, a bad sort expression throws before the
    ''' connection is opened.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldFreshStockID As Long)
        Try
            Dim strSelect As String
            strSelect = "SELECT [fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], [fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode] FROM [FreshStock] WHERE [fldFreshStockID] = @fldFreshStockID ORDER BY " & CheckOrderBy(strOrderBy)
            Using dbConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                dbConnection.Open()
                Using dbCommand As New SqlClient.SqlCommand(strSelect, dbConnection)
                    dbCommand.CommandTimeout = 30
                    dbCommand.Parameters.AddWithValue("@fldFreshStockID", lngfldFreshStockID)
                    Using dbDataAdapter As New SqlClient.SqlDataAdapter(dbCommand)
                        dbDataAdapter.Fill(dsDataSet, "FreshStock")
                    End Using
                End Using
                dbConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.Fill: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads every row of FreshStock over a connection the caller owns; this method neither opens,
    ''' closes nor disposes it. If the connection is closed, SqlDataAdapter.Fill opens it for the
    ''' read and closes it again, while an open connection is left open.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)
        Try
            Dim strSelect As String
            strSelect = "SELECT [fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], [fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode] FROM [FreshStock]"
            ' There is no Open call here: the command uses scConnection in whatever state the
            ' caller left it.
            Using dbCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                dbCommand.CommandTimeout = 30
                Using dbDataAdapter As New SqlClient.SqlDataAdapter(dbCommand)
                    dbDataAdapter.Fill(dsDataSet, "FreshStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.Fill: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Sorted variant of the unfiltered read on a caller's connection; a null or empty sort falls
    ''' through to CheckOrderBy's placeholder.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)
        Try
            Dim strSelect As String
            ' CheckOrderBy is evaluated while the string is built, before the command exists, so
            ' its exception reaches the handler below without any database call.
            strSelect = "SELECT [fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], [fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode] FROM [FreshStock] ORDER BY " & CheckOrderBy(strOrderBy)
            Using dbCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                dbCommand.CommandTimeout = 30
                Using dbDataAdapter As New SqlClient.SqlDataAdapter(dbCommand)
                    dbDataAdapter.Fill(dsDataSet, "FreshStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.Fill: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Equality-only filter on a caller's connection: unlike FillLike, every parameter becomes an =
    ''' test whatever its value type, so a String value containing % is matched literally.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strFrom As String
            strFrom = "SELECT [fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], [fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode] FROM [FreshStock]"
            Dim dspParam As SqlClient.SqlParameter
            Dim lst As New List(Of String)()
            For Each dspParam In aspParams
                If Not dspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & dspParam.ParameterName)
                ' With @fldOperatorCode = "OP1" the condition is [fldOperatorCode] =
                ' @fldOperatorCode; several parameters are joined with AND, so a row must satisfy
                ' all of them.
                lst.Add((("[") & (dspParam.ParameterName.Trim(New Char() {"@"c}) & ("] = " & dspParam.ParameterName))))
            Next dspParam
            If lst.Count > 0 Then strFrom &= " WHERE " & Join(lst.ToArray(), " AND ")
            Using dbCommand As New SqlClient.SqlCommand(strFrom, scConnection)
                dbCommand.CommandTimeout = 30
                dbCommand.Parameters.AddRange(aspParams)
                Using dbDataAdapter As New SqlClient.SqlDataAdapter(dbCommand)
                    dbDataAdapter.Fill(dsDataSet, "FreshStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.Fill: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Combines the equality filter of the parameter overload with a validated ORDER BY; the ORDER
    ''' BY follows the WHERE clause, or follows FROM [FreshStock] directly when no parameters are
    ''' given.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strFrom As String
            strFrom = "SELECT [fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], [fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode] FROM [FreshStock]"
            Dim dspParam As SqlClient.SqlParameter
            Dim lst As New List(Of String)()
            For Each dspParam In aspParams
                If Not dspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & dspParam.ParameterName)
                lst.Add((("[") & (dspParam.ParameterName.Trim(New Char() {"@"c}) & ("] = " & dspParam.ParameterName))))
            Next dspParam
            If lst.Count > 0 Then strFrom &= " WHERE " & Join(lst.ToArray(), " AND ")
            ' The leading space keeps ORDER BY apart from either the table name or the last WHERE
            ' condition.
            strFrom &= " ORDER BY "
            strFrom &= CheckOrderBy(strOrderBy)
            Using dbCommand As New SqlClient.SqlCommand(strFrom, scConnection)
                dbCommand.CommandTimeout = 30
                dbCommand.Parameters.AddRange(aspParams)
                Using dbDataAdapter As New SqlClient.SqlDataAdapter(dbCommand)
                    dbDataAdapter.Fill(dsDataSet, "FreshStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.Fill: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Caller-connection counterpart of FillLikeSort without sorting: String parameters give LIKE
    ''' tests and other values give equality tests, all joined with AND.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strFrom As String
            strFrom = "SELECT [fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], [fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode] FROM [FreshStock]"
            Dim dspParam As SqlClient.SqlParameter
            Dim lst As New List(Of String)()
            For Each dspParam In aspParams
                If Not dspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & dspParam.ParameterName)
                If TypeOf dspParam.Value Is String Then
                    lst.Add((("[") & (dspParam.ParameterName.Trim(New Char() {"@"c}) & ("] LIKE " & dspParam.ParameterName))))
                Else
                    lst.Add((("[") & (dspParam.ParameterName.Trim(New Char() {"@"c}) & ("] = " & dspParam.ParameterName))))
                End If
            Next dspParam
            If lst.Count > 0 Then strFrom &= " WHERE " & Join(lst.ToArray(), " AND ")
            Using dbCommand As New SqlClient.SqlCommand(strFrom, scConnection)
                dbCommand.CommandTimeout = 30
                dbCommand.Parameters.AddRange(aspParams)
                Using dbDataAdapter As New SqlClient.SqlDataAdapter(dbCommand)
                    dbDataAdapter.Fill(dsDataSet, "FreshStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.Fill: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Caller-connection FillLikeSort; the row filter and the sort are built exactly as in the
    ''' overload that opens its own connection.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strFrom As String
            strFrom = "SELECT [fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], [fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode] FROM [FreshStock]"
            Dim dspParam As SqlClient.SqlParameter
            Dim lst As New List(Of String)()
            For Each dspParam In aspParams
                If Not dspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & dspParam.ParameterName)
                If TypeOf dspParam.Value Is String Then
                    lst.Add((("[") & (dspParam.ParameterName.Trim(New Char() {"@"c}) & ("] LIKE " & dspParam.ParameterName))))
                Else
                    lst.Add((("[") & (dspParam.ParameterName.Trim(New Char() {"@"c}) & ("] = " & dspParam.ParameterName))))
                End If
            Next dspParam
            If lst.Count > 0 Then strFrom &= " WHERE " & Join(lst.ToArray(), " AND ")
            strFrom &= " ORDER BY "
            strFrom &= CheckOrderBy(strOrderBy)
            Using dbCommand As New SqlClient.SqlCommand(strFrom, scConnection)
                dbCommand.CommandTimeout = 30
                dbCommand.Parameters.AddRange(aspParams)
                Using dbDataAdapter As New SqlClient.SqlDataAdapter(dbCommand)
                    dbDataAdapter.Fill(dsDataSet, "FreshStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.Fill: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Single-ID read on a caller's connection; the connection is left in the state the caller had
    ''' it, since Fill returns a closed connection to closed.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldFreshStockID As Long)
        Try
            Dim strSelect As String
            strSelect = "SELECT [fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], [fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode] FROM [FreshStock] WHERE [fldFreshStockID] = @fldFreshStockID"
            Using dbCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                dbCommand.CommandTimeout = 30
                dbCommand.Parameters.AddWithValue("@fldFreshStockID", lngfldFreshStockID)
                Using dbDataAdapter As New SqlClient.SqlDataAdapter(dbCommand)
                    dbDataAdapter.Fill(dsDataSet, "FreshStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.Fill: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Single-ID read with sorting on a caller's connection; the sort text is validated and can
    ''' throw even though it only orders rows that share one fldFreshStockID.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldFreshStockID As Long)
        Try
            Dim strSelect As String
            strSelect = "SELECT [fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], [fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode] FROM [FreshStock] WHERE [fldFreshStockID] = @fldFreshStockID ORDER BY " & CheckOrderBy(strOrderBy)
            Using dbCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                dbCommand.CommandTimeout = 30
                dbCommand.Parameters.AddWithValue("@fldFreshStockID", lngfldFreshStockID)
                Using dbDataAdapter As New SqlClient.SqlDataAdapter(dbCommand)
                    dbDataAdapter.Fill(dsDataSet, "FreshStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.Fill: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Unfiltered read that runs inside the caller's transaction. The command is tied to that
    ''' transaction through its constructor, because SqlClient requires a command on a connection
    ''' with a pending local transaction to carry that transaction. The read then sees the
    ''' transaction's own uncommitted changes.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
        Try
            Dim strSelect As String
            strSelect = "SELECT [fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], [fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode] FROM [FreshStock]"
            Using dbCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                dbCommand.CommandTimeout = 30
                Using dbDataAdapter As New SqlClient.SqlDataAdapter(dbCommand)
                    dbDataAdapter.Fill(dsDataSet, "FreshStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.Fill: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Transactional counterpart of the sorted unfiltered read; scConnection must be the connection
    ''' the transaction was started on.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
        Try
            Dim strSelect As String
            strSelect = "SELECT [fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], [fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode] FROM [FreshStock] ORDER BY " & CheckOrderBy(strOrderBy)
            Using dbCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
                dbCommand.CommandTimeout = 30
                Using dbDataAdapter As New SqlClient.SqlDataAdapter(dbCommand)
                    dbDataAdapter.Fill(dsDataSet, "FreshStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.Fill: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Equality filter run inside the caller's transaction; as in the other filtered overloads,
    ''' each parameter must be named '@' followed by a FreshStock column name.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strFrom As String
            strFrom = "SELECT [fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], [fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode] FROM [FreshStock]"
            Dim dspParam As SqlClient.SqlParameter
            Dim lst As New List(Of String)()
            For Each dspParam In aspParams
                If Not dspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & dspParam.ParameterName)
                lst.Add((("[") & (dspParam.ParameterName.Trim(New Char() {"@"c}) & ("] = " & dspParam.ParameterName))))
            Next dspParam
            If lst.Count > 0 Then strFrom &= " WHERE " & Join(lst.ToArray(), " AND ")
            Using dbCommand As New SqlClient.SqlCommand(strFrom, scConnection, stTransaction)
                dbCommand.CommandTimeout = 30
                dbCommand.Parameters.AddRange(aspParams)
                Using dbDataAdapter As New SqlClient.SqlDataAdapter(dbCommand)
                    dbDataAdapter.Fill(dsDataSet, "FreshStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.Fill: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Transactional equality filter with a validated ORDER BY, assembled in the order SELECT,
    ''' WHERE, ORDER BY.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strFrom As String
            strFrom = "SELECT [fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], [fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode] FROM [FreshStock]"
            Dim dspParam As SqlClient.SqlParameter
            Dim lst As New List(Of String)()
            For Each dspParam In aspParams
                If Not dspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & dspParam.ParameterName)
                lst.Add((("[") & (dspParam.ParameterName.Trim(New Char() {"@"c}) & ("] = " & dspParam.ParameterName))))
            Next dspParam
            If lst.Count > 0 Then strFrom &= " WHERE " & Join(lst.ToArray(), " AND ")
            strFrom &= " ORDER BY "
            strFrom &= CheckOrderBy(strOrderBy)
            Using dbCommand As New SqlClient.SqlCommand(strFrom, scConnection, stTransaction)
                dbCommand.CommandTimeout = 30
                dbCommand.Parameters.AddRange(aspParams)
                Using dbDataAdapter As New SqlClient.SqlDataAdapter(dbCommand)
                    dbDataAdapter.Fill(dsDataSet, "FreshStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.Fill: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Transactional LIKE filter: String-valued parameters become LIKE tests and all others
    ''' equality tests, joined with AND and run under stTransaction.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strFrom As String
            strFrom = "SELECT [fldFreshStockID], [fldFreshStockQuantity], [fldFreshStockDateTime], [fldOperatorCode], [fldFreshStockState], [fldFreshStockBarcode], [fldFreshStockTypeID], [fldProductCode] FROM [FreshStock]"
            Dim dspParam As SqlClient.SqlParameter
            Dim lst As New List(Of String)()
            For Each dspParam In aspParams
                If Not dspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & dspParam.ParameterName)
                If TypeOf dspParam.Value Is String Then
                    lst.Add((("[") & (dspParam.ParameterName.Trim(New Char() {"@"c}) & ("] LIKE " & dspParam.ParameterName))))
                Else
                    lst.Add((("[") & (dspParam.ParameterName.Trim(New Char() {"@"c}) & ("] = " & dspParam.ParameterName))))
                End If
            Next dspParam
            If lst.Count > 0 Then strFrom &= " WHERE " & Join(lst.ToArray(), " AND ")
            Using dbCommand As New SqlClient.SqlCommand(strFrom, scConnection, stTransaction)
                dbCommand.CommandTimeout = 30
                dbCommand.Parameters.AddRange(aspParams)
                Using dbDataAdapter As New SqlClient.SqlDataAdapter(dbCommand)
                    dbDataAdapter.Fill(dsDataSet, "FreshStock")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.Fill: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try
    End Sub

#End Region
#End Region

    ''' <summary>
    ''' Returns the sort text unchanged when it matches a strict grammar and throws otherwise;
    ''' callers append the result directly after ORDER BY. The accepted form is one or more
    ''' comma-separated items, each a bracketed name without inner brackets or a run of word
    ''' characters, optionally joined into dotted parts and optionally followed by ASC or DESC.
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Null or empty input skips the pattern check and leaves the rows unsorted.
        If String.IsNullOrEmpty(strOrderBy) Then Return "(SELECT NULL)"
        ' For example, "[fldFreshStockDateTime] DESC, fldProductCode" matches: a bracketed name
        ' with DESC, a comma, then a bare word. "FreshStock.fldProductCode asc" also matches,
        ' since dots join parts and case is ignored. Because \w+ admits digits, "2 DESC" passes
        ' and orders by the second selected column.
        Dim strItem As String = "(\[[^\[\]]+\]|\w+)(\.(\[[^\[\]]+\]|\w+))*(\s+(ASC|DESC))?"
        ' The pattern is anchored with ^ and $, so any character outside the grammar anywhere in
        ' the text, such as a semicolon, parenthesis or quote, makes the match fail; whitespace
        ' around items and commas is tolerated.
        If Not Regex.IsMatch(strOrderBy, "^\s*" & strItem & "(\s*,\s*" & strItem & ")*\s*$", RegexOptions.IgnoreCase) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        ' The input string itself is returned rather than a normalized copy, so its spacing and
        ' casing reach the SQL exactly as given.
        Return strOrderBy
    End Function
End Class
