' Reads rows from the PCSList table into typed DataSets, typed DataTables or single typed rows.
' Every method selects the same sixteen columns. The methods that take parameters turn each
' SqlParameter name into a column filter and join the filters with AND. The Like variants use LIKE
' for String values, and every other filter uses =. Sort variants check the order text against
' SortListOrBlankPattern and then append the result of OrderByTerm. Methods without a connection
' argument open their own connection from Connection.PcsConnectionString, and the rest run on a
' connection the caller supplies; any failure other than a thread abort comes back as an
' ApplicationException wrapping the original.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPCSList

#Region "Select Method"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves a filtered list of records from the database, according to the 
    ''' supplied where clause paramters, and fills a strongly typed DataSet.
    ''' </summary>
    ''' <param name="strOrderBy">The string to use as the ORDER BY clause in the Select statement.</param>
    ''' <param name="aspParams">An Array of ParamArray containing the 
    ''' <see cref="SqlParameter">SqlParameters<see/> used in the "Where" clause.</param>
    ''' <returns>A strongly typed <see cref="clsDsPCSList">clsDsPCSList<see/> object.</returns>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSetLikeSort( _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsPCSList
        ' Everything below runs inside this Try. The ApplicationException and ArgumentException
        ' thrown for bad input are therefore caught by the general handler too, and they surface
        ' as an ApplicationException whose InnerException holds them.
        Try
            'Build the Sql Statement
            Dim strSql As String = _
                    "SELECT [fldProducerID], " & _
                    "[fldProducerCode], " & _
                    "[fldProducerName], " & _
                    "[fldProducerAddress], " & _
                    "[fldProducerCity], " & _
                    "[fldProducerState], " & _
                    "[fldProcucerPostcode], " & _
                    "[fldProducerTel], " & _
                    "[fldProducerFax], " & _
                    "[fldPRoducerEmail], " & _
                    "[fldProducerWeb], " & _
                    "[fldProducerContact1], " & _
                    "[fldProducerContact2], " & _
                    "[fldProducerActive], " & _
                    "[fldProducerABN], " & _
                    "[fldProducerAttacheCode] " & _
                    "FROM [PCSList]"

            'Add the preliminary Where statement
            Dim listFields As New List(Of String)
            ' Each parameter becomes one filter term, in array order. An empty ParamArray leaves
            ' the list empty and the query unfiltered. An explicit Nothing in place of the array
            ' makes For Each fail, and the handler below wraps that failure.
            For Each prm As SqlParameter In aspParams
                ' The name marks the SQL placeholder and, once the '@' is stripped, also names the
                ' column. It must therefore be spelled exactly like a PCSList column, for example
                ' "@fldProducerCode".
                If Not prm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name " & _
                            "missing leading '@'. Parameter: " & prm.ParameterName)
                Else
                    ' Only a String value selects LIKE. Numbers, Booleans, dates, DBNull.Value and
                    ' a Nothing value all fall to the equality branch, and with = a null value
                    ' matches no rows under the default ANSI_NULLS setting.
                    If TypeOf prm.Value Is String Then
                        ' Trim drops every leading and trailing '@'. So "@fldProducerName" with
                        ' value "Sm%" yields "[fldProducerName] LIKE @fldProducerName". The caller
                        ' supplies any % or _ wildcards, and a value without them must match the
                        ' whole column text.
                        listFields.Add("[" & prm.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & prm.ParameterName)
                    Else
                        ' Non-text values are compared exactly. For example, "@fldProducerActive"
                        ' holding True yields "[fldProducerActive] = @fldProducerActive".
                        listFields.Add("[" & prm.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & prm.ParameterName)
                    End If
                End If

            Next
            'If any fields are included then Concatenate the Where Clause to the Select Clause
            If listFields.Count > 0 Then
                ' Terms are joined with AND, so every filter must hold: two terms give "WHERE [a]
                ' LIKE @a AND [b] = @b". The WHERE text must be in place before ORDER BY is
                ' appended below, because SQL requires that order.
                strSql &= " WHERE " & Join(listFields.ToArray(), " AND ")
            End If
            'Only column names, brackets, commas and sort directions are allowed in the sort order
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' This is raised inside the Try, so callers see it wrapped in the
                ' ApplicationException below rather than as an ArgumentException. A Nothing sort
                ' text skips the pattern check and is handed straight to OrderByTerm.
                Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            End If
            ' Empty text leaves the rows unsorted; else e.g. "[fldProducerName] ASC, fldProducerCode
            ' DESC". Quotes, semicolons, dashes and parentheses are refused by the check above.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Create the Adapter
            Using cnSelect As New SqlConnection(Connection.PcsConnectionString)
                ' This method owns its connection. It is opened here and released when the Using
                ' block ends, whether Fill succeeds or throws.
                cnSelect.Open()
                Using cmdSelect As SqlCommand = _
                        New SqlCommand(strSql, cnSelect)
                    cmdSelect.CommandTimeout = 30
                    ' The same SqlParameter objects that produced the WHERE text are attached
                    ' here, so every placeholder in the SQL has a value. SqlParameterCollection
                    ' refuses a parameter still held by another command's collection, so callers
                    ' should pass fresh parameter objects to each call.
                    cmdSelect.Parameters.AddRange(aspParams)
                    ' Fill runs the command once and copies every matching row. When nothing
                    ' matches, the new DataSet is still returned, just without rows.
                    Using daList As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                        'Create the Dataset
                        GetDataSetLikeSort = New clsDsPCSList()
                        'Fill the dataSet
                        daList.Fill(GetDataSetLikeSort, "PCSList")
                    End Using
                End Using
                ' Close releases the connection before the Using block disposes it; either way it
                ' ends closed.
                cnSelect.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so it is not wrapped in ApplicationException
            ' like every other failure.
            Throw

        Catch ex As Exception
            ' Any other failure, including the input checks above, becomes an ApplicationException
            ' carrying the table name and the original message, with the original kept as
            ' InnerException.
            Throw New ApplicationException("clsDbPCSList.GetDataSet: " & _
                    "Error retrieving data from table ""PCSList"": " & _
                    ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns every PCSList row, unfiltered and unsorted, in a new DataSet, using a connection it
    ''' opens itself. The other GetRecord overload adds exact-match filters.
    ''' </summary>
    Friend Shared Function GetRecord() As clsDsPCSList
        Try
            'Build the Sql Statement
            Dim strSql As String = _
                    "SELECT [fldProducerID], " & _
                    "[fldProducerCode], " & _
                    "[fldProducerName], " & _
                    "[fldProducerAddress], " & _
                    "[fldProducerCity], " & _
                    "[fldProducerState], " & _
                    "[fldProcucerPostcode], " & _
                    "[fldProducerTel], " & _
                    "[fldProducerFax], " & _
                    "[fldPRoducerEmail], " & _
                    "[fldProducerWeb], " & _
                    "[fldProducerContact1], " & _
                    "[fldProducerContact2], " & _
                    "[fldProducerActive], " & _
                    "[fldProducerABN], " & _
                    "[fldProducerAttacheCode] " & _
                    "FROM [PCSList]"

            'Create the Adapter
            Using cnSelect As New SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened explicitly. The adapter leaves a connection it finds
                ' open for its owner, here the Using block, to close.
                cnSelect.Open()
                Using cmdSelect As SqlCommand = _
                        New SqlCommand(strSql, cnSelect)
                    cmdSelect.CommandTimeout = 30
                    ' The function name serves as the return variable. Because a Fill error leaves
                    ' by the exception path, a partly filled DataSet is never returned.
                    Using daList As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                        'Create the Dataset
                        GetRecord = New clsDsPCSList()
                        'Fill the dataSet
                        daList.Fill(GetRecord, "PCSList")
                    End Using
                End Using
                cnSelect.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.GetRecord: " & _
                    "Error retrieving data from table ""PCSList"": " & _
                    ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Runs the same query as the parameterless overload, filtered by exact equality on each column
    ''' a parameter names, whatever the value's type. String values are not pattern-matched here, so
    ''' a '%' in a value is compared as a literal character.
    ''' </summary>
    Friend Shared Function GetRecord( _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsPCSList
        Try
            'Build the Sql Statement
            Dim strSql As String = _
                    "SELECT [fldProducerID], " & _
                    "[fldProducerCode], " & _
                    "[fldProducerName], " & _
                    "[fldProducerAddress], " & _
                    "[fldProducerCity], " & _
                    "[fldProducerState], " & _
                    "[fldProcucerPostcode], " & _
                    "[fldProducerTel], " & _
                    "[fldProducerFax], " & _
                    "[fldPRoducerEmail], " & _
                    "[fldProducerWeb], " & _
                    "[fldProducerContact1], " & _
                    "[fldProducerContact2], " & _
                    "[fldProducerActive], " & _
                    "[fldProducerABN], " & _
                    "[fldProducerAttacheCode] " & _
                    "FROM [PCSList]"

            'Add the preliminary Where statement
            Dim listFields As New List(Of String)
            ' With no parameters, no term is added and every row is returned, the same as the
            ' parameterless overload.
            For Each prm As SqlParameter In aspParams
                If Not prm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name " & _
                            "missing leading '@'. Parameter: " & prm.ParameterName)
                Else
                    ' Every term uses =. For example, "@fldProducerID" holding 42 gives "WHERE
                    ' [fldProducerID] = @fldProducerID".
                    listFields.Add("[" & prm.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & prm.ParameterName)
                End If

            Next
            'If any fields are included then Concatenate the Where Clause to the Select Clause
            If listFields.Count > 0 Then
                strSql &= " WHERE " & Join(listFields.ToArray(), " AND ")
            End If

            'Create the Adapter
            Using cnSelect As New SqlConnection(Connection.PcsConnectionString)
                cnSelect.Open()
                Using cmdSelect As SqlCommand = _
                        New SqlCommand(strSql, cnSelect)
                    cmdSelect.CommandTimeout = 30
                    ' Parameters are added once the SQL text is final and before Fill, which is
                    ' what executes the command.
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using daList As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                        'Create the Dataset
                        GetRecord = New clsDsPCSList()
                        'Fill the dataSet
                        daList.Fill(GetRecord, "PCSList")
                    End Using
                End Using
                cnSelect.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.GetRecord: " & _
                    "Error retrieving data from table ""PCSList"": " & _
                    ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Works like GetRecord with parameters, but String values are matched with LIKE, so the caller
    ''' can pass patterns such as "Br%". All other values are compared with =. This method opens its
    ''' own connection.
    ''' </summary>
    Friend Shared Function GetRecordLike( _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsPCSList
        Try
            'Build the Sql Statement
            Dim strSql As String = _
                    "SELECT [fldProducerID], " & _
                    "[fldProducerCode], " & _
                    "[fldProducerName], " & _
                    "[fldProducerAddress], " & _
                    "[fldProducerCity], " & _
                    "[fldProducerState], " & _
                    "[fldProcucerPostcode], " & _
                    "[fldProducerTel], " & _
                    "[fldProducerFax], " & _
                    "[fldPRoducerEmail], " & _
                    "[fldProducerWeb], " & _
                    "[fldProducerContact1], " & _
                    "[fldProducerContact2], " & _
                    "[fldProducerActive], " & _
                    "[fldProducerABN], " & _
                    "[fldProducerAttacheCode] " & _
                    "FROM [PCSList]"

            'Add the preliminary Where statement
            Dim listFields As New List(Of String)
            For Each prm As SqlParameter In aspParams
                If Not prm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name " & _
                            "missing leading '@'. Parameter: " & prm.ParameterName)
                Else
                    ' The type check looks at Value, not at SqlDbType. A parameter declared as
                    ' NVarChar but holding DBNull.Value is therefore compared with =.
                    If TypeOf prm.Value Is String Then
                        listFields.Add("[" & prm.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & prm.ParameterName)
                    Else
                        listFields.Add("[" & prm.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & prm.ParameterName)
                    End If
                End If

            Next
            'If any fields are included then Concatenate the Where Clause to the Select Clause
            If listFields.Count > 0 Then
                strSql &= " WHERE " & Join(listFields.ToArray(), " AND ")
            End If

            'Create the Adapter
            Using cnSelect As New SqlConnection(Connection.PcsConnectionString)
                cnSelect.Open()
                Using cmdSelect As SqlCommand = _
                        New SqlCommand(strSql, cnSelect)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using daList As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                        'Create the Dataset
                        GetRecordLike = New clsDsPCSList()
                        'Fill the dataSet
                        daList.Fill(GetRecordLike, "PCSList")
                    End Using
                End Using
                cnSelect.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.GetRecord: " & _
                    "Error retrieving data from table ""PCSList"": " & _
                    ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns the first PCSList row read on the caller's connection, or Nothing when the table is
    ''' empty, because the return variable is assigned only inside the row-count check. With no
    ''' WHERE or ORDER BY, the server decides which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection) _
            As clsDrPCSList
        Try
            'Build the Sql Statement
            Dim strSql As String = _
                    "SELECT [fldProducerID], " & _
                    "[fldProducerCode], " & _
                    "[fldProducerName], " & _
                    "[fldProducerAddress], " & _
                    "[fldProducerCity], " & _
                    "[fldProducerState], " & _
                    "[fldProcucerPostcode], " & _
                    "[fldProducerTel], " & _
                    "[fldProducerFax], " & _
                    "[fldPRoducerEmail], " & _
                    "[fldProducerWeb], " & _
                    "[fldProducerContact1], " & _
                    "[fldProducerContact2], " & _
                    "[fldProducerActive], " & _
                    "[fldProducerABN], " & _
                    "[fldProducerAttacheCode] " & _
                    "FROM [PCSList]"

            'Create the Adapter
            Using cmdSelect As SqlCommand = _
                    New SqlCommand(strSql, scConnection)
                ' The caller owns scConnection, and this method never opens, closes or disposes
                ' it. Fill opens a closed connection for the read and closes it again, and it
                ' leaves an open connection open.
                cmdSelect.CommandTimeout = 30
                Using daList As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    ' A typed table is filled directly, without a DataSet, and the Using block
                    ' ends once the row has been picked.
                    Using dtList As clsDtPCSList = New clsDtPCSList()
                        'Fill the table and return the first row
                        daList.Fill(dtList)
                        ' An empty result leaves the return value at its default of Nothing, so
                        ' callers must test for Nothing before using the row.
                        If dtList.Rows.Count > 0 Then
                            ' DirectCast relies on clsDtPCSList building its rows as clsDrPCSList.
                            ' Any rows after the first are read but discarded.
                            GetDataRow = DirectCast(dtList.Rows(0), clsDrPCSList)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.GetDataRow: " & _
                    "Error retrieving data from table ""PCSList"": " & _
                    ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns the first row matching exact-equality filters, on the caller's connection. A filter
    ''' that matches several rows returns whichever one the server yields first; no match returns
    ''' Nothing.
    ''' </summary>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDrPCSList
        Try
            'Build the Sql Statement
            Dim strSql As String = _
                    "SELECT [fldProducerID], " & _
                    "[fldProducerCode], " & _
                    "[fldProducerName], " & _
                    "[fldProducerAddress], " & _
                    "[fldProducerCity], " & _
                    "[fldProducerState], " & _
                    "[fldProcucerPostcode], " & _
                    "[fldProducerTel], " & _
                    "[fldProducerFax], " & _
                    "[fldPRoducerEmail], " & _
                    "[fldProducerWeb], " & _
                    "[fldProducerContact1], " & _
                    "[fldProducerContact2], " & _
                    "[fldProducerActive], " & _
                    "[fldProducerABN], " & _
                    "[fldProducerAttacheCode] " & _
                    "FROM [PCSList]"

            'Add the preliminary Where statement
            Dim listFields As New List(Of String)
            For Each prm As SqlParameter In aspParams
                If Not prm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name " & _
                            "missing leading '@'. Parameter: " & prm.ParameterName)
                Else
                    listFields.Add("[" & prm.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & prm.ParameterName)
                End If

            Next
            'If any fields are included then Concatenate the Where Clause to the Select Clause
            If listFields.Count > 0 Then
                strSql &= " WHERE " & Join(listFields.ToArray(), " AND ")
            End If

            'Create the Adapter
            Using cmdSelect As SqlCommand = _
                    New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30
                ' Placeholder names in the SQL and the parameters attached here come from the same
                ' array, so each name in the WHERE text is paired with its value when Fill
                ' executes.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daList As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    Using dtList As clsDtPCSList = New clsDtPCSList()
                        'Fill the table and return the first row
                        daList.Fill(dtList)
                        ' Nothing is returned when no row matches the filters.
                        If dtList.Rows.Count > 0 Then
                            GetDataRow = DirectCast(dtList.Rows(0), clsDrPCSList)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.GetDataRow: " & _
                    "Error retrieving data from table ""PCSList"": " & _
                    ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns the first row whose String-valued columns match the given LIKE patterns and whose
    ''' other columns equal the given values, on the caller's connection. Nothing is returned when
    ''' no row matches.
    ''' </summary>
    Friend Shared Function GetDataRowLike( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDrPCSList
        Try
            'Build the Sql Statement
            Dim strSql As String = _
                    "SELECT [fldProducerID], " & _
                    "[fldProducerCode], " & _
                    "[fldProducerName], " & _
                    "[fldProducerAddress], " & _
                    "[fldProducerCity], " & _
                    "[fldProducerState], " & _
                    "[fldProcucerPostcode], " & _
                    "[fldProducerTel], " & _
                    "[fldProducerFax], " & _
                    "[fldPRoducerEmail], " & _
                    "[fldProducerWeb], " & _
                    "[fldProducerContact1], " & _
                    "[fldProducerContact2], " & _
                    "[fldProducerActive], " & _
                    "[fldProducerABN], " & _
                    "[fldProducerAttacheCode] " & _
                    "FROM [PCSList]"

            'Add the preliminary Where statement
            Dim listFields As New List(Of String)
            For Each prm As SqlParameter In aspParams
                If Not prm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name " & _
                            "missing leading '@'. Parameter: " & prm.ParameterName)
                Else
                    ' A pattern such as "%Farm%" matches anywhere in the text, while a value
                    ' without wildcards must match the whole column. String filters therefore act
                    ' as exact matches unless wildcards are added.
                    If TypeOf prm.Value Is String Then
                        listFields.Add("[" & prm.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & prm.ParameterName)
                    Else
                        listFields.Add("[" & prm.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & prm.ParameterName)
                    End If
                End If

            Next
            'If any fields are included then Concatenate the Where Clause to the Select Clause
            If listFields.Count > 0 Then
                strSql &= " WHERE " & Join(listFields.ToArray(), " AND ")
            End If

            'Create the Adapter
            Using cmdSelect As SqlCommand = _
                    New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daList As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    Using dtList As clsDtPCSList = New clsDtPCSList()
                        'Fill the table and return the first row
                        daList.Fill(dtList)
                        If dtList.Rows.Count > 0 Then
                            ' Only the first of possibly several matching rows is kept.
                            GetDataRowLike = DirectCast(dtList.Rows(0), clsDrPCSList)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.GetDataRow: " & _
                    "Error retrieving data from table ""PCSList"": " & _
                    ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Loads every PCSList row into a new typed table on the caller's connection, with no filter
    ''' and no sort.
    ''' </summary>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection) _
            As clsDtPCSList
        Try
            'Build the Sql Statement
            Dim strSql As String = _
                    "SELECT [fldProducerID], " & _
                    "[fldProducerCode], " & _
                    "[fldProducerName], " & _
                    "[fldProducerAddress], " & _
                    "[fldProducerCity], " & _
                    "[fldProducerState], " & _
                    "[fldProcucerPostcode], " & _
                    "[fldProducerTel], " & _
                    "[fldProducerFax], " & _
                    "[fldPRoducerEmail], " & _
                    "[fldProducerWeb], " & _
                    "[fldProducerContact1], " & _
                    "[fldProducerContact2], " & _
                    "[fldProducerActive], " & _
                    "[fldProducerABN], " & _
                    "[fldProducerAttacheCode] " & _
                    "FROM [PCSList]"

            'Create the Adapter
            Using cmdSelect As SqlCommand = _
                    New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30
                Using daList As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    'Create and fill the DataTable
                    GetDataTable = New clsDtPCSList()
                    ' Fill adds the rows to the new table and returns their count, which is
                    ' ignored here. When PCSList has no rows, an empty table is returned rather
                    ' than Nothing.
                    daList.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.GetDataTable: " & _
                    "Error retrieving data from table ""PCSList"": " & _
                    ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns all rows ordered by strOrderBy, on the caller's connection. The sort text is checked
    ''' first, before any SQL is built, so a rejected value never reaches the server.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection) _
            As clsDtPCSList
        Try
            'Only column names, brackets, commas and sort directions are allowed in the sort order
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' This is thrown inside the Try, so it surfaces wrapped in the
                ' ApplicationException below, with this exception as its InnerException.
                Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            End If
            'Build the Sql Statement
            Dim strSql As String = _
                    "SELECT [fldProducerID], " & _
                    "[fldProducerCode], " & _
                    "[fldProducerName], " & _
                    "[fldProducerAddress], " & _
                    "[fldProducerCity], " & _
                    "[fldProducerState], " & _
                    "[fldProcucerPostcode], " & _
                    "[fldProducerTel], " & _
                    "[fldProducerFax], " & _
                    "[fldPRoducerEmail], " & _
                    "[fldProducerWeb], " & _
                    "[fldProducerContact1], " & _
                    "[fldProducerContact2], " & _
                    "[fldProducerActive], " & _
                    "[fldProducerABN], " & _
                    "[fldProducerAttacheCode] " & _
                    "FROM [PCSList] ORDER BY " & OrderByTerm(strOrderBy)

            'Create the Adapter
            Using cmdSelect As SqlCommand = _
                    New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30
                Using daList As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    'Create and fill the DataTable
                    GetDataTableSort = New clsDtPCSList()
                    daList.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.GetDataTable: " & _
                    "Error retrieving data from table ""PCSList"": " & _
                    ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns every row whose named columns equal the parameter values, as a typed table on the
    ''' caller's connection. Passing no parameters returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDtPCSList
        Try
            'Build the Sql Statement
            Dim strSql As String = _
                    "SELECT [fldProducerID], " & _
                    "[fldProducerCode], " & _
                    "[fldProducerName], " & _
                    "[fldProducerAddress], " & _
                    "[fldProducerCity], " & _
                    "[fldProducerState], " & _
                    "[fldProcucerPostcode], " & _
                    "[fldProducerTel], " & _
                    "[fldProducerFax], " & _
                    "[fldPRoducerEmail], " & _
                    "[fldProducerWeb], " & _
                    "[fldProducerContact1], " & _
                    "[fldProducerContact2], " & _
                    "[fldProducerActive], " & _
                    "[fldProducerABN], " & _
                    "[fldProducerAttacheCode] " & _
                    "FROM [PCSList]"

            'Add the preliminary Where statement
            Dim listFields As New List(Of String)
            For Each prm As SqlParameter In aspParams
                If Not prm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name " & _
                            "missing leading '@'. Parameter: " & prm.ParameterName)
                Else
                    ' For example, "@fldProducerState" and "@fldProducerActive" give "WHERE
                    ' [fldProducerState] = @fldProducerState AND [fldProducerActive] =
                    ' @fldProducerActive".
                    listFields.Add("[" & prm.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & prm.ParameterName)
                End If

            Next
            'If any fields are included then Concatenate the Where Clause to the Select Clause
            If listFields.Count > 0 Then
                strSql &= " WHERE " & Join(listFields.ToArray(), " AND ")
            End If

            'Create the Adapter
            Using cmdSelect As SqlCommand = _
                    New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daList As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    'Create and fill the DataTable
                    GetDataTable = New clsDtPCSList()
                    ' Each call loads its rows into a new table, so results the caller already
                    ' holds from earlier calls are untouched.
                    daList.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.GetDataTable: " & _
                    "Error retrieving data from table ""PCSList"": " & _
                    ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Applies exact-match filters plus a checked sort order, on the caller's connection. The
    ''' filter terms are built before the sort text is validated, so a bad parameter name is
    ''' reported ahead of a bad sort.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDtPCSList
        Try
            'Build the Sql Statement
            Dim strSql As String = _
                    "SELECT [fldProducerID], " & _
                    "[fldProducerCode], " & _
                    "[fldProducerName], " & _
                    "[fldProducerAddress], " & _
                    "[fldProducerCity], " & _
                    "[fldProducerState], " & _
                    "[fldProcucerPostcode], " & _
                    "[fldProducerTel], " & _
                    "[fldProducerFax], " & _
                    "[fldPRoducerEmail], " & _
                    "[fldProducerWeb], " & _
                    "[fldProducerContact1], " & _
                    "[fldProducerContact2], " & _
                    "[fldProducerActive], " & _
                    "[fldProducerABN], " & _
                    "[fldProducerAttacheCode] " & _
                    "FROM [PCSList]"

            'Add the preliminary Where statement
            Dim listFields As New List(Of String)
            For Each prm As SqlParameter In aspParams
                If Not prm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name " & _
                            "missing leading '@'. Parameter: " & prm.ParameterName)
                Else
                    listFields.Add("[" & prm.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & prm.ParameterName)
                End If

            Next
            'If any fields are included then Concatenate the Where Clause to the Select Clause
            If listFields.Count > 0 Then
                strSql &= " WHERE " & Join(listFields.ToArray(), " AND ")
            End If
            'Only column names, brackets, commas and sort directions are allowed in the sort order
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            End If
            ' ORDER BY follows the WHERE text, as SQL requires. With no parameters it follows
            ' "FROM [PCSList]" directly.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Create the Adapter
            Using cmdSelect As SqlCommand = _
                    New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30
                ' Only the filter values travel as parameters. The sort text is part of the SQL
                ' string itself, because SQL does not accept column names as parameter values,
                ' which is why it is pattern-checked instead.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daList As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    'Create and fill the DataTable
                    GetDataTableSort = New clsDtPCSList()
                    daList.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.GetDataTable: " & _
                    "Error retrieving data from table ""PCSList"": " & _
                    ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns a typed table of all rows matching LIKE patterns for String values and equality for
    ''' all other values, unsorted, on the caller's connection.
    ''' </summary>
    Friend Shared Function GetDataTableLike( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDtPCSList
        Try
            'Build the Sql Statement
            Dim strSql As String = _
                    "SELECT [fldProducerID], " & _
                    "[fldProducerCode], " & _
                    "[fldProducerName], " & _
                    "[fldProducerAddress], " & _
                    "[fldProducerCity], " & _
                    "[fldProducerState], " & _
                    "[fldProcucerPostcode], " & _
                    "[fldProducerTel], " & _
                    "[fldProducerFax], " & _
                    "[fldPRoducerEmail], " & _
                    "[fldProducerWeb], " & _
                    "[fldProducerContact1], " & _
                    "[fldProducerContact2], " & _
                    "[fldProducerActive], " & _
                    "[fldProducerABN], " & _
                    "[fldProducerAttacheCode] " & _
                    "FROM [PCSList]"

            'Add the preliminary Where statement
            Dim listFields As New List(Of String)
            For Each prm As SqlParameter In aspParams
                If Not prm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name " & _
                            "missing leading '@'. Parameter: " & prm.ParameterName)
                Else
                    ' The choice between LIKE and = is made per parameter. One call can therefore
                    ' mix a pattern on one column with an exact match on another.
                    If TypeOf prm.Value Is String Then
                        listFields.Add("[" & prm.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & prm.ParameterName)
                    Else
                        listFields.Add("[" & prm.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & prm.ParameterName)
                    End If
                End If

            Next
            'If any fields are included then Concatenate the Where Clause to the Select Clause
            If listFields.Count > 0 Then
                strSql &= " WHERE " & Join(listFields.ToArray(), " AND ")
            End If

            'Create the Adapter
            Using cmdSelect As SqlCommand = _
                    New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daList As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    'Create and fill the DataTable
                    GetDataTableLike = New clsDtPCSList()
                    daList.Fill(GetDataTableLike)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.GetDataTable: " & _
                    "Error retrieving data from table ""PCSList"": " & _
                    ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' The fullest variant: LIKE or equality filters chosen by each value's type, then a checked
    ''' sort, on the caller's connection. As in the parameterised GetDataTableSort, the filter loop
    ''' runs before the sort check.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDtPCSList
        Try
            'Build the Sql Statement
            Dim strSql As String = _
                    "SELECT [fldProducerID], " & _
                    "[fldProducerCode], " & _
                    "[fldProducerName], " & _
                    "[fldProducerAddress], " & _
                    "[fldProducerCity], " & _
                    "[fldProducerState], " & _
                    "[fldProcucerPostcode], " & _
                    "[fldProducerTel], " & _
                    "[fldProducerFax], " & _
                    "[fldPRoducerEmail], " & _
                    "[fldProducerWeb], " & _
                    "[fldProducerContact1], " & _
                    "[fldProducerContact2], " & _
                    "[fldProducerActive], " & _
                    "[fldProducerABN], " & _
                    "[fldProducerAttacheCode] " & _
                    "FROM [PCSList]"

            'Add the preliminary Where statement
            Dim listFields As New List(Of String)
            For Each prm As SqlParameter In aspParams
                If Not prm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name " & _
                            "missing leading '@'. Parameter: " & prm.ParameterName)
                Else
                    If TypeOf prm.Value Is String Then
                        listFields.Add("[" & prm.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & prm.ParameterName)
                    Else
                        listFields.Add("[" & prm.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & prm.ParameterName)
                    End If
                End If

            Next
            'If any fields are included then Concatenate the Where Clause to the Select Clause
            If listFields.Count > 0 Then
                strSql &= " WHERE " & Join(listFields.ToArray(), " AND ")
            End If
            'Only column names, brackets, commas and sort directions are allowed in the sort order
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            End If
            ' For example, a String filter on fldProducerName with sort text "[fldProducerName]
            ' ASC" gives "... WHERE [fldProducerName] LIKE @fldProducerName ORDER BY " followed by
            ' whatever OrderByTerm returns for that text.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Create the Adapter
            Using cmdSelect As SqlCommand = _
                    New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daList As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    'Create and fill the DataTable
                    GetDataTableLikeSort = New clsDtPCSList()
                    ' Every matching row is kept, in the order the server returns it.
                    daList.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.GetDataTable: " & _
                    "Error retrieving data from table ""PCSList"": " & _
                    ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns every PCSList row in a new typed DataSet, using the caller's connection instead of
    ''' opening one as GetRecord does. The query and the table name given to Fill are the same.
    ''' </summary>
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection) _
            As clsDsPCSList
        Try
            'Build the Sql Statement
            Dim strSql As String = _
                    "SELECT [fldProducerID], " & _
                    "[fldProducerCode], " & _
                    "[fldProducerName], " & _
                    "[fldProducerAddress], " & _
                    "[fldProducerCity], " & _
                    "[fldProducerState], " & _
                    "[fldProcucerPostcode], " & _
                    "[fldProducerTel], " & _
                    "[fldProducerFax], " & _
                    "[fldPRoducerEmail], " & _
                    "[fldProducerWeb], " & _
                    "[fldProducerContact1], " & _
                    "[fldProducerContact2], " & _
                    "[fldProducerActive], " & _
                    "[fldProducerABN], " & _
                    "[fldProducerAttacheCode] " & _
                    "FROM [PCSList]"

            'Create the Adapter
            Using cmdSelect As SqlCommand = _
                    New SqlCommand(strSql, scConnection)
                ' The timeout is in seconds and applies to this single Fill.
                cmdSelect.CommandTimeout = 30
                Using daList As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    'Create the Dataset
                    GetDataSet = New clsDsPCSList()
                    'Fill the dataSet
                    daList.Fill(GetDataSet, "PCSList")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Wrapping keeps the SqlException or other cause reachable through InnerException,
            ' while the message names the table that was being read.
            Throw New ApplicationException("clsDbPCSList.GetDataSet: " & _
                    "Error retrieving data from table ""PCSList"": " & _
                    ex.Message, ex)

        End Try

    End Function

#End Region

End Class
