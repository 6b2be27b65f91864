Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Threading
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbSuburb

#Region "Methods - Private - Helpers"

        ''' <summary>
        ''' Checks that a sort expression only holds column names, separated by commas, each optionally followed by ASC or DESC
        ''' </summary>
        ''' <param name="strOrderBy">String - the column sort expression</param>
        ''' <returns>The sort expression as passed</returns>

        Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
            ' The sort text goes straight into the SQL, because ORDER BY cannot take column names
            ' as parameters. Only this shape passes: one or more column names joined by commas.
            ' Each name may have one qualifier and a dot in front, may sit in square brackets, and
            ' may be followed by ASC or DESC. For example "SuburbState, SuburbName DESC" and
            ' "[Suburb].[SuburbPostcode] ASC" pass. A semicolon, a quote, a parenthesis, a
            ' function call or a space inside a name fails. Nothing or an empty string is tested
            ' as "" and fails too, so every Sort method needs a non-blank expression. \w also
            ' accepts digits, underscores and non-Latin letters. The name is not checked against
            ' the table, so an unknown column passes here and fails on the server instead.
            If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                ' Callers build their SQL inside their Try, so this exception reaches their caller
                ' wrapped in a second ApplicationException that carries this text after the method
                ' prefix.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' The expression is returned unchanged, leading and trailing spaces included; the
            ' regex only accepts or rejects it.
            Return strOrderBy
        End Function

#End Region
#Region "Methods - Public - GetDataTable"

        ''' <summary>
        ''' Selects and returns a typed data table from database for Suburbs
        ''' that match the specified ID
        ''' </summary>
        ''' <param name="strOrderBy">String - the column sort expression</param>
        ''' <param name="scConnection">SqlConnection object - the connection to the database</param>
        ''' <param name="stTransaction">SqlTransaction object - the database transaction that the query participates in, or nothing</param>
        ''' <returns>Typed Data Table - filled via SELECT command - columns are named in SELECT command or as defined in database</returns>
        ''' <remarks>The columns in the table returned are those returned by the SELECT statement</remarks>

        Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                                     ByVal stTransaction As SqlTransaction, _
                                                     ByVal intSuburbID As Integer) As clsRalbetoDtSuburb
            Try
                ' The sort applies only to rows sharing one SuburbID, so it changes the result
                ' only when more than one row has that ID.
                Dim strSql As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] " & _
                                "FROM [Suburb] WHERE [SuburbID] = @SuburbID ORDER BY " & CheckOrderBy(strOrderBy)
                Using scmdSelect As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                    ' Fifteen seconds, half the SqlCommand default of 30. A slower query ends in a
                    ' timeout SqlException, which is wrapped below.
                    scmdSelect.CommandTimeout = 15
                    ' AddWithValue infers an Int parameter from the Integer argument. An ID with
                    ' no row gives an empty table, not an exception.
                    scmdSelect.Parameters.AddWithValue("@SuburbID", intSuburbID)
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                        ' The adapter matches result columns to the typed table's columns by name.
                        ' A selected column the table lacks is added to it untyped, so the SELECT
                        ' list must stay in step with clsRalbetoDtSuburb.
                        Dim dtTable As clsRalbetoDtSuburb = New clsRalbetoDtSuburb
                        sdaAdapter.Fill(dtTable)
                        Return dtTable
                    End Using
                End Using

            Catch exThis As ThreadAbortException
                Throw
            Catch exAny As Exception
                ' The original exception stays as InnerException, and its message is appended so
                ' the cause also shows in the outer message.
                Throw New ApplicationException("clsRalbetoDbSuburb.GetDataTable: Error retrieving data from table ""Suburb"": " & exAny.Message, exAny)
            End Try
        End Function

        ''' <summary>
        ''' Selects and returns a typed data set from database for all Suburbs,
        ''' using the connection and transaction provided
        ''' </summary>
        ''' <param name="scConnection">SqlConnection object - the connection to the database</param>
        ''' <param name="stTransaction">SqlTransaction object - the database transaction that the query participates in, or nothing</param>
        ''' <returns>Typed Data Set - filled via SELECT command - columns are named in SELECT command or as defined in database</returns>
        ''' <remarks>The columns in the table returned are those returned by the SELECT statement</remarks>

        Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                                     ByVal stTransaction As SqlTransaction) As clsRalbetoDsSuburb
            Try
                Dim strSql As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] " & _
                                "FROM [Suburb]"
                ' If the connection has a pending transaction, stTransaction must be that
                ' transaction. Nothing, or a transaction from another connection, makes the
                ' command fail. A closed connection is opened by Fill and closed again afterwards;
                ' an open one is left open.
                Using scmdSelect As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                    scmdSelect.CommandTimeout = 15
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                        Dim dsTable As clsRalbetoDsSuburb = New clsRalbetoDsSuburb
                        ' Rows go into the data set's table named "Suburb". If the data set has no
                        ' table of that name the adapter adds an untyped one, so this name must
                        ' match the table in clsRalbetoDsSuburb for the typed rows to be filled.
                        sdaAdapter.Fill(dsTable, "Suburb")
                        Return dsTable
                    End Using
                End Using

            Catch exThis As ThreadAbortException
                Throw
            Catch exAny As Exception
                Throw New ApplicationException("clsRalbetoDbSuburb.GetDataSet: Error retrieving data from table ""Suburb"": " & exAny.Message, exAny)
            End Try
        End Function

        ''' <summary>
        ''' Selects and returns a typed data set from database for all Suburbs,
        ''' on the column sort expression as passed
        ''' </summary>
        ''' <param name="strOrderBy">String - the column sort expression</param>
        ''' <param name="scConnection">SqlConnection object - the connection to the database</param>
        ''' <param name="stTransaction">SqlTransaction object - the database transaction that the query participates in, or nothing</param>
        ''' <returns>Typed Data Set - filled via SELECT command - columns are named in SELECT command or as defined in database</returns>
        ''' <remarks>The columns in the table returned are those returned by the SELECT statement</remarks>
        Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                                     ByVal stTransaction As SqlTransaction) As clsRalbetoDsSuburb
            Try
                ' Same query as GetDataSet with ORDER BY appended. A rejected sort expression
                ' throws before any command is built.
                Dim strSql As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] " & _
                                "FROM [Suburb] ORDER BY " & CheckOrderBy(strOrderBy)
                Using scmdSelect As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                    scmdSelect.CommandTimeout = 15
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                        Dim dsTable As clsRalbetoDsSuburb = New clsRalbetoDsSuburb
                        sdaAdapter.Fill(dsTable, "Suburb")
                        Return dsTable
                    End Using
                End Using

            Catch exThis As ThreadAbortException
                Throw
            Catch exAny As Exception
                Throw New ApplicationException("clsRalbetoDbSuburb.GetDataSet: Error retrieving data from table ""Suburb"": " & exAny.Message, exAny)
            End Try
        End Function

        ''' <summary>
        ''' Selects and returns a typed data set from database for Suburbs 
        ''' that match the specified criteria (if any), 
        ''' using the connection and transaction provided
        ''' </summary>
        ''' <param name="scConnection">SqlConnection object - the connection to the database</param>
        ''' <param name="stTransaction">SqlTransaction object - the database transaction that the query participates in, or nothing</param>
        ''' <param name="aspParams">Array of SqlParameter objects - the search criteria for the query - column names and values</param>
        ''' <returns>Typed Data Set - filled via SELECT command - columns are named in SELECT command or as defined in database</returns>
        ''' <remarks>The columns in the table returned are those returned by the SELECT statement</remarks>

        Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                                     ByVal stTransaction As SqlTransaction, _
                                                      ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSuburb
            Try
                ' Called with no criteria, the ParamArray is an empty array and the query returns
                ' every row. Passing Nothing explicitly instead makes the loop throw, and that is
                ' wrapped below.
                Dim aslstConditions As List(Of String) = New List(Of String)
                Dim strSql As String
                Dim spParam As SqlParameter

                strSql = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] " & _
                                "FROM [Suburb]"

                ' Adding conditions if any
                For Each spParam In aspParams
                    ' Each parameter name must be "@" followed by the exact column name, because
                    ' the column in the WHERE clause is taken from it. A Nothing entry in the
                    ' array fails here with a NullReferenceException, which is wrapped below.
                    If spParam.ParameterName.StartsWith("@") = False Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    ' Trim removes every "@" from both ends of the name. Example: "@SuburbState"
                    ' gives "[SuburbState] = @SuburbState".
                    aslstConditions.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                Next

                If aslstConditions.Count > 0 Then
                    ' Every condition must hold. Example with two parameters: "WHERE [SuburbState]
                    ' = @SuburbState AND [SuburbPostcode] = @SuburbPostcode".
                    strSql &= " WHERE " & Join(aslstConditions.ToArray(), " AND ")
                End If

                Using scmdSelect As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                    scmdSelect.CommandTimeout = 15
                    ' The caller's own SqlParameter objects are added to this command's collection
                    ' and stay attached to it after the command is disposed. So one parameter
                    ' object can serve only one call, and passing the same object to a second call
                    ' makes AddRange throw. Values without an explicit SqlDbType get their type
                    ' inferred from the .NET value.
                    scmdSelect.Parameters.AddRange(aspParams)
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                        ' A new data set is created on every call, so the caller owns the result
                        ' and nothing is shared between calls.
                        Dim dsTable As clsRalbetoDsSuburb = New clsRalbetoDsSuburb
                        sdaAdapter.Fill(dsTable, "Suburb")
                        Return dsTable
                    End Using
                End Using

            Catch exThis As ThreadAbortException
                Throw
            Catch exAny As Exception
                Throw New ApplicationException("clsRalbetoDbSuburb.GetDataSet: Error retrieving data from table ""Suburb"": " & exAny.Message, exAny)
            End Try
        End Function

        ''' <summary>
        ''' Selects and returns a typed data set from database for Suburbs 
        ''' that match the specified criteria (if any), 
        ''' using the connection and transaction provided, on the column sort expression as passed
        ''' </summary>
        ''' <param name="strOrderBy">String - the column sort expression</param>
        ''' <param name="scConnection">SqlConnection object - the connection to the database</param>
        ''' <param name="stTransaction">SqlTransaction object - the database transaction that the query participates in, or nothing</param>
        ''' <param name="aspParams">Array of SqlParameter objects - the search criteria for the query - column names and values</param>
        ''' <returns>Typed Data Set - filled via SELECT command - columns are named in SELECT command or as defined in database</returns>
        ''' <remarks>The columns in the table returned are those returned by the SELECT statement</remarks>

        Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                              ByVal scConnection As SqlConnection, _
                                              ByVal stTransaction As SqlTransaction, _
                                              ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSuburb
            Try
                Dim aslstConditions As List(Of String) = New List(Of String)
                Dim strSql As String
                Dim spParam As SqlParameter

                strSql = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] " & _
                                "FROM [Suburb]"

                ' Adding conditions if any
                For Each spParam In aspParams
                    If spParam.ParameterName.StartsWith("@") = False Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    aslstConditions.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                Next

                If aslstConditions.Count > 0 Then
                    strSql &= " WHERE " & Join(aslstConditions.ToArray(), " AND ")
                End If

                ' ORDER BY has to follow the WHERE clause, so it is appended only after the
                ' conditions are in place.
                strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)

                Using scmdSelect As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                    scmdSelect.CommandTimeout = 15
                    scmdSelect.Parameters.AddRange(aspParams)
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                        Dim dsTable As clsRalbetoDsSuburb = New clsRalbetoDsSuburb
                        sdaAdapter.Fill(dsTable, "Suburb")
                        Return dsTable
                    End Using
                End Using

            Catch exThis As ThreadAbortException
                Throw
            Catch exAny As Exception
                Throw New ApplicationException("clsRalbetoDbSuburb.GetDataSet: Error retrieving data from table ""Suburb"": " & exAny.Message, exAny)
            End Try
        End Function


        ''' <summary>
        ''' Selects and returns a typed data set from database for Suburbs 
        ''' that match the specified criteria (if any), 
        ''' using the connection and transaction provided
        ''' </summary>
        ''' <param name="scConnection">SqlConnection object - the connection to the database</param>
        ''' <param name="stTransaction">SqlTransaction object - the database transaction that the query participates in, or nothing</param>
        ''' <param name="aspParams">Array of SqlParameter objects - the search criteria for the query - column names and values</param>
        ''' <returns>Typed Data Set - filled via SELECT command - columns are named in SELECT command or as defined in database</returns>
        ''' <remarks>The columns in the table returned are those returned by the SELECT statement</remarks>

        Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                                  ByVal stTransaction As SqlTransaction, _
                                                  ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSuburb
            Try
                Dim aslstConditions As List(Of String) = New List(Of String)
                Dim strSql As String
                Dim spParam As SqlParameter

                strSql = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] " & _
                                "FROM [Suburb]"

                ' Adding conditions if any
                For Each spParam In aspParams
                    If spParam.ParameterName.StartsWith("@") = False Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    ' Any String value is compared with LIKE, so the caller supplies the
                    ' wildcards. For example "@SuburbName" = "North%" gives "[SuburbName] LIKE
                    ' @SuburbName" and matches names starting with North. A string without
                    ' wildcards matches only the whole value, but %, _ and [ inside it still act
                    ' as pattern characters. Values of other types use "=", and so do Nothing and
                    ' DBNull.Value.
                    If TypeOf spParam.Value Is String Then
                        aslstConditions.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                    Else
                        ' Under the default ANSI_NULLS setting, a DBNull value compared with "="
                        ' matches no rows, so this cannot select rows where the column is NULL.
                        aslstConditions.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                    End If
                Next

                If aslstConditions.Count > 0 Then
                    strSql &= " WHERE " & Join(aslstConditions.ToArray(), " AND ")
                End If

                Using scmdSelect As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                    scmdSelect.CommandTimeout = 15
                    scmdSelect.Parameters.AddRange(aspParams)
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                        Dim dsTable As clsRalbetoDsSuburb = New clsRalbetoDsSuburb
                        sdaAdapter.Fill(dsTable, "Suburb")
                        Return dsTable
                    End Using
                End Using

            Catch exThis As ThreadAbortException
                Throw
            Catch exAny As Exception
                Throw New ApplicationException("clsRalbetoDbSuburb.GetDataSet: Error retrieving data from table ""Suburb"": " & exAny.Message, exAny)
            End Try
        End Function

        ''' <summary>
        ''' Selects and returns a typed data set from database for Suburbs 
        ''' that match the specified criteria (if any), 
        ''' using the connection and transaction provided, on the column sort expression as passed
        ''' </summary>
        ''' <param name="strOrderBy">String - the column sort expression</param>
        ''' <param name="scConnection">SqlConnection object - the connection to the database</param>
        ''' <param name="stTransaction">SqlTransaction object - the database transaction that the query participates in, or nothing</param>
        ''' <param name="aspParams">Array of SqlParameter objects - the search criteria for the query - column names and values</param>
        ''' <returns>Typed Data Set - filled via SELECT command - columns are named in SELECT command or as defined in database</returns>
        ''' <remarks>The columns in the table returned are those returned by the SELECT statement</remarks>

        Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                                    ByVal scConnection As SqlConnection, _
                                                   ByVal stTransaction As SqlTransaction, _
                                                   ByVal ParamArray aspParams() As SqlParameter) _
                                                   As clsRalbetoDsSuburb
            Try
                Dim aslstConditions As List(Of String) = New List(Of String)
                Dim strSql As String
                Dim spParam As SqlParameter

                strSql = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] " & _
                                "FROM [Suburb]"

                ' Adding conditions if any
                For Each spParam In aspParams
                    If spParam.ParameterName.StartsWith("@") = False Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    ' As in GetDataSetLike, a String value is compared with LIKE and takes its
                    ' wildcards from the caller, and any other value uses "=".
                    If TypeOf spParam.Value Is String Then
                        aslstConditions.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                    Else
                        aslstConditions.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                    End If
                Next

                If aslstConditions.Count > 0 Then
                    strSql &= " WHERE " & Join(aslstConditions.ToArray(), " AND ")
                End If

                ' ORDER BY follows the WHERE clause, and a rejected sort expression throws before
                ' any command is built.
                strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)

                Using scmdSelect As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                    scmdSelect.CommandTimeout = 15
                    scmdSelect.Parameters.AddRange(aspParams)
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                        Dim dsTable As clsRalbetoDsSuburb = New clsRalbetoDsSuburb
                        sdaAdapter.Fill(dsTable, "Suburb")
                        Return dsTable
                    End Using
                End Using

            Catch exThis As ThreadAbortException
                Throw
            Catch exAny As Exception
                Throw New ApplicationException("clsRalbetoDbSuburb.GetDataSet: Error retrieving data from table ""Suburb"": " & exAny.Message, exAny)
            End Try
        End Function

#End Region
#Region "Methods - Public - GetDataSet"

        ''' <summary>
        ''' Selects and returns a typed data set from database for Suburbs
        ''' that match the specified ID
        ''' </summary>
        ''' <param name="scConnection">SqlConnection object - the connection to the database</param>
        ''' <param name="stTransaction">SqlTransaction object - the database transaction that the query participates in, or nothing</param>
        ''' <returns>Typed Data Set - filled via SELECT command - columns are named in SELECT command or as defined in database</returns>
        ''' <remarks>The columns in the table returned are those returned by the SELECT statement</remarks>

        Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                                     ByVal stTransaction As SqlTransaction, _
                                                     ByVal intSuburbID As Integer) As clsRalbetoDsSuburb
            ' Same query and result as GetRecord by ID; a missing ID gives an empty table.
            Try
                Dim strSql As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] " & _
                                "FROM [Suburb] WHERE [SuburbID] = @SuburbID"
                Using scmdSelect As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                    scmdSelect.CommandTimeout = 15
                    scmdSelect.Parameters.AddWithValue("@SuburbID", intSuburbID)
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                        Dim dsTable As clsRalbetoDsSuburb = New clsRalbetoDsSuburb
                        sdaAdapter.Fill(dsTable, "Suburb")
                        Return dsTable
                    End Using
                End Using

            Catch exThis As ThreadAbortException
                Throw
            Catch exAny As Exception
                Throw New ApplicationException("clsRalbetoDbSuburb.GetDataSet: Error retrieving data from table ""Suburb"": " & exAny.Message, exAny)
            End Try
        End Function

#End Region
#Region "Methods - Public - GetRecord"

        ''' <summary>
        ''' Selects and returns a typed data set from database for one single Suburb
        ''' that match the specified ID
        ''' </summary>
        ''' <param name="scConnection">SqlConnection object - the connection to the database</param>
        ''' <param name="stTransaction">SqlTransaction object - the database transaction that the query participates in, or nothing</param>
        ''' <returns>Typed Data Set - filled via SELECT command - columns are named in SELECT command or as defined in database</returns>
        ''' <remarks>The columns in the table returned are those returned by the SELECT statement</remarks>

        Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                                            ByVal stTransaction As SqlTransaction, _
                                                            ByVal intSuburbID As Integer) As clsRalbetoDsSuburb
            ' Returns the whole data set, not one row. If the ID has several rows all of them come
            ' back, and if it has none the table is empty.
            Try
                Dim strSql As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] " & _
                                "FROM [Suburb] WHERE [SuburbID] = @SuburbID"
                Using scmdSelect As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                    scmdSelect.CommandTimeout = 15
                    scmdSelect.Parameters.AddWithValue("@SuburbID", intSuburbID)
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                        Dim dsTable As clsRalbetoDsSuburb = New clsRalbetoDsSuburb
                        sdaAdapter.Fill(dsTable, "Suburb")
                        Return dsTable
                    End Using
                End Using

            Catch exThis As ThreadAbortException
                Throw
            Catch exAny As Exception
                Throw New ApplicationException("clsRalbetoDbSuburb.GetRecord: Error retrieving data from table ""Suburb"": " & exAny.Message, exAny)
            End Try
        End Function

        ''' <summary>
        ''' Selects and returns a typed data set from database for Suburb 
        ''' that match the specified criteria (if any),
        ''' using the connection and transaction provided
        ''' </summary>
        ''' <param name="scConnection">SqlConnection object - the connection to the database</param>
        ''' <param name="stTransaction">SqlTransaction object - the database transaction that the query participates in, or nothing</param>
        ''' <param name="aspParams">Array of SqlParameter objects - the search criteria for the query - column names and values</param>
        ''' <returns>Typed Data Set - filled via SELECT command - columns are named in SELECT command or as defined in database</returns>
        ''' <remarks>The columns in the table returned are those returned by the SELECT statement</remarks>

        Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                                     ByVal stTransaction As SqlTransaction, _
                                                      ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSuburb
            Try
                Dim aslstConditions As List(Of String) = New List(Of String)
                Dim strSql As String
                Dim spParam As SqlParameter

                strSql = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] " & _
                                "FROM [Suburb]"

                ' Adding conditions if any
                For Each spParam In aspParams
                    If spParam.ParameterName.StartsWith("@") = False Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    ' Every parameter is compared with "=", even string values; GetRecordLike is
                    ' the variant that uses LIKE.
                    aslstConditions.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                Next

                If aslstConditions.Count > 0 Then
                    strSql &= " WHERE " & Join(aslstConditions.ToArray(), " AND ")
                End If

                Using scmdSelect As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                    scmdSelect.CommandTimeout = 15
                    ' Each parameter object can go to only one call, as in GetDataSet.
                    scmdSelect.Parameters.AddRange(aspParams)
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                        Dim dsTable As clsRalbetoDsSuburb = New clsRalbetoDsSuburb
                        sdaAdapter.Fill(dsTable, "Suburb")
                        Return dsTable
                    End Using
                End Using

            Catch exThis As ThreadAbortException
                Throw
            Catch exAny As Exception
                Throw New ApplicationException("clsRalbetoDbSuburb.GetRecord: Error retrieving data from table ""Suburb"": " & exAny.Message, exAny)
            End Try
        End Function


        ''' <summary>
        ''' Selects and returns a typed data set from database for Suburb
        ''' that match the specified criteria (if any),
        ''' using the connection and transaction provided
        ''' </summary>
        ''' <param name="scConnection">SqlConnection object - the connection to the database</param>
        ''' <param name="stTransaction">SqlTransaction object - the database transaction that the query participates in, or nothing</param>
        ''' <param name="aspParams">Array of SqlParameter objects - the search criteria for the query - column names and values</param>
        ''' <returns>Typed Data Set - filled via SELECT command - columns are named in SELECT command or as defined in database</returns>
        ''' <remarks>The columns in the table returned are those returned by the SELECT statement</remarks>

        Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                                  ByVal stTransaction As SqlTransaction, _
                                                  ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSuburb
            Try
                Dim aslstConditions As List(Of String) = New List(Of String)
                Dim strSql As String
                Dim spParam As SqlParameter

                strSql = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] " & _
                                "FROM [Suburb]"

                ' Adding conditions if any
                For Each spParam In aspParams
                    If spParam.ParameterName.StartsWith("@") = False Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    ' A String value is compared with LIKE with caller-supplied wildcards, and any
                    ' other value uses "=", as in GetDataSetLike.
                    If TypeOf spParam.Value Is String Then
                        aslstConditions.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                    Else
                        aslstConditions.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                    End If
                Next

                If aslstConditions.Count > 0 Then
                    strSql &= " WHERE " & Join(aslstConditions.ToArray(), " AND ")
                End If

                Using scmdSelect As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                    scmdSelect.CommandTimeout = 15
                    scmdSelect.Parameters.AddRange(aspParams)
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                        Dim dsTable As clsRalbetoDsSuburb = New clsRalbetoDsSuburb
                        sdaAdapter.Fill(dsTable, "Suburb")
                        Return dsTable
                    End Using
                End Using

            Catch exThis As ThreadAbortException
                Throw
            Catch exAny As Exception
                Throw New ApplicationException("clsRalbetoDbSuburb.GetRecord: Error retrieving data from table ""Suburb"": " & exAny.Message, exAny)
            End Try
        End Function


#End Region
#Region "Methods - Public - Fill"

        ''' <summary>
        ''' Fills a given data set with all rows from database for Suburb
        ''' </summary>
        ''' <param name="dsDataSet">DataSet object - the data set to fill - should be typed as clsRalbetoDsSuburb</param>
        ''' <remarks>Uses a separate connection to insure transaction integrity</remarks>

        Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

            Try
                Dim strSql As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] " & _
                                "FROM [Suburb]"
                ' A new connection is opened from Connection.RalbetoConnectionString rather than
                ' taking the caller's, so this query never joins a transaction the caller holds on
                ' another connection.
                Using scnConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                    ' The connection is already open when Fill runs, so the adapter neither opens
                    ' nor closes it. The End Using below closes it even when Fill throws.
                    scnConnection.Open()
                    Using scmdSelect As SqlCommand = New SqlCommand(strSql, scnConnection)
                        scmdSelect.CommandTimeout = 15
                        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                            ' Rows are appended to whatever the table already holds; nothing is
                            ' cleared first. Only a primary key on the table makes rows with the
                            ' same key get refreshed instead of added a second time.
                            sdaAdapter.Fill(dsDataSet, "Suburb")
                        End Using 'sdaAdapter
                    End Using 'scmdSelect
                    ' On success the connection is closed here; on failure the End Using disposal
                    ' closes it.
                    scnConnection.Close()
                End Using 'scnConnection

            Catch exThis As ThreadAbortException
                Throw
            Catch exAny As Exception
                Throw New ApplicationException("clsRalbetoDbSuburb.Fill: Error retrieving data from table ""Suburb"": " & exAny.Message, exAny)
            End Try
        End Sub

        ''' <summary>
        ''' Fills a given data set with rows from database for Suburb  
        ''' depending on the column sort expression as passed.
        ''' </summary>
        ''' <param name="dsDataSet">DataSet object - the data set to fill - should be typed as clsRalbetoDsSuburb</param>
        ''' <param name="strOrderBy">String - the column sort expression</param>
        ''' <remarks>Uses a separate connection to ensure transaction integrity</remarks>

        Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

            Try
                ' The sort expression is checked before a connection is opened, so a rejected
                ' expression throws without reaching the server.
                Dim strSql As String = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] " & _
                                "FROM [Suburb] ORDER BY " & CheckOrderBy(strOrderBy)
                Using scnConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                    scnConnection.Open()
                    Using scmdSelect As SqlCommand = New SqlCommand(strSql, scnConnection)
                        scmdSelect.CommandTimeout = 15
                        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                            sdaAdapter.Fill(dsDataSet, "Suburb")
                        End Using 'sdaAdapter
                    End Using 'scmdSelect
                    ' On failure the End Using disposal closes the connection instead.
                    scnConnection.Close()
                End Using 'scnConnection

            Catch exThis As ThreadAbortException
                Throw
            Catch exAny As Exception
                Throw New ApplicationException("clsRalbetoDbSuburb.Fill: Error retrieving data from table ""Suburb"": " & exAny.Message, exAny)
            End Try

        End Sub


        ''' <summary>
        ''' Fills a given data set with rows from database for Suburb
        ''' that match the specified criteria (if any)
        ''' </summary>
        ''' <param name="dsDataSet">DataSet object - the data set to fill - should be typed as clsRalbetoDsSuburb</param>
        ''' <param name="aspParams">Array of SqlParameter objects - the search criteria for the query - column names and values</param>
        ''' <remarks>Uses a separate connection to insure transaction integrity</remarks>

        Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                                      ByVal ParamArray aspParams() As SqlParameter)

            Try
                Dim aslstConditions As List(Of String) = New List(Of String)
                Dim strSql As String
                Dim spParam As SqlParameter

                strSql = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] " & _
                                "FROM [Suburb]"

                ' Adding conditions if any
                For Each spParam In aspParams
                    ' The parameter name must be "@" plus the exact column name, because the
                    ' column is read from it.
                    If spParam.ParameterName.StartsWith("@") = False Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    ' Every parameter is compared with "=", even string values; FillLike is the
                    ' variant that uses LIKE.
                    aslstConditions.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                Next

                If aslstConditions.Count > 0 Then
                    strSql &= " WHERE " & Join(aslstConditions.ToArray(), " AND ")
                End If

                ' Criteria are turned into SQL before the connection is opened, so a bad parameter
                ' name throws without reaching the server.
                Using scnConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                    scnConnection.Open()
                    Using scmdSelect As SqlCommand = New SqlCommand(strSql, scnConnection)
                        scmdSelect.CommandTimeout = 15
                        ' Each parameter object can go to only one call, because it stays attached
                        ' to this command's collection.
                        scmdSelect.Parameters.AddRange(aspParams)
                        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                            ' Rows are appended to the table's existing rows, as in Fill without
                            ' criteria.
                            sdaAdapter.Fill(dsDataSet, "Suburb")
                        End Using 'sdaAdapter
                    End Using 'scmdSelect
                    scnConnection.Close()
                End Using 'scnConnection

            Catch exThis As ThreadAbortException
                Throw
            Catch exAny As Exception
                Throw New ApplicationException("clsRalbetoDbSuburb.Fill: Error retrieving data from table ""Suburb"": " & exAny.Message, exAny)
            End Try

        End Sub


        ''' <summary>
        ''' Fills a given data set with rows from database for Suburb 
        ''' that match the specified criteria (if any),
        ''' on the column sort expression as passed
        ''' </summary>
        ''' <param name="dsDataSet">DataSet object - the data set to fill - should be typed as clsRalbetoDsSuburb</param>
        ''' <param name="strOrderBy">String - the column sort expression</param>
        ''' <param name="aspParams">Array of SqlParameter objects - the search criteria for the query - column names and values</param>
        ''' <remarks>Uses a separate connection to insure transaction integrity</remarks>

        Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                                      ByVal strOrderBy As String, _
                                      ByVal ParamArray aspParams() As SqlParameter)

            Try
                Dim aslstConditions As List(Of String) = New List(Of String)
                Dim strSql As String
                Dim spParam As SqlParameter

                strSql = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] " & _
                                "FROM [Suburb]"

                ' Adding conditions if any
                For Each spParam In aspParams
                    If spParam.ParameterName.StartsWith("@") = False Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    aslstConditions.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                Next

                If aslstConditions.Count > 0 Then
                    strSql &= " WHERE " & Join(aslstConditions.ToArray(), " AND ")
                End If

                ' ORDER BY follows the WHERE clause, and a rejected sort expression throws before
                ' the connection is opened.
                strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)

                Using scnConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                    scnConnection.Open()
                    Using scmdSelect As SqlCommand = New SqlCommand(strSql, scnConnection)
                        scmdSelect.CommandTimeout = 15
                        scmdSelect.Parameters.AddRange(aspParams)
                        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                            sdaAdapter.Fill(dsDataSet, "Suburb")
                        End Using 'sdaAdapter
                    End Using 'scmdSelect
                    scnConnection.Close()
                End Using 'scnConnection

            Catch exThis As ThreadAbortException
                Throw
            Catch exAny As Exception
                Throw New ApplicationException("clsRalbetoDbSuburb.Fill: Error retrieving data from table ""Suburb"": " & exAny.Message, exAny)
            End Try

        End Sub

        ''' <summary>
        ''' Fills a given data set with rows from database for Suburb 
        ''' that match the specified criteria (if any)
        ''' </summary>
        ''' <param name="dsDataSet">DataSet object - the data set to fill - should be typed as clsRalbetoDsSuburb</param>
        ''' <param name="aspParams">Array of SqlParameter objects - the search criteria for the query - column names and values</param>
        ''' <remarks>Uses a separate connection to insure transaction integrity</remarks>

        Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                                      ByVal ParamArray aspParams() As SqlParameter)

            Try
                Dim aslstConditions As List(Of String) = New List(Of String)
                Dim strSql As String
                Dim spParam As SqlParameter

                strSql = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] " & _
                                "FROM [Suburb]"

                ' Adding conditions if any
                For Each spParam In aspParams
                    If spParam.ParameterName.StartsWith("@") = False Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    ' A String value is compared with LIKE and needs its wildcards from the
                    ' caller; any other value, Nothing and DBNull included, uses "=".
                    If TypeOf spParam.Value Is String Then
                        aslstConditions.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                    Else
                        aslstConditions.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                    End If
                Next

                If aslstConditions.Count > 0 Then
                    strSql &= " WHERE " & Join(aslstConditions.ToArray(), " AND ")
                End If

                Using scnConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                    scnConnection.Open()
                    Using scmdSelect As SqlCommand = New SqlCommand(strSql, scnConnection)
                        scmdSelect.CommandTimeout = 15
                        scmdSelect.Parameters.AddRange(aspParams)
                        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdSelect)
                            ' Rows are appended to the table's existing rows; nothing is cleared
                            ' before the fill.
                            sdaAdapter.Fill(dsDataSet, "Suburb")
                        End Using 'sdaAdapter
                    End Using 'scmdSelect
                    scnConnection.Close()
                End Using 'scnConnection

            Catch exThis As ThreadAbortException
                Throw
            Catch exAny As Exception
                Throw New ApplicationException("clsRalbetoDbSuburb.Fill: Error retrieving data from table ""Suburb"": " & exAny.Message, exAny)
            End Try

        End Sub

#End Region

End Class
