' Reads the key/value rows of the Config table into the typed configuration DataTable or DataSet,
' with each method choosing its own filter, sort and connection handling. Most methods take the
' caller's open connection and transaction. Filtered variants either match a single fldConfigKey
' or turn each SqlParameter name into a column condition, using LIKE for string values in the Like
' variants. Every sort string passes through CheckOrderByClause before being appended after ORDER
' BY. Fill and FillSort differ from the rest: they open their own connection from the global
' connection string, run without a transaction and load into a data set the caller supplies. Every
' failure except a thread abort is rethrown as an ApplicationException that names the method and
' keeps the original as its inner exception.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsRalbetoDbConfig

#Region " Constructors "

#Region " Get DataTable "
    ''' <summary>
    ''' Returns the rows that match every supplied parameter, sorted by the caller's ORDER BY text.
    ''' A call with only the sort text, connection and transaction resolves to this overload rather
    ''' than the key overload below, and it returns all rows sorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtConfig

        ' Errors from building the SQL, from the ORDER BY check and from the database all reach
        ' the handlers below, so callers only ever see the thread abort or the wrapped
        ' ApplicationException.
        Try

            '
            ' Fill data table with selected records.
            '
            Dim strSql As String
            ' Collects one condition per parameter. These are joined only after the loop, so a
            ' single bad name rejects the whole call before any command is created.
            Dim sbWhere As New List(Of String)

            ' Only the two named columns are selected, so the returned table never receives other
            ' columns from Config.
            strSql = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            ' With a ParamArray, calling without parameters gives an empty array rather than
            ' Nothing, so the loop simply runs zero times.
            For Each spParam As SqlParameter In aspParams
                ' The same name is used both as the SQL placeholder and, without its '@', as the
                ' column name. A name such as "fldConfigKey" would produce an unbound identifier
                ' in place of a placeholder, so it is rejected here.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' For a parameter named "@fldConfigKey" this adds "[fldConfigKey] =
                ' @fldConfigKey". Only the name goes into the SQL text, and the value travels as a
                ' parameter. Trim strips '@' from both ends of the name.
                sbWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' When no parameters are given, no WHERE clause is added and every row of Config is
            ' read.
            If sbWhere.Count > 0 Then
                ' Every condition must hold. Two parameters @a and @b give " WHERE [a] = @a AND
                ' [b] = @b".
                strSql &= " WHERE " & Join(sbWhere.ToArray, " AND ")
            End If

            ' ORDER BY goes after the WHERE clause, as SQL requires. CheckOrderByClause throws for
            ' text that fails its pattern, so the command is never built with it.
            strSql &= " ORDER BY " & CheckOrderByClause(strOrderBy)

            ' The command runs on the caller's connection. If that connection has a pending
            ' transaction, SqlClient requires the command to carry that same transaction, which is
            ' why it is passed through.
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)

                ' Fifteen seconds, in place of the SqlCommand default of thirty.
                scmCommand.CommandTimeout = 15
                ' The caller's SqlParameter objects themselves are added. SqlClient rejects a
                ' parameter that already belongs to another command's collection.
                scmCommand.Parameters.AddRange(aspParams)

                ' SqlDataAdapter.Fill opens a closed connection and closes it again afterwards. A
                ' connection that is already open, as it must be when a transaction is in use, is
                ' left open.
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Fill data table.
                    GetDataTableSort = New clsRalbetoDtConfig
                    ' A fresh table is created before filling, so the result is an empty table
                    ' rather than Nothing when no rows match.
                    sdaAdapter.Fill(GetDataTableSort)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' A thread abort is rethrown unchanged so that it is not hidden inside the
            ' ApplicationException below.
            Throw

        Catch ex As Exception

            ' The database message is added to the text, and the original exception is kept as the
            ' inner exception for its stack and error number.
            Throw New ApplicationException("clsRalbetoDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Like GetDataTableSort with parameters, but string values are matched with LIKE, and no ORDER
    ''' BY is added, so row order is whatever the server returns.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtConfig

        Try

            '
            ' Fill data table with selected records.
            '
            Dim strSql As String
            Dim sbWhere As New List(Of String)

            strSql = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The operator depends on the runtime type of Value. For example, "@fldConfigKey"
                ' holding "Pump%" becomes "[fldConfigKey] LIKE @fldConfigKey" and matches every
                ' key starting with "Pump", so callers supply their own wildcards. A value of
                ' Nothing or DBNull is not a String and falls to "=".
                If TypeOf spParam.Value Is String Then
                    sbWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, such as numbers, are compared with plain equality.
                    sbWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If sbWhere.Count > 0 Then
                strSql &= " WHERE " & Join(sbWhere.ToArray, " AND ")
            End If

            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scmCommand.CommandTimeout = 15
                ' Wildcards stay inside the parameter value and are interpreted by LIKE on the
                ' server, not spliced into the SQL text.
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Fill data table.
                    GetDataTableLike = New clsRalbetoDtConfig
                    ' Filled into a new typed configuration table, so an unmatched pattern yields
                    ' an empty table.
                    sdaAdapter.Fill(GetDataTableLike)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Combines the Like filtering of GetDataTableLike with the ORDER BY handling of
    ''' GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtConfig

        Try

            '
            ' Fill data table with selected records.
            '
            Dim strSql As String
            Dim sbWhere As New List(Of String)

            strSql = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Example: parameter values "%Temp%" (String) and 3 (Integer) under two names
                ' produce one LIKE condition and one "=" condition, joined with AND.
                If TypeOf spParam.Value Is String Then
                    sbWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    sbWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If sbWhere.Count > 0 Then
                strSql &= " WHERE " & Join(sbWhere.ToArray, " AND ")
            End If

            ' Sorting is applied to the filtered set. An invalid sort string throws before the
            ' command is created, even when the parameters were valid.
            strSql &= " ORDER BY " & CheckOrderByClause(strOrderBy)

            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Fill data table.
                    GetDataTableLikeSort = New clsRalbetoDtConfig
                    ' Rows are returned in the order given by the checked ORDER BY term.
                    sdaAdapter.Fill(GetDataTableLikeSort)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & ex.Message, ex)

        End Try

    End Function


#End Region

#Region " Get DataTable (this is GetRecord) "

    ' This constructor is not generated for read-only data tables.

    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldConfigKey As String) As clsRalbetoDtConfig

        ' Looks up rows by one fldConfigKey value through a fixed query. There is no
        ' parameter-name handling, so no '@' check is needed.
        Try

            '
            ' Fill data table with selected records.
            ' 
            Dim strSql As String

            ' Load data series.
            strSql = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config] WHERE [fldConfigKey] = @fldConfigKey"

            ' The SQL text is constant here. The key reaches the server only as the @fldConfigKey
            ' parameter value.
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scmCommand.CommandTimeout = 15
                ' AddWithValue infers the parameter type from the String argument, which SqlClient
                ' sends as NVarChar.
                scmCommand.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Fill data table.
                    GetDataTable = New clsRalbetoDtConfig
                    ' A key that matches no row leaves the table empty rather than raising an
                    ' error.
                    sdaAdapter.Fill(GetDataTable)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & ex.Message, ex)

        End Try

    End Function
    ''' <summary>
    ''' Key lookup with the caller's sort. The string-typed last argument is what makes the compiler
    ''' choose this overload over the ParamArray GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldConfigKey As String) As clsRalbetoDtConfig

        Try

            '
            ' Fill data table with selected records.
            ' 
            Dim strSql As String

            ' Load data series.
            strSql = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config] WHERE [fldConfigKey] = @fldConfigKey ORDER BY " & CheckOrderByClause(strOrderBy)

            ' Uses the caller's connection and transaction, as the other lookups do.
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scmCommand.CommandTimeout = 15
                ' The key is still bound as a parameter. Only the checked ORDER BY text is
                ' concatenated into the SQL.
                scmCommand.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Fill data table.
                    GetDataTableSort = New clsRalbetoDtConfig
                    ' The result is a typed DataTable. The GetDataSet variants below return the
                    ' typed DataSet instead.
                    sdaAdapter.Fill(GetDataTableSort)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region " Get DataSet "

    ''' <summary>
    ''' Reads every row of Config. A call with only a connection and transaction binds here, because
    ''' Visual Basic prefers this fixed overload over the ParamArray one in expanded form.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsConfig

        Try

            '
            ' Fill data set with selected records.
            '
            Dim strSql As String

            ' Load data series.
            strSql = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            ' No parameters are added, since the query text has no placeholders.
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scmCommand.CommandTimeout = 15

                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Fill data set.
                    GetDataSet = New clsRalbetoDsConfig
                    ' Fills the table named "Config" inside the new typed data set. The adapter
                    ' creates a table with that name if the data set has none.
                    sdaAdapter.Fill(GetDataSet, "Config")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & ex.Message, ex)

        End Try

    End Function
    ''' <summary>
    ''' Unfiltered read of all rows, sorted by the checked caller text.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsConfig

        Try

            '
            ' Fill data set with selected records.
            '
            Dim strSql As String

            ' Load data series.
            strSql = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config] ORDER BY " & CheckOrderByClause(strOrderBy)

            ' The check has already run by this point, so an invalid sort string never reaches the
            ' connection.
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scmCommand.CommandTimeout = 15

                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Fill data set.
                    GetDataSetSort = New clsRalbetoDsConfig
                    ' Rows land in the "Config" table of the typed data set, in the checked sort
                    ' order.
                    sdaAdapter.Fill(GetDataSetSort, "Config")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Data-set counterpart of the equality filter. Each parameter name becomes a column condition,
    ''' and the conditions are joined with AND.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsConfig

        Try

            '
            ' Fill data set with selected records.
            '
            Dim strSql As String
            Dim sbWhere As New List(Of String)

            ' Load data series.
            strSql = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            For Each spParam As SqlParameter In aspParams
                ' Rejecting a name without '@' here keeps the placeholder and the derived column
                ' name in step, for the same reason as in the DataTable variants.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                sbWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If sbWhere.Count > 0 Then
                strSql &= " WHERE " & Join(sbWhere.ToArray, " AND ")
            End If

            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scmCommand.CommandTimeout = 15
                ' Parameter values are bound after the SQL text is complete. A name in the text
                ' that has no matching parameter would fail when the command runs.
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Fill data set.
                    GetDataSet = New clsRalbetoDsConfig
                    ' With no parameters the WHERE clause is omitted, and the "Config" table
                    ' receives every row.
                    sdaAdapter.Fill(GetDataSet, "Config")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Equality filter plus sort, returned as the typed data set.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsConfig

        Try

            '
            ' Fill data set with selected records.
            '
            Dim strSql As String
            Dim sbWhere As New List(Of String)

            ' Load data series.
            strSql = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                sbWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If sbWhere.Count > 0 Then
                strSql &= " WHERE " & Join(sbWhere.ToArray, " AND ")
            End If

            ' Built in the order SELECT, then WHERE, then ORDER BY, so the sort applies to the
            ' filtered rows.
            strSql &= " ORDER BY " & CheckOrderByClause(strOrderBy)

            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Fill data set.
                    GetDataSetSort = New clsRalbetoDsConfig
                    sdaAdapter.Fill(GetDataSetSort, "Config")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' String-valued parameters use LIKE and the others use "=", returned as the typed data set
    ''' without sorting.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsConfig

        Try

            '
            ' Fill data set with selected records.
            '
            Dim strSql As String
            Dim sbWhere As New List(Of String)

            ' Load data series.
            strSql = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The operator is chosen per parameter, so string and non-string filters can be
                ' mixed in one call.
                If TypeOf spParam.Value Is String Then
                    sbWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    sbWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If sbWhere.Count > 0 Then
                strSql &= " WHERE " & Join(sbWhere.ToArray, " AND ")
            End If

            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Fill data set.
                    GetDataSetLike = New clsRalbetoDsConfig
                    ' A pattern such as "%" matches every non-null key, so it returns the same
                    ' rows as the unfiltered read.
                    sdaAdapter.Fill(GetDataSetLike, "Config")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' The fullest variant: mixed LIKE and equality filtering, followed by the checked sort.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsConfig

        Try

            '
            ' Fill data set with selected records.
            '
            Dim strSql As String
            Dim sbWhere As New List(Of String)

            ' Load data series.
            strSql = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only the runtime type of Value matters, so a numeric value passed as a String is
                ' compared with LIKE, not "=".
                If TypeOf spParam.Value Is String Then
                    sbWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    sbWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If sbWhere.Count > 0 Then
                strSql &= " WHERE " & Join(sbWhere.ToArray, " AND ")
            End If

            strSql &= " ORDER BY " & CheckOrderByClause(strOrderBy)

            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Fill data set.
                    GetDataSetLikeSort = New clsRalbetoDsConfig
                    ' Rows are loaded into "Config" in the order given by the checked ORDER BY
                    ' term.
                    sdaAdapter.Fill(GetDataSetLikeSort, "Config")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region " Get DataSet (this is GetRecord) "

    ' This constructor is not generated for read-only data tables.

    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldConfigKey As String) As clsRalbetoDsConfig

        ' Key lookup returning the typed data set. A String third argument selects this overload
        ' over the ParamArray one.
        Try

            '
            ' Fill data set with selected records.
            ' 
            Dim strSql As String

            ' Load data series.
            strSql = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config] WHERE [fldConfigKey] = @fldConfigKey"

            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scmCommand.CommandTimeout = 15
                ' The key is bound as an NVarChar parameter, inferred from the String value,
                ' rather than placed in the SQL text.
                scmCommand.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Fill data set.
                    GetDataSet = New clsRalbetoDsConfig
                    ' An unknown key leaves the "Config" table empty.
                    sdaAdapter.Fill(GetDataSet, "Config")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Runs the same query as the key overload of GetDataSet and returns the same typed data set.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldConfigKey As String) As clsRalbetoDsConfig

        Try

            '
            ' Fill data set with selected records.
            ' 
            Dim strSql As String

            ' Load data series.
            strSql = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config] WHERE [fldConfigKey] = @fldConfigKey"

            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scmCommand.CommandTimeout = 15
                ' The caller's key is bound here and is never concatenated into the SQL.
                scmCommand.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Fill data set.
                    GetRecord = New clsRalbetoDsConfig
                    ' The caller receives the filled data set, and its "Config" table is empty
                    ' when the key is absent.
                    sdaAdapter.Fill(GetRecord, "Config")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbConfig.GetRecord: Error retrieving data from table ""Config"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Equality filter over any columns named by the parameters. A call with no parameters binds
    ''' here and reads every row, since this is the only applicable GetRecord overload.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsConfig

        Try

            '
            ' Fill data set with selected records.
            '
            Dim strSql As String
            Dim sbWhere As New List(Of String)

            ' Load data series.
            strSql = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            For Each spParam As SqlParameter In aspParams
                ' The check runs inside the loop, so the first bad name stops the call before the
                ' command exists.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                sbWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If sbWhere.Count > 0 Then
                strSql &= " WHERE " & Join(sbWhere.ToArray, " AND ")
            End If

            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scmCommand.CommandTimeout = 15
                ' The same SqlParameter objects become part of this command's collection.
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Fill data set.
                    GetRecord = New clsRalbetoDsConfig
                    ' Rows from the generated query fill "Config" in the new data set.
                    sdaAdapter.Fill(GetRecord, "Config")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbConfig.GetRecord: Error retrieving data from table ""Config"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Record read with LIKE for string values and "=" for others, without sorting.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsConfig

        Try

            '
            ' Fill data set with selected records.
            '
            Dim strSql As String
            Dim sbWhere As New List(Of String)

            ' Load data series.
            strSql = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Example: "@fldConfigValue" holding "1%" gives "[fldConfigValue] LIKE
                ' @fldConfigValue".
                If TypeOf spParam.Value Is String Then
                    sbWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    sbWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If sbWhere.Count > 0 Then
                strSql &= " WHERE " & Join(sbWhere.ToArray, " AND ")
            End If

            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Fill data set.
                    GetRecordLike = New clsRalbetoDsConfig
                    ' Unmatched patterns leave "Config" empty rather than throwing.
                    sdaAdapter.Fill(GetRecordLike, "Config")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbConfig.GetRecord: Error retrieving data from table ""Config"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region " FillData "

    ''' <summary>
    ''' Loads every Config row into the caller's data set through a connection this method opens and
    ''' closes itself, outside any caller transaction. Rows are added to whatever the "Config" table
    ''' already holds, so repeated calls duplicate rows unless that table has a primary key.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

        ' The thread-abort and wrapping handlers behave as in the other methods. Because the
        ' connection is inside Using, it is also disposed when an error occurs.
        Try

            '
            ' Fill data set with selected records, no other tables are affected.
            '
            Dim strSql As String

            ' Load data series.
            strSql = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            ' The connection string comes from modGlobals.Connection, so these two methods always
            ' read through that configured database rather than a caller's connection.
            Using scnConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                ' Open connection.
                scnConnection.Open()

                ' No transaction is attached, since this connection was opened here and has none.
                Using scmCommand As New SqlCommand(strSql, scnConnection)

                    ' Same fifteen-second limit as the methods that take a caller's connection.
                    scmCommand.CommandTimeout = 15

                    Using sdaAdapter As New SqlDataAdapter(scmCommand)

                        ' Fill data set.
                        sdaAdapter.Fill(dsDataSet, "Config")

                    End Using

                End Using

                ' Close connection.
                scnConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbConfig.Fill: Error retrieving data from table ""Config"": " & ex.Message, ex)

        End Try

    End Sub
    ''' <summary>
    ''' Sorted counterpart of Fill. Note the argument order: the data set comes first and the sort
    ''' text second, unlike the other Sort methods.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

        Try

            '
            ' Fill data set with selected records, no other tables are affected.
            '
            Dim strSql As String

            ' Load data series.
            strSql = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config] ORDER BY " & CheckOrderByClause(strOrderBy)

            ' The sort check has already run, so an invalid clause throws before this connection
            ' is opened.
            Using scnConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                ' Open connection.
                scnConnection.Open()

                Using scmCommand As New SqlCommand(strSql, scnConnection)

                    scmCommand.CommandTimeout = 15

                    ' Fill adds the sorted rows to the caller's existing "Config" table and leaves
                    ' its other tables untouched.
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)

                        ' Fill data set.
                        sdaAdapter.Fill(dsDataSet, "Config")

                    End Using

                End Using

                ' Close connection.
                scnConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbConfig.Fill: Error retrieving data from table ""Config"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#End Region

    ' Only column names, brackets, commas, dots and sort keywords are allowed in an ORDER BY clause.
    Private Shared Function CheckOrderByClause(ByVal strOrderBy As String) As String
        ' Nothing and an empty string both pass, since the pattern also matches zero characters,
        ' and leave the rows unsorted. Anything other than column names, each with an optional
        ' ASC or DESC, fails the match, so a semicolon, quote, hyphen or parenthesis throws
        ' before any SQL is sent. For example "[fldConfigKey] DESC, fldConfigValue" passes.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' The offending text is included in the message. Because callers run this check inside
            ' their own Try blocks, the exception reaches their callers wrapped in another
            ' ApplicationException.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' Nothing skips the pattern test through AndAlso and is passed on unchanged. Whatever
        ' OrderByTerm returns is what every caller appends after " ORDER BY ".
        Return OrderByTerm(strOrderBy)
    End Function

End Class
