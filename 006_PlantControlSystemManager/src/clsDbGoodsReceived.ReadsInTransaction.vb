' Reads rows of the GoodsReceived table through a SqlConnection and SqlTransaction supplied by the
' caller, and returns them either as a typed table (clsDtGoodsReceived) or as a typed dataset
' (clsDsGoodsReceived). Every method builds a SELECT over the same seven columns. It may add a
' WHERE clause, derived either from parameter names or from a fixed ID filter, and may append an
' ORDER BY string after passing it to CheckOrderBy, and then fills a new result object through a
' SqlDataAdapter. The Like variants compare string-valued filters with LIKE instead of =. The
' connection and transaction stay with the caller, and any failure other than a thread abort
' leaves as an ApplicationException that wraps the original.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsDbGoodsReceived


#Region " Methods "

#Region " GetDataTable "

    '----------------------------------GET DATA TABLE----------------------------------
    ''' <summary>
    ''' Returns a DataTable containing a list of all rows and columns in the table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtGoodsReceived
        ' The whole body sits in one Try, so a bad parameter name, a SQL error and a timeout all
        ' leave the method the same way: as an ApplicationException that carries the original as
        ' InnerException.
        Try
            Dim strSQL As String
            ' Holds one predicate per parameter; the predicates are joined with AND, so each
            ' parameter supplied narrows the result further.
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], " &
                     "[fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed] " &
                     "FROM [GoodsReceived]"
            ' Each parameter name serves as both column name and placeholder: a parameter named
            ' @fldOperatorCode produces [fldOperatorCode] = @fldOperatorCode. Passing no
            ' parameters leaves the list empty, and the query then returns every row of the table.
            For Each prmParam As SqlParameter In aspParams
                ' A name without the leading @ cannot work as a placeholder in the generated text,
                ' so such a name is refused before any command is created or the database is
                ' touched.
                If prmParam.ParameterName.StartsWith("@") = False _
                Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                ' Trim strips @ from both ends of the name to get the bracketed column name; the
                ' value itself never enters the SQL text and travels only as a parameter.
                lstWhere.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
            Next
            ' Checking the count keeps a bare WHERE with no condition out of the statement.
            If lstWhere.Count > 0 Then
                ' For example, parameters @fldOperatorCode and @fldGoodsReceivedProcessed give
                ' WHERE [fldOperatorCode] = @fldOperatorCode AND [fldGoodsReceivedProcessed] =
                ' @fldGoodsReceivedProcessed.
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' The Using blocks dispose the command and the adapter, but not the connection or the
            ' transaction; the caller opens, commits or rolls back, and closes those. A
            ' transaction passed here must belong to scConnection.
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' A query that runs past 30 seconds fails with a SqlException, which the outer
                ' Catch then wraps.
                scmCommand.CommandTimeout = 30
                ' AddRange attaches the caller's own SqlParameter objects to this command.
                ' SqlClient refuses a parameter that already belongs to another command's
                ' collection, so callers should build fresh parameters for each call.
                scmCommand.Parameters.AddRange(aspParams)
                ' Fill opens a closed connection and closes it again afterwards; with a
                ' transaction, the connection is already open and stays open.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    '[1]Create table object
                    GetDataTable = New clsDtGoodsReceived
                    '[2]Fill the table
                    sdaAdapter.Fill(GetDataTable)
                End Using ' sdaAdapter
            End Using ' scmCommand

        Catch Ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so it is not disguised as a data-retrieval
            ' error the way the other exceptions below are.
            Throw
        Catch Ex As Exception
            ' The message prefixes the method and table names and keeps the original as
            ' InnerException, so SqlException numbers and details stay reachable.
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataTable: Error retrieving data from table ""GoodsReceived"": " & Ex.Message, Ex)
        End Try
    End Function

    '----------------------------------GET DATA TABLE----------------------------------
    ''' <summary>
    ''' Returns a DataTable containing a list of all rows and columns in the table.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtGoodsReceived
        ' Uses the same equality filter as the unsorted parameter version, then appends an ORDER
        ' BY after the WHERE clause.
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], " &
                     "[fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed] " &
                     "FROM [GoodsReceived]"
            For Each prmParam As SqlParameter In aspParams
                If prmParam.ParameterName.StartsWith("@") = False _
                Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                lstWhere.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            ' Unlike the filter values, the order string cannot be sent as a parameter, so it goes
            ' through CheckOrderBy before it is concatenated in. Anything CheckOrderBy throws is
            ' caught below and comes out wrapped in an ApplicationException.
            CheckOrderBy(strOrderBy)
            ' The string is appended verbatim after the WHERE text, and ORDER BY must come last.
            ' For example, "fldGoodsReceivedDate DESC" with one operator filter ends the statement
            ' with WHERE [fldOperatorCode] = @fldOperatorCode ORDER BY fldGoodsReceivedDate DESC.
            strSQL &= " ORDER BY " & strOrderBy
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' Parameters are attached only once the SQL text is final; SqlClient binds them by
                ' name, so their order in aspParams does not matter.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    '[1]Create table object
                    GetDataTableSort = New clsDtGoodsReceived
                    '[2]Fill the table
                    sdaAdapter.Fill(GetDataTableSort)
                End Using ' sdaAdapter
            End Using ' scmCommand

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataTable: Error retrieving data from table ""GoodsReceived"": " & Ex.Message, Ex)
        End Try
    End Function

    '----------------------------------GET DATA TABLE----------------------------------
    ''' <summary>
    ''' Returns a DataTable containing a list of all rows and columns in the table.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtGoodsReceived
        ' Builds the same filtered query as GetDataTable, except that string-valued parameters are
        ' matched with LIKE, so callers can pass patterns.
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], " &
                     "[fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed] " &
                     "FROM [GoodsReceived]"
            For Each prmParam As SqlParameter In aspParams
                If prmParam.ParameterName.StartsWith("@") = False _
                Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                ' The branch depends on the runtime type of Value. A String such as "ACME%" gives
                ' [fldGoodsReceivedSupplierName] LIKE @fldGoodsReceivedSupplierName and matches
                ' every name that starts with ACME. A Long, Date or Boolean gives an equality
                ' test, and so does a Value of Nothing or DBNull.Value, since neither is a String.
                If TypeOf prmParam.Value Is String _
                Then lstWhere.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParam.ParameterName) _
                Else lstWhere.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
            Next
            ' Wildcards are never added here; a string without % or _ therefore behaves much like
            ' an exact match.
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' The pattern reaches LIKE as a parameter value, so any % or _ the caller puts in
                ' it acts as a wildcard rather than a literal character.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    '[1]Create table object
                    GetDataTableLike = New clsDtGoodsReceived
                    '[2]Fill the table
                    sdaAdapter.Fill(GetDataTableLike)
                End Using ' sdaAdapter
            End Using ' scmCommand

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataTable: Error retrieving data from table ""GoodsReceived"": " & Ex.Message, Ex)
        End Try
    End Function

    '----------------------------------GET DATA TABLE----------------------------------
    ''' <summary>
    ''' Returns a DataTable containing a list of all rows and columns in the table.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtGoodsReceived
        ' Combines the LIKE-or-equals filter of GetDataTableLike with the sorting of
        ' GetDataTableSort.
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], " &
                     "[fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed] " &
                     "FROM [GoodsReceived]"
            For Each prmParam As SqlParameter In aspParams
                If prmParam.ParameterName.StartsWith("@") = False _
                Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                ' Parameters of both kinds may be mixed. For example, @fldGoodsReceivedOrderNo =
                ' "PO1%" and @fldGoodsReceivedProcessed = True give [fldGoodsReceivedOrderNo] LIKE
                ' @fldGoodsReceivedOrderNo AND [fldGoodsReceivedProcessed] =
                ' @fldGoodsReceivedProcessed.
                If TypeOf prmParam.Value Is String _
                Then lstWhere.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParam.ParameterName) _
                Else lstWhere.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            ' CheckOrderBy runs after the WHERE text is built but before any command exists, so if
            ' it throws, the server is never contacted.
            CheckOrderBy(strOrderBy)
            ' With no parameters, the result is simply the whole table in the requested order.
            strSQL &= " ORDER BY " & strOrderBy
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    '[1]Create table object
                    GetDataTableLikeSort = New clsDtGoodsReceived
                    '[2]Fill the table
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using ' sdaAdapter
            End Using ' scmCommand

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataTable: Error retrieving data from table ""GoodsReceived"": " & Ex.Message, Ex)
        End Try
    End Function

    '----------------------------------GET DATA TABLE----------------------------------
    ''' <summary>
    ''' Returns a DataTable containing a list of all rows and columns in the table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldGoodsReceivedID As Long) As clsDtGoodsReceived
        ' A call that passes a Long as the third argument resolves to this overload, because a
        ' Long cannot convert to SqlParameter. The filter is fixed to fldGoodsReceivedID, so no
        ' parameter names are checked and no WHERE list is built.
        Try
            Dim strSQL As String

            ' The placeholder @fldGoodsReceivedID must match the name given to AddWithValue below,
            ' or execution fails for lack of a declared variable.
            strSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], " &
                     "[fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed] " &
                     "FROM [GoodsReceived] " &
                     "WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID"
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long, so the key is sent as bigint. An
                ' ID that matches nothing gives an empty table, not Nothing and not an error.
                scmCommand.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    '[1]Create table object
                    GetDataTable = New clsDtGoodsReceived
                    '[2]Fill the table
                    sdaAdapter.Fill(GetDataTable)
                End Using ' sdaAdapter
            End Using ' scmCommand

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataTable: Error retrieving data from table ""GoodsReceived"": " & Ex.Message, Ex)
        End Try
    End Function

    '----------------------------------GET DATA TABLE----------------------------------
    ''' <summary>
    ''' Returns a DataTable containing a list of all rows and columns in the table.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldGoodsReceivedID As Long) As clsDtGoodsReceived
        ' Fetches a single key with a caller-chosen sort; the WHERE is fixed, as in the unsorted
        ' ID overload.
        Try
            Dim strSQL As String

            ' No WHERE text needs building here, so the order string is checked before the
            ' statement is even assembled.
            CheckOrderBy(strOrderBy)
            ' For example, strOrderBy "fldGoodsReceivedDate" yields ... FROM [GoodsReceived] WHERE
            ' [fldGoodsReceivedID] = @fldGoodsReceivedID ORDER BY fldGoodsReceivedDate; the
            ' trailing spaces in the literals keep the keywords apart.
            strSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], " &
                     "[fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed] " &
                     "FROM [GoodsReceived] " &
                     "WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID " &
                     "ORDER BY " & strOrderBy
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    '[1]Create table object
                    GetDataTableSort = New clsDtGoodsReceived
                    '[2]Fill the table
                    sdaAdapter.Fill(GetDataTableSort)
                End Using ' sdaAdapter
            End Using ' scmCommand

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataTable: Error retrieving data from table ""GoodsReceived"": " & Ex.Message, Ex)
        End Try
    End Function

#End Region

#Region " GetDataSet "

    '----------------------------------GET DATA SET----------------------------------
    ''' <summary>
    ''' Returns a DataSet containing a list of all rows and columns in the table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsGoodsReceived
        ' Returns every row of the table, unfiltered and in whatever order the server delivers,
        ' inside a typed dataset rather than a bare table.
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], " &
                     "[fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed] " &
                     "FROM [GoodsReceived]"
            ' No parameters are attached, because the statement has no placeholders.
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' Filling with the name "GoodsReceived" maps the single result set onto the
                ' dataset table of that name. With the adapter's default settings, Fill adds that
                ' table if the dataset lacks it; otherwise the rows go into the existing table.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    '[1]Create dataset object
                    GetDataSet = New clsDsGoodsReceived
                    '[2]Fill the dataset
                    sdaAdapter.Fill(GetDataSet, "GoodsReceived")
                End Using ' sdaAdapter
            End Using ' scmCommand

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' Messages from the dataset methods carry a GetDataSet prefix, which separates their
            ' failures from those of the table-returning methods.
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataSet: Error retrieving data from table ""GoodsReceived"": " & Ex.Message, Ex)
        End Try
    End Function

    '----------------------------------GET DATA SET----------------------------------
    ''' <summary>
    ''' Returns a DataSet containing a list of all rows and columns in the table.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsGoodsReceived
        ' Unfiltered read of the whole table, sorted by strOrderBy and returned as a dataset.
        Try
            Dim strSQL As String

            ' As in the other sort methods, the order string passes through CheckOrderBy before it
            ' is joined onto the query text.
            CheckOrderBy(strOrderBy)
            ' For example, "fldGoodsReceivedID DESC" makes the statement end FROM [GoodsReceived]
            ' ORDER BY fldGoodsReceivedID DESC.
            strSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], " &
                     "[fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed] " &
                     "FROM [GoodsReceived] " &
                     "ORDER BY " & strOrderBy
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    '[1]Create dataset object
                    GetDataSetSort = New clsDsGoodsReceived
                    '[2]Fill the dataset
                    sdaAdapter.Fill(GetDataSetSort, "GoodsReceived")
                End Using ' sdaAdapter
            End Using ' scmCommand

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataSet: Error retrieving data from table ""GoodsReceived"": " & Ex.Message, Ex)
        End Try
    End Function

    '----------------------------------GET DATA SET----------------------------------
    ''' <summary>
    ''' Returns a DataSet containing a list of all rows and columns in the table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsGoodsReceived
        ' Dataset counterpart of the parameter-driven GetDataTable. A call with only the
        ' connection and transaction resolves to the two-argument overload above, because VB
        ' prefers a candidate that needs no ParamArray expansion.
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], " &
                     "[fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed] " &
                     "FROM [GoodsReceived]"
            ' An explicitly empty array is still valid and returns all rows; each name is checked
            ' for @ before the SQL is finished.
            For Each prmParam As SqlParameter In aspParams
                If prmParam.ParameterName.StartsWith("@") = False _
                Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                ' For example, a single @fldGoodsReceivedNote parameter produces WHERE
                ' [fldGoodsReceivedNote] = @fldGoodsReceivedNote.
                lstWhere.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' The values travel only here; the SQL text built above contains names alone.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    '[1]Create dataset object
                    GetDataSet = New clsDsGoodsReceived
                    '[2]Fill the dataset
                    sdaAdapter.Fill(GetDataSet, "GoodsReceived")
                End Using ' sdaAdapter
            End Using ' scmCommand

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataSet: Error retrieving data from table ""GoodsReceived"": " & Ex.Message, Ex)
        End Try
    End Function

    '----------------------------------GET DATA SET----------------------------------
    ''' <summary>
    ''' Returns a DataSet containing a list of all rows and columns in the table.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsGoodsReceived
        ' Applies equality filters built from the parameter names, then the caller's sort, and
        ' places the rows in a new clsDsGoodsReceived.
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], " &
                     "[fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed] " &
                     "FROM [GoodsReceived]"
            For Each prmParam As SqlParameter In aspParams
                If prmParam.ParameterName.StartsWith("@") = False _
                Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                lstWhere.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            ' The sort is appended after the WHERE clause is closed, because SQL requires ORDER BY
            ' to follow it. A CheckOrderBy failure surfaces wrapped in an ApplicationException
            ' before any command runs.
            CheckOrderBy(strOrderBy)
            strSQL &= " ORDER BY " & strOrderBy
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    '[1]Create dataset object
                    GetDataSetSort = New clsDsGoodsReceived
                    '[2]Fill the dataset
                    sdaAdapter.Fill(GetDataSetSort, "GoodsReceived")
                End Using ' sdaAdapter
            End Using ' scmCommand

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataSet: Error retrieving data from table ""GoodsReceived"": " & Ex.Message, Ex)
        End Try
    End Function

    '----------------------------------GET DATA SET----------------------------------
    ''' <summary>
    ''' Returns a DataSet containing a list of all rows and columns in the table.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsGoodsReceived
        ' Dataset form of GetDataTableLike: String values are compared with LIKE and all other
        ' values with =.
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], " &
                     "[fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed] " &
                     "FROM [GoodsReceived]"
            For Each prmParam As SqlParameter In aspParams
                If prmParam.ParameterName.StartsWith("@") = False _
                Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                ' For example, @fldOperatorCode = "J%" gives [fldOperatorCode] LIKE
                ' @fldOperatorCode, while @fldGoodsReceivedID = 12L gives [fldGoodsReceivedID] =
                ' @fldGoodsReceivedID; the two are joined with AND.
                If TypeOf prmParam.Value Is String _
                Then lstWhere.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParam.ParameterName) _
                Else lstWhere.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' The same SQL text and parameters go to one command, whose results are filled into
            ' the GoodsReceived table of the new dataset.
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    '[1]Create dataset object
                    GetDataSetLike = New clsDsGoodsReceived
                    '[2]Fill the dataset
                    sdaAdapter.Fill(GetDataSetLike, "GoodsReceived")
                End Using ' sdaAdapter
            End Using ' scmCommand

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataSet: Error retrieving data from table ""GoodsReceived"": " & Ex.Message, Ex)
        End Try
    End Function

    '----------------------------------GET DATA SET----------------------------------
    ''' <summary>
    ''' Returns a DataSet containing a list of all rows and columns in the table.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsGoodsReceived
        ' Filters with LIKE or = according to each value's type, sorts by strOrderBy, and returns
        ' a dataset.
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], " &
                     "[fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed] " &
                     "FROM [GoodsReceived]"
            For Each prmParam As SqlParameter In aspParams
                If prmParam.ParameterName.StartsWith("@") = False _
                Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                ' The type test is made per parameter, so each filter independently becomes either
                ' a pattern match or an equality.
                If TypeOf prmParam.Value Is String _
                Then lstWhere.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParam.ParameterName) _
                Else lstWhere.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            ' The order string is checked only after all parameter names have passed the @ test,
            ' so a bad name is reported before CheckOrderBy ever runs.
            CheckOrderBy(strOrderBy)
            strSQL &= " ORDER BY " & strOrderBy
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' An empty parameter array adds nothing here and leaves the query with no WHERE
                ' clause.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    '[1]Create dataset object
                    GetDataSetLikeSort = New clsDsGoodsReceived
                    '[2]Fill the dataset
                    sdaAdapter.Fill(GetDataSetLikeSort, "GoodsReceived")
                End Using ' sdaAdapter
            End Using ' scmCommand

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataSet: Error retrieving data from table ""GoodsReceived"": " & Ex.Message, Ex)
        End Try
    End Function

    '----------------------------------GET DATA SET----------------------------------
    ''' <summary>
    ''' Returns a DataSet containing a list of all rows and columns in the table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldGoodsReceivedID As Long) As clsDsGoodsReceived
        ' Dataset overload keyed by a single ID; a Long argument selects it over the ParamArray
        ' version.
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], " &
                     "[fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed] " &
                     "FROM [GoodsReceived] " &
                     "WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID"
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' The ID is sent as a bigint parameter; a value matching no row leaves the
                ' GoodsReceived table empty.
                scmCommand.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    '[1]Create dataset object
                    GetDataSet = New clsDsGoodsReceived
                    '[2]Fill the dataset
                    sdaAdapter.Fill(GetDataSet, "GoodsReceived")
                End Using ' sdaAdapter
            End Using ' scmCommand

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataSet: Error retrieving data from table ""GoodsReceived"": " & Ex.Message, Ex)
        End Try
    End Function

#End Region

#Region " GetRecord "

    '----------------------------------GET RECORD----------------------------------
    ''' <summary>
    ''' Retrieves a single record  from the table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldGoodsReceivedID As Long) As clsDsGoodsReceived
        ' Runs the same statement as the ID overload of GetDataSet and returns the rows carrying
        ' that ID in the dataset's GoodsReceived table.
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], " &
                     "[fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed] " &
                     "FROM [GoodsReceived] " &
                     "WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID"
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' An unknown ID is not an error: the dataset comes back with an empty
                ' GoodsReceived table, so callers must check the row count before reading the
                ' first row.
                scmCommand.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                    '[1]Create dataset object
                    GetRecord = New clsDsGoodsReceived
                    '[2]Fill the dataset
                    sdaAdapter.Fill(GetRecord, "GoodsReceived")
                End Using ' sdaAdapter
            End Using ' scmCommand

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' A SQL failure or timeout reaches the caller as an ApplicationException with a
            ' GetRecord prefix and the original exception inside.
            Throw New System.ApplicationException("clsDbGoodsReceived.GetRecord: Error retrieving data from table ""GoodsReceived"": " & Ex.Message, Ex)
        End Try
    End Function

#End Region

#Region " Helpers "

#End Region

#End Region

End Class
