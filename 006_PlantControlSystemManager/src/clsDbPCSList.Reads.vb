Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports PlantControlSystemManager.clsDbPCSList

Partial Friend NotInheritable Class clsDbPCSList

    ''' <summary>
    ''' Gets a PCSList data row (returns first row found or nothing)
    ''' </summary>
    ''' <param name="aspParams">All primary keys of PCSList are required. Each parameter
    ''' must be provided in order of declaration in table.  Each parameter name must
    ''' use the name of the corresponding column preceeded by "@" and each parameter
    ''' value must match the type of its corresponding column.  Parameter values cannot
    ''' be null.</param>
    ''' <returns>Returns clsDrPCSList (or Nothing if no rows found)</returns>
    ''' <remarks>All primary keys of PCSList are required. Each parameter must be
    ''' provided in order of declaration in table.  Each parameter name must use the
    ''' name of the corresponding column preceeded by "@" and each parameter value must
    ''' match the type of its corresponding column.  Parameter values cannot be null.</remarks>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDbPCSList.clsDrPCSList
        ' Stays Nothing when no row matches, so callers must check the result before using it.
        Dim drPCSList As clsDbPCSList.clsDrPCSList = Nothing

        Try
            ' The column list is fixed. Fill matches result columns to the typed table's columns
            ' by name, so any name changed here must match the typed table exactly as spelled,
            ' including fldProcucerPostcode and fldPRoducerEmail.
            Dim strSQL As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], " & _
                "[fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], " & _
                "[fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"

            ' Each parameter becomes one equality condition, and the column name is taken from the
            ' parameter name. Conditions are joined with AND in the order the parameters are
            ' passed, and values bind by name.
            Dim aryParams As New List(Of String)
            For Each sp As SqlParameter In aspParams
                ' The name check runs before anything touches the database. A name without '@'
                ' fails here, and the outer Catch wraps the error.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Trim strips every leading and trailing '@'. For example, '@fldProducerCode'
                ' yields "[fldProducerCode] = @fldProducerCode".
                aryParams.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            ' With no parameters there is no WHERE clause, so this returns the first row of the
            ' whole table.
            If aryParams.Count > 0 Then strSQL &= " WHERE " & Join(aryParams.ToArray, " AND ")

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    ' The timeout is 30 seconds. A timeout raises a SqlException, which the outer
                    ' Catch wraps like any other failure.
                    cm.CommandTimeout = 30
                    ' Each SqlParameter joins this command's collection, so passing the same
                    ' instances to another call makes AddRange throw.
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        'Fill dataset
                        Using dtPCSList As New clsDbPCSList.clsDtPCSList()
                            da.Fill(dtPCSList)
                            ' Only the first row is kept. There is no ORDER BY, so when several
                            ' rows match, the server decides which one comes first.
                            If dtPCSList.Rows.Count > 0 Then drPCSList = dtPCSList.Rows(0)
                        End Using
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Rethrown on its own so a thread abort reaches the caller as itself rather than
            ' wrapped in an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped, with the original kept as the inner exception. This
            ' includes a Nothing parameter array, a Nothing element and a bad name.
            Throw New ApplicationException("clsDbPCSList.GetDataRow: Error retrieving data from table ""PCSList"": " & ex.Message, ex)
        End Try
        Return drPCSList
    End Function


    ''' <summary>
    ''' Gets a PCSList data row (returns first row found or nothing) using LIKE instead of = for string fields
    ''' </summary>
    ''' <param name="aspParams">All primary keys of PCSList are required. Each parameter
    ''' must be provided in order of declaration in table.  Each parameter name must
    ''' use the name of the corresponding column preceeded by "@" and each parameter
    ''' value must match the type of its corresponding column.  Parameter values cannot
    ''' be null.</param>
    ''' <returns>Returns clsDrPCSList (or Nothing if no rows found)</returns>
    ''' <remarks>All primary keys of PCSList are required. Each parameter must be
    ''' provided in order of declaration in table.  Each parameter name must use the
    ''' name of the corresponding column preceeded by "@" and each parameter value must
    ''' match the type of its corresponding column.  Parameter values cannot be null.</remarks>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDbPCSList.clsDrPCSList
        ' Stays Nothing when no row matches.
        Dim drPCSList As clsDbPCSList.clsDrPCSList = Nothing

        Try
            Dim strSQL As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], " & _
                "[fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], " & _
                "[fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"

            Dim aryParams As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' LIKE is used only when the runtime value is a .NET String. DBNull, Nothing,
                ' numbers, dates and SqlString values all fall through to '='.
                If TypeOf sp.Value Is String Then
                    ' No wildcards are added here. The caller must supply them, e.g. 'Smi%'
                    ' matches names starting with Smi. A value without % or _ behaves like an
                    ' exact match.
                    aryParams.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    ' The same equality condition as in GetDataRow.
                    aryParams.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If aryParams.Count > 0 Then strSQL &= " WHERE " & Join(aryParams.ToArray, " AND ")

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 30
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        'Fill dataset
                        Using dtPCSList As New clsDbPCSList.clsDtPCSList()
                            da.Fill(dtPCSList)
                            ' The first of possibly many pattern matches. With no ORDER BY, which
                            ' one comes first is up to the server.
                            If dtPCSList.Rows.Count > 0 Then drPCSList = dtPCSList.Rows(0)
                        End Using
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Rethrown unwrapped, as in GetDataRow.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.GetDataRow: Error retrieving data from table ""PCSList"": " & ex.Message, ex)
        End Try
        Return drPCSList
    End Function


    ''' <summary>
    ''' Gets PCSList table data as a datatable
    ''' </summary>
    ''' <returns>Returns clsDtPCSList (will never be nothing but may be empty)</returns>
    Friend Shared Function GetDataTable() As clsDbPCSList.clsDtPCSList
        ' Never Nothing on return, because every failure path throws. An empty result gives an
        ' empty table.
        Dim dtPCSList As clsDbPCSList.clsDtPCSList
        Try
            Dim strSQL As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], " & _
                "[fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], " & _
                "[fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 30
                    Using da As New SqlDataAdapter(cm)
                        'Fill dataset
                        dtPCSList = New clsDbPCSList.clsDtPCSList()
                        ' Fills a fresh table each call, so rows from earlier calls never mix in.
                        da.Fill(dtPCSList)
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Rethrown unwrapped so the abort is not hidden.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.GetDataTable: Error retrieving data from table ""PCSList"": " & ex.Message, ex)
        End Try
        Return dtPCSList
    End Function

    ''' <summary>
    ''' Gets PCSList table data as a datatable
    ''' </summary>
    ''' <param name="strOrderBy">SQL Order by clause</param>
    ''' <returns>Returns clsDtPCSList (will never be nothing but may be empty)</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDbPCSList.clsDtPCSList
        ' Never Nothing on return. An empty result gives an empty table.
        Dim dtPCSList As clsDbPCSList.clsDtPCSList
        Try
            ' The sort text goes into the SQL as written once SafeOrderBy accepts it. A rejected
            ' clause throws inside this Try and comes back wrapped.
            Dim strSQL As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], " & _
                "[fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], " & _
                "[fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList] ORDER BY " & SafeOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 30
                    Using da As New SqlDataAdapter(cm)
                        'Fill dataset
                        dtPCSList = New clsDbPCSList.clsDtPCSList()
                        ' Rows arrive in the order given by the ORDER BY clause.
                        da.Fill(dtPCSList)
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.GetDataTable: Error retrieving data from table ""PCSList"": " & ex.Message, ex)
        End Try
        Return dtPCSList
    End Function


    ''' <summary>
    ''' Gets PCSList table data as a datatable
    ''' </summary>
    ''' <param name="aspParams">All filter parameters of PCSList are optional (Null = All). Each parameter
    ''' must be provided in order of declaration in table.  Each parameter name must
    ''' use the name of the corresponding column preceeded by "@" and each parameter
    ''' value must match the type of its corresponding column.  Parameter values can be
    ''' null.</param>
    ''' <returns>Returns clsDtPCSList (will never be nothing but may be empty)</returns>
    ''' <remarks>All filter parameters of PCSList are optional (Null = All). Each parameter must be
    ''' provided in order of declaration in table.  Each parameter name must use the
    ''' name of the corresponding column preceeded by "@" and each parameter value must
    ''' match the type of its corresponding column.  Parameter values can be null.</remarks>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDbPCSList.clsDtPCSList
        ' Never Nothing on return. An empty result gives an empty table.
        Dim dtPCSList As clsDbPCSList.clsDtPCSList

        Try
            Dim strSQL As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], " & _
                "[fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], " & _
                "[fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"

            ' Builds one equality condition per parameter, as in GetDataRow, except that a null
            ' value matches every row.
            Dim aryParams As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                aryParams.Add("([" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName & " OR " & sp.ParameterName & " IS NULL)")
            Next
            ' With no parameters there is no WHERE clause, and every row is returned.
            If aryParams.Count > 0 Then strSQL &= " WHERE " & Join(aryParams.ToArray, " AND ")

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 30
                    ' The parameter objects become owned by this command's collection and cannot
                    ' be reused in another call.
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        'Fill dataset
                        dtPCSList = New clsDbPCSList.clsDtPCSList()
                        da.Fill(dtPCSList)
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.GetDataTable: Error retrieving data from table ""PCSList"": " & ex.Message, ex)
        End Try
        Return dtPCSList
    End Function

    ''' <summary>
    ''' Gets PCSList table data as a datatable
    ''' </summary>
    ''' <param name="aspParams">All filter parameters of PCSList are optional (Null = All). Each parameter
    ''' must be provided in order of declaration in table.  Each parameter name must
    ''' use the name of the corresponding column preceeded by "@" and each parameter
    ''' value must match the type of its corresponding column.  Parameter values can be
    ''' null.</param>
    ''' <returns>Returns clsDtPCSList (will never be nothing but may be empty)</returns>
    ''' <remarks>All filter parameters of PCSList are optional (Null = All). Each parameter must be
    ''' provided in order of declaration in table.  Each parameter name must use the
    ''' name of the corresponding column preceeded by "@" and each parameter value must
    ''' match the type of its corresponding column.  Parameter values can be null.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDbPCSList.clsDtPCSList
        ' Never Nothing on return. An empty result gives an empty table.
        Dim dtPCSList As clsDbPCSList.clsDtPCSList

        Try
            Dim strSQL As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], " & _
                "[fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], " & _
                "[fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"

            ' Builds one equality condition per parameter, as in GetDataRow, except that a null
            ' value matches every row.
            Dim aryParams As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                aryParams.Add("([" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName & " OR " & sp.ParameterName & " IS NULL)")
            Next
            ' WHERE must be appended before ORDER BY. Reversing these two steps produces invalid
            ' SQL.
            If aryParams.Count > 0 Then strSQL &= " WHERE " & Join(aryParams.ToArray, " AND ")
            ' Validated after the WHERE text is built, so a bad parameter name is reported before
            ' a bad sort clause.
            strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 30
                    ' The parameter objects become owned by this command's collection.
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        'Fill dataset
                        dtPCSList = New clsDbPCSList.clsDtPCSList()
                        da.Fill(dtPCSList)
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.GetDataTable: Error retrieving data from table ""PCSList"": " & ex.Message, ex)
        End Try
        Return dtPCSList
    End Function


    ''' <summary>
    ''' Gets PCSList table data as a datatable using LIKE instead of = for string fields
    ''' </summary>
    ''' <param name="aspParams">All filter parameters of PCSList are optional (Null = All). Each parameter
    ''' must be provided in order of declaration in table.  Each parameter name must
    ''' use the name of the corresponding column preceeded by "@" and each parameter
    ''' value must match the type of its corresponding column.  Parameter values can be
    ''' null.</param>
    ''' <returns>Returns clsDtPCSList (will never be nothing but may be empty)</returns>
    ''' <remarks>All filter parameters of PCSList are optional (Null = All). Each parameter must be
    ''' provided in order of declaration in table.  Each parameter name must use the
    ''' name of the corresponding column preceeded by "@" and each parameter value must
    ''' match the type of its corresponding column.  Parameter values can be null.</remarks>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDbPCSList.clsDtPCSList
        ' Never Nothing on return. An empty result gives an empty table.
        Dim dtPCSList As clsDbPCSList.clsDtPCSList

        Try
            Dim strSQL As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], " & _
                "[fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], " & _
                "[fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"

            Dim aryParams As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Only String values get LIKE. Other values use '=', and a null value matches
                ' every row.
                If TypeOf sp.Value Is String Then
                    ' The caller supplies any wildcards. Without them, this matches like '='.
                    aryParams.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    aryParams.Add("([" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName & " OR " & sp.ParameterName & " IS NULL)")
                End If
            Next
            If aryParams.Count > 0 Then strSQL &= " WHERE " & Join(aryParams.ToArray, " AND ")

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 30
                    ' The parameter objects become owned by this command's collection.
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        'Fill dataset
                        dtPCSList = New clsDbPCSList.clsDtPCSList()
                        da.Fill(dtPCSList)
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.GetDataTable: Error retrieving data from table ""PCSList"": " & ex.Message, ex)
        End Try
        Return dtPCSList
    End Function

    ''' <summary>
    ''' Gets PCSList table data as a datatable using LIKE instead of = for string fields
    ''' </summary>
    ''' <param name="strOrderBy">SQL Order by clause</param>
    ''' <param name="aspParams">All filter parameters of PCSList are optional (Null = All). Each parameter
    ''' must be provided in order of declaration in table.  Each parameter name must
    ''' use the name of the corresponding column preceeded by "@" and each parameter
    ''' value must match the type of its corresponding column.  Parameter values can be
    ''' null.</param>
    ''' <returns>Returns clsDtPCSList (will never be nothing but may be empty)</returns>
    ''' <remarks>All filter parameters of PCSList are optional (Null = All). Each parameter must be
    ''' provided in order of declaration in table.  Each parameter name must use the
    ''' name of the corresponding column preceeded by "@" and each parameter value must
    ''' match the type of its corresponding column.  Parameter values can be null.</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDbPCSList.clsDtPCSList
        ' Never Nothing on return. An empty result gives an empty table.
        Dim dtPCSList As clsDbPCSList.clsDtPCSList

        Try
            Dim strSQL As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], " & _
                "[fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], " & _
                "[fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"

            Dim aryParams As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Only String values get LIKE. Other values use '=', and a null value matches
                ' every row.
                If TypeOf sp.Value Is String Then
                    aryParams.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    aryParams.Add("([" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName & " OR " & sp.ParameterName & " IS NULL)")
                End If
            Next
            ' WHERE must come before ORDER BY in the final text.
            If aryParams.Count > 0 Then strSQL &= " WHERE " & Join(aryParams.ToArray, " AND ")
            ' A rejected sort clause throws here, inside the Try, and is wrapped by the outer
            ' Catch.
            strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 30
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        'Fill dataset
                        dtPCSList = New clsDbPCSList.clsDtPCSList()
                        da.Fill(dtPCSList)
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.GetDataTable: Error retrieving data from table ""PCSList"": " & ex.Message, ex)
        End Try
        Return dtPCSList
    End Function


    ''' <summary>
    ''' Gets PCSList table data as a dataset
    ''' </summary>
    ''' <returns>Returns clsDsPCSList (will never be nothing but may be empty)</returns>
    Friend Shared Function GetDataSet() As clsDsPCSList
        ' Never Nothing on return. An empty result gives an empty dataset.
        Dim dsPCSList As clsDsPCSList

        Try
            Dim strSQL As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], " & _
                "[fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], " & _
                "[fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 30
                    Using da As New SqlDataAdapter(cm)
                        'Fill dataset
                        dsPCSList = New clsDsPCSList()
                        ' Rows go into the dataset table named "PCSList". If the dataset holds no
                        ' table of that name, Fill adds a new untyped one, so the typed table must
                        ' keep this name.
                        da.Fill(dsPCSList, "PCSList")
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.GetDataSet: Error retrieving data from table ""PCSList"": " & ex.Message, ex)
        End Try
        Return dsPCSList
    End Function

    ''' <summary>
    ''' Gets PCSList table data as a dataset
    ''' </summary>
    ''' <param name="strOrderBy">SQL Order by clause</param>
    ''' <returns>Returns clsDsPCSList (will never be nothing but may be empty)</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsPCSList
        ' Never Nothing on return. An empty result gives an empty dataset.
        Dim dsPCSList As clsDsPCSList

        Try
            Dim strSQL As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], " & _
                "[fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], " & _
                "[fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList] ORDER BY " & SafeOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 30
                    Using da As New SqlDataAdapter(cm)
                        'Fill dataset
                        dsPCSList = New clsDsPCSList()
                        ' Fills the table named "PCSList", as in GetDataSet.
                        da.Fill(dsPCSList, "PCSList")
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.GetDataSet: Error retrieving data from table ""PCSList"": " & ex.Message, ex)
        End Try
        Return dsPCSList
    End Function


    ''' <summary>
    ''' Gets PCSList table data as a dataset
    ''' </summary>
    ''' <param name="aspParams">All filter parameters of PCSList are optional (Null = All). Each parameter
    ''' must be provided in order of declaration in table.  Each parameter name must
    ''' use the name of the corresponding column preceeded by "@" and each parameter
    ''' value must match the type of its corresponding column.  Parameter values can be
    ''' null.</param>
    ''' <returns>Returns clsDsPCSList (will never be nothing but may be empty)</returns>
    ''' <remarks>All filter parameters of PCSList are optional (Null = All). Each parameter must be
    ''' provided in order of declaration in table.  Each parameter name must use the
    ''' name of the corresponding column preceeded by "@" and each parameter value must
    ''' match the type of its corresponding column.  Parameter values can be null.</remarks>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsPCSList
        ' Never Nothing on return. An empty result gives an empty dataset.
        Dim dsPCSList As clsDsPCSList

        Try
            Dim strSQL As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], " & _
                "[fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], " & _
                "[fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"

            ' Builds one equality condition per parameter, as in GetDataRow, except that a null
            ' value matches every row.
            Dim aryParams As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                aryParams.Add("([" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName & " OR " & sp.ParameterName & " IS NULL)")
            Next
            ' With no parameters there is no WHERE clause, and every row is returned.
            If aryParams.Count > 0 Then strSQL &= " WHERE " & Join(aryParams.ToArray, " AND ")

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 30
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        'Fill dataset
                        dsPCSList = New clsDsPCSList()
                        ' Fills the table named "PCSList", as in GetDataSet.
                        da.Fill(dsPCSList, "PCSList")
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.GetDataSet: Error retrieving data from table ""PCSList"": " & ex.Message, ex)
        End Try
        Return dsPCSList
    End Function

    ''' <summary>
    ''' Gets PCSList table data as a dataset
    ''' </summary>
    ''' <param name="aspParams">All filter parameters of PCSList are optional (Null = All). Each parameter
    ''' must be provided in order of declaration in table.  Each parameter name must
    ''' use the name of the corresponding column preceeded by "@" and each parameter
    ''' value must match the type of its corresponding column.  Parameter values can be
    ''' null.</param>
    ''' <returns>Returns clsDsPCSList (will never be nothing but may be empty)</returns>
    ''' <remarks>All filter parameters of PCSList are optional (Null = All). Each parameter must be
    ''' provided in order of declaration in table.  Each parameter name must use the
    ''' name of the corresponding column preceeded by "@" and each parameter value must
    ''' match the type of its corresponding column.  Parameter values can be null.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsPCSList
        ' Never Nothing on return. An empty result gives an empty dataset.
        Dim dsPCSList As clsDsPCSList

        Try
            Dim strSQL As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], " & _
                "[fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], " & _
                "[fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"

            Dim aryParams As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                aryParams.Add("([" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName & " OR " & sp.ParameterName & " IS NULL)")
            Next
            ' WHERE is appended first and ORDER BY second. SQL requires this order.
            If aryParams.Count > 0 Then strSQL &= " WHERE " & Join(aryParams.ToArray, " AND ")
            ' A rejected sort clause is wrapped by the outer Catch, like any other failure.
            strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 30
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        'Fill dataset
                        dsPCSList = New clsDsPCSList()
                        da.Fill(dsPCSList, "PCSList")
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.GetDataSet: Error retrieving data from table ""PCSList"": " & ex.Message, ex)
        End Try
        Return dsPCSList
    End Function


    ''' <summary>
    ''' Gets PCSList table data as a dataset using LIKE instead of = for string fields
    ''' </summary>
    ''' <param name="aspParams">All filter parameters of PCSList are optional (Null = All). Each parameter
    ''' must be provided in order of declaration in table.  Each parameter name must
    ''' use the name of the corresponding column preceeded by "@" and each parameter
    ''' value must match the type of its corresponding column.  Parameter values can be
    ''' null.</param>
    ''' <returns>Returns clsDsPCSList (will never be nothing but may be empty)</returns>
    ''' <remarks>All filter parameters of PCSList are optional (Null = All). Each parameter must be
    ''' provided in order of declaration in table.  Each parameter name must use the
    ''' name of the corresponding column preceeded by "@" and each parameter value must
    ''' match the type of its corresponding column.  Parameter values can be null.</remarks>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsPCSList
        ' Never Nothing on return. An empty result gives an empty dataset.
        Dim dsPCSList As clsDsPCSList

        Try
            Dim strSQL As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], " & _
                "[fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], " & _
                "[fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"

            Dim aryParams As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Only String values get LIKE. Other values use '=', and a null value matches
                ' every row.
                If TypeOf sp.Value Is String Then
                    ' The caller supplies any wildcards. Without them, this matches like '='.
                    aryParams.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    aryParams.Add("([" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName & " OR " & sp.ParameterName & " IS NULL)")
                End If
            Next
            If aryParams.Count > 0 Then strSQL &= " WHERE " & Join(aryParams.ToArray, " AND ")

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 30
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        'Fill dataset
                        dsPCSList = New clsDsPCSList()
                        ' Fills the table named "PCSList", as in GetDataSet.
                        da.Fill(dsPCSList, "PCSList")
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.GetDataSet: Error retrieving data from table ""PCSList"": " & ex.Message, ex)
        End Try
        Return dsPCSList
    End Function


    ''' <summary>
    ''' Checks that an ORDER BY clause only holds column names, each optionally followed by ASC or DESC
    ''' </summary>
    Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
        ' Each item must be a name, bracketed or bare word characters, optionally dotted, with an
        ' optional ASC or DESC and surrounding spaces. For example, "[fldProducerName] DESC" and
        ' "PCSList.fldProducerCode" pass. "fldProducerName;" or "LEN(fldProducerName)" fails.
        Dim rxItem As New Regex("^\s*(\[[^\[\]]+\]|\w+)(\.(\[[^\[\]]+\]|\w+))*(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase)
        ' Nothing becomes an empty string, which has no name and so fails. The split is a plain
        ' comma split, so a comma inside brackets breaks the name in two and is rejected.
        For Each strItem As String In If(strOrderBy, "").Split(","c)
            ' Items are checked one by one. A single bad item rejects the whole clause, including
            ' a trailing comma that leaves an empty item.
            If Not rxItem.IsMatch(strItem) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
        Next
        ' The text is returned unchanged. Whatever passes the check reaches the SQL exactly as the
        ' caller wrote it.
        Return strOrderBy
    End Function

End Class
