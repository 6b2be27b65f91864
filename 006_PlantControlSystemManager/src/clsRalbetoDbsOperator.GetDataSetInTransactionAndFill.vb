Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Imports PlantControlSystemManager.modGlobals

Partial Friend NotInheritable Class clsRalbetoDbsOperator

#Region "Table-Level Database Access - Safe To Modify"

#Region "GetDataSetLike Method"

    ''' <summary>
    ''' Returns a new clsRalbetoDssOperator whose "sOperator" table holds the rows that meet every
    ''' parameter: LIKE for strings, = for everything else. No match gives an empty table, not
    ''' Nothing. The caller owns scConnection, and Fill opens it if it is closed and restores its
    ''' state afterwards. If stTransaction is given, the connection must already be open. If the
    ''' connection has a pending transaction, that transaction must be passed here or the command
    ''' fails. The SqlParameter objects are added to this command's collection, and a parameter can
    ''' belong to only one collection, so pass fresh ones on each call.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter) _
                        As clsRalbetoDssOperator

        'Intialize the method name and prepare for any error
        Const M_STR_METHOD_NAME As String = "clsRalbetoDbsOperator.GetDataSet"

        ' Everything from here on, including the parameter-name checks, runs inside the Try. No
        ' exception other than a thread abort leaves this method unwrapped.
        Try
            'Dimension a list of strings for the WHERE criteria
            Dim lstWhereCriteria As New List(Of String)

            'Initialize the select query with all SELECT fields
            Dim strSelectQuery As String = "SELECT " & _
                                                "[OperatorID], " & _
                                                "[EmployeeID], " & _
                                                "[OperatorPassword], " & _
                                                "[OperatorIsActive], " & _
                                                "[OperatorCreated], " & _
                                                "[OperatorModified" & _
                                            "] FROM [sOperator]"

            'Loop through each parameter, build WHERE clause based on all parameters passed in
            For Each spParameter As SqlParameter In aspParams
                ' The parameter name, stripped of its '@', becomes the column name, so
                ' "@OperatorIsActive" filters [OperatorIsActive]. That name must match a column of
                ' sOperator, or the server rejects the whole query. This check runs before any
                ' database work. Its exception is caught and wrapped by the handler below, like
                ' any other error.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                ' The test is on the runtime type of Value, not on SqlDbType. A string value
                ' therefore takes LIKE however the parameter was declared. A Value of Nothing is
                ' not a String, so it takes the = branch.
                If TypeOf spParameter.Value Is String Then
                    ' With LIKE, any % or _ inside a string value acts as a wildcard, so "Sm%"
                    ' matches every value that starts with "Sm". To match a literal % the caller
                    ' has to write it into the value as "[%]". A string with no wildcard
                    ' characters matches only that exact value.
                    lstWhereCriteria.Add("[" & spParameter.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParameter.ParameterName)
                Else
                    ' Guid, Boolean, Date and other non-string values are compared for exact
                    ' equality. A value of DBNull.Value builds "= @Name", which matches no rows
                    ' under the default ANSI_NULLS setting. It does not find columns that hold
                    ' NULL.
                    lstWhereCriteria.Add("[" & spParameter.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParameter.ParameterName)
                End If
            Next

            'Add WHERE to SELECT query if parameters were provided
            If lstWhereCriteria.Count > 0 Then
                ' The criteria are joined with AND, so every filter must hold. For example,
                ' @EmployeeID holding a Guid plus @OperatorIsActive holding True gives "WHERE
                ' [EmployeeID] = @EmployeeID AND [OperatorIsActive] = @OperatorIsActive". An empty
                ' parameter list adds no WHERE and returns every row.
                strSelectQuery = strSelectQuery & " WHERE " & Join(lstWhereCriteria.ToArray(), " AND ")
            End If

            'Allocate and prepare the command object
            Using cmdSelect As New SqlCommand(strSelectQuery, scConnection, stTransaction)
                ' CommandTimeout is in seconds. 15 is half the ADO.NET default of 30, and a query
                ' that runs longer fails with a SqlException that is wrapped below.
                cmdSelect.CommandTimeout = 15

                'Add the parameters provided to the criteria
                cmdSelect.Parameters.AddRange(aspParams)

                'Allocate and prepare the data adapter and data table objects
                Using daTable As New SqlDataAdapter(cmdSelect)
                    'Allocate the data set
                    GetDataSetLike = New clsRalbetoDssOperator

                    'Fill the data table
                    daTable.Fill(GetDataSetLike, "sOperator")
                End Using
            End Using

            'Catch all errors
        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException passes through unchanged instead of being wrapped below. The
            ' runtime raises an abort again at the end of any catch block, so wrapping it would
            ' not stop the abort anyway.
            Throw
        Catch ex As Exception 'System.Exception
            ' Every other failure reaches the caller as an ApplicationException with the original
            ' kept as InnerException. That includes the '@' check above and a query running past
            ' the 15-second timeout. A check's own message therefore arrives with this method-name
            ' prefix in front of it.
            Throw New ApplicationException(M_STR_METHOD_NAME & ": Error retrieving data from table ""sOperator"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region "GetDataSetLikeSort Method"

    ''' <summary>
    ''' Same filtering as GetDataSetLike, with an ORDER BY appended after the WHERE. strOrderBy is
    ''' required. The parameter names are checked while the WHERE is built and the sort clause only
    ''' after it, so a bad parameter name is reported before a bad sort clause.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                              ByVal scConnection As SqlConnection, _
                                              ByVal stTransaction As SqlTransaction, _
                                              ByVal ParamArray aspParams() As SqlParameter) _
                        As clsRalbetoDssOperator

        'Intialize the method name and prepare for any error
        Const M_STR_METHOD_NAME As String = "clsRalbetoDbsOperator.GetDataSet"

        Try
            'Dimension a list of strings for the WHERE criteria
            Dim lstWhereCriteria As New List(Of String)

            'Initialize the select query with all SELECT fields
            Dim strSelectQuery As String = "SELECT " & _
                                                "[OperatorID], " & _
                                                "[EmployeeID], " & _
                                                "[OperatorPassword], " & _
                                                "[OperatorIsActive], " & _
                                                "[OperatorCreated], " & _
                                                "[OperatorModified" & _
                                            "] FROM [sOperator]"

            'Loop through each parameter, build WHERE clause based on all parameters passed in
            For Each spParameter As SqlParameter In aspParams
                ' As in GetDataSetLike, this check fires before the ORDER BY is looked at.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                If TypeOf spParameter.Value Is String Then
                    lstWhereCriteria.Add("[" & spParameter.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParameter.ParameterName)
                Else
                    lstWhereCriteria.Add("[" & spParameter.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParameter.ParameterName)
                End If
            Next

            'Add WHERE to SELECT query if parameters were provided
            If lstWhereCriteria.Count > 0 Then
                strSelectQuery = strSelectQuery & " WHERE " & Join(lstWhereCriteria.ToArray(), " AND ")
            End If

            'Reject an ORDER BY clause holding anything other than column names and sort keywords
            If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                ' The pattern admits only column names, each with an optional ASC or DESC.
                ' "[OperatorCreated] DESC, [EmployeeID]" passes. A clause holding quotes,
                ' semicolons, parentheses or hyphens is rejected, as are Nothing and a clause with
                ' no characters. Column names are not matched against sOperator here, so an
                ' unknown one fails at the server instead.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            'Add the ORDER BY clause to the SELECT query
            strSelectQuery = strSelectQuery & " ORDER BY " & strOrderBy

            'Allocate and prepare the command object
            Using cmdSelect As New SqlCommand(strSelectQuery, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15

                'Add the parameters provided to the criteria
                cmdSelect.Parameters.AddRange(aspParams)

                'Allocate and prepare the data adapter and data table objects
                Using daTable As New SqlDataAdapter(cmdSelect)
                    'Allocate the data set
                    GetDataSetLikeSort = New clsRalbetoDssOperator

                    'Fill the data table
                    daTable.Fill(GetDataSetLikeSort, "sOperator")
                End Using
            End Using

            'Catch all errors
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception 'System.Exception
            Throw New ApplicationException(M_STR_METHOD_NAME & ": Error retrieving data from table ""sOperator"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region "GetDataSet Methods"

    ''' <summary>
    ''' Reads by OperatorID alone through the caller's connection and optional transaction.
    ''' AddWithValue types the Guid as uniqueidentifier, so the comparison happens on the server
    ''' without string conversion. An id with no row gives an empty "sOperator" table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal guidOperatorID As Guid) _
                        As clsRalbetoDssOperator

        'Intialize the method name and prepare for any error
        Const M_STR_METHOD_NAME As String = "clsRalbetoDbsOperator.GetDataSet"

        Try
            'Initialize the select query for the OperatorID
            Dim strSelectQuery As String = "SELECT " & _
                                                "[OperatorID], " & _
                                                "[EmployeeID], " & _
                                                "[OperatorPassword], " & _
                                                "[OperatorIsActive], " & _
                                                "[OperatorCreated], " & _
                                                "[OperatorModified" & _
                                            "] FROM [sOperator] " & _
                                            "WHERE [OperatorID] = @OperatorID"

            'Allocate and prepare the command object
            Using cmdSelect As New SqlCommand(strSelectQuery, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15

                ' The parameter is created inside this method, so unlike the ParamArray overloads
                ' nothing of the caller's ends up owned by this command.
                cmdSelect.Parameters.AddWithValue("@OperatorID", guidOperatorID)

                'Allocate and prepare the data adapter and data table objects
                Using daTable As New SqlDataAdapter(cmdSelect)
                    'Allocate the data set
                    GetDataSet = New clsRalbetoDssOperator

                    'Fill the data table
                    daTable.Fill(GetDataSet, "sOperator")
                End Using
            End Using

            'Catch all errors
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception 'System.Exception
            Throw New ApplicationException(M_STR_METHOD_NAME & ": Error retrieving data from table ""sOperator"": " & ex.Message, ex)

        End Try

    End Function


    ''' <summary>
    ''' Runs the same query with the same result as GetDataSet. The two differ only in the method
    ''' name placed in front of error messages.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal guidOperatorID As Guid) _
                        As clsRalbetoDssOperator

        'Intialize the method name and prepare for any error
        Const M_STR_METHOD_NAME As String = "clsRalbetoDbsOperator.GetRecord"

        Try
            'Initialize the select query for the OperatorID
            Dim strSelectQuery As String = "SELECT " & _
                                                "[OperatorID], " & _
                                                "[EmployeeID], " & _
                                                "[OperatorPassword], " & _
                                                "[OperatorIsActive], " & _
                                                "[OperatorCreated], " & _
                                                "[OperatorModified" & _
                                            "] FROM [sOperator] " & _
                                            "WHERE [OperatorID] = @OperatorID"

            'Allocate and prepare the command object
            Using cmdSelect As New SqlCommand(strSelectQuery, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15

                cmdSelect.Parameters.AddWithValue("@OperatorID", guidOperatorID)

                'Allocate and prepare the data adapter and data table objects
                Using daTable As New SqlDataAdapter(cmdSelect)
                    'Allocate the data set
                    GetRecord = New clsRalbetoDssOperator

                    'Fill the data table
                    daTable.Fill(GetRecord, "sOperator")
                End Using
            End Using

            'Catch all errors
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception 'System.Exception
            Throw New ApplicationException(M_STR_METHOD_NAME & ": Error retrieving data from table ""sOperator"": " & ex.Message, ex)

        End Try

    End Function


    ''' <summary>
    ''' Unlike GetRecordLike, every parameter is compared with =, strings included. A % or _ in a
    ''' value is therefore matched as a literal character. The connection and transaction rules are
    ''' those of GetDataSetLike.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal ParamArray aspParams() As SqlParameter) _
                        As clsRalbetoDssOperator

        'Intialize the method name and prepare for any error
        Const M_STR_METHOD_NAME As String = "clsRalbetoDbsOperator.GetRecord"

        Try
            'Dimension a list of strings for the WHERE criteria
            Dim lstWhereCriteria As New List(Of String)

            'Initialize the select query with all SELECT fields
            Dim strSelectQuery As String = "SELECT " & _
                                                "[OperatorID], " & _
                                                "[EmployeeID], " & _
                                                "[OperatorPassword], " & _
                                                "[OperatorIsActive], " & _
                                                "[OperatorCreated], " & _
                                                "[OperatorModified" & _
                                            "] FROM [sOperator]"

            'Loop through each parameter, build WHERE clause based on all parameters passed in
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                ' For example, "@EmployeeID" yields "[EmployeeID] = @EmployeeID". Trim removes '@'
                ' from both ends of the name, not only the front.
                lstWhereCriteria.Add("[" & spParameter.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParameter.ParameterName)
            Next

            'Add WHERE to SELECT query if parameters were provided
            If lstWhereCriteria.Count > 0 Then
                strSelectQuery = strSelectQuery & " WHERE " & Join(lstWhereCriteria.ToArray(), " AND ")
            End If

            'Allocate and prepare the command object
            Using cmdSelect As New SqlCommand(strSelectQuery, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15

                'Add the parameters provided to the criteria
                cmdSelect.Parameters.AddRange(aspParams)

                'Allocate and prepare the data adapter and data table objects
                Using daTable As New SqlDataAdapter(cmdSelect)
                    'Allocate the data set
                    GetRecord = New clsRalbetoDssOperator

                    'Fill the data table
                    daTable.Fill(GetRecord, "sOperator")
                End Using
            End Using

            'Catch all errors
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception 'System.Exception
            Throw New ApplicationException(M_STR_METHOD_NAME & ": Error retrieving data from table ""sOperator"": " & ex.Message, ex)

        End Try

    End Function


    ''' <summary>
    ''' Filters like GetDataSetLike: string values use LIKE with caller-supplied wildcards, and
    ''' other values use =. The result is returned as a new clsRalbetoDssOperator.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                         ByVal stTransaction As SqlTransaction, _
                                         ByVal ParamArray aspParams() As SqlParameter) _
                        As clsRalbetoDssOperator

        'Intialize the method name and prepare for any error
        Const M_STR_METHOD_NAME As String = "clsRalbetoDbsOperator.GetRecord"

        Try
            'Dimension a list of strings for the WHERE criteria
            Dim lstWhereCriteria As New List(Of String)

            'Initialize the select query with all SELECT fields
            Dim strSelectQuery As String = "SELECT " & _
                                                "[OperatorID], " & _
                                                "[EmployeeID], " & _
                                                "[OperatorPassword], " & _
                                                "[OperatorIsActive], " & _
                                                "[OperatorCreated], " & _
                                                "[OperatorModified" & _
                                            "] FROM [sOperator]"

            'Loop through each parameter, build WHERE clause based on all parameters passed in
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                ' TypeOf tests the value actually held, not SqlDbType, so a number passed as a
                ' string would still be compared with LIKE.
                If TypeOf spParameter.Value Is String Then
                    lstWhereCriteria.Add("[" & spParameter.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParameter.ParameterName)
                Else
                    lstWhereCriteria.Add("[" & spParameter.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParameter.ParameterName)
                End If
            Next

            'Add WHERE to SELECT query if parameters were provided
            If lstWhereCriteria.Count > 0 Then
                strSelectQuery = strSelectQuery & " WHERE " & Join(lstWhereCriteria.ToArray(), " AND ")
            End If

            'Allocate and prepare the command object
            Using cmdSelect As New SqlCommand(strSelectQuery, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15

                'Add the parameters provided to the criteria
                cmdSelect.Parameters.AddRange(aspParams)

                'Allocate and prepare the data adapter and data table objects
                Using daTable As New SqlDataAdapter(cmdSelect)
                    'Allocate the data set
                    GetRecordLike = New clsRalbetoDssOperator

                    'Fill the data table
                    daTable.Fill(GetRecordLike, "sOperator")
                End Using
            End Using

            'Catch all errors
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception 'System.Exception
            Throw New ApplicationException(M_STR_METHOD_NAME & ": Error retrieving data from table ""sOperator"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region "Fill Methods"

#Region "Vanilla Fill Methods"

    ''' <summary>
    ''' Opens its own connection from modGlobals.Connection.RalbetoConnectionString, so the read runs
    ''' outside any transaction the caller holds. Rows go into the "sOperator" table of dsDataSet,
    ''' which Fill creates if it is missing. If that table already holds rows, the new ones are
    ''' added to them. Where the table has a primary key, rows with a matching key are updated
    ''' instead of duplicated. A dsDataSet of Nothing fails inside Fill and surfaces as the wrapped
    ''' ApplicationException.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

        'Intialize the method name and prepare for any error
        Const M_STR_METHOD_NAME As String = "clsRalbetoDbsOperator.Fill"

        ' If Open or Fill throws, the Using blocks still dispose the command and the connection
        ' before the error is wrapped. The explicit Close is reached only on success.
        Try
            'Initialize the select query for no parameters
            Dim strSelectQuery As String = "SELECT " & _
                                                "[OperatorID], " & _
                                                "[EmployeeID], " & _
                                                "[OperatorPassword], " & _
                                                "[OperatorIsActive], " & _
                                                "[OperatorCreated], " & _
                                                "[OperatorModified" & _
                                            "] FROM [sOperator]"

            'Allocate the database connection object
            Using conDatabase As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                'Open the connection to the database
                conDatabase.Open()

                'Allocate and prepare the command object
                Using cmdSelect As New SqlCommand(strSelectQuery, conDatabase)
                    cmdSelect.CommandTimeout = 15

                    'Allocate and prepare the data adapter and data table objects
                    Using daTable As New SqlDataAdapter(cmdSelect)
                        'Fill the data table
                        daTable.Fill(dsDataSet, "sOperator")
                    End Using
                End Using

                'Close the connection to the database
                conDatabase.Close()
            End Using

            'Catch all errors
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception 'System.Exception
            Throw New ApplicationException(M_STR_METHOD_NAME & ": Error retrieving data from table ""sOperator"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' The sort clause is validated before the connection is opened, so a rejected clause never
    ''' reaches the database. With no WHERE, every row of sOperator is returned in the given order.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String)

        'Intialize the method name and prepare for any error
        Const M_STR_METHOD_NAME As String = "clsRalbetoDbsOperator.Fill"

        Try
            'Reject an ORDER BY clause holding anything other than column names and sort keywords
            If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                ' Thrown inside the Try, so the caller sees this message behind the usual
                ' method-name prefix.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            'Initialize the select query for no parameters and the ORDER BY
            Dim strSelectQuery As String = "SELECT " & _
                                                "[OperatorID], " & _
                                                "[EmployeeID], " & _
                                                "[OperatorPassword], " & _
                                                "[OperatorIsActive], " & _
                                                "[OperatorCreated], " & _
                                                "[OperatorModified" & _
                                            "] FROM [sOperator] " & _
                                            "ORDER BY " & strOrderBy

            'Allocate the database connection object
            Using conDatabase As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                'Open the connection to the database
                conDatabase.Open()

                'Allocate and prepare the command object
                Using cmdSelect As New SqlCommand(strSelectQuery, conDatabase)
                    cmdSelect.CommandTimeout = 15

                    'Allocate and prepare the data adapter and data table objects
                    Using daTable As New SqlDataAdapter(cmdSelect)
                        'Fill the data table
                        daTable.Fill(dsDataSet, "sOperator")
                    End Using
                End Using

                'Close the connection to the database
                conDatabase.Close()
            End Using

            'Catch all errors
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception 'System.Exception
            Throw New ApplicationException(M_STR_METHOD_NAME & ": Error retrieving data from table ""sOperator"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Parameterized Fill Methods"

    ''' <summary>
    ''' All parameters use exact equality, so wildcards in strings are literal, and an empty list
    ''' returns every row as Fill(dsDataSet) does. A single Guid argument binds to the
    ''' Fill(dsDataSet, Guid) overload instead, and a SqlConnection binds to Fill(dsDataSet,
    ''' SqlConnection).
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal ParamArray aspParams() As SqlParameter)

        'Intialize the method name and prepare for any error
        Const M_STR_METHOD_NAME As String = "clsRalbetoDbsOperator.Fill"

        Try
            'Dimension a list of strings for the WHERE criteria
            Dim lstWhereCriteria As New List(Of String)

            'Initialize the select query with all SELECT fields
            Dim strSelectQuery As String = "SELECT " & _
                                                "[OperatorID], " & _
                                                "[EmployeeID], " & _
                                                "[OperatorPassword], " & _
                                                "[OperatorIsActive], " & _
                                                "[OperatorCreated], " & _
                                                "[OperatorModified" & _
                                            "] FROM [sOperator]"

            'Loop through each parameter, build WHERE clause based on all parameters passed in
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                ' The name must match a column of sOperator exactly, apart from the '@'. Otherwise
                ' the server rejects the query after the connection has been opened.
                lstWhereCriteria.Add("[" & spParameter.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParameter.ParameterName)
            Next

            'Add WHERE to SELECT query if parameters were provided
            If lstWhereCriteria.Count > 0 Then
                strSelectQuery = strSelectQuery & " WHERE " & Join(lstWhereCriteria.ToArray(), " AND ")
            End If

            'Allocate the database connection object
            Using conDatabase As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                'Open the connection to the database
                conDatabase.Open()

                'Allocate and prepare the command object
                Using cmdSelect As New SqlCommand(strSelectQuery, conDatabase)
                    cmdSelect.CommandTimeout = 15

                    'Add the parameters provided to the criteria
                    cmdSelect.Parameters.AddRange(aspParams)

                    'Allocate and prepare the data adapter and data table objects
                    Using daTable As New SqlDataAdapter(cmdSelect)
                        'Fill the data table
                        daTable.Fill(dsDataSet, "sOperator")
                    End Using
                End Using

                'Close the connection to the database
                conDatabase.Close()
            End Using

            'Catch all errors
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception 'System.Exception
            Throw New ApplicationException(M_STR_METHOD_NAME & ": Error retrieving data from table ""sOperator"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Exact-match filtering with a required ORDER BY. Both the parameter names and the sort clause
    ''' are checked before the connection opens, parameters first.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal ParamArray aspParams() As SqlParameter)

        'Intialize the method name and prepare for any error
        Const M_STR_METHOD_NAME As String = "clsRalbetoDbsOperator.Fill"

        Try
            'Dimension a list of strings for the WHERE criteria
            Dim lstWhereCriteria As New List(Of String)

            'Initialize the select query with all SELECT fields
            Dim strSelectQuery As String = "SELECT " & _
                                                "[OperatorID], " & _
                                                "[EmployeeID], " & _
                                                "[OperatorPassword], " & _
                                                "[OperatorIsActive], " & _
                                                "[OperatorCreated], " & _
                                                "[OperatorModified" & _
                                            "] FROM [sOperator]"

            'Loop through each parameter, build WHERE clause based on all parameters passed in
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                lstWhereCriteria.Add("[" & spParameter.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParameter.ParameterName)
            Next

            'Add WHERE to SELECT query if parameters were provided
            If lstWhereCriteria.Count > 0 Then
                strSelectQuery = strSelectQuery & " WHERE " & Join(lstWhereCriteria.ToArray(), " AND ")
            End If

            'Reject an ORDER BY clause holding anything other than column names and sort keywords
            If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            'Add the ORDER BY clause to the SELECT query
            strSelectQuery = strSelectQuery & " ORDER BY " & strOrderBy

            'Allocate the database connection object
            Using conDatabase As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                'Open the connection to the database
                conDatabase.Open()

                'Allocate and prepare the command object
                Using cmdSelect As New SqlCommand(strSelectQuery, conDatabase)
                    cmdSelect.CommandTimeout = 15

                    'Add the parameters provided to the criteria
                    cmdSelect.Parameters.AddRange(aspParams)

                    'Allocate and prepare the data adapter and data table objects
                    Using daTable As New SqlDataAdapter(cmdSelect)
                        'Fill the data table
                        daTable.Fill(dsDataSet, "sOperator")
                    End Using
                End Using

                'Close the connection to the database
                conDatabase.Close()
            End Using

            'Catch all errors
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception 'System.Exception
            Throw New ApplicationException(M_STR_METHOD_NAME & ": Error retrieving data from table ""sOperator"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same filtering rules as GetDataSetLike, but on a private connection. Rows are added to the
    ''' caller's data set instead of a new one being returned.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                               ByVal ParamArray aspParams() As SqlParameter)

        'Intialize the method name and prepare for any error
        Const M_STR_METHOD_NAME As String = "clsRalbetoDbsOperator.Fill"

        Try
            'Dimension a list of strings for the WHERE criteria
            Dim lstWhereCriteria As New List(Of String)

            'Initialize the select query with all SELECT fields
            Dim strSelectQuery As String = "SELECT " & _
                                                "[OperatorID], " & _
                                                "[EmployeeID], " & _
                                                "[OperatorPassword], " & _
                                                "[OperatorIsActive], " & _
                                                "[OperatorCreated], " & _
                                                "[OperatorModified" & _
                                            "] FROM [sOperator]"

            'Loop through each parameter, build WHERE clause based on all parameters passed in
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                ' A Nothing Value is not a String, so it takes = and not LIKE.
                If TypeOf spParameter.Value Is String Then
                    lstWhereCriteria.Add("[" & spParameter.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParameter.ParameterName)
                Else
                    lstWhereCriteria.Add("[" & spParameter.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParameter.ParameterName)
                End If
            Next

            'Add WHERE to SELECT query if parameters were provided
            If lstWhereCriteria.Count > 0 Then
                strSelectQuery = strSelectQuery & " WHERE " & Join(lstWhereCriteria.ToArray(), " AND ")
            End If

            'Allocate the database connection object
            Using conDatabase As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                'Open the connection to the database
                conDatabase.Open()

                'Allocate and prepare the command object
                Using cmdSelect As New SqlCommand(strSelectQuery, conDatabase)
                    cmdSelect.CommandTimeout = 15

                    'Add the parameters provided to the criteria
                    cmdSelect.Parameters.AddRange(aspParams)

                    'Allocate and prepare the data adapter and data table objects
                    Using daTable As New SqlDataAdapter(cmdSelect)
                        'Fill the data table
                        daTable.Fill(dsDataSet, "sOperator")
                    End Using
                End Using

                'Close the connection to the database
                conDatabase.Close()
            End Using

            'Catch all errors
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception 'System.Exception
            Throw New ApplicationException(M_STR_METHOD_NAME & ": Error retrieving data from table ""sOperator"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' LIKE filtering on a private connection, with a required ORDER BY. The sort clause is
    ''' validated after the WHERE is built and before the connection opens.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                   ByVal strOrderBy As String, _
                                   ByVal ParamArray aspParams() As SqlParameter)

        'Intialize the method name and prepare for any error
        Const M_STR_METHOD_NAME As String = "clsRalbetoDbsOperator.Fill"

        Try
            'Dimension a list of strings for the WHERE criteria
            Dim lstWhereCriteria As New List(Of String)

            'Initialize the select query with all SELECT fields
            Dim strSelectQuery As String = "SELECT " & _
                                                "[OperatorID], " & _
                                                "[EmployeeID], " & _
                                                "[OperatorPassword], " & _
                                                "[OperatorIsActive], " & _
                                                "[OperatorCreated], " & _
                                                "[OperatorModified" & _
                                            "] FROM [sOperator]"

            'Loop through each parameter, build WHERE clause based on all parameters passed in
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If

                If TypeOf spParameter.Value Is String Then
                    lstWhereCriteria.Add("[" & spParameter.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParameter.ParameterName)
                Else
                    lstWhereCriteria.Add("[" & spParameter.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParameter.ParameterName)
                End If
            Next

            'Add WHERE to SELECT query if parameters were provided
            If lstWhereCriteria.Count > 0 Then
                strSelectQuery = strSelectQuery & " WHERE " & Join(lstWhereCriteria.ToArray(), " AND ")
            End If

            'Reject an ORDER BY clause holding anything other than column names and sort keywords
            If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            'Add the ORDER BY clause to the SELECT query
            strSelectQuery = strSelectQuery & " ORDER BY " & strOrderBy

            'Allocate the database connection object
            Using conDatabase As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                'Open the connection to the database
                conDatabase.Open()

                'Allocate and prepare the command object
                Using cmdSelect As New SqlCommand(strSelectQuery, conDatabase)
                    cmdSelect.CommandTimeout = 15

                    'Add the parameters provided to the criteria
                    cmdSelect.Parameters.AddRange(aspParams)

                    'Allocate and prepare the data adapter and data table objects
                    Using daTable As New SqlDataAdapter(cmdSelect)
                        'Fill the data table
                        daTable.Fill(dsDataSet, "sOperator")
                    End Using
                End Using

                'Close the connection to the database
                conDatabase.Close()
            End Using

            'Catch all errors
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception 'System.Exception
            Throw New ApplicationException(M_STR_METHOD_NAME & ": Error retrieving data from table ""sOperator"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Vanilla Fill Methods"

    ''' <summary>
    ''' Looks up one OperatorID on a private connection, with no transaction involved. Matching rows
    ''' are added to the "sOperator" table of dsDataSet.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal guidOperatorID As Guid)

        'Intialize the method name and prepare for any error
        Const M_STR_METHOD_NAME As String = "clsRalbetoDbsOperator.Fill"

        Try
            'Initialize the select query for the OperatorID
            Dim strSelectQuery As String = "SELECT " & _
                                                "[OperatorID], " & _
                                                "[EmployeeID], " & _
                                                "[OperatorPassword], " & _
                                                "[OperatorIsActive], " & _
                                                "[OperatorCreated], " & _
                                                "[OperatorModified" & _
                                            "] FROM [sOperator] " & _
                                            "WHERE [OperatorID] = @OperatorID"

            'Allocate the database connection object
            Using conDatabase As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                'Open the connection to the database
                conDatabase.Open()

                'Allocate and prepare the command object
                Using cmdSelect As New SqlCommand(strSelectQuery, conDatabase)
                    cmdSelect.CommandTimeout = 15

                    ' AddWithValue infers uniqueidentifier from the Guid, so no explicit SqlDbType
                    ' is needed.
                    cmdSelect.Parameters.AddWithValue("@OperatorID", guidOperatorID)

                    'Allocate and prepare the data adapter and data table objects
                    Using daTable As New SqlDataAdapter(cmdSelect)
                        'Fill the data table
                        daTable.Fill(dsDataSet, "sOperator")
                    End Using
                End Using

                'Close the connection to the database
                conDatabase.Close()
            End Using

            'Catch all errors
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception 'System.Exception
            Throw New ApplicationException(M_STR_METHOD_NAME & ": Error retrieving data from table ""sOperator"": " & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' The ORDER BY is still required and still validated even though the filter is a single
    ''' OperatorID. Nothing or a rejected clause throws before the connection opens.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal guidOperatorID As Guid)

        'Intialize the method name and prepare for any error
        Const M_STR_METHOD_NAME As String = "clsRalbetoDbsOperator.Fill"

        Try
            'Reject an ORDER BY clause holding anything other than column names and sort keywords
            If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            'Initialize the select query for the OperatorID
            Dim strSelectQuery As String = "SELECT " & _
                                                "[OperatorID], " & _
                                                "[EmployeeID], " & _
                                                "[OperatorPassword], " & _
                                                "[OperatorIsActive], " & _
                                                "[OperatorCreated], " & _
                                                "[OperatorModified" & _
                                            "] FROM [sOperator] " & _
                                            "WHERE [OperatorID] = @OperatorID" & _
                                            " ORDER BY " & strOrderBy

            'Allocate the database connection object
            Using conDatabase As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                'Open the connection to the database
                conDatabase.Open()

                'Allocate and prepare the command object
                Using cmdSelect As New SqlCommand(strSelectQuery, conDatabase)
                    cmdSelect.CommandTimeout = 15

                    cmdSelect.Parameters.AddWithValue("@OperatorID", guidOperatorID)

                    'Allocate and prepare the data adapter and data table objects
                    Using daTable As New SqlDataAdapter(cmdSelect)
                        'Fill the data table
                        daTable.Fill(dsDataSet, "sOperator")
                    End Using
                End Using

                'Close the connection to the database
                conDatabase.Close()
            End Using

            'Catch all errors
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception 'System.Exception
            Throw New ApplicationException(M_STR_METHOD_NAME & ": Error retrieving data from table ""sOperator"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Connection-Based Fill Methods"

    ''' <summary>
    ''' Uses the caller's connection with no transaction. If scConnection has a pending local
    ''' transaction, the command is refused and the error is wrapped below. A closed connection is
    ''' opened by Fill and closed again afterwards. Rows are added to the "sOperator" table of
    ''' dsDataSet in the same way as the other Fill methods.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection)

        'Intialize the method name and prepare for any error
        Const M_STR_METHOD_NAME As String = "clsRalbetoDbsOperator.Fill"

        Try
            'Initialize the select query for no parameters
            Dim strSelectQuery As String = "SELECT " & _
                                                    "[OperatorID], " & _
                                                    "[EmployeeID], " & _
                                                    "[OperatorPassword], " & _
                                                    "[OperatorIsActive], " & _
                                                    "[OperatorCreated], " & _
                                                    "[OperatorModified" & _
                                                "] FROM [sOperator]"

            'Allocate and prepare the command object
            Using cmdSelect As New SqlCommand(strSelectQuery, scConnection)
                cmdSelect.CommandTimeout = 15

                'Allocate and prepare the data adapter and data table objects
                Using daTable As New SqlDataAdapter(cmdSelect)
                    'Fill the data table
                    daTable.Fill(dsDataSet, "sOperator")
                End Using
            End Using

            'Catch all errors
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception 'System.Exception
            Throw New ApplicationException(M_STR_METHOD_NAME & ": Error retrieving data from table ""sOperator"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' The sort clause is checked before any command is built on scConnection. The connection state
    ''' rules are those of Fill(dsDataSet, SqlConnection).
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection)

        'Intialize the method name and prepare for any error
        Const M_STR_METHOD_NAME As String = "clsRalbetoDbsOperator.Fill"

        Try
            'Reject an ORDER BY clause holding anything other than column names and sort keywords
            If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            'Initialize the select query for no parameters and the ORDER BY
            Dim strSelectQuery As String = "SELECT " & _
                                                    "[OperatorID], " & _
                                                    "[EmployeeID], " & _
                                                    "[OperatorPassword], " & _
                                                    "[OperatorIsActive], " & _
                                                    "[OperatorCreated], " & _
                                                    "[OperatorModified" & _
                                                "] FROM [sOperator] " & _
                                                "ORDER BY " & strOrderBy

            'Allocate and prepare the command object
            Using cmdSelect As New SqlCommand(strSelectQuery, scConnection)
                cmdSelect.CommandTimeout = 15

                'Allocate and prepare the data adapter and data table objects
                Using daTable As New SqlDataAdapter(cmdSelect)
                    'Fill the data table
                    daTable.Fill(dsDataSet, "sOperator")
                End Using
            End Using

            'Catch all errors
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception 'System.Exception
            Throw New ApplicationException(M_STR_METHOD_NAME & ": Error retrieving data from table ""sOperator"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#End Region

#End Region

#Region "Code Regions - Safe To Modify"

#End Region

End Class
