Imports System.Threading
Imports System.Data.Sql
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbOperatorAccess

#Region "Routines"
    '''<summary>
    ''' Returns a clsDrOperatorAccess object filled with the data
    ''' retrieved from the table [OperatorAccess].
    ''' If multiple rows are retrieved only the first row is returned.
    '''</summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter _
                                      ) As clsDrOperatorAccess
        ' Stays Nothing when no row matches. Callers must test for Nothing rather than expect an
        ' exception.
        Dim drOperatorAccess As clsDrOperatorAccess = Nothing
        Try
            Dim strSqlString As String
            Dim lstPredicate As List(Of String) = New List(Of String)
            Dim prmParameter As SqlParameter

            strSqlString = "SELECT " + _
                           "[fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " + _
                           "FROM [OperatorAccess]"

            For Each prmParameter In aspParams
                ' This check runs inside the Try. The exception therefore reaches the caller
                ' wrapped in a second ApplicationException that carries the method prefix.
                If Not (prmParameter.ParameterName.StartsWith("@")) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + prmParameter.ParameterName)

                ' The parameter name without its '@' becomes the column name, so each parameter
                ' must be named after a column of [OperatorAccess]. For example, '@fldAccessID'
                ' gives "[fldAccessID] = @fldAccessID". Trim removes every '@' at either end, not
                ' only the first one.
                lstPredicate.Add("[" + (prmParameter.ParameterName.Trim("@"c)) + "] = " + prmParameter.ParameterName)
            Next
            ' With no parameters, no WHERE clause is added and every row of the table is read.
            ' Several parameters are joined with AND, so a row must match all of them.
            If lstPredicate.Count > 0 Then _
                strSqlString += " WHERE " + Join(lstPredicate.ToArray, " AND ")

            Using cmdSql = New SqlCommand(strSqlString, scConnection, stTransaction)
                ' The limit is thirty seconds. A query that runs longer fails with a SqlException,
                ' which the general handler below wraps.
                cmdSql.CommandTimeout = 30
                ' The caller's parameter objects join this command's collection. ADO.NET rejects a
                ' parameter that already belongs to another SqlParameterCollection.
                cmdSql.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    Using dt As New clsDtOperatorAccess
                        daAdapter.Fill(dt)
                        ' Without ORDER BY, SQL Server returns rows in no set order. With several
                        ' matches, which row comes back is therefore not predictable. With no
                        ' match, the result stays Nothing.
                        If dt.Rows.Count > 0 Then drOperatorAccess = CType(dt.Rows(0), clsDrOperatorAccess)
                    End Using
                End Using
            End Using
        Catch ex As ThreadAbortException

            ' This handler must come before the general one. That lets a thread abort pass through
            ' with its own type instead of being wrapped as an ApplicationException.
            Throw

        Catch ex As Exception
            ' Every other failure, including SQL errors and timeouts, is rewrapped with the table
            ' name in the message. The original exception stays available as InnerException.
            Throw New ApplicationException("clsDbOperatorAccess.GetDataRow: Error retrieving data from table ""OperatorAccess"": " + ex.Message, ex)

        End Try
        Return drOperatorAccess
    End Function

    '''<summary>
    ''' Returns a clsDrOperatorAccess object filled with the data
    ''' retrieved from the table [OperatorAccess].
    ''' If multiple rows are retrieved only the first row is returned.
    ''' Predicate operators are LIKE for character data fields and = otherwise.
    '''</summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                           ByVal stTransaction As SqlTransaction, _
                                           ByVal ParamArray aspParams() As SqlParameter _
                                           ) As clsDrOperatorAccess
        ' Stays Nothing when no row matches the filters.
        Dim drOperatorAccess As clsDrOperatorAccess = Nothing
        Try
            Dim strSqlString As String
            Dim lstPredicate As List(Of String) = New List(Of String)
            Dim prmParameter As SqlParameter

            strSqlString = "SELECT " + _
                           "[fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " + _
                           "FROM [OperatorAccess]"

            For Each prmParameter In aspParams
                If Not (prmParameter.ParameterName.StartsWith("@")) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + prmParameter.ParameterName)

                ' Only a String value gets LIKE, so any wildcard has to be in the value itself,
                ' for example 'AB%'. A string with no % or _ matches much like '='. A Nothing or
                ' DBNull value is not a String and gets '='. Under SQL Server's default ANSI_NULLS
                ' setting, '= NULL' matches no row.
                If TypeOf prmParameter.Value Is String Then
                    lstPredicate.Add("[" + (prmParameter.ParameterName.Trim("@"c)) + "] LIKE " + prmParameter.ParameterName)
                Else
                    lstPredicate.Add("[" + (prmParameter.ParameterName.Trim("@"c)) + "] = " + prmParameter.ParameterName)
                End If
            Next
            If lstPredicate.Count > 0 Then _
                strSqlString += " WHERE " + Join(lstPredicate.ToArray, " AND ")

            Using cmdSql = New SqlCommand(strSqlString, scConnection, stTransaction)
                cmdSql.CommandTimeout = 30
                cmdSql.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    Using dt As New clsDtOperatorAccess
                        daAdapter.Fill(dt)
                        If dt.Rows.Count > 0 Then drOperatorAccess = CType(dt.Rows(0), clsDrOperatorAccess)
                    End Using
                End Using
            End Using
        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataRow: Error retrieving data from table ""OperatorAccess"": " + ex.Message, ex)

        End Try
        Return drOperatorAccess
    End Function

    '''<summary>
    ''' Returns a clsDrOperatorAccess object filled with the data
    ''' retrieved from the table [OperatorAccess]. Only
    ''' the row that matches the specified primary key is retrieved.</summary>
    Friend Shared Function GetDataRow( _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal shtfldOperatorCode As Short, _
                    ByVal lngfldAccessID As Long _
                    ) As clsDrOperatorAccess
        ' Stays Nothing when no row has this operator code and access ID.
        Dim drOperatorAccess As clsDrOperatorAccess = Nothing
        Try
            Dim strSqlString As String

            ' Both key columns are bound as parameters, so the key values never enter the SQL
            ' text.
            strSqlString = "SELECT " + _
                            "[fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " + _
                            "FROM [OperatorAccess] WHERE [fldOperatorCode] = @fldOperatorCode AND [fldAccessID] = @fldAccessID"

            Using cmdSql = New SqlCommand(strSqlString, scConnection, stTransaction)
                cmdSql.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the argument: Short maps to smallint and
                ' Long maps to bigint.
                cmdSql.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
                cmdSql.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    Using dt As New clsDtOperatorAccess
                        daAdapter.Fill(dt)
                        If dt.Rows.Count > 0 Then drOperatorAccess = CType(dt.Rows(0), clsDrOperatorAccess)
                    End Using
                End Using
            End Using
        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataRow: Error retrieving data from table ""OperatorAccess"": " + ex.Message, ex)

        End Try

        Return drOperatorAccess

    End Function

    '''<summary>
    ''' Returns a clsDtOperatorAccess object filled with the data
    ''' retrieved from the table [OperatorAccess].
    '''</summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                       ByVal stTransaction As SqlTransaction) As clsDtOperatorAccess
        ' Assigned only inside the Try. Every Catch path throws, so the Return below is reached
        ' only after a successful Fill.
        Dim dtOperatorAccess As clsDtOperatorAccess
        Try
            Dim strSqlString As String

            strSqlString = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " + _
                            "FROM [OperatorAccess]"

            Using cmdSql = New SqlCommand(strSqlString, scConnection, stTransaction)
                cmdSql.CommandTimeout = 30
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    ' A new table is created on every call, so the caller owns the result and no
                    ' rows from earlier calls are merged in.
                    dtOperatorAccess = New clsDtOperatorAccess
                    ' An empty result still returns a table with no rows, never Nothing.
                    daAdapter.Fill(dtOperatorAccess)
                End Using
            End Using
        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataTable: Error retrieving data from table ""OperatorAccess"": " + ex.Message, ex)

        End Try

        Return dtOperatorAccess

    End Function


    '''<summary>
    ''' Returns a clsDtOperatorAccess object filled with the data
    ''' retrieved from the table [OperatorAccess], sorted as specified.
    '''</summary>
    '''<param name="strOrderBy">String expression to sort the returned rows. E.g. "Name DESC, Price ASC"</param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                ByVal scConnection As SqlConnection, _
                                                ByVal stTransaction As SqlTransaction) As clsDtOperatorAccess
        Dim dtOperatorAccess As clsDtOperatorAccess
        Try
            Dim strSqlString As String

            ' strOrderBy is appended verbatim, so it must be valid ORDER BY text for these
            ' columns, such as "[fldAccessID] DESC".
            strSqlString = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " + _
                "FROM [OperatorAccess] ORDER BY " + OrderByTerm(strOrderBy)

            Using cmdSql = New SqlCommand(strSqlString, scConnection, stTransaction)
                cmdSql.CommandTimeout = 30
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    dtOperatorAccess = New clsDtOperatorAccess
                    daAdapter.Fill(dtOperatorAccess)
                End Using
            End Using
        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataTable: Error retrieving data from table ""OperatorAccess"": " + ex.Message, ex)

        End Try

        Return dtOperatorAccess

    End Function

    '''<summary>
    ''' Returns a clsDtOperatorAccess object filled with the data retrieved
    ''' from the table [OperatorAccess] using the specified parameters.
    ''' Parameters that are added to the predicate use = operator.
    '''<param name="aspParams">An array of SqlParameter objects used to filter the data returned.</param>
    '''</summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlParameter _
                                        ) As clsDtOperatorAccess
        ' Assigned only inside the Try; each Catch path throws, so an unset value is never
        ' returned.
        Dim dtOperatorAccess As clsDtOperatorAccess
        Try
            Dim strSqlString As String
            Dim lstPredicate As List(Of String) = New List(Of String)
            Dim prmParameter As SqlParameter

            strSqlString = "SELECT " + _
                           "[fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " + _
                           "FROM [OperatorAccess]"

            ' Each parameter is validated and turned into a predicate before any SQL is sent, so a
            ' bad name fails without touching the database.
            For Each prmParameter In aspParams
                If Not (prmParameter.ParameterName.StartsWith("@")) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + prmParameter.ParameterName)

                ' Every predicate uses '=' regardless of type, so a String value is matched
                ' exactly even if it contains '%'.
                lstPredicate.Add("[" + (prmParameter.ParameterName.Trim("@"c)) + "] = " + prmParameter.ParameterName)
            Next
            If lstPredicate.Count > 0 Then _
                strSqlString += " WHERE " + Join(lstPredicate.ToArray, " AND ")

            Using cmdSql = New SqlCommand(strSqlString, scConnection, stTransaction)
                cmdSql.CommandTimeout = 30
                cmdSql.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    dtOperatorAccess = New clsDtOperatorAccess
                    daAdapter.Fill(dtOperatorAccess)
                End Using
            End Using
        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataTable: Error retrieving data from table ""OperatorAccess"": " + ex.Message, ex)

        End Try

        Return dtOperatorAccess

    End Function

    '''<summary>
    ''' Returns a clsDtOperatorAccess object filled with the data retrieved
    ''' from the table [OperatorAccess] using the specified parameters, sorted as specified.
    ''' Parameters that are added to the predicate use = operator.
    '''<param name="strOrderBy">String expression to sort the returned rows. E.g. "Name DESC, Price ASC"</param>
    '''<param name="aspParams">An array of SqlParameter objects used to filter the data returned.</param>
    '''</summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                ByVal scConnection As SqlConnection, _
                                                ByVal stTransaction As SqlTransaction, _
                                                ByVal ParamArray aspParams() As SqlParameter _
                                                ) As clsDtOperatorAccess
        Dim dtOperatorAccess As clsDtOperatorAccess
        Try
            Dim strSqlString As String
            Dim lstPredicate As List(Of String) = New List(Of String)
            Dim prmParameter As SqlParameter

            strSqlString = "SELECT " + _
                           "[fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " + _
                           "FROM [OperatorAccess]"

            For Each prmParameter In aspParams
                If Not (prmParameter.ParameterName.StartsWith("@")) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + prmParameter.ParameterName)

                ' Only '=' predicates; string values are not treated as patterns here.
                lstPredicate.Add("[" + (prmParameter.ParameterName.Trim("@"c)) + "] = " + prmParameter.ParameterName)
            Next
            If lstPredicate.Count > 0 Then _
                strSqlString += " WHERE " + Join(lstPredicate.ToArray, " AND ")

            ' ORDER BY has to follow the WHERE clause in SQL, so it is appended only after the
            ' predicates are joined.
            strSqlString += " ORDER BY " + OrderByTerm(strOrderBy)

            Using cmdSql = New SqlCommand(strSqlString, scConnection, stTransaction)
                cmdSql.CommandTimeout = 30
                cmdSql.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    dtOperatorAccess = New clsDtOperatorAccess
                    daAdapter.Fill(dtOperatorAccess)
                End Using
            End Using
        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataTable: Error retrieving data from table ""OperatorAccess"": " + ex.Message, ex)

        End Try

        Return dtOperatorAccess

    End Function

    '''<summary>
    ''' Returns a clsDtOperatorAccess object filled with the data retrieved
    ''' from the table [OperatorAccess] using the specified parameters.
    ''' Parameters that are added to the predicate use = or Like operator
    ''' based on parameter's data type.
    '''<param name="aspParams">An array of SqlParameter objects used to filter the data returned.</param>
    '''</summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction, _
                                            ByVal ParamArray aspParams() As SqlParameter _
                                            ) As clsDtOperatorAccess
        Dim dtOperatorAccess As clsDtOperatorAccess
        Try
            Dim strSqlString As String
            Dim lstPredicate As List(Of String) = New List(Of String)
            Dim prmParameter As SqlParameter

            strSqlString = "SELECT " + _
                           "[fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " + _
                           "FROM [OperatorAccess]"

            For Each prmParameter In aspParams
                If Not (prmParameter.ParameterName.StartsWith("@")) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + prmParameter.ParameterName)

                ' Same rule as the row variant: a String value gets LIKE with wildcards taken from
                ' the value, and anything else, including Nothing or DBNull, gets '='.
                If TypeOf prmParameter.Value Is String Then
                    lstPredicate.Add("[" + (prmParameter.ParameterName.Trim("@"c)) + "] LIKE " + prmParameter.ParameterName)
                Else
                    lstPredicate.Add("[" + (prmParameter.ParameterName.Trim("@"c)) + "] = " + prmParameter.ParameterName)
                End If
            Next
            If lstPredicate.Count > 0 Then _
                strSqlString += " WHERE " + Join(lstPredicate.ToArray, " AND ")

            Using cmdSql = New SqlCommand(strSqlString, scConnection, stTransaction)
                cmdSql.CommandTimeout = 30
                cmdSql.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    dtOperatorAccess = New clsDtOperatorAccess
                    daAdapter.Fill(dtOperatorAccess)
                End Using
            End Using
        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataTable: Error retrieving data from table ""OperatorAccess"": " + ex.Message, ex)

        End Try

        Return dtOperatorAccess

    End Function

    '''<summary>
    ''' Returns a clsDtOperatorAccess object filled with the data retrieved
    ''' from the table [OperatorAccess] using the specified parameters, sorted as specified.
    ''' Parameters that are added to the predicate use = or Like operator
    ''' based on parameter's data type.
    '''<param name="strOrderBy">String expression to sort the returned rows. E.g. "Name DESC, Price ASC"</param>
    '''<param name="aspParams">An array of SqlParameter objects used to filter the data returned.</param>
    '''</summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                                ByVal scConnection As SqlConnection, _
                                                ByVal stTransaction As SqlTransaction, _
                                                ByVal ParamArray aspParams() As SqlParameter _
                                                ) As clsDtOperatorAccess
        Dim dtOperatorAccess As clsDtOperatorAccess
        Try
            Dim strSqlString As String
            Dim lstPredicate As List(Of String) = New List(Of String)
            Dim prmParameter As SqlParameter

            strSqlString = "SELECT " + _
                           "[fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " + _
                           "FROM [OperatorAccess]"

            For Each prmParameter In aspParams
                If Not (prmParameter.ParameterName.StartsWith("@")) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + prmParameter.ParameterName)

                ' LIKE for String values and '=' for all others, exactly as in GetDataTableLike.
                ' The ORDER BY is added after the WHERE clause.
                If TypeOf prmParameter.Value Is String Then
                    lstPredicate.Add("[" + (prmParameter.ParameterName.Trim("@"c)) + "] LIKE " + prmParameter.ParameterName)
                Else
                    lstPredicate.Add("[" + (prmParameter.ParameterName.Trim("@"c)) + "] = " + prmParameter.ParameterName)
                End If
            Next
            If lstPredicate.Count > 0 Then _
                strSqlString += " WHERE " + Join(lstPredicate.ToArray, " AND ")

            strSqlString += " ORDER BY " + OrderByTerm(strOrderBy)

            Using cmdSql = New SqlCommand(strSqlString, scConnection, stTransaction)
                cmdSql.CommandTimeout = 30
                cmdSql.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    dtOperatorAccess = New clsDtOperatorAccess
                    daAdapter.Fill(dtOperatorAccess)
                End Using
            End Using
        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataTable: Error retrieving data from table ""OperatorAccess"": " + ex.Message, ex)

        End Try

        Return dtOperatorAccess

    End Function

    '''<summary>
    ''' Returns a clsDtOperatorAccess object filled with the data retrieved
    ''' from the table [OperatorAccess]. Only rows that match
    ''' the specified primary key are retrieved.
    '''<param name="shtfldOperatorCode">A Short value used to filter results on field fldOperatorCode.</param>
    '''<param name="lngfldAccessID">A Long value used to filter results on field fldAccessID.</param>
    '''</summary>
    Friend Shared Function GetDataTable( _
                                        ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction, _
                                        ByVal shtfldOperatorCode As Short, _
                                        ByVal lngfldAccessID As Long _
                                        ) As clsDtOperatorAccess
        Dim dtOperatorAccess As clsDtOperatorAccess
        Try
            Dim strSqlString As String

            strSqlString = "SELECT " + _
                            "[fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " + _
                            "FROM [OperatorAccess] WHERE [fldOperatorCode] = @fldOperatorCode AND [fldAccessID] = @fldAccessID"

            ' With a key filter the table holds the matching rows only; no match returns an empty
            ' table, not Nothing.
            Using cmdSql = New SqlCommand(strSqlString, scConnection, stTransaction)
                cmdSql.CommandTimeout = 30
                ' AddWithValue infers smallint from the Short and bigint from the Long, matching
                ' the single-row key lookup.
                cmdSql.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
                cmdSql.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    dtOperatorAccess = New clsDtOperatorAccess
                    daAdapter.Fill(dtOperatorAccess)
                End Using
            End Using
        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataTable: Error retrieving data from table ""OperatorAccess"": " + ex.Message, ex)

        End Try

        Return dtOperatorAccess

    End Function


    '''<summary>
    ''' Returns a clsDtOperatorAccess object filled with the data retrieved
    ''' from the table [OperatorAccess]. Only rows that match
    ''' the specified primary key are retrieved. Returned rows are sorted as specified.
    '''<param name="strOrderBy">String expression to sort the returned rows. E.g. "Name DESC, Price ASC"</param>
    '''<param name="shtfldOperatorCode">A Short value used to filter results on field fldOperatorCode.</param>
    '''<param name="lngfldAccessID">A Long value used to filter results on field fldAccessID.</param>
    '''</summary>
    Friend Shared Function GetDataTableSort( _
                                        ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction, _
                                        ByVal shtfldOperatorCode As Short, _
                                        ByVal lngfldAccessID As Long _
                                        ) As clsDtOperatorAccess
        Dim dtOperatorAccess As clsDtOperatorAccess
        Try
            Dim strSqlString As String

            ' The key filters are fixed here, and strOrderBy follows them verbatim under the same
            ' rules as the other sort variants.
            strSqlString = "SELECT " + _
                            "[fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " + _
                            "FROM [OperatorAccess] WHERE [fldOperatorCode] = @fldOperatorCode AND [fldAccessID] = @fldAccessID ORDER BY " + OrderByTerm(strOrderBy)

            Using cmdSql = New SqlCommand(strSqlString, scConnection, stTransaction)
                cmdSql.CommandTimeout = 30
                ' AddWithValue infers smallint from the Short and bigint from the Long.
                cmdSql.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
                cmdSql.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    dtOperatorAccess = New clsDtOperatorAccess
                    daAdapter.Fill(dtOperatorAccess)
                End Using
            End Using
        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataTable: Error retrieving data from table ""OperatorAccess"": " + ex.Message, ex)

        End Try

        Return dtOperatorAccess

    End Function


    '''<summary>
    ''' Returns a clsDsOperatorAccess object filled with the data
    ''' retrieved from the table [OperatorAccess].
    '''</summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                       ByVal stTransaction As SqlTransaction) As clsDsOperatorAccess
        Dim dsOperatorAccess As clsDsOperatorAccess
        Try
            Dim strSqlString As String

            strSqlString = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " + _
                            "FROM [OperatorAccess]"

            Using cmdSql = New SqlCommand(strSqlString, scConnection, stTransaction)
                cmdSql.CommandTimeout = 30
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    ' A new data set is created on every call; an empty table yields a data set
                    ' whose OperatorAccess table has no rows.
                    dsOperatorAccess = New clsDsOperatorAccess
                    ' Naming the source table maps the rows onto the data set table called
                    ' OperatorAccess. Fill creates a new table of that name only when the data set
                    ' has none.
                    daAdapter.Fill(dsOperatorAccess, "OperatorAccess")
                End Using
            End Using
        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataSet: Error retrieving data from table ""OperatorAccess"": " + ex.Message, ex)

        End Try

        Return dsOperatorAccess

    End Function


    '''<summary>
    ''' Returns a clsDsOperatorAccess object filled with the data
    ''' retrieved from the table [OperatorAccess], sorted as specified.
    '''</summary>
    '''<param name="strOrderBy">String expression to sort the returned rows. E.g. "Name DESC, Price ASC"</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                              ByVal scConnection As SqlConnection, _
                                              ByVal stTransaction As SqlTransaction) As clsDsOperatorAccess
        Dim dsOperatorAccess As clsDsOperatorAccess
        Try
            Dim strSqlString As String

            strSqlString = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " + _
                "FROM [OperatorAccess] ORDER BY " + OrderByTerm(strOrderBy)

            Using cmdSql = New SqlCommand(strSqlString, scConnection, stTransaction)
                cmdSql.CommandTimeout = 30
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    dsOperatorAccess = New clsDsOperatorAccess
                    ' Same source table name as GetDataSet, so sorted rows land in the same
                    ' OperatorAccess table.
                    daAdapter.Fill(dsOperatorAccess, "OperatorAccess")
                End Using
            End Using
        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataSet: Error retrieving data from table ""OperatorAccess"": " + ex.Message, ex)

        End Try

        Return dsOperatorAccess

    End Function


    '''<summary>
    ''' Returns a clsDsOperatorAccess object filled with the data retrieved
    ''' from the table [OperatorAccess] using the specified parameters.
    ''' Parameters that are added to the predicate use = operator.
    '''<param name="aspParams">An array of SqlParameter objects used to filter the data returned.</param>
    '''</summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                       ByVal stTransaction As SqlTransaction, _
                                       ByVal ParamArray aspParams() As SqlParameter _
                                       ) As clsDsOperatorAccess
        ' Assigned only inside the Try; each Catch path throws, so an unset value is never
        ' returned.
        Dim dsOperatorAccess As clsDsOperatorAccess
        Try
            Dim strSqlString As String
            Dim lstPredicate As List(Of String) = New List(Of String)
            Dim prmParameter As SqlParameter

            strSqlString = "SELECT " + _
                           "[fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " + _
                           "FROM [OperatorAccess]"

            For Each prmParameter In aspParams
                If Not (prmParameter.ParameterName.StartsWith("@")) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + prmParameter.ParameterName)

                lstPredicate.Add("[" + (prmParameter.ParameterName.Trim("@"c)) + "] = " + prmParameter.ParameterName)
            Next
            If lstPredicate.Count > 0 Then _
                strSqlString += " WHERE " + Join(lstPredicate.ToArray, " AND ")

            Using cmdSql = New SqlCommand(strSqlString, scConnection, stTransaction)
                cmdSql.CommandTimeout = 30
                cmdSql.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    dsOperatorAccess = New clsDsOperatorAccess
                    ' The rows go into the data set table named OperatorAccess, filtered by the
                    ' same AND-joined equality predicates as GetDataTable.
                    daAdapter.Fill(dsOperatorAccess, "OperatorAccess")
                End Using
            End Using
        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataSet: Error retrieving data from table ""OperatorAccess"": " + ex.Message, ex)

        End Try

        Return dsOperatorAccess

    End Function

    '''<summary>
    ''' Returns a clsDsOperatorAccess object filled with the data retrieved
    ''' from the table [OperatorAccess] using the specified parameters, sorted as specified.
    ''' Parameters that are added to the predicate use = operator.
    '''<param name="strOrderBy">String expression to sort the returned rows. E.g. "Name DESC, Price ASC"</param>
    '''<param name="aspParams">An array of SqlParameter objects used to filter the data returned.</param>
    '''</summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                              ByVal scConnection As SqlConnection, _
                                              ByVal stTransaction As SqlTransaction, _
                                              ByVal ParamArray aspParams() As SqlParameter _
                                              ) As clsDsOperatorAccess
        Dim dsOperatorAccess As clsDsOperatorAccess
        Try
            Dim strSqlString As String
            Dim lstPredicate As List(Of String) = New List(Of String)
            Dim prmParameter As SqlParameter

            strSqlString = "SELECT " + _
                           "[fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " + _
                           "FROM [OperatorAccess]"

            For Each prmParameter In aspParams
                If Not (prmParameter.ParameterName.StartsWith("@")) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + prmParameter.ParameterName)

                lstPredicate.Add("[" + (prmParameter.ParameterName.Trim("@"c)) + "] = " + prmParameter.ParameterName)
            Next
            If lstPredicate.Count > 0 Then _
                strSqlString += " WHERE " + Join(lstPredicate.ToArray, " AND ")

            strSqlString += " ORDER BY " + OrderByTerm(strOrderBy)

            Using cmdSql = New SqlCommand(strSqlString, scConnection, stTransaction)
                cmdSql.CommandTimeout = 30
                cmdSql.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    dsOperatorAccess = New clsDsOperatorAccess
                    ' The rows are filled into the OperatorAccess table in the order the ORDER BY
                    ' produced.
                    daAdapter.Fill(dsOperatorAccess, "OperatorAccess")
                End Using
            End Using
        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataSet: Error retrieving data from table ""OperatorAccess"": " + ex.Message, ex)

        End Try

        Return dsOperatorAccess

    End Function
#End Region

End Class
