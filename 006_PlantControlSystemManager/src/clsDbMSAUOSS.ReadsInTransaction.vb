' Runs read-only SELECT queries against the MSAUOSS table on a caller-supplied connection and
' optional transaction, returning the rows either as a clsDtMSAUOSS table or inside a clsDsMSAUOSS
' DataSet. Each method takes the same path: it builds the SQL text, may add a WHERE clause built
' from the names of the caller's SqlParameter objects and an ORDER BY passed through CheckOrderBy,
' binds the parameters, and lets a SqlDataAdapter fill a new result object. No state is shared
' between calls, because each query creates and disposes its own command and adapter. Failures
' reach the caller as an ApplicationException wrapping the original error, except thread aborts,
' which pass through unchanged.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbMSAUOSS

#Region " Methods "


#Region " GetDataTable Methods "

    ''' <summary>
    ''' Retrieves a sorted collection of records from table "MSAUOSS".
    ''' </summary>
    ''' <param name="strOrderBy">A comma-delimited list of columns to sort by.</param>
    ''' <returns>A "clsDtMSAUOSS" collection.</returns>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1011:ConsiderPassingBaseTypesAsParameters")> _
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtMSAUOSS
        ' The Try covers building the SQL as well as running it, so anything CheckOrderBy throws
        ' is also rewrapped by the general catch below.
        Try
            ' Only the order-by text is concatenated into the statement. It goes through
            ' CheckOrderBy first because, unlike filter values, an ORDER BY column list cannot be
            ' sent as a SqlParameter and becomes part of the SQL itself.
            Dim strSQL As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS] ORDER BY " & CheckOrderBy(strOrderBy)
            ' Passing stTransaction ties the command to the caller's transaction, so the read sees
            ' that transaction's own pending changes. When a transaction is given, it must belong
            ' to scConnection, or SqlClient refuses to execute the command.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' CommandTimeout is in seconds. A query still running after 30 seconds fails and
                ' reaches the catch below as a wrapped exception.
                scCommand.CommandTimeout = 30
                ' The adapter uses scCommand as its SelectCommand; no insert, update or delete
                ' command is set up on it here.
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' A new table is created on each call, so one result is never shared with or
                    ' appended to an earlier one.
                    Dim dtMSAUOSS As New clsDtMSAUOSS()

                    ' Fill opens scConnection itself if it is closed and closes it again
                    ' afterwards, but with a transaction the connection must already be open. The
                    ' columns fldMSAUOSS and fldMSAOSSC are matched to the table's columns by
                    ' name.
                    sdaAdapter.Fill(dtMSAUOSS)
                    ' Returning inside the Using blocks still disposes the adapter and command.
                    ' The filled table holds disconnected rows, so it stays usable after they are
                    ' gone.
                    Return dtMSAUOSS
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown as they are, so the general catch below never turns them
            ' into an ApplicationException.
            Throw
        Catch ex As System.Exception
            ' The original message is appended and the exception is kept as InnerException, so a
            ' timeout or SQL error can still be told apart by inspecting ex.InnerException.
            Throw New System.ApplicationException("clsDbMSAUOSS.GetDataTable: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves a collection of records from table "MSAUOSS" based on a given filter.
    ''' </summary>
    ''' <param name="aspParams">Parameters with field values to filter by.</param>
    ''' <returns>A "clsDtMSAUOSS" collection.</returns>
    ''' <remarks>
    '''   <para>This version joins filter expressions with "AND"</para>
    ''' </remarks>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1011:ConsiderPassingBaseTypesAsParameters")> _
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDtMSAUOSS
        Try
            ' Collects one condition per parameter. The conditions become the WHERE clause joined
            ' with AND, so a row must satisfy every one of them.
            Dim lngParams As New List(Of String)
            Dim strSQL As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"
            ' Each parameter name does two jobs: without its '@' it is the column name, and with
            ' it it is the placeholder. For example, a parameter named "@fldMSAOSSC" yields the
            ' condition "[fldMSAOSSC] = @fldMSAOSSC".
            For Each spParam As SqlParameter In aspParams
                ' Names without a leading '@' are rejected before any SQL runs. Because this throw
                ' sits inside the Try, the caller receives it wrapped by the catch below, with
                ' this message appended after the GetDataTable prefix.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes '@' from both ends of the name. A name that matches no column of
                ' MSAUOSS is not caught here; it fails only when the server executes the
                ' statement.
                lngParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the list is empty, no WHERE is added, and the query returns every
            ' row. Two parameters give, for example, "WHERE [fldMSAUOSS] = @fldMSAUOSS AND
            ' [fldMSAOSSC] = @fldMSAOSSC".
            If lngParams.Count > 0 Then strSQL &= " WHERE " & Join(lngParams.ToArray(), " AND ")
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached here, and they supply the
                ' values for the placeholders written above. A SqlParameter can belong to only one
                ' parameter collection at a time, so passing an instance that is still attached to
                ' another command raises an ArgumentException.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtMSAUOSS As New clsDtMSAUOSS()

                    ' Matching rows are loaded into the new table. If no row matches, the table is
                    ' returned empty rather than as Nothing.
                    sdaAdapter.Fill(dtMSAUOSS)
                    Return dtMSAUOSS
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbMSAUOSS.GetDataTable: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves a sorted collection of records from table "MSAUOSS" based on a given filter.
    ''' </summary>
    ''' <param name="strOrderBy">A comma-delimited list of columns to sort by.</param>
    ''' <param name="aspParams">Parameters with field values to filter by.</param>
    ''' <returns>A "clsDtMSAUOSS" collection.</returns>
    ''' <remarks>
    '''   <para>This version joins filter expressions with "AND"</para>
    ''' </remarks>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1011:ConsiderPassingBaseTypesAsParameters")> _
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDtMSAUOSS
        Try
            ' Builds the same AND-joined equality filter as the filtered GetDataTable, then adds
            ' sorting.
            Dim lngParams As New List(Of String)
            Dim strSQL As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lngParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lngParams.Count > 0 Then strSQL &= " WHERE " & Join(lngParams.ToArray(), " AND ")
            ' ORDER BY is appended after the WHERE clause because SQL requires that order. Moving
            ' this line above the filter code would produce invalid SQL whenever parameters are
            ' given.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtMSAUOSS As New clsDtMSAUOSS()

                    ' Fill adds rows in the order the reader returns them, so the table's Rows
                    ' collection keeps the sort produced by ORDER BY.
                    sdaAdapter.Fill(dtMSAUOSS)
                    Return dtMSAUOSS
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbMSAUOSS.GetDataTable: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves a collection of records from table "MSAUOSS" based on a given filter.
    ''' </summary>
    ''' <param name="aspParams">Parameters with field values to filter by.</param>
    ''' <returns>A "clsDtMSAUOSS" collection.</returns>
    ''' <remarks>
    '''   <para>This version joins filter expressions with "AND" and searches strings using LIKE.</para>
    ''' </remarks>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1011:ConsiderPassingBaseTypesAsParameters")> _
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDtMSAUOSS
        Try
            Dim lngParams As New List(Of String)
            Dim strSQL As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The comparison is chosen from the runtime type of Value, not from the
                ' parameter's declared SqlDbType. A String value gives LIKE, and anything else,
                ' including Nothing or DBNull.Value, gives =.
                If TypeOf spParam.Value Is String Then
                    ' Wildcards come from the caller's value, not from this code. For example, the
                    ' value "PUMP%" on "@fldMSAOSSC" gives "[fldMSAOSSC] LIKE @fldMSAOSSC" and
                    ' matches any value starting with PUMP, while a value with no wildcard
                    ' characters is matched as written.
                    lngParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values keep exact matching, so one call can mix pattern and exact
                    ' conditions. For example, @fldMSAUOSS = 5 with @fldMSAOSSC = "A%" combine as
                    ' "[fldMSAUOSS] = @fldMSAUOSS AND [fldMSAOSSC] LIKE @fldMSAOSSC".
                    lngParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' LIKE and = conditions are joined with AND alike, so a pattern narrows the result
            ' together with the exact matches instead of offering an alternative to them.
            If lngParams.Count > 0 Then strSQL &= " WHERE " & Join(lngParams.ToArray(), " AND ")
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtMSAUOSS As New clsDtMSAUOSS()

                    sdaAdapter.Fill(dtMSAUOSS)
                    Return dtMSAUOSS
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbMSAUOSS.GetDataTable: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves a sorted collection of records from table "MSAUOSS" based on a given filter.
    ''' </summary>
    ''' <param name="strOrderBy">A comma-delimited list of columns to sort by.</param>
    ''' <param name="aspParams">Parameters with field values to filter by.</param>
    ''' <returns>A "clsDtMSAUOSS" collection.</returns>
    ''' <remarks>
    '''   <para>This version joins filter expressions with "AND" and searches strings using LIKE.</para>
    ''' </remarks>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1011:ConsiderPassingBaseTypesAsParameters")> _
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDtMSAUOSS
        Try
            Dim lngParams As New List(Of String)
            Dim strSQL As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"
            ' Condition building here is the same as in GetDataTableLike; only the ORDER BY below
            ' differs, so a change to one should be mirrored in the other.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lngParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lngParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lngParams.Count > 0 Then strSQL &= " WHERE " & Join(lngParams.ToArray(), " AND ")
            ' Sorting is applied after the mixed LIKE/= filter, giving for example "... WHERE
            ' [fldMSAOSSC] LIKE @fldMSAOSSC ORDER BY " followed by whatever CheckOrderBy returns.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtMSAUOSS As New clsDtMSAUOSS()

                    sdaAdapter.Fill(dtMSAUOSS)
                    Return dtMSAUOSS
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbMSAUOSS.GetDataTable: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves one record from table MSAUOSS based on primary-key values.
    ''' </summary>
    ''' <returns>A "clsDtMSAUOSS" collection.</returns>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1011:ConsiderPassingBaseTypesAsParameters")> _
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intfldMSAUOSS As Int32) As clsDtMSAUOSS
        Try
            ' The key filter is fixed in the SQL text, so the parameter naming rules of the
            ' filtered overloads do not apply and the caller passes only the Int32 value.
            Dim strSQL As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS] WHERE [fldMSAUOSS] = @fldMSAUOSS"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Int32 argument, giving an int
                ' parameter. An id with no matching row yields an empty table rather than Nothing
                ' or an exception.
                scCommand.Parameters.AddWithValue("@fldMSAUOSS", intfldMSAUOSS)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtMSAUOSS As New clsDtMSAUOSS()

                    sdaAdapter.Fill(dtMSAUOSS)
                    Return dtMSAUOSS
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbMSAUOSS.GetDataTable: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves one record from table MSAUOSS based on primary-key values.
    ''' </summary>
    ''' <param name="strOrderBy">A comma-delimited list of columns to sort by.</param>
    ''' <returns>A "clsDtMSAUOSS" collection.</returns>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1011:ConsiderPassingBaseTypesAsParameters")> _
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intfldMSAUOSS As Int32) As clsDtMSAUOSS
        Try
            ' The key condition comes before ORDER BY in the literal, so the sort applies only to
            ' the rows that match the key.
            Dim strSQL As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS] WHERE [fldMSAUOSS] = @fldMSAUOSS ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldMSAUOSS", intfldMSAUOSS)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtMSAUOSS As New clsDtMSAUOSS()

                    sdaAdapter.Fill(dtMSAUOSS)
                    Return dtMSAUOSS
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbMSAUOSS.GetDataTable: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " GetDataSet Methods "

    ''' <summary>
    ''' Retrieves a DataSet from table "MSAUOSS".
    ''' </summary>
    ''' <returns>A dataset with a table named "MSAUOSS"</returns>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1011:ConsiderPassingBaseTypesAsParameters")> _
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsMSAUOSS
        Try
            ' With no WHERE clause, the whole table is read into memory.
            Dim strSQL As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsMSAUOSS As New clsDsMSAUOSS()

                    ' Passing the name "MSAUOSS" makes Fill load the rows into the DataSet's table
                    ' of that name, creating that table if the DataSet has none. Callers find the
                    ' rows there afterwards.
                    sdaAdapter.Fill(dsMSAUOSS, "MSAUOSS")
                    Return dsMSAUOSS
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            ' The DataSet methods use the GetDataSet prefix in their error text, so their failures
            ' can be told apart from those of the table-returning methods.
            Throw New System.ApplicationException("clsDbMSAUOSS.GetDataSet: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves a sorted DataSet from table "MSAUOSS".
    ''' </summary>
    ''' <param name="strOrderBy">A comma-delimited list of columns to sort by.</param>
    ''' <returns>A dataset with a table named "MSAUOSS"</returns>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1011:ConsiderPassingBaseTypesAsParameters")> _
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsMSAUOSS
        Try
            ' As in the table-returning sort overload, only the order-by text is concatenated,
            ' after CheckOrderBy, and no rows are filtered out.
            Dim strSQL As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS] ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsMSAUOSS As New clsDsMSAUOSS()

                    sdaAdapter.Fill(dsMSAUOSS, "MSAUOSS")
                    Return dsMSAUOSS
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbMSAUOSS.GetDataSet: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves a DataSet from table MSAUOSS based on a given filter.
    ''' </summary>
    ''' <param name="aspParams">Parameters with field values to filter by.</param>
    ''' <returns>A dataset with a table named "MSAUOSS"</returns>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1011:ConsiderPassingBaseTypesAsParameters")> _
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDsMSAUOSS
        Try
            Dim lngParams As New List(Of String)
            Dim strSQL As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"
            ' Filter building is the same as in the filtered GetDataTable: each '@'-prefixed name
            ' becomes an equality test on the column of the same name.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lngParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the WHERE clause is dropped, so this call returns the same rows
            ' as the parameterless GetDataSet.
            If lngParams.Count > 0 Then strSQL &= " WHERE " & Join(lngParams.ToArray(), " AND ")

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsMSAUOSS As New clsDsMSAUOSS()

                    sdaAdapter.Fill(dsMSAUOSS, "MSAUOSS")
                    Return dsMSAUOSS
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbMSAUOSS.GetDataSet: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves a sorted DataSet from table MSAUOSS based on a given filter.
    ''' </summary>
    ''' <param name="strOrderBy">A comma-delimited list of columns to sort by.</param>
    ''' <param name="aspParams">Parameters with field values to filter by.</param>
    ''' <returns>A dataset with a table named "MSAUOSS"</returns>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1011:ConsiderPassingBaseTypesAsParameters")> _
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDsMSAUOSS
        Try
            Dim lngParams As New List(Of String)
            Dim strSQL As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lngParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lngParams.Count > 0 Then strSQL &= " WHERE " & Join(lngParams.ToArray(), " AND ")
            ' The WHERE clause comes first, then ORDER BY. For example, one parameter @fldMSAUOSS
            ' with value 3 gives "... FROM [MSAUOSS] WHERE [fldMSAUOSS] = @fldMSAUOSS ORDER BY "
            ' plus the checked order-by text.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsMSAUOSS As New clsDsMSAUOSS()

                    sdaAdapter.Fill(dsMSAUOSS, "MSAUOSS")
                    Return dsMSAUOSS
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbMSAUOSS.GetDataSet: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves a DataSet from table MSAUOSS based on a given filter.
    ''' </summary>
    ''' <param name="aspParams">Parameters with field values to filter by.</param>
    ''' <returns>A dataset with a table named "MSAUOSS"</returns>
    ''' <remarks>
    '''   <para>This version searches strings using LIKE.</para>
    ''' </remarks>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1011:ConsiderPassingBaseTypesAsParameters")> _
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDsMSAUOSS
        Try
            Dim lngParams As New List(Of String)
            Dim strSQL As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String values switch to LIKE and other values stay on =, as in GetDataTableLike;
                ' the only difference is that the rows land in the DataSet instead of a standalone
                ' table.
                If TypeOf spParam.Value Is String Then
                    lngParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lngParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lngParams.Count > 0 Then strSQL &= " WHERE " & Join(lngParams.ToArray(), " AND ")

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsMSAUOSS As New clsDsMSAUOSS()

                    sdaAdapter.Fill(dsMSAUOSS, "MSAUOSS")
                    Return dsMSAUOSS
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbMSAUOSS.GetDataSet: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves a sorted DataSet from table MSAUOSS based on a given filter.
    ''' </summary>
    ''' <param name="strOrderBy">A comma-delimited list of columns to sort by.</param>
    ''' <param name="aspParams">Parameters with field values to filter by.</param>
    ''' <returns>A dataset with a table named "MSAUOSS"</returns>
    ''' <remarks>
    '''   <para>This version searches strings using LIKE.</para>
    ''' </remarks>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1011:ConsiderPassingBaseTypesAsParameters")> _
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDsMSAUOSS
        Try
            Dim lngParams As New List(Of String)
            Dim strSQL As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The same rule holds here: the value's runtime type, not its SqlDbType, decides
                ' between LIKE and =.
                If TypeOf spParam.Value Is String Then
                    lngParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lngParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lngParams.Count > 0 Then strSQL &= " WHERE " & Join(lngParams.ToArray(), " AND ")
            ' ORDER BY is added only after all LIKE and = conditions have been joined, keeping the
            ' clause order that SQL requires.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsMSAUOSS As New clsDsMSAUOSS()

                    sdaAdapter.Fill(dsMSAUOSS, "MSAUOSS")
                    Return dsMSAUOSS
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbMSAUOSS.GetDataSet: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieves a DataSet from table MSAUOSS based on primary-key values.
    ''' </summary>
    ''' <returns>A dataset with a table named "MSAUOSS"</returns>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1011:ConsiderPassingBaseTypesAsParameters")> _
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intfldMSAUOSS As Int32) As clsDsMSAUOSS
        Try
            ' Same key lookup as the table-returning key overload, but the result arrives inside
            ' the DataSet under the table name MSAUOSS.
            Dim strSQL As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS] WHERE [fldMSAUOSS] = @fldMSAUOSS"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldMSAUOSS", intfldMSAUOSS)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsMSAUOSS As New clsDsMSAUOSS()

                    sdaAdapter.Fill(dsMSAUOSS, "MSAUOSS")
                    Return dsMSAUOSS
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbMSAUOSS.GetDataSet: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Retrieves a DataSet from table "MSAUOSS" based on the primary key value.
    ''' </summary>
    ''' <returns>A dataset with a table named "MSAUOSS"</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intfldMSAUOSS As Int32) As clsDsMSAUOSS
        Try
            ' The query and parameter are the same as in the key-based GetDataSet; only the error
            ' prefix differs, so both return the same rows for the same id.
            Dim strSQL As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS] WHERE [fldMSAUOSS] = @fldMSAUOSS"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldMSAUOSS", intfldMSAUOSS)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsMSAUOSS As New clsDsMSAUOSS()

                    sdaAdapter.Fill(dsMSAUOSS, "MSAUOSS")
                    Return dsMSAUOSS
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            ' A failure here carries the GetRecord prefix, which is the only way its errors differ
            ' from those of the key-based GetDataSet.
            Throw New System.ApplicationException("clsDbMSAUOSS.GetRecord: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Retrieves a DataSet from table "MSAUOSS" based on a given filter.
    ''' </summary>
    ''' <param name="aspParams">Parameters with field values to filter by.</param>
    ''' <returns>A dataset with a table named "MSAUOSS"</returns>
    ''' <remarks>
    '''   <para>This version joins filter expressions with "AND".</para>
    ''' </remarks>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1011:ConsiderPassingBaseTypesAsParameters")> _
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDsMSAUOSS
        Try
            Dim lngParams As New List(Of String)
            Dim strSQL As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"
            ' Conditions here are equality only: even string values are compared with =, unlike in
            ' the Like variants.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lngParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' Despite the method name, nothing limits the result to one row. A filter matching
            ' several rows loads them all, and one matching none leaves the MSAUOSS table empty.
            If lngParams.Count > 0 Then strSQL &= " WHERE " & Join(lngParams.ToArray(), " AND ")

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsMSAUOSS As New clsDsMSAUOSS()

                    ' The rows go into the DataSet table named MSAUOSS, the same place the other
                    ' DataSet overloads use, so callers can read the result the same way.
                    sdaAdapter.Fill(dsMSAUOSS, "MSAUOSS")
                    Return dsMSAUOSS
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbMSAUOSS.GetRecord: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#End Region

End Class
