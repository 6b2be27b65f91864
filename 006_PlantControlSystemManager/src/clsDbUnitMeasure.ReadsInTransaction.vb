Option Strict On
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Partial Friend NotInheritable Class clsDbUnitMeasure

    '---------------------------------------------------------------------
    ''' <summary>Gets records from the UnitMeasure database table and places them in a new UnitMeasure DataTable object.</summary>
    ''' <param name="strOrderBy">Order by to effect the order of the records returned.</param>
    ''' <param name="scConnection">SqlConnection object to the database</param>
    ''' <param name="stTransaction">SqlTransaction object. Use Null/Nothing if not in a transaction.</param>
    ''' <returns>clsDtUnitMeasure object filled with the data from the database</returns>
    ''' <remarks>No filtering is available from this function. This function 
    ''' is used to get an entire table's worth of data. For filtering, 
    ''' please use the overloaded GetDataTable function that takes column 
    ''' names and the data for that field to search the table by for records.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String,
                                            ByVal scConnection As SqlConnection,
                                            ByVal stTransaction As SqlTransaction) As clsDtUnitMeasure
        Try
            ' The pattern admits only column names, each with an optional ASC or DESC. So
            ' "[fldUnitMeasureActive] DESC, fldUnitMeasure" passes, and text containing quotes,
            ' semicolons, parentheses or dashes is rejected before it reaches the SQL. An empty
            ' string passes and leaves the rows unsorted. A Nothing argument makes Regex.IsMatch
            ' throw, and the general catch below wraps that exception.
            If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' This is thrown inside the Try, so callers receive it as the InnerException of
                ' the ApplicationException built in the general catch, not as the outer exception.
                Throw New ApplicationException("Invalid characters in order by clause. Order by: " & strOrderBy)
            End If
            ' The sort text is concatenated into the statement, not parameterized. The character
            ' check above is the only gate on it and must stay ahead of this line.
            Dim strSql As String = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure] ORDER BY " &
                OrderByTerm(strOrderBy)
            Using scmdSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' The thirty seconds covers the whole Fill. When it runs out, a SqlException is
                ' raised and then wrapped by the general catch.
                scmdSqlCommand.CommandTimeout = 30
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmdSqlCommand)
                    Dim dtData As New clsDtUnitMeasure
                    ' Fill opens the connection if it is closed and closes it again afterwards; an
                    ' already open connection is left open. If the connection has a pending local
                    ' transaction, stTransaction must be that transaction or the command is
                    ' refused. When no row matches, the result is an empty table, never Nothing.
                    sdaSqlDataAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch ThreadEx As Threading.ThreadAbortException
            ' This clause is caught ahead of the general handler so a thread abort passes through
            ' unwrapped. It must stay the first Catch.
            Throw
        Catch Ex As Exception
            ' Every other failure, including the validation exceptions above, is rethrown as an
            ' ApplicationException that keeps the original as InnerException.
            Throw New ApplicationException("clsDbUnitMeasure.GetDataTable: Error retrieving data from table " &
                """UnitMeasure"": " & Ex.Message, Ex)
        End Try

    End Function 'GetDataTableSort

    '---------------------------------------------------------------------
    ''' <summary>Gets records from the UnitMeasure database table based on a list of 
    ''' supplied SqlParameter objects and places them in a new UnitMeasure DataTable object.</summary>
    ''' <param name="scConnection">SqlConnection object to the database</param>
    ''' <param name="stTransaction">SqlTransaction object. Use Null/Nothing if not in a transaction.</param>
    ''' <param name="aspParams">SqlParameter[] object containing the SqlParameter 
    ''' list that will filter the records (and columns) to be put in the DataTable.</param>
    ''' <returns>clsDtUnitMeasure object filled with the data from the database</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection,
                                        ByVal stTransaction As SqlTransaction,
                                        ByVal ParamArray aspParams As SqlParameter()) As clsDtUnitMeasure
        ' Each parameter both filters and binds, and its name without the '@' is used as the
        ' column name. For example, "@fldUnitMeasureActive" with value True produces "WHERE
        ' [fldUnitMeasureActive] = @fldUnitMeasureActive". With no parameters no WHERE clause is
        ' added and the whole table is returned.
        Try
            Dim lstSqlParamsString As New List(Of String)
            Dim strSqlString As String

            strSqlString = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure]"
            For Each sqlParam As SqlParameter In aspParams
                ' A name without the leading '@' would not match a SQL variable in the statement,
                ' so it is rejected before any SQL is built.
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " &
                        sqlParam.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name, leaving only the column name inside
                ' the brackets.
                lstSqlParamsString.Add("[" & sqlParam.ParameterName.Trim(New Char() {CChar("@")}) &
                                            "] = " & sqlParam.ParameterName)
            Next sqlParam
            If lstSqlParamsString.Count > 0 Then
                ' Several parameters are joined with AND, so a row must satisfy all of them.
                ' "@fldUnitMeasure" plus "@fldUnitMeasureActive" gives "WHERE [fldUnitMeasure] =
                ' @fldUnitMeasure AND [fldUnitMeasureActive] = @fldUnitMeasureActive".
                strSqlString &= " WHERE " & Join(lstSqlParamsString.ToArray, " AND ")
            End If

            Using scmdSqlCommand As New SqlCommand(strSqlString,
                                                   scConnection,
                                                   stTransaction)
                scmdSqlCommand.CommandTimeout = 30
                ' The caller's SqlParameter objects are attached to this command and are not
                ' removed afterwards. A SqlParameter already held by another command's collection
                ' is refused, so each call needs fresh instances. A parameter whose Value is
                ' DBNull compares with "=", which matches no rows under default NULL semantics.
                scmdSqlCommand.Parameters.AddRange(aspParams)
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmdSqlCommand)
                    Dim dtData As New clsDtUnitMeasure

                    sdaSqlDataAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch ThreadEx As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataTable: Error retrieving data from table " &
                """UnitMeasure"": " & Ex.Message, Ex)
        End Try

    End Function 'GetDataTable

    '---------------------------------------------------------------------
    ''' <summary>Gets records from the UnitMeasure database table based on a list of 
    ''' supplied SqlParameter objects and places them in a new UnitMeasure DataTable object.</summary>
    ''' <param name="strOrderBy">Order by to effect the order of the records returned.</param>
    ''' <param name="scConnection">SqlConnection object to the database</param>
    ''' <param name="stTransaction">SqlTransaction object. Use Null/Nothing if not in a transaction.</param>
    ''' <param name="aspParams">SqlParameter[] object containing the SqlParameter 
    ''' list that will filter the records (and columns) to be put in the DataTable.</param>
    ''' <returns>clsDtUnitMeasure object filled with the data from the database</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String,
                                            ByVal scConnection As SqlConnection,
                                            ByVal stTransaction As SqlTransaction,
                                            ByVal ParamArray aspParams As SqlParameter()) As clsDtUnitMeasure
        ' Filters are built exactly as in GetDataTable, then an ORDER BY is appended. SQL requires
        ' ORDER BY after WHERE, so the sort text has to be added last.
        Try
            Dim lstSqlParamsString As New List(Of String)
            Dim strSqlString As String

            strSqlString = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure]"
            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " &
                        sqlParam.ParameterName)
                End If
                lstSqlParamsString.Add("[" & sqlParam.ParameterName.Trim(New Char() {CChar("@")}) &
                                            "] = " & sqlParam.ParameterName)
            Next sqlParam
            If lstSqlParamsString.Count > 0 Then
                strSqlString &= " WHERE " & Join(lstSqlParamsString.ToArray, " AND ")
            End If
            ' This check runs after the WHERE text is built but before anything reaches the
            ' server, using the same character rule as the unfiltered sort overload.
            If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid characters in order by clause. Order by: " & strOrderBy)
            End If
            ' The sort text is concatenated, so the check above must stay before this line.
            strSqlString &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmdSqlCommand As New SqlCommand(strSqlString,
                                                   scConnection,
                                                   stTransaction)
                scmdSqlCommand.CommandTimeout = 30
                ' The same rule on parameter instances applies as in GetDataTable: they stay
                ' attached to this command.
                scmdSqlCommand.Parameters.AddRange(aspParams)
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmdSqlCommand)
                    Dim dtData As New clsDtUnitMeasure

                    sdaSqlDataAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch ThreadEx As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataTable: Error retrieving data from table " &
                """UnitMeasure"": " & Ex.Message, Ex)
        End Try

    End Function 'GetDataTableSort

    '---------------------------------------------------------------------
    ''' <summary>Gets records from the UnitMeasure database table based on a list of 
    ''' supplied SqlParameter objects using the LIKE operator in a SQL SELECT 
    ''' statement and places them in a new UnitMeasure DataTable object.</summary>
    ''' <param name="scConnection">SqlConnection object to the database</param>
    ''' <param name="stTransaction">SqlTransaction object. Use Null/Nothing if not in a transaction.</param>
    ''' <param name="aspParams">SqlParameter[] object containing the SqlParameter 
    ''' list that will filter the records (and columns) to be put in the DataTable.</param>
    ''' <returns>clsDtUnitMeasure object filled with the data from the database</returns>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection,
                                            ByVal stTransaction As SqlTransaction,
                                            ByVal ParamArray aspParams As SqlParameter()) As clsDtUnitMeasure
        ' Parameters whose Value is a String are matched with LIKE, and all others with "=". The
        ' caller supplies any wildcards. "@fldUnitMeasure" set to "kg%" matches every unit
        ' starting with "kg", while "kg" with no wildcard behaves much like an equality test.
        Try
            Dim lstSqlParamsString As New List(Of String)
            Dim strSqlString As String

            strSqlString = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure]"
            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " &
                        sqlParam.ParameterName)
                End If
                ' The branch tests the runtime type of Value, not SqlDbType. A Nothing or DBNull
                ' value, or a SqlString, takes the "=" branch. For string values, %, _ and [ are
                ' pattern characters, so a literal one must be escaped by the caller.
                If TypeOf sqlParam.Value Is String Then
                    lstSqlParamsString.Add("[" & sqlParam.ParameterName.Trim(New Char() {CChar("@")}) &
                                                "] LIKE " & sqlParam.ParameterName)
                Else
                    lstSqlParamsString.Add("[" & sqlParam.ParameterName.Trim(New Char() {CChar("@")}) &
                                                "] = " & sqlParam.ParameterName)
                End If
            Next sqlParam
            If lstSqlParamsString.Count > 0 Then
                strSqlString &= " WHERE " & Join(lstSqlParamsString.ToArray, " AND ")
            End If

            Using scmdSqlCommand As New SqlCommand(strSqlString,
                                                   scConnection,
                                                   stTransaction)
                scmdSqlCommand.CommandTimeout = 30
                ' As in GetDataTable, these parameter objects stay attached to this command.
                scmdSqlCommand.Parameters.AddRange(aspParams)
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmdSqlCommand)
                    Dim dtData As New clsDtUnitMeasure

                    sdaSqlDataAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch ThreadEx As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataTable: Error retrieving data from table " &
                """UnitMeasure"": " & Ex.Message, Ex)
        End Try

    End Function 'GetDataTableLike

    '---------------------------------------------------------------------
    ''' <summary>Gets records from the UnitMeasure database table based on a list of 
    ''' supplied SqlParameter objects using the LIKE operator in a SQL SELECT 
    ''' statement and places them in a new UnitMeasure DataTable object.</summary>
    ''' <param name="strOrderBy">Order by to effect the order of the records returned.</param>
    ''' <param name="scConnection">SqlConnection object to the database</param>
    ''' <param name="stTransaction">SqlTransaction object. Use Null/Nothing if not in a transaction.</param>
    ''' <param name="aspParams">SqlParameter[] object containing the SqlParameter 
    ''' list that will filter the records (and columns) to be put in the DataTable.</param>
    ''' <returns>clsDtUnitMeasure object filled with the data from the database</returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String,
                                                ByVal scConnection As SqlConnection,
                                                ByVal stTransaction As SqlTransaction,
                                                ByVal ParamArray aspParams As SqlParameter()) As clsDtUnitMeasure
        ' This combines the LIKE filter of GetDataTableLike with an ORDER BY appended after the
        ' WHERE clause.
        Try
            Dim lstSqlParamsString As New List(Of String)
            Dim strSqlString As String

            strSqlString = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure]"
            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " &
                        sqlParam.ParameterName)
                End If
                ' The choice between LIKE and "=" depends on the runtime type of Value. Only a
                ' String value gets LIKE, and its wildcards come from the caller.
                If TypeOf sqlParam.Value Is String Then
                    lstSqlParamsString.Add("[" & sqlParam.ParameterName.Trim(New Char() {CChar("@")}) &
                                                "] LIKE " & sqlParam.ParameterName)
                Else
                    lstSqlParamsString.Add("[" & sqlParam.ParameterName.Trim(New Char() {CChar("@")}) &
                                                "] = " & sqlParam.ParameterName)
                End If
            Next sqlParam
            If lstSqlParamsString.Count > 0 Then
                strSqlString &= " WHERE " & Join(lstSqlParamsString.ToArray, " AND ")
            End If
            ' The sort text is validated before it is concatenated below, with the same character
            ' rule as the other sort overloads; an empty string still passes.
            If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid characters in order by clause. Order by: " & strOrderBy)
            End If
            strSqlString &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmdSqlCommand As New SqlCommand(strSqlString,
                                                   scConnection,
                                                   stTransaction)
                scmdSqlCommand.CommandTimeout = 30
                scmdSqlCommand.Parameters.AddRange(aspParams)
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmdSqlCommand)
                    Dim dtData As New clsDtUnitMeasure

                    sdaSqlDataAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch ThreadEx As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataTable: Error retrieving data from table " &
                """UnitMeasure"": " & Ex.Message, Ex)
        End Try

    End Function 'GetDataTableLikeSort

    '---------------------------------------------------------------------
    ''' <summary>Gets records from the UnitMeasure database table by a UnitMeasure 
    ''' and places them in a new UnitMeasure DataTable object.</summary>
    ''' <param name="scConnection">SqlConnection object to the database</param>
    ''' <param name="stTransaction">SqlTransaction object. Use Null/Nothing if not in a transaction.</param>
    ''' <param name="strfldUnitMeasure">A String containing the fldUnitMeasure 
    ''' to filter the records (and columns) by when populating the DataTable.</param>
    ''' <returns>clsDtUnitMeasure object filled with the data from the database</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection,
                                        ByVal stTransaction As SqlTransaction,
                                        ByVal strfldUnitMeasure As String) As clsDtUnitMeasure
        ' This returns rows whose fldUnitMeasure equals the given text under the column's
        ' collation. The result can hold zero rows, and nothing here limits it to one.
        Try
            Dim strSql As String = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure] WHERE " &
                "[fldUnitMeasure] = @fldUnitMeasure"
            Using scmdSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmdSqlCommand.CommandTimeout = 30
                ' AddWithValue types the parameter from the String as NVarChar. A Nothing argument
                ' leaves the parameter without a value, which SQL Server reports as not supplied.
                ' That error arrives wrapped in ApplicationException.
                scmdSqlCommand.Parameters.AddWithValue("@fldUnitMeasure", strfldUnitMeasure)
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmdSqlCommand)
                    Dim dtData As New clsDtUnitMeasure
                    sdaSqlDataAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch ThreadEx As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataTable: Error retrieving data from table " &
                """UnitMeasure"": " & Ex.Message, Ex)
        End Try

    End Function 'GetDataTable

    '---------------------------------------------------------------------
    ''' <summary>Gets records from the UnitMeasure database table by a UnitMeasure 
    ''' and places them in a new UnitMeasure DataTable object.</summary>
    ''' <param name="strOrderBy">Order by to effect the order of the records returned.</param>
    ''' <param name="scConnection">SqlConnection object to the database</param>
    ''' <param name="stTransaction">SqlTransaction object. Use Null/Nothing if not in a transaction.</param>
    ''' <param name="strfldUnitMeasure">A String containing the fldUnitMeasure 
    ''' to filter the records (and columns) by when populating the DataTable.</param>
    ''' <returns>clsDtUnitMeasure object filled with the data from the database</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String,
                                            ByVal scConnection As SqlConnection,
                                            ByVal stTransaction As SqlTransaction,
                                            ByVal strfldUnitMeasure As String) As clsDtUnitMeasure
        Try
            ' The sort text is checked before the statement is built because it is concatenated
            ' after the fixed WHERE clause.
            If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid characters in order by clause. Order by: " & strOrderBy)
            End If
            ' The key stays parameterized; only the ORDER BY text is spliced in.
            Dim strSql As String = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure] WHERE " &
                "[fldUnitMeasure] = @fldUnitMeasure ORDER BY " & OrderByTerm(strOrderBy)
            Using scmdSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmdSqlCommand.CommandTimeout = 30
                ' A Nothing key fails at execution as in the unsorted overload, because the
                ' parameter is treated as not supplied.
                scmdSqlCommand.Parameters.AddWithValue("@fldUnitMeasure", strfldUnitMeasure)
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmdSqlCommand)
                    Dim dtData As New clsDtUnitMeasure
                    sdaSqlDataAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch ThreadEx As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataTable: Error retrieving data from table " &
                """UnitMeasure"": " & Ex.Message, Ex)
        End Try

    End Function 'GetDataTableSort

    '---------------------------------------------------------------------
    ''' <summary>Gets records from the UnitMeasure database table with no
    ''' filter on which records are retrieved. This has the effect of retrieving 
    ''' the entire table. It is recommended that some kind of filter be used 
    ''' with one of the other, overloaded, versions of GetDataSet.</summary>
    ''' <param name="scConnection">SqlConnection object to the database</param>
    ''' <param name="stTransaction">SqlTransaction object. Use Null/Nothing if not in a transaction.</param>
    ''' <returns>clsDsUnitMeasure object filled with the data from the database</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection,
                                      ByVal stTransaction As SqlTransaction) As clsDsUnitMeasure
        ' There is no WHERE clause, so the whole table is read and the result grows with the
        ' table.
        Try
            Dim strSql As String = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure]"
            Using scmdSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmdSqlCommand.CommandTimeout = 30
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmdSqlCommand)
                    Dim dsData As New clsDsUnitMeasure

                    ' Rows load into the DataSet table named "UnitMeasure". If the DataSet has no
                    ' table of that name, Fill adds a new untyped one instead, so this name has to
                    ' match the typed table's name.
                    sdaSqlDataAdapter.Fill(dsData, "UnitMeasure")
                    Return dsData
                End Using
            End Using
        Catch ThreadEx As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataSet: Error retrieving data from table " &
                """UnitMeasure"": " & Ex.Message, Ex)
        End Try

    End Function 'GetDataSet

    '---------------------------------------------------------------------
    ''' <summary>Gets records from the UnitMeasure database table with no
    ''' filter on which records are retrieved. This has the effect of retrieving 
    ''' the entire table. It is recommended that some kind of filter be used 
    ''' with one of the other, overloaded, versions of GetDataSet.</summary>
    ''' <param name="strOrderBy">Order by to effect the order of the records returned.</param>
    ''' <param name="scConnection">SqlConnection object to the database</param>
    ''' <param name="stTransaction">SqlTransaction object. Use Null/Nothing if not in a transaction.</param>
    ''' <returns>clsDsUnitMeasure object filled with the data from the database</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String,
                                          ByVal scConnection As SqlConnection,
                                          ByVal stTransaction As SqlTransaction) As clsDsUnitMeasure
        Try
            ' This uses the same character rule as the DataTable sort overloads. The check is
            ' inside the Try, so a rejection surfaces as the InnerException of the wrapper.
            If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid characters in order by clause. Order by: " & strOrderBy)
            End If
            Dim strSql As String = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure] ORDER BY " &
                OrderByTerm(strOrderBy)
            Using scmdSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmdSqlCommand.CommandTimeout = 30
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmdSqlCommand)
                    Dim dsData As New clsDsUnitMeasure

                    ' The target table name has to match the typed DataSet table, as in
                    ' GetDataSet.
                    sdaSqlDataAdapter.Fill(dsData, "UnitMeasure")
                    Return dsData
                End Using
            End Using
        Catch ThreadEx As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataSet: Error retrieving data from table " &
                """UnitMeasure"": " & Ex.Message, Ex)
        End Try

    End Function 'GetDataSetSort

    '---------------------------------------------------------------------
    ''' <summary>Gets records from the UnitMeasure database table based on a list of 
    ''' supplied SqlParameter objects and places them in a new UnitMeasure DataSet object.</summary>
    ''' <param name="scConnection">SqlConnection object to the database</param>
    ''' <param name="stTransaction">SqlTransaction object. Use Null/Nothing if not in a transaction.</param>
    ''' <param name="aspParams">SqlParameter[] object containing the SqlParameter 
    ''' list that will filter the records (and columns) to be put in the DataSet.</param>
    ''' <returns>clsDsUnitMeasure object filled with the data from the database</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection,
                                      ByVal stTransaction As SqlTransaction,
                                      ByVal ParamArray aspParams As SqlParameter()) As clsDsUnitMeasure
        ' The filter is built as in the DataTable version. Each parameter name without '@' names
        ' the column, and zero parameters return the whole table.
        Try
            Dim lstSqlParamsString As New List(Of String)
            Dim strSqlString As String

            strSqlString = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure]"
            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " &
                        sqlParam.ParameterName)
                End If
                lstSqlParamsString.Add("[" & sqlParam.ParameterName.Trim(New Char() {CChar("@")}) &
                                            "] = " & sqlParam.ParameterName)
            Next sqlParam
            If lstSqlParamsString.Count > 0 Then
                strSqlString &= " WHERE " & Join(lstSqlParamsString.ToArray, " AND ")
            End If

            Using scmdSqlCommand As New SqlCommand(strSqlString,
                                                   scConnection,
                                                   stTransaction)
                scmdSqlCommand.CommandTimeout = 30
                scmdSqlCommand.Parameters.AddRange(aspParams)
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmdSqlCommand)
                    Dim dsData As New clsDsUnitMeasure

                    ' The rows go into the "UnitMeasure" table of the typed DataSet. A query with
                    ' no match leaves that table empty.
                    sdaSqlDataAdapter.Fill(dsData, "UnitMeasure")
                    Return dsData
                End Using
            End Using
        Catch ThreadEx As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataSet: Error retrieving data from table " &
                """UnitMeasure"": " & Ex.Message, Ex)
        End Try

    End Function 'GetDataSet

    '---------------------------------------------------------------------
    ''' <summary>Gets records from the UnitMeasure database table based on a list of 
    ''' supplied SqlParameter objects and places them in a new UnitMeasure DataSet object.</summary>
    ''' <param name="strOrderBy">Order by to effect the order of the records returned.</param>
    ''' <param name="scConnection">SqlConnection object to the database</param>
    ''' <param name="stTransaction">SqlTransaction object. Use Null/Nothing if not in a transaction.</param>
    ''' <param name="aspParams">SqlParameter[] object containing the SqlParameter 
    ''' list that will filter the records (and columns) to be put in the DataSet.</param>
    ''' <returns>clsDsUnitMeasure object filled with the data from the database</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String,
                                          ByVal scConnection As SqlConnection,
                                          ByVal stTransaction As SqlTransaction,
                                          ByVal ParamArray aspParams As SqlParameter()) As clsDsUnitMeasure
        ' The filters come first and the ORDER BY is appended last, because SQL requires that
        ' order.
        Try
            Dim lstSqlParamsString As New List(Of String)
            Dim strSqlString As String

            strSqlString = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure]"
            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " &
                        sqlParam.ParameterName)
                End If
                lstSqlParamsString.Add("[" & sqlParam.ParameterName.Trim(New Char() {CChar("@")}) &
                                            "] = " & sqlParam.ParameterName)
            Next sqlParam
            If lstSqlParamsString.Count > 0 Then
                strSqlString &= " WHERE " & Join(lstSqlParamsString.ToArray, " AND ")
            End If
            ' The sort text is checked only after the WHERE clause is built but before the command
            ' is created.
            If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid characters in order by clause. Order by: " & strOrderBy)
            End If
            strSqlString &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmdSqlCommand As New SqlCommand(strSqlString,
                                                   scConnection,
                                                   stTransaction)
                scmdSqlCommand.CommandTimeout = 30
                scmdSqlCommand.Parameters.AddRange(aspParams)
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmdSqlCommand)
                    Dim dsData As New clsDsUnitMeasure

                    ' The parameters in aspParams stay attached to this command, so the same
                    ' instances cannot be reused in another command.
                    sdaSqlDataAdapter.Fill(dsData, "UnitMeasure")
                    Return dsData
                End Using
            End Using
        Catch ThreadEx As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataSet: Error retrieving data from table " &
                """UnitMeasure"": " & Ex.Message, Ex)
        End Try

    End Function 'GetDataSetSort

    '---------------------------------------------------------------------
    ''' <summary>Gets records from the UnitMeasure database table based on a list of 
    ''' supplied SqlParameter objects using the LIKE operator in a SQL SELECT 
    ''' statement and places them in a new UnitMeasure DataSet object.</summary>
    ''' <param name="scConnection">SqlConnection object to the database</param>
    ''' <param name="stTransaction">SqlTransaction object. Use Null/Nothing if not in a transaction.</param>
    ''' <param name="aspParams">SqlParameter[] object containing the SqlParameter 
    ''' list that will filter the records (and columns) to be put in the DataSet.</param>
    ''' <returns>clsDsUnitMeasure object filled with the data from the database</returns>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection,
                                          ByVal stTransaction As SqlTransaction,
                                          ByVal ParamArray aspParams As SqlParameter()) As clsDsUnitMeasure
        ' String values get LIKE with caller-supplied wildcards; other values, including DBNull
        ' and Nothing, get "=".
        Try
            Dim lstSqlParamsString As New List(Of String)
            Dim strSqlString As String

            strSqlString = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure]"
            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " &
                        sqlParam.ParameterName)
                End If
                ' The type test is on Value at call time, so setting SqlDbType alone does not
                ' switch a parameter to LIKE.
                If TypeOf sqlParam.Value Is String Then
                    lstSqlParamsString.Add("[" & sqlParam.ParameterName.Trim(New Char() {CChar("@")}) &
                                                "] LIKE " & sqlParam.ParameterName)
                Else
                    lstSqlParamsString.Add("[" & sqlParam.ParameterName.Trim(New Char() {CChar("@")}) &
                                                "] = " & sqlParam.ParameterName)
                End If
            Next sqlParam
            If lstSqlParamsString.Count > 0 Then
                strSqlString &= " WHERE " & Join(lstSqlParamsString.ToArray, " AND ")
            End If

            Using scmdSqlCommand As New SqlCommand(strSqlString,
                                                   scConnection,
                                                   stTransaction)
                scmdSqlCommand.CommandTimeout = 30
                scmdSqlCommand.Parameters.AddRange(aspParams)
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmdSqlCommand)
                    Dim dsData As New clsDsUnitMeasure

                    ' Loading into the named "UnitMeasure" table keeps the rows in the typed
                    ' table.
                    sdaSqlDataAdapter.Fill(dsData, "UnitMeasure")
                    Return dsData
                End Using
            End Using
        Catch ThreadEx As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataSet: Error retrieving data from table " &
                """UnitMeasure"": " & Ex.Message, Ex)
        End Try

    End Function 'GetDataSetLike

    '---------------------------------------------------------------------
    ''' <summary>Gets records from the UnitMeasure database table based on a list of 
    ''' supplied SqlParameter objects using the LIKE operator in a SQL SELECT 
    ''' statement and places them in a new UnitMeasure DataSet object.</summary>
    ''' <param name="strOrderBy">Order by to effect the order of the records returned.</param>
    ''' <param name="scConnection">SqlConnection object to the database</param>
    ''' <param name="stTransaction">SqlTransaction object. Use Null/Nothing if not in a transaction.</param>
    ''' <param name="aspParams">SqlParameter[] object containing the SqlParameter 
    ''' list that will filter the records (and columns) to be put in the DataSet.</param>
    ''' <returns>clsDsUnitMeasure object filled with the data from the database</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String,
                                              ByVal scConnection As SqlConnection,
                                              ByVal stTransaction As SqlTransaction,
                                              ByVal ParamArray aspParams As SqlParameter()) As clsDsUnitMeasure
        ' This combines the LIKE filter with an ORDER BY appended after the WHERE clause.
        Try
            Dim lstSqlParamsString As New List(Of String)
            Dim strSqlString As String

            strSqlString = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure]"
            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " &
                        sqlParam.ParameterName)
                End If
                ' Only a String Value produces LIKE. A value such as "%" matches every non-NULL
                ' entry in that column.
                If TypeOf sqlParam.Value Is String Then
                    lstSqlParamsString.Add("[" & sqlParam.ParameterName.Trim(New Char() {CChar("@")}) &
                                                "] LIKE " & sqlParam.ParameterName)
                Else
                    lstSqlParamsString.Add("[" & sqlParam.ParameterName.Trim(New Char() {CChar("@")}) &
                                                "] = " & sqlParam.ParameterName)
                End If
            Next sqlParam
            If lstSqlParamsString.Count > 0 Then
                strSqlString &= " WHERE " & Join(lstSqlParamsString.ToArray, " AND ")
            End If
            ' The sort text is concatenated below, so this check must stay ahead of it; an empty
            ' string passes the check.
            If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid characters in order by clause. Order by: " & strOrderBy)
            End If
            strSqlString &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmdSqlCommand As New SqlCommand(strSqlString,
                                                   scConnection,
                                                   stTransaction)
                scmdSqlCommand.CommandTimeout = 30
                scmdSqlCommand.Parameters.AddRange(aspParams)
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmdSqlCommand)
                    Dim dsData As New clsDsUnitMeasure

                    sdaSqlDataAdapter.Fill(dsData, "UnitMeasure")
                    Return dsData
                End Using
            End Using
        Catch ThreadEx As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataSet: Error retrieving data from table " &
                """UnitMeasure"": " & Ex.Message, Ex)
        End Try

    End Function 'GetDataSetLikeSort

    '---------------------------------------------------------------------
    ''' <summary>Gets records from the UnitMeasure database table by a UnitMeasure 
    ''' and places them in a new UnitMeasure DataSet object.</summary>
    ''' <param name="scConnection">SqlConnection object to the database</param>
    ''' <param name="stTransaction">SqlTransaction object. Use Null/Nothing if not in a transaction.</param>
    ''' <param name="strfldUnitMeasure">A String containing the fldUnitMeasure 
    ''' to filter the records (and columns) by when populating the DataSet.</param>
    ''' <returns>clsDsUnitMeasure object filled with the data from the database</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection,
                                      ByVal stTransaction As SqlTransaction,
                                      ByVal strfldUnitMeasure As String) As clsDsUnitMeasure
        ' The key is matched by exact equality under the column's collation. Zero rows is a normal
        ' result.
        Try
            Dim strSql As String = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure] WHERE " &
                "[fldUnitMeasure] = @fldUnitMeasure"
            Using scmdSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmdSqlCommand.CommandTimeout = 30
                ' A Nothing key leaves the parameter unsupplied and the query fails, wrapped in
                ' ApplicationException.
                scmdSqlCommand.Parameters.AddWithValue("@fldUnitMeasure", strfldUnitMeasure)
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmdSqlCommand)
                    Dim dsData As New clsDsUnitMeasure

                    sdaSqlDataAdapter.Fill(dsData, "UnitMeasure")
                    Return dsData
                End Using
            End Using
        Catch ThreadEx As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataSet: Error retrieving data from table " &
                """UnitMeasure"": " & Ex.Message, Ex)
        End Try

    End Function 'GetDataSet

    '---------------------------------------------------------------------
    ''' <summary>Gets records from the UnitMeasure database table by a UnitMeasure 
    ''' and places them in a new UnitMeasure DataSet object.</summary>
    ''' <param name="scConnection">SqlConnection object to the database</param>
    ''' <param name="stTransaction">SqlTransaction object. Use Null/Nothing if not in a transaction.</param>
    ''' <param name="strfldUnitMeasure">A String containing the fldUnitMeasure 
    ''' to filter the records (and columns) by when populating the DataSet.</param>
    ''' <returns>clsDsUnitMeasure object filled with the data from the database</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection,
                                     ByVal stTransaction As SqlTransaction,
                                     ByVal strfldUnitMeasure As String) As clsDsUnitMeasure
        ' This runs the same query and returns the same shape as the keyed GetDataSet overload;
        ' only the method name in the error text differs. The result can hold zero rows, so
        ' callers needing one record must check the row count.
        Try
            Dim strSql As String = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure] WHERE " &
                "[fldUnitMeasure] = @fldUnitMeasure"
            Using scmdSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmdSqlCommand.CommandTimeout = 30
                ' As elsewhere, the key is sent as an NVarChar parameter typed from the String.
                scmdSqlCommand.Parameters.AddWithValue("@fldUnitMeasure", strfldUnitMeasure)
                Using dsSqlDataAdp As New SqlDataAdapter(scmdSqlCommand)
                    Dim dsData As New clsDsUnitMeasure
                    ' The table name must match the typed DataSet table, or the rows land in a new
                    ' untyped table.
                    dsSqlDataAdp.Fill(dsData, "UnitMeasure")
                    Return dsData
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetRecord: Error retrieving data from table " &
                """UnitMeasure"": " & Ex.Message, Ex)
        End Try
    End Function 'GetRecord

    '---------------------------------------------------------------------
    ''' <summary>Gets records from the UnitMeasure database table based on a list of 
    ''' supplied SqlParameter objects and places them in a new UnitMeasure DataSet object.</summary>
    ''' <param name="scConnection">SqlConnection object to the database</param>
    ''' <param name="stTransaction">SqlTransaction object. Use Null/Nothing if not in a transaction.</param>
    ''' <param name="aspParams">SqlParameter[] object containing the SqlParameter 
    ''' list that will filter the records (and columns) to be put in the DataSet.</param>
    ''' <returns>clsDsUnitMeasure object filled with the data from the database</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection,
                                     ByVal stTransaction As SqlTransaction,
                                     ByVal ParamArray aspParams As SqlParameter()) As clsDsUnitMeasure
        ' This uses the same equality filter as the parameter GetDataSet overload. With no
        ' parameters it returns every row, not a single record.
        Try
            Dim lstSqlParamsString As New List(Of String)
            Dim strSqlString As String

            strSqlString = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure]"
            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " &
                        sqlParam.ParameterName)
                End If
                ' Trimming '@' from both ends turns the parameter name into the bracketed column
                ' name.
                lstSqlParamsString.Add("[" & sqlParam.ParameterName.Trim(New Char() {CChar("@")}) &
                                            "] = " & sqlParam.ParameterName)
            Next sqlParam
            If lstSqlParamsString.Count > 0 Then
                strSqlString &= " WHERE " & Join(lstSqlParamsString.ToArray, " AND ")
            End If

            Using scmdSqlCommand As New SqlCommand(strSqlString,
                                                   scConnection,
                                                   stTransaction)
                scmdSqlCommand.CommandTimeout = 30
                ' The parameters in aspParams stay attached to this command and are not removed
                ' afterwards.
                scmdSqlCommand.Parameters.AddRange(aspParams)
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmdSqlCommand)
                    Dim dsData As New clsDsUnitMeasure

                    sdaSqlDataAdapter.Fill(dsData, "UnitMeasure")
                    Return dsData
                End Using
            End Using
        Catch ThreadEx As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetRecord: Error retrieving data from table " &
                """UnitMeasure"": " & Ex.Message, Ex)
        End Try

    End Function 'GetRecord

End Class 'clsDbUnitMeasure
