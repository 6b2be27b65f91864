' Reads rows of the Customer table into a typed clsDtCustomer table or a clsDsCustomer data set,
' always selecting the same sixteen columns. Each overload builds one SELECT string, may add a
' WHERE clause and an ORDER BY clause, then opens its own connection, fills a new result through a
' SqlDataAdapter and closes the connection before returning. Filter and sort input is screened
' against the shared astrCustomerColumns list: parameter names through IsCustomerColumn and sort
' text through CheckCustomerOrderBy. Values reach SQL Server only as parameters, but column names
' and sort text are spliced into the SQL, which is why they are checked first. Any failure other
' than a thread abort is rethrown as an ApplicationException that wraps the original.
Imports System
Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsDbCustomer

    ''' <summary>
    ''' Names allowed as filter parameter names (after the leading "@") or as sort columns. It lists
    ''' the same columns, in the same order, as the SELECT lists below, so a column added to the
    ''' queries must also be added here before it can be filtered or sorted on.
    ''' </summary>
    Private Shared ReadOnly astrCustomerColumns() As String = {"fldCustomerID", "fldCustomerCode", "fldCustomerName", "fldCustomerAddress", "fldCustomerCity", "fldCustomerState", _
     "fldCustomerPostcode", "fldCustomerTel", "fldCustomerFax", "fldCustomerEmail", "fldCustomerWeb", "fldCustomerABN", _
     "fldCustomerContact1", "fldCustomerContact2", "fldCustomerActive", "fldCustomerPoints"}

    Private Shared Function IsCustomerColumn(ByVal strName As String) As Boolean
        Return Array.Exists(astrCustomerColumns, Function(strColumn As String) String.Equals(strColumn, strName, StringComparison.OrdinalIgnoreCase))
    End Function

    'Only known columns, each optionally followed by ASC or DESC, may be used for sorting
    Private Shared Function CheckCustomerOrderBy(ByVal strOrderBy As String) As String
        ' A Nothing sort is treated as an empty string, and splitting that yields one empty part
        ' with no words. So a missing or blank sort, or one with a trailing comma, always throws
        ' rather than producing a bare ORDER BY.
        For Each strPart As String In If(strOrderBy, "").Split(","c)
            ' Each comma-separated term is split on spaces with empty entries dropped, so
            ' "fldCustomerName   DESC" gives two words. A tab is not a separator here, so a
            ' tab-separated term stays one word and fails the column check.
            Dim astrWords() As String = strPart.Trim().Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' A term is rejected when it is empty or has more than two words. It is also rejected
            ' when its first word, once leading "[" and trailing "]" characters are removed, is
            ' not a listed column, or when its second word is anything other than ASC or DESC in
            ' any letter case. Example: "[fldCustomerCode] asc, fldCustomerName" passes, while
            ' "fldCustomerName DESC NULLS" fails on word count.
            If astrWords.Length < 1 OrElse astrWords.Length > 2 _
             OrElse Not IsCustomerColumn(astrWords(0).TrimStart("["c).TrimEnd("]"c)) _
             OrElse (astrWords.Length = 2 AndAlso Not (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) _
              OrElse String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase))) Then
                ' The message carries the whole input string. Callers see it inside the wrapping
                ' ApplicationException, because each call to this check sits inside a query
                ' method's Try block.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next
        ' Returns the input exactly as given, not a rebuilt copy, so the caller's spacing,
        ' brackets and letter case go into the SQL unchanged.
        Return strOrderBy
    End Function

#Region "GetDataTable[Like]([params SqlParameter[]] aspParams)"
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDtCustomer
        Try
            Dim lststrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState]" & _
             ", [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN]" & _
             ", [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer]"
            Dim asp As SqlParameter

            ' A ParamArray called with no arguments gives an empty array, so this loop is skipped
            ' and no WHERE clause is written.
            For Each asp In aspParams

                'Make sure each parameter has a leading "@"
                If Not asp.ParameterName.StartsWith("@") Then
                    ' The name must start with "@" because the same name is written into the SQL
                    ' as the placeholder. Without it, the placeholder would be a bare column name.
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If

                ' Trim removes "@" from both ends, so "@fldCustomerCode" is checked as
                ' fldCustomerCode. This check keeps unknown names out of the bracketed column text
                ' spliced into the SQL.
                If Not IsCustomerColumn(asp.ParameterName.Trim("@"c)) Then
                    Throw New ApplicationException("Unknown column. Parameter: " & asp.ParameterName)
                End If

                ' Example: a parameter named "@fldCustomerState" adds "[fldCustomerState] =
                ' @fldCustomerState". The value itself travels only inside the parameter.
                lststrWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
            Next

            ' Two parameters give "WHERE [a] = @a AND [b] = @b". Conditions are only ever joined
            ' with AND, so a row must match every supplied parameter.
            If lststrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lststrWhere.ToArray(), " AND ")
            End If

            ' The sort is checked after the filter names, so a call with both a bad parameter and
            ' a bad sort reports the parameter. Either way, both checks run before any connection
            ' is opened.
            strSQL &= " ORDER BY " & CheckCustomerOrderBy(strOrderBy)

            ' Each call opens and disposes its own connection from Connection.PcsConnectionString,
            ' so calls share no connection or transaction.
            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSQL, cn)
                    ' The thirty-second command timeout is the same in every overload here.
                    cmd.CommandTimeout = 30
                    ' The caller's SqlParameter objects are added to this command's collection as
                    ' they are. Their names must therefore match the placeholders written above,
                    ' one per condition.
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        ' The function name serves as the result variable. If Fill throws, the
                        ' caller gets the wrapped exception rather than a partly filled table.
                        GetDataTableSort = New clsDtCustomer
                        da.Fill(GetDataTableSort)
                    End Using
                End Using

                ' The explicit Close comes before disposal at End Using. If an exception is
                ' thrown, the Using block still disposes the connection.
                cn.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' Every other failure, including the validation errors thrown above, becomes an
            ' ApplicationException whose message adds the inner message and which keeps the
            ' original as InnerException. All the overloads that return a table use this same
            ' GetDataTable prefix.
            Throw New ApplicationException( _
             "clsDbCustomer.GetDataTable: Error retrieving data from table ""Customer"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Pattern filter without sort: string-valued parameters become LIKE conditions and all others
    ''' become equality conditions, joined with AND. No ORDER BY is added, so row order is left to
    ''' the server.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtCustomer
        Try
            Dim lststrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState]" & _
             ", [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN]" & _
             ", [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer]"
            Dim asp As SqlParameter

            For Each asp In aspParams

                'Make sure each parameter has a leading "@"
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If

                If Not IsCustomerColumn(asp.ParameterName.Trim("@"c)) Then
                    Throw New ApplicationException("Unknown column. Parameter: " & asp.ParameterName)
                End If

                ' The operator is chosen by the runtime type of Value, so the caller supplies any
                ' wildcards. For example, "Sm%" for fldCustomerName gives "[fldCustomerName] LIKE
                ' @fldCustomerName". Because every string is compared with LIKE, any % or _ inside
                ' it acts as a wildcard.
                If TypeOf asp.Value Is String Then
                    lststrWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] LIKE " & asp.ParameterName)
                Else
                    ' A DBNull, numeric or Boolean value is not a String and is compared with "=".
                    lststrWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
                End If
            Next

            If lststrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lststrWhere.ToArray(), " AND ")
            End If

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        GetDataTableLike = New clsDtCustomer
                        da.Fill(GetDataTableLike)
                    End Using
                End Using

                cn.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException( _
             "clsDbCustomer.GetDataTable: Error retrieving data from table ""Customer"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE/equality filter of GetDataTableLike with the validated ORDER BY of the
    ''' sorted ParamArray overload.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtCustomer
        Try
            Dim lststrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState]" & _
             ", [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN]" & _
             ", [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer]"
            Dim asp As SqlParameter

            For Each asp In aspParams

                'Make sure each parameter has a leading "@"
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If

                If Not IsCustomerColumn(asp.ParameterName.Trim("@"c)) Then
                    Throw New ApplicationException("Unknown column. Parameter: " & asp.ParameterName)
                End If

                If TypeOf asp.Value Is String Then
                    lststrWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] LIKE " & asp.ParameterName)
                Else
                    lststrWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
                End If
            Next

            If lststrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lststrWhere.ToArray(), " AND ")
            End If

            ' Appended after the WHERE text so the clauses come in valid SQL order. With no
            ' parameters the result reads "FROM [Customer] ORDER BY ..." directly.
            strSQL &= " ORDER BY " & CheckCustomerOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        GetDataTableLikeSort = New clsDtCustomer
                        da.Fill(GetDataTableLikeSort)
                    End Using
                End Using

                cn.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException( _
             "clsDbCustomer.GetDataTable: Error retrieving data from table ""Customer"": " & exp.Message, exp)
        End Try
    End Function
#End Region

#Region "GetDataTable[Like]([Primary Keys...])"
    ''' <summary>
    ''' Key lookup: returns the Customer rows whose fldCustomerID equals the given value. The table
    ''' is simply empty when no row has that key; no exception is raised.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal lngfldCustomerID As Long) As clsDtCustomer
        Try
            Dim strSQL As String = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState]" & _
             ", [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN]" & _
             ", [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer] WHERE [fldCustomerID] = @fldCustomerID"

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    ' AddWithValue infers the parameter type from the Long argument, which gives a
                    ' BigInt parameter.
                    cmd.Parameters.AddWithValue("@fldCustomerID", lngfldCustomerID)

                    Using da As New SqlDataAdapter(cmd)
                        GetDataTable = New clsDtCustomer
                        da.Fill(GetDataTable)
                    End Using
                End Using

                cn.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException( _
             "clsDbCustomer.GetDataTable: Error retrieving data from table ""Customer"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Key lookup with a sort clause. Overload resolution picks this version over the ParamArray
    ''' one when the second argument is a Long, and the sort text is still validated, so a blank
    ''' sort still throws.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldCustomerID As Long) As clsDtCustomer
        Try
            Dim strSQL As String = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState]" & _
             ", [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN]" & _
             ", [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer] WHERE [fldCustomerID] = @fldCustomerID ORDER BY " & CheckCustomerOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddWithValue("@fldCustomerID", lngfldCustomerID)

                    Using da As New SqlDataAdapter(cmd)
                        GetDataTableSort = New clsDtCustomer
                        da.Fill(GetDataTableSort)
                    End Using
                End Using

                cn.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException( _
             "clsDbCustomer.GetDataTable: Error retrieving data from table ""Customer"": " & exp.Message, exp)
        End Try
    End Function
#End Region

#Region "GetDataSet([params SqlParameter[]] aspParams)"
    ''' <summary>
    ''' Returns the whole table, unfiltered and unsorted, in a new clsDsCustomer.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsCustomer
        Try
            Dim strSQL As String = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState]" & _
             ", [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN]" & _
             ", [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer]"
            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30

                    Using da As New SqlDataAdapter(cmd)
                        GetDataSet = New clsDsCustomer
                        ' Fill with a table name loads the rows into the data set's table named
                        ' "Customer". Every data set overload here uses that same name, so callers
                        ' can read the result by it in each case.
                        da.Fill(GetDataSet, "Customer")
                    End Using
                End Using

                cn.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' All data set overloads share this GetDataSet message prefix.
            Throw New ApplicationException( _
             "clsDbCustomer.GetDataSet: Error retrieving data from table ""Customer"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Returns the whole table sorted. The sort is validated while the SQL string is built, before
    ''' the connection opens, and an invalid or empty sort ends in the wrapped exception.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsCustomer
        Try
            Dim strSQL As String = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState]" & _
             ", [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN]" & _
             ", [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer] ORDER BY " & CheckCustomerOrderBy(strOrderBy)
            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30

                    Using da As New SqlDataAdapter(cmd)
                        GetDataSetSort = New clsDsCustomer
                        da.Fill(GetDataSetSort, "Customer")
                    End Using
                End Using

                cn.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException( _
             "clsDbCustomer.GetDataSet: Error retrieving data from table ""Customer"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Equality filter into a data set, built the same way as the sorted ParamArray table overload
    ''' but without ORDER BY. With no parameters it returns every row.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsCustomer
        Try
            Dim lststrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState]" & _
             ", [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN]" & _
             ", [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer]"
            Dim asp As SqlParameter

            For Each asp In aspParams

                'Make sure each parameter has a leading "@"
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If

                If Not IsCustomerColumn(asp.ParameterName.Trim("@"c)) Then
                    Throw New ApplicationException("Unknown column. Parameter: " & asp.ParameterName)
                End If

                lststrWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
            Next

            If lststrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lststrWhere.ToArray(), " AND ")
            End If

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        GetDataSet = New clsDsCustomer
                        da.Fill(GetDataSet, "Customer")
                    End Using
                End Using

                cn.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException( _
             "clsDbCustomer.GetDataSet: Error retrieving data from table ""Customer"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Equality filter and validated sort into a data set. It mirrors the sorted ParamArray table
    ''' overload and differs only in the Fill target.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsCustomer
        Try
            Dim lststrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState]" & _
             ", [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN]" & _
             ", [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer]"
            Dim asp As SqlParameter

            For Each asp In aspParams

                'Make sure each parameter has a leading "@"
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If

                If Not IsCustomerColumn(asp.ParameterName.Trim("@"c)) Then
                    Throw New ApplicationException("Unknown column. Parameter: " & asp.ParameterName)
                End If

                lststrWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
            Next

            If lststrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lststrWhere.ToArray(), " AND ")
            End If

            ' Validated only after every parameter name has passed, and before the connection
            ' opens.
            strSQL &= " ORDER BY " & CheckCustomerOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        GetDataSetSort = New clsDsCustomer
                        da.Fill(GetDataSetSort, "Customer")
                    End Using
                End Using

                cn.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException( _
             "clsDbCustomer.GetDataSet: Error retrieving data from table ""Customer"": " & exp.Message, exp)
        End Try
    End Function
#End Region

#Region "GetDataSet[Like]([params SqlParameter[]] aspParams)"
    ''' <summary>
    ''' Data set counterpart of GetDataTableLike: string values are matched with LIKE and other
    ''' values with "=", all joined with AND, with no sort.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsCustomer
        Try
            Dim lststrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState]" & _
             ", [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN]" & _
             ", [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer]"
            Dim asp As SqlParameter

            For Each asp In aspParams

                'Make sure each parameter has a leading "@"
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If

                If Not IsCustomerColumn(asp.ParameterName.Trim("@"c)) Then
                    Throw New ApplicationException("Unknown column. Parameter: " & asp.ParameterName)
                End If

                ' Same operator choice as in the table overloads. A parameter whose Value is still
                ' Nothing is not a String either, so it gets "=".
                If TypeOf asp.Value Is String Then
                    lststrWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] LIKE " & asp.ParameterName)
                Else
                    lststrWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
                End If
            Next

            If lststrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lststrWhere.ToArray(), " AND ")
            End If

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        GetDataSetLike = New clsDsCustomer
                        da.Fill(GetDataSetLike, "Customer")
                    End Using
                End Using

                cn.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException( _
             "clsDbCustomer.GetDataSet: Error retrieving data from table ""Customer"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Data set counterpart of GetDataTableLikeSort: the LIKE/equality filter followed by the
    ''' validated ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsCustomer
        Try
            Dim lststrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState]" & _
             ", [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN]" & _
             ", [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer]"
            Dim asp As SqlParameter

            For Each asp In aspParams

                'Make sure each parameter has a leading "@"
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If

                If Not IsCustomerColumn(asp.ParameterName.Trim("@"c)) Then
                    Throw New ApplicationException("Unknown column. Parameter: " & asp.ParameterName)
                End If

                If TypeOf asp.Value Is String Then
                    lststrWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] LIKE " & asp.ParameterName)
                Else
                    lststrWhere.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
                End If
            Next

            If lststrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lststrWhere.ToArray(), " AND ")
            End If

            strSQL &= " ORDER BY " & CheckCustomerOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        GetDataSetLikeSort = New clsDsCustomer
                        da.Fill(GetDataSetLikeSort, "Customer")
                    End Using
                End Using

                cn.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException( _
             "clsDbCustomer.GetDataSet: Error retrieving data from table ""Customer"": " & exp.Message, exp)
        End Try
    End Function
#End Region

#Region "GetDataSet([Primary Keys...])"
    ''' <summary>
    ''' Key lookup into the data set's Customer table, which is left empty when no row has the key.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal lngfldCustomerID As Long) As clsDsCustomer
        Try
            Dim strSQL As String = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState]" & _
             ", [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN]" & _
             ", [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer] WHERE [fldCustomerID] = @fldCustomerID"

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    ' This overload writes both the placeholder here and the one in the SQL text
                    ' above, so the two names must stay identical.
                    cmd.Parameters.AddWithValue("@fldCustomerID", lngfldCustomerID)

                    Using da As New SqlDataAdapter(cmd)
                        GetDataSet = New clsDsCustomer
                        da.Fill(GetDataSet, "Customer")
                    End Using
                End Using

                cn.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException( _
             "clsDbCustomer.GetDataSet: Error retrieving data from table ""Customer"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Key lookup plus validated sort into a data set. It is chosen over the ParamArray overload
    ''' when the second argument is a Long.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldCustomerID As Long) As clsDsCustomer
        Try
            Dim strSQL As String = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState]" & _
             ", [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN]" & _
             ", [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer] WHERE [fldCustomerID] = @fldCustomerID ORDER BY " & CheckCustomerOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()

                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddWithValue("@fldCustomerID", lngfldCustomerID)

                    Using da As New SqlDataAdapter(cmd)
                        GetDataSetSort = New clsDsCustomer
                        da.Fill(GetDataSetSort, "Customer")
                    End Using
                End Using

                cn.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException( _
             "clsDbCustomer.GetDataSet: Error retrieving data from table ""Customer"": " & exp.Message, exp)
        End Try
    End Function
#End Region

End Class
