' Provides read-only queries against the GoodsReceived table. Each shared function builds a SELECT
' over the same seven columns, opens its own SqlConnection from Connection.PcsConnectionString,
' and fills a new clsDtGoodsReceived table or clsDsGoodsReceived dataset through a SqlDataAdapter.
' Filters come in one of two forms: a single Long bound to @fldGoodsReceivedID, or caller-built
' SqlParameters whose names, minus the '@', become column names joined with AND. The Like variants
' compare String-valued parameters with LIKE instead of =. Every sorted variant passes its ORDER
' BY text through CheckOrderBy before concatenation, and any failure leaves as an
' ApplicationException wrapping the original, except ThreadAbortException; these functions share
' no state and need no call order.
Imports System.Data.SqlClient
Imports PlantControlSystemManager.modGlobals

Partial Friend NotInheritable Class clsDbGoodsReceived

#Region " GetData Functions "

    #Region " clsDtGoodsReceived GetDataTableLikeSort Function "
    '*************************************************************************************************
    '* Name:       GetDataTableLikeSort
    '* Parameter:  String, Params SqlParameter()
    '* Returns:    clsDtGoodsReceived
    '* Exceptions: ApplicationException
    '*
    '* Date:       10 nëntor 2012
    '*************************************************************************************************
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtGoodsReceived
        #Region " Variables "
        ' Returns the rows matching all supplied parameters, sorted, as a typed table. With no
        ' parameters the WHERE clause is left out and every row comes back sorted. Example:
        ' @fldOperatorCode = "AB%" (String) and @fldGoodsReceivedProcessed = True (Boolean) with
        ' "fldGoodsReceivedDate DESC" give "... FROM [GoodsReceived] WHERE [fldOperatorCode] LIKE
        ' @fldOperatorCode AND [fldGoodsReceivedProcessed] = @fldGoodsReceivedProcessed ORDER BY
        ' fldGoodsReceivedDate DESC".
        Dim strSelect As String
        ' Holds one condition per parameter, in argument order. It stays empty when no parameters
        ' are given, and that is what suppresses the WHERE keyword below.
        Dim lstWhere As New List(Of String)
        Dim aspParam As SqlParameter
        #End Region

        ' The Try opens before any SQL is built. As a result, the '@' check and a CheckOrderBy
        ' rejection are both caught by the general handler and reach the caller wrapped, with
        ' their own text after the prefix.
        Try
            '* --- Build SELECT clause
            strSelect = "SELECT" & _
                     " [fldGoodsReceivedID]," & _
                     " [fldGoodsReceivedDate]," & _
                     " [fldOperatorCode]," & _
                     " [fldGoodsReceivedNote]," & _
                     " [fldGoodsReceivedSupplierName]," & _
                     " [fldGoodsReceivedOrderNo]," & _
                     " [fldGoodsReceivedProcessed]" & _
                 " FROM [GoodsReceived]"

            '* --- Build WHERE clause
            For Each aspParam In aspParams

                '* Make sure the parameter name begins with "@"
                If aspParam.ParameterName.StartsWith("@") = False Then
                    ' The name is written into the SQL twice: trimmed as the column and untrimmed
                    ' as the placeholder. A name like "fldOperatorCode" would turn the right-hand
                    ' side into a column reference instead of a parameter, so it is rejected here,
                    ' before a connection is opened.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' Trim("@"c) strips '@' from both ends, so "@fldOperatorCode" becomes
                ' [fldOperatorCode], and that name must be a column of GoodsReceived or the server
                ' rejects the statement. Only a Value whose runtime type is String gets LIKE. No
                ' wildcards are added, so the caller supplies them: "AB%" matches values starting
                ' with AB, while a pattern with no wildcard must match the whole value. Numbers,
                ' dates, Booleans, DBNull and Nothing fall to "=".
                If TypeOf aspParam.Value Is String Then lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName) _
                Else lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next aspParam

            '* --- Append WHERE clause
            If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            '* --- Build ORDER BY clause
            '* --- NOTE: This is NOT parameterized so you must purge user input
            '*           !!! DO NOT PASS RAW USER INPUT AS strOrderBy !!!
            strSelect &= " ORDER BY " & CheckOrderBy(strOrderBy)

            '* --- Using Connection object
            Using cn As New SqlConnection(Connection.PcsConnectionString)

                '* --- Open connection
                cn.Open()

                '* --- Define command
                Using cmd As New SqlClient.SqlCommand(strSelect, cn)
                    ' This is how many seconds the query may run before the client gives up. A
                    ' timeout surfaces as a SqlException and is wrapped by the handler below.
                    cmd.CommandTimeout = 30

                    '* --- Define parameters
                    cmd.Parameters.AddRange(aspParams)

                    '* --- Define and execute DataAdapter
                    Using da As New SqlDataAdapter(cmd)

                        '* --- Fill DataTable
                        GetDataTableLikeSort = New clsDtGoodsReceived
                        ' Fill on an already opened connection leaves it open, so closing stays
                        ' with the explicit Close and the Using block. The result lives in the
                        ' function's own name; if Fill throws, the exception escapes and no partly
                        ' filled table is returned. Zero matches give an empty table, not Nothing.
                        da.Fill(GetDataTableLikeSort)
                    End Using
                End Using

                '* --- Close connection
                cn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Let through unwrapped so callers still see an abort as an abort; the runtime would
            ' re-raise it at the end of the catch block anyway.
            Throw
        Catch ex As Exception
            ' The original SqlException or validation error is kept as the inner exception, and
            ' its message is appended so the one-line text is readable without unwrapping.
            Throw New ApplicationException("clsDbGoodsReceived.GetDataTable: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try
    End Function
    #End Region

    #Region " clsDtGoodsReceived GetDataTable Function "
    '*************************************************************************************************
    '* Name:       GetDataTable
    '* Parameter:  Long lngfldGoodsReceivedID
    '* Returns:    clsDtGoodsReceived
    '* Exceptions: ApplicationException
    '*
    '* Date:       10 nëntor 2012
    '*************************************************************************************************
    Friend Shared Function GetDataTable(ByVal lngfldGoodsReceivedID As Long) As clsDtGoodsReceived
        ' Fetches the rows whose fldGoodsReceivedID equals the given value. The ID is bound as a
        ' parameter and never concatenated, so this overload needs no '@' or sort validation. An
        ' ID with no match returns an empty table.
        Try
            '* --- Define SELECT statement
            Dim strSelect As String = "SELECT" & _
                                     " [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed]" & _
                                 " FROM [GoodsReceived]" & _
                                 " WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID"

            '* --- Using Connection object
            Using cn As New SqlConnection(Connection.PcsConnectionString)

                '* --- Open connection
                cn.Open()

                '* --- Define command
                Using cmd As New SqlClient.SqlCommand(strSelect, cn)
                    ' Same 30-second limit as the other reads. The Long bound just below is sent
                    ' as BigInt, because AddWithValue infers the SQL type from the .NET type of
                    ' the value.
                    cmd.CommandTimeout = 30

                    '* --- Define parameters
                    cmd.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)

                    '* --- Define and execute DataAdapter
                    Using da As New SqlDataAdapter(cmd)

                        '* --- Fill DataTable
                        GetDataTable = New clsDtGoodsReceived
                        ' Filling a DataTable directly needs no table name, unlike the dataset
                        ' variants, which must name the target table.
                        da.Fill(GetDataTable)
                    End Using
                End Using

                '* --- Close connection
                cn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures opening the connection, in the SQL, or during the fill all end here with
            ' the original as inner exception.
            Throw New ApplicationException("clsDbGoodsReceived.GetDataTable: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try
    End Function
    #End Region

    #Region " clsDtGoodsReceived GetDataTableSort Function "
    '*************************************************************************************************
    '* Name:       GetDataTableSort
    '* Parameter:  String strOrderBy, Long lngfldGoodsReceivedID
    '* Returns:    clsDtGoodsReceived
    '* Exceptions: ApplicationException
    '*
    '* Date:       10 nëntor 2012
    '*************************************************************************************************
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldGoodsReceivedID As Long) As clsDtGoodsReceived
        ' Same single-ID lookup as GetDataTable, with an ORDER BY appended. CheckOrderBy runs
        ' while the string is being assembled, so an invalid sort throws before the connection is
        ' opened. The sort only changes the result when several rows share the ID.
        Try
            '* --- Define SELECT statement
            Dim strSelect As String = "SELECT" & _
                                     " [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed]" & _
                                 " FROM [GoodsReceived]" & _
                                 " WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID" & _
                                 " ORDER BY " & CheckOrderBy(strOrderBy)

            '* --- Using Connection object
            Using cn As New SqlConnection(Connection.PcsConnectionString)

                '* --- Open connection
                cn.Open()

                '* --- Define command
                Using cmd As New SqlClient.SqlCommand(strSelect, cn)
                    ' Note the argument order in the signature: the sort text comes first and the
                    ' ID second.
                    cmd.CommandTimeout = 30

                    '* --- Define parameters
                    cmd.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)

                    '* --- Define and execute DataAdapter
                    Using da As New SqlDataAdapter(cmd)

                        '* --- Fill DataTable
                        GetDataTableSort = New clsDtGoodsReceived
                        ' An empty table comes back when no row has the ID, even if the sort text
                        ' was valid.
                        da.Fill(GetDataTableSort)
                    End Using
                End Using

                '* --- Close connection
                cn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' A CheckOrderBy rejection also arrives here and is wrapped a second time, so its
            ' message follows this prefix.
            Throw New ApplicationException("clsDbGoodsReceived.GetDataTable: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try
    End Function
    #End Region

    #Region " clsDsGoodsReceived GetDataSet Function "
    '*************************************************************************************************
    '* Name:       GetDataSet
    '* Parameter:  None
    '* Returns:    clsDsGoodsReceived
    '* Exceptions: ApplicationException
    '*
    '* Date:       10 nëntor 2012
    '*************************************************************************************************
    Friend Shared Function GetDataSet() As clsDsGoodsReceived
        ' Loads the whole table unfiltered into a new dataset. With no WHERE clause, the row count
        ' and run time grow with the table, and the 30-second timeout is the only bound.
        Try
            '* --- Define SELECT statement
            Dim strSelect As String = "SELECT" & _
                                     " [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed]" & _
                                 " FROM [GoodsReceived]"

            '* --- Using Connection object
            Using cn As New SqlConnection(Connection.PcsConnectionString)

                '* --- Open connection
                cn.Open()

                '* --- Define command
                Using cmd As New SqlClient.SqlCommand(strSelect, cn)
                    ' The command carries no parameters, since nothing in this SELECT is variable.
                    cmd.CommandTimeout = 30

                    '* --- Define and execute DataAdapter
                    Using da As New SqlDataAdapter(cmd)

                        '* --- Fill DataSet
                        GetDataSet = New clsDsGoodsReceived
                        ' The second argument names the DataTable inside the dataset that receives
                        ' the rows. Without it the adapter would put the rows in a table called
                        ' "Table" instead of "GoodsReceived", where callers of this dataset read
                        ' them.
                        da.Fill(GetDataSet, "GoodsReceived")
                    End Using
                End Using

                '* --- Close connection
                cn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The original exception is the inner exception of this wrapper.
            Throw New ApplicationException("clsDbGoodsReceived.GetDataSet: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try
    End Function
    #End Region

    #Region " clsDsGoodsReceived GetDataSetSort Function "
    '*************************************************************************************************
    '* Name:       GetDataSetSort
    '* Parameter:  String strOrderBy
    '* Returns:    clsDsGoodsReceived
    '* Exceptions: ApplicationException
    '*
    '* Date:       10 nëntor 2012
    '*************************************************************************************************
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsGoodsReceived
        ' Returns all rows, sorted. Example: "[fldGoodsReceivedSupplierName] ASC,
        ' fldGoodsReceivedID" passes CheckOrderBy and is appended verbatim, brackets and spacing
        ' included.
        Try
            '* --- Define SELECT statement
            Dim strSelect As String = "SELECT" & _
                                     " [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed]" & _
                                 " FROM [GoodsReceived]" & _
                                 " ORDER BY " & CheckOrderBy(strOrderBy)

            '* --- Using Connection object
            Using cn As New SqlConnection(Connection.PcsConnectionString)

                '* --- Open connection
                cn.Open()

                '* --- Define command
                Using cmd As New SqlClient.SqlCommand(strSelect, cn)
                    ' The sort is validated but not parameterized, so the only check on it is the
                    ' one CheckOrderBy performs above.
                    cmd.CommandTimeout = 30

                    '* --- Define and execute DataAdapter
                    Using da As New SqlDataAdapter(cmd)

                        '* --- Fill DataSet
                        GetDataSetSort = New clsDsGoodsReceived
                        ' Rows arrive already ordered by the server and are added to the
                        ' GoodsReceived table in that order.
                        da.Fill(GetDataSetSort, "GoodsReceived")
                    End Using
                End Using

                '* --- Close connection
                cn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.GetDataSet: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try
    End Function
    #End Region

    #Region " clsDsGoodsReceived GetDataSet Function (Overloaded, Parameterized WHERE clause) "
    '*************************************************************************************************
    '* Name:       GetDataSet
    '* Parameter:  Params SqlParameter()
    '* Returns:    clsDsGoodsReceived
    '* Exceptions: ApplicationException
    '*
    '* Date:       10 nëntor 2012
    '*************************************************************************************************
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsReceived
        #Region " Variables "
        ' Equality-only filter. Unlike the Like variants, string values are compared with "=", so
        ' "AB%" here matches only a value that literally contains the percent sign. Example:
        ' @fldGoodsReceivedOrderNo = "PO-7" yields " WHERE [fldGoodsReceivedOrderNo] =
        ' @fldGoodsReceivedOrderNo".
        Dim strSelect As String
        Dim lstWhere As New List(Of String)
        Dim aspParam As SqlParameter
        #End Region

        ' As in the other filtered reads, the whole WHERE construction sits inside the Try, so a
        ' bad parameter name is wrapped like a database error.
        Try
            '* --- Build SELECT clause
            strSelect = "SELECT" & _
                     " [fldGoodsReceivedID]," & _
                     " [fldGoodsReceivedDate]," & _
                     " [fldOperatorCode]," & _
                     " [fldGoodsReceivedNote]," & _
                     " [fldGoodsReceivedSupplierName]," & _
                     " [fldGoodsReceivedOrderNo]," & _
                     " [fldGoodsReceivedProcessed]" & _
                 " FROM [GoodsReceived]"

            '* --- Build WHERE clause
            For Each aspParam In aspParams

                '* --- Make sure the parameter name begins with "@"
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' Two parameters give "[a] = @a AND [b] = @b", so a row must satisfy every
                ' condition. No parameters give no WHERE clause, and the whole table is returned.
                lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next aspParam

            '* --- Append WHERE clause
            If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            '* --- Using Connection object
            Using cn As New SqlConnection(Connection.PcsConnectionString)

                '* --- Open connection
                cn.Open()

                '* --- Define command
                Using cmd As New SqlClient.SqlCommand(strSelect, cn)
                    ' The caller's SqlParameter objects are added unchanged to this command. A
                    ' SqlParameter can belong to only one parameter collection, so the same
                    ' instances cannot be passed to a second call; build fresh ones each time.
                    cmd.CommandTimeout = 30

                    '* --- Define parameters
                    cmd.Parameters.AddRange(aspParams)

                    '* --- Define and execute DataAdapter
                    Using da As New SqlDataAdapter(cmd)

                        '* --- Fill DataSet
                        GetDataSet = New clsDsGoodsReceived
                        ' The filtered rows go into the dataset's GoodsReceived table, the same
                        ' target as the unfiltered overload.
                        da.Fill(GetDataSet, "GoodsReceived")
                    End Using
                End Using

                '* --- Close connection
                cn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.GetDataSet: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try
    End Function
    #End Region

    #Region " clsDsGoodsReceived GetDataSetSort Function (Overloaded, Parameterized WHERE clause, ORDER BY) "
    '*************************************************************************************************
    '* Name:       GetDataSetSort
    '* Parameter:  String strOrderBy, Params SqlParameter()
    '* Returns:    clsDsGoodsReceived
    '* Exceptions: ApplicationException
    '*
    '* Date:       10 nëntor 2012
    '*************************************************************************************************
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsReceived
        #Region " Variables "
        ' Equality filter plus a validated sort. The WHERE clause is built first and the ORDER BY
        ' second, both before the connection opens, so a bad parameter name or sort column never
        ' costs a round trip.
        Dim strSelect As String
        Dim lstWhere As New List(Of String)
        Dim aspParam As SqlParameter
        #End Region

        Try
            '* --- Build SELECT clause
            strSelect = "SELECT" & _
                     " [fldGoodsReceivedID]," & _
                     " [fldGoodsReceivedDate]," & _
                     " [fldOperatorCode]," & _
                     " [fldGoodsReceivedNote]," & _
                     " [fldGoodsReceivedSupplierName]," & _
                     " [fldGoodsReceivedOrderNo]," & _
                     " [fldGoodsReceivedProcessed]" & _
                 " FROM [GoodsReceived]"

            '* --- Build WHERE clause
            For Each aspParam In aspParams

                '* --- Make sure the parameter name begins with "@"
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' String values are matched exactly here; for pattern matching with a sort use
                ' GetDataSetLikeSort.
                lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next aspParam

            '* --- Append WHERE clause
            If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            '* --- Build ORDER BY clause
            '* --- NOTE: This is NOT parameterized so you must purge user input
            '*           !!! DO NOT PASS RAW USER INPUT AS strOrderBy !!!
            strSelect &= " ORDER BY " & CheckOrderBy(strOrderBy)

            '* --- Using Connection object
            Using cn As New SqlConnection(Connection.PcsConnectionString)

                '* --- Open connection
                cn.Open()

                '* --- Define command
                Using cmd As New SqlClient.SqlCommand(strSelect, cn)
                    ' The caller's parameters attach to this command, so the reuse rule noted for
                    ' GetDataSet applies here too.
                    cmd.CommandTimeout = 30

                    '* --- Define parameters
                    cmd.Parameters.AddRange(aspParams)

                    '* --- Define and execute DataAdapter
                    Using da As New SqlDataAdapter(cmd)

                        '* --- Fill DataSet
                        GetDataSetSort = New clsDsGoodsReceived
                        ' Rows land in the GoodsReceived table in the order set by the validated
                        ' ORDER BY.
                        da.Fill(GetDataSetSort, "GoodsReceived")
                    End Using
                End Using

                '* --- Close connection
                cn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' A CheckOrderBy or '@' rejection from above is also wrapped here.
            Throw New ApplicationException("clsDbGoodsReceived.GetDataSet: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try
    End Function
    #End Region

    #Region " clsDsGoodsReceived GetDataSetLike Function (Overloaded, Parameterized WHERE clause) "
    '*************************************************************************************************
    '* Name:       GetDataSetLike
    '* Parameter:  Params SqlParameter()
    '* Returns:    clsDsGoodsReceived
    '* Exceptions: ApplicationException
    '*
    '* Date:       10 nëntor 2012
    '*************************************************************************************************
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsReceived
        #Region " Variables "
        ' Applies the same LIKE-or-equals choice as GetDataTableLikeSort, but without a sort and
        ' into a dataset. Row order is whatever the server returns, so callers needing a stable
        ' order should use GetDataSetLikeSort.
        Dim strSelect As String
        Dim lstWhere As New List(Of String)
        Dim aspParam As SqlParameter
        #End Region

        Try
            '* --- Build SELECT clause
            strSelect = "SELECT" & _
                     " [fldGoodsReceivedID]," & _
                     " [fldGoodsReceivedDate]," & _
                     " [fldOperatorCode]," & _
                     " [fldGoodsReceivedNote]," & _
                     " [fldGoodsReceivedSupplierName]," & _
                     " [fldGoodsReceivedOrderNo]," & _
                     " [fldGoodsReceivedProcessed]" & _
                 " FROM [GoodsReceived]"

            '* --- Build WHERE clause
            For Each aspParam In aspParams

                '* --- Make sure the parameter name begins with "@"
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' The choice depends on the runtime type of Value, not on SqlDbType. A parameter
                ' typed as VarChar but holding an Integer still gets "=", and a String value
                ' always gets LIKE.
                If TypeOf aspParam.Value Is String Then lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName) _
                Else lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next aspParam

            '* --- Append WHERE clause
            If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            '* --- Using Connection object
            Using cn As New SqlConnection(Connection.PcsConnectionString)

                '* --- Open connection
                cn.Open()

                '* --- Define command
                Using cmd As New SqlClient.SqlCommand(strSelect, cn)
                    ' Same timeout as the other reads; a long LIKE scan over many rows is the
                    ' likeliest case to hit it.
                    cmd.CommandTimeout = 30

                    '* --- Define parameters
                    cmd.Parameters.AddRange(aspParams)

                    '* --- Define and execute DataAdapter
                    Using da As New SqlDataAdapter(cmd)

                        '* --- Fill DataSet
                        GetDataSetLike = New clsDsGoodsReceived
                        ' With no parameters this returns every row, the same as GetDataSet().
                        da.Fill(GetDataSetLike, "GoodsReceived")
                    End Using
                End Using

                '* --- Close connection
                cn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Inner exception preserved; the message appends the original text.
            Throw New ApplicationException("clsDbGoodsReceived.GetDataSet: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try
    End Function
    #End Region

    #Region " clsDsGoodsReceived GetDataSetLikeSort Function (Overloaded, Parameterized WHERE clause) "
    '*************************************************************************************************
    '* Name:       GetDataSetLikeSort
    '* Parameter:  String strOrderBy, Params SqlParameter()
    '* Returns:    clsDsGoodsReceived
    '* Exceptions: ApplicationException
    '*
    '* Date:       10 nëntor 2012
    '*************************************************************************************************
Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsReceived
#Region " Variables "
' Dataset counterpart of GetDataTableLikeSort. It applies the same per-parameter LIKE-or-equals
' conditions joined with AND, then a CheckOrderBy-validated sort, with rows filled into the
' dataset's GoodsReceived table.
Dim strSelect As String
Dim lstWhere As New List(Of String)
Dim aspParam As SqlParameter
#End Region

' Both validation steps below run inside this Try, so their ApplicationExceptions are wrapped a
' second time on the way out.
Try
'* --- Build SELECT clause
strSelect = "SELECT" & _
 " [fldGoodsReceivedID]," & _
 " [fldGoodsReceivedDate]," & _
 " [fldOperatorCode]," & _
 " [fldGoodsReceivedNote]," & _
 " [fldGoodsReceivedSupplierName]," & _
 " [fldGoodsReceivedOrderNo]," & _
 " [fldGoodsReceivedProcessed]" & _
 " FROM [GoodsReceived]"

'* --- Build WHERE clause
For Each aspParam In aspParams

'* Make sure the parameter name begins with "@"
If aspParam.ParameterName.StartsWith("@") = False Then
' The check fires for the first parameter lacking '@', after earlier parameters have already been
' turned into conditions, but before anything is sent to the server.
Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
End If

' Example: @fldGoodsReceivedSupplierName = "%North%" becomes "[fldGoodsReceivedSupplierName] LIKE
' @fldGoodsReceivedSupplierName" and matches any supplier name containing North.
If TypeOf aspParam.Value Is String Then lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName) _
Else lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
Next aspParam

'* --- Append WHERE clause
If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")

'* --- Build ORDER BY clause
'* --- NOTE: This is NOT parameterized so you must purge user input
'*           !!! DO NOT PASS RAW USER INPUT AS strOrderBy !!!
strSelect &= " ORDER BY " & CheckOrderBy(strOrderBy)

'* --- Using Connection object
Using cn As New SqlConnection(Connection.PcsConnectionString)

'* --- Open connection
cn.Open()

'* --- Define command
Using cmd As New SqlClient.SqlCommand(strSelect, cn)
' Thirty seconds covers the filtered and sorted query as one command.
cmd.CommandTimeout = 30

'* --- Define parameters
cmd.Parameters.AddRange(aspParams)

'* --- Define and execute DataAdapter
Using da As New SqlDataAdapter(cmd)

'* --- Fill DataSet
GetDataSetLikeSort = New clsDsGoodsReceived
' An empty result still returns a dataset whose GoodsReceived table has no rows.
da.Fill(GetDataSetLikeSort, "GoodsReceived")
End Using
End Using

'* --- Close connection
cn.Close()
End Using
Catch ex As System.Threading.ThreadAbortException
' Aborts pass through without being wrapped.
Throw
Catch ex As Exception
' The inner exception keeps the SqlException or validation error for callers that need details.
Throw New ApplicationException("clsDbGoodsReceived.GetDataSet: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
End Try
End Function
    #End Region
    
    #Region " clsDsGoodsReceived GetDataSet Function "
    '*************************************************************************************************
    '* Name:       GetDataSet
    '* Parameter:  Long lngfldGoodsReceivedID
    '* Returns:    clsDsGoodsReceived
    '* Exceptions: ApplicationException
    '*
    '* Date:       10 nëntor 2012
    '*************************************************************************************************
    Friend Shared Function GetDataSet(ByVal lngfldGoodsReceivedID As Long) As clsDsGoodsReceived
        ' Single-ID lookup into a dataset. Calling GetDataSet with one Long binds to this overload
        ' rather than the SqlParameter one, because the ID is bound internally to
        ' @fldGoodsReceivedID.
        Try
            '* --- Define SELECT statement
            Dim strSelect As String = "SELECT" & _
                                     " [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed]" & _
                                 " FROM [GoodsReceived]" & _
                                 " WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID"

            '* --- Using Connection object
            Using cn As New SqlConnection(Connection.PcsConnectionString)

                '* --- Open connection
                cn.Open()

                '* --- Define command
                Using cmd As New SqlClient.SqlCommand(strSelect, cn)
                    ' The Long is added below as a BigInt parameter, so the ID value never appears
                    ' in the SQL text.
                    cmd.CommandTimeout = 30

                    '* --- Define parameters
                    cmd.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)

                    '* --- Define and execute DataAdapter
                    Using da As New SqlDataAdapter(cmd)

                        '* --- Fill DataSet
                        GetDataSet = New clsDsGoodsReceived
                        ' Zero or more matching rows fill the dataset's GoodsReceived table.
                        da.Fill(GetDataSet, "GoodsReceived")
                    End Using
                End Using

                '* --- Close connection
                cn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.GetDataSet: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try
    End Function
    #End Region

    #Region " clsDsGoodsReceived GetDataSetSort Function "
    '*************************************************************************************************
    '* Name:       GetDataSetSort
    '* Parameter:  String strOrderBy, Long lngfldGoodsReceivedID
    '* Returns:    clsDsGoodsReceived
    '* Exceptions: ApplicationException
    '*
    '* Date:       10 nëntor 2012
    '*************************************************************************************************
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldGoodsReceivedID As Long) As clsDsGoodsReceived
        ' Combines the single-ID filter with a validated sort, as GetDataTableSort does, but
        ' returns a dataset. The sort text comes first in the argument list.
        Try
            '* --- Define SELECT statement
            Dim strSelect As String = "SELECT" & _
                                     " [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed]" & _
                                 " FROM [GoodsReceived]" & _
                                 " WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID" & _
                                 " ORDER BY " & CheckOrderBy(strOrderBy)

            '* --- Using Connection object
            Using cn As New SqlConnection(Connection.PcsConnectionString)

                '* --- Open connection
                cn.Open()

                '* --- Define command
                Using cmd As New SqlClient.SqlCommand(strSelect, cn)
                    ' Parameter binding below matches GetDataSet(Long); only the ORDER BY differs.
                    cmd.CommandTimeout = 30

                    '* --- Define parameters
                    cmd.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)

                    '* --- Define and execute DataAdapter
                    Using da As New SqlDataAdapter(cmd)

                        '* --- Fill DataSet
                        GetDataSetSort = New clsDsGoodsReceived
                        ' Rows arrive sorted by the validated text and are stored in the
                        ' GoodsReceived table.
                        da.Fill(GetDataSetSort, "GoodsReceived")
                    End Using
                End Using

                '* --- Close connection
                cn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.GetDataSet: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try
    End Function
    #End Region

    #Region " clsDsGoodsReceived GetRecord Function "
    '*************************************************************************************************
    '* Name:       GetRecord
    '* Parameter:  Long lngfldGoodsReceivedID
    '* Returns:    clsDsGoodsReceived
    '* Exceptions: ApplicationException
    '*
    '* Date:       10 nëntor 2012
    '*************************************************************************************************
    Friend Shared Function GetRecord(ByVal lngfldGoodsReceivedID As Long) As clsDsGoodsReceived
        ' Runs the same query as GetDataSet(Long) and returns the same shape: a whole dataset, not
        ' a single row. The caller takes the row from its GoodsReceived table and must handle that
        ' table being empty.
        Try
            '* --- Define SELECT statement
            Dim strSelect As String = "SELECT" & _
                                     " [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed]" & _
                                 " FROM [GoodsReceived]" & _
                                 " WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID"

            '* --- Using Connection object
            Using cn As New SqlConnection(Connection.PcsConnectionString)

                '* --- Open connection
                cn.Open()

                '* --- Define command
                Using cmd As New SqlClient.SqlCommand(strSelect, cn)
                    ' Same timeout and BigInt binding as the other ID lookups.
                    cmd.CommandTimeout = 30

                    '* --- Define parameters
                    cmd.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)

                    '* --- Define and execute DataAdapter
                    Using da As New SqlDataAdapter(cmd)

                        '* --- Fill DataSet
                        GetRecord = New clsDsGoodsReceived
                        ' No check is made on how many rows came back; zero rows is a normal
                        ' result, not an error.
                        da.Fill(GetRecord, "GoodsReceived")
                    End Using
                End Using

                '* --- Close connection
                cn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' This prefix identifies the GetRecord family in wrapped messages.
            Throw New ApplicationException("clsDbGoodsReceived.GetRecord: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try
    End Function
    #End Region

    #Region " clsDsGoodsReceived GetRecord Function (Overloaded, Parameterized WHERE clause) "
    '*************************************************************************************************
    '* Name:       GetRecord
    '* Parameter:  Params SqlParameter()
    '* Returns:    clsDsGoodsReceived
    '* Exceptions: ApplicationException
    '*
    '* Date:       10 nëntor 2012
    '*************************************************************************************************
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsReceived
        #Region " Variables "
        ' Equality filter into a dataset, the same SQL as GetDataSet with parameters. Example:
        ' @fldGoodsReceivedID = 12L gives "WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID", and
        ' several parameters narrow the result with AND.
        Dim strSelect As String
        Dim lstWhere As New List(Of String)
        Dim aspParam As SqlParameter
        #End Region

        Try
            '* --- Build SELECT clause
            strSelect = "SELECT" & _
                     " [fldGoodsReceivedID]," & _
                     " [fldGoodsReceivedDate]," & _
                     " [fldOperatorCode]," & _
                     " [fldGoodsReceivedNote]," & _
                     " [fldGoodsReceivedSupplierName]," & _
                     " [fldGoodsReceivedOrderNo]," & _
                     " [fldGoodsReceivedProcessed]" & _
                 " FROM [GoodsReceived]"

            '* --- Build WHERE clause
            For Each aspParam In aspParams

                '* --- Make sure the parameter name begins with "@"
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' Every parameter, whatever its value type, becomes an "=" condition.
                lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next aspParam

            '* --- Append WHERE clause
            If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            '* --- Using Connection object
            Using cn As New SqlConnection(Connection.PcsConnectionString)

                '* --- Open connection
                cn.Open()

                '* --- Define command
                Using cmd As New SqlClient.SqlCommand(strSelect, cn)
                    ' The caller's parameter objects become part of this command, so reuse them
                    ' only in a fresh set for the next call.
                    cmd.CommandTimeout = 30

                    '* --- Define parameters
                    cmd.Parameters.AddRange(aspParams)

                    '* --- Define and execute DataAdapter
                    Using da As New SqlDataAdapter(cmd)

                        '* --- Fill DataSet
                        GetRecord = New clsDsGoodsReceived
                        ' Rows fill the GoodsReceived table; the result may hold any number of
                        ' rows, including none.
                        da.Fill(GetRecord, "GoodsReceived")
                    End Using
                End Using

                '* --- Close connection
                cn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.GetRecord: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try
    End Function
    #End Region

    #Region " clsDsGoodsReceived GetRecordLike Function (Overloaded, Parameterized WHERE clause) "
    '*************************************************************************************************
    '* Name:       GetRecordLike
    '* Parameter:  Params SqlParameter()
    '* Returns:    clsDsGoodsReceived
    '* Exceptions: ApplicationException
    '*
    '* Date:       10 nëntor 2012
    '*************************************************************************************************
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsReceived
        #Region " Variables "
        ' Pattern version of GetRecord. String values use LIKE and all others use "=", exactly as
        ' in GetDataSetLike.
        Dim strSelect As String
        Dim lstWhere As New List(Of String)
        Dim aspParam As SqlParameter
        #End Region

        Try
            '* --- Build SELECT clause
            strSelect = "SELECT" & _
                     " [fldGoodsReceivedID]," & _
                     " [fldGoodsReceivedDate]," & _
                     " [fldOperatorCode]," & _
                     " [fldGoodsReceivedNote]," & _
                     " [fldGoodsReceivedSupplierName]," & _
                     " [fldGoodsReceivedOrderNo]," & _
                     " [fldGoodsReceivedProcessed]" & _
                 " FROM [GoodsReceived]"

            '* --- Build WHERE clause
            For Each aspParam In aspParams

                '* --- Make sure the parameter name begins with "@"
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' Example: @fldGoodsReceivedNote = "%damaged%" with @fldGoodsReceivedProcessed =
                ' False gives "[fldGoodsReceivedNote] LIKE @fldGoodsReceivedNote AND
                ' [fldGoodsReceivedProcessed] = @fldGoodsReceivedProcessed".
                If TypeOf aspParam.Value Is String Then lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName) _
                Else lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next aspParam

            '* --- Append WHERE clause
            If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            '* --- Using Connection object
            Using cn As New SqlConnection(Connection.PcsConnectionString)

                '* --- Open connection
                cn.Open()

                '* --- Define command
                Using cmd As New SqlClient.SqlCommand(strSelect, cn)
                    ' Parameters are attached just below, under the same one-collection rule as
                    ' the other filtered reads.
                    cmd.CommandTimeout = 30

                    '* --- Define parameters
                    cmd.Parameters.AddRange(aspParams)

                    '* --- Define and execute DataAdapter
                    Using da As New SqlDataAdapter(cmd)

                        '* --- Fill DataSet
                        GetRecordLike = New clsDsGoodsReceived
                        ' The matched rows, possibly none, go into the dataset's GoodsReceived
                        ' table.
                        da.Fill(GetRecordLike, "GoodsReceived")
                    End Using
                End Using

                '* --- Close connection
                cn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Shares the GetRecord prefix; the inner exception holds the original error.
            Throw New ApplicationException("clsDbGoodsReceived.GetRecord: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try
    End Function
    #End Region

#End Region

#Region " Helper Functions "

    #Region " String CheckOrderBy Function "
    '*************************************************************************************************
    '* Name:       CheckOrderBy
    '* Parameter:  String strOrderBy
    '* Returns:    String (the unchanged ORDER BY list when it only names table columns)
    '* Exceptions: ApplicationException
    '*************************************************************************************************
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        #Region " Variables "
        ' These are the only names accepted in a sort, matching the seven columns every SELECT in
        ' this class returns. Keep this list in step with those SELECT lists if a column is added
        ' or renamed.
        Dim astrColumns() As String = {"fldGoodsReceivedID", "fldGoodsReceivedDate", "fldOperatorCode", "fldGoodsReceivedNote", "fldGoodsReceivedSupplierName", "fldGoodsReceivedOrderNo", "fldGoodsReceivedProcessed"}
        Dim strPart As String
        Dim astrWords() As String
        ' Recomputed from scratch for each comma-separated entry, so one good entry cannot cover
        ' for a bad one.
        Dim blnValid As Boolean
        #End Region

        '* --- Each entry must be a known column, optionally followed by ASC or DESC
        For Each strPart In Split(strOrderBy & "", ",")
            ' Splitting on spaces and tabs with empty entries removed tolerates extra whitespace:
            ' " fldGoodsReceivedDate   desc " gives two words. The & "" above turns Nothing into
            ' an empty string, which still splits into one empty entry and fails below, so a sort
            ' text is mandatory.
            astrWords = strPart.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' Each entry must hold one or two words. An empty entry from "a,,b" or a trailing
            ' comma gives zero words, and three words such as "fldGoodsReceivedDate DESC x" fail
            ' too.
            blnValid = astrWords.Length >= 1 AndAlso astrWords.Length <= 2
            ' Surrounding brackets are trimmed and case is ignored, so "[FLDGOODSRECEIVEDID]"
            ' matches fldGoodsReceivedID. A function call or expression such as
            ' "LEN(fldGoodsReceivedNote)" matches no column and fails.
            If blnValid Then blnValid = Array.Exists(astrColumns, Function(strColumn) String.Equals(strColumn, astrWords(0).Trim("["c, "]"c), StringComparison.OrdinalIgnoreCase))
            ' A second word must be ASC or DESC in any case; "fldGoodsReceivedDate DOWN" fails.
            If blnValid AndAlso astrWords.Length = 2 Then blnValid = String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)
            ' The message echoes the whole sort text, not just the failing entry. Callers of the
            ' sorted reads receive it wrapped in their own ApplicationException.
            If Not blnValid Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        Next strPart

        ' Returns the input unchanged rather than a rebuilt string, so the SQL keeps the caller's
        ' casing, brackets and spacing. It is reached only after every entry has passed. Example:
        ' "fldGoodsReceivedDate desc,fldGoodsReceivedID" becomes " ORDER BY fldGoodsReceivedDate
        ' desc,fldGoodsReceivedID".
        Return strOrderBy
    End Function
    #End Region

#End Region

End Class
