' Reads rows of the KillDamage table's three columns with parameterized SELECT statements and
' returns them as a typed DataSet, a DataTable or a single row. Each variant starts from the same
' column list. It can add a WHERE clause built from caller-supplied SqlParameter objects, whose
' names without '@' are the column names. It can also add an ORDER BY clause that BuildOrderBy
' checks against the three known columns. The Like variants compare string-valued parameters with
' LIKE instead of '='. GetRecord and GetRecordLike run on the connection alone, while the rest
' attach the caller's transaction. Every failure except a thread abort is rethrown as an
' ApplicationException that names the table.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbKillDamage

    ''' <summary>
    ''' Fills a new clsDsKillDamage with every KillDamage row that matches all the given parameters,
    ''' or with the whole table when none are passed. No transaction is attached, so SqlClient
    ''' rejects the command if the connection has a pending local transaction; use the overloads
    ''' that take one in that case.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsKillDamage
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)()
            strSQL = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage]"
            For Each spParam In aspParams
                ' A name without '@' is refused before any SQL is built. Because this check sits
                ' inside the Try, the error reaches the caller wrapped in the outer
                ' ApplicationException.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The column name is the parameter name with '@' trimmed from both ends, so a
                ' parameter named @fldKillDamageActive yields '[fldKillDamageActive] =
                ' @fldKillDamageActive'. The value itself never enters the SQL text.
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            ' With two parameters, @fldKillDamageActive and @fldKillDamageID, this produces '
            ' WHERE [fldKillDamageActive] = @fldKillDamageActive AND [fldKillDamageID] =
            ' @fldKillDamageID'. An empty array leaves the statement unfiltered.
            If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
       
            Using cmSELECT As New SqlClient.SqlCommand(strSQL, scConnection)
                cmSELECT.CommandTimeout = 30
                ' The caller's own SqlParameter objects are added, not copies. SqlClient refuses a
                ' parameter that is still held by another command's parameter collection.
                cmSELECT.Parameters.AddRange(aspParams)
                Using daTable As New SqlClient.SqlDataAdapter(cmSELECT)
                    GetRecord = New clsDsKillDamage
                    ' Fill opens the connection if it is closed and closes it again afterward; it
                    ' leaves an already open connection open. Results go into the DataSet table
                    ' named KillDamage, which Fill creates if the DataSet has no table by that
                    ' name.
                    daTable.Fill(GetRecord, "KillDamage")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped, so the runtime's abort handling is not
            ' hidden inside an ApplicationException.
            Throw
        Catch ex As Exception
            ' Any other failure, including the '@' check above, is wrapped with the table name,
            ' and the original is kept as the inner exception.
            Throw New System.ApplicationException("clsDbKillDamage.GetRecord: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)

        End Try
    End Function

    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsKillDamage
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)()
            strSQL = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The test is on the runtime type of Value: a String gets LIKE, while numbers,
                ' Booleans, Nothing and DBNull fall through to '='. A DBNull value therefore
                ' yields '= @name', which under the usual ANSI_NULLS setting matches no rows
                ' rather than finding NULL columns.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
       
            Using cmSELECT As New SqlClient.SqlCommand(strSQL, scConnection)
                cmSELECT.CommandTimeout = 30
                cmSELECT.Parameters.AddRange(aspParams)
                Using daTable As New SqlClient.SqlDataAdapter(cmSELECT)
                    GetRecordLike = New clsDsKillDamage
                    daTable.Fill(GetRecordLike, "KillDamage")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbKillDamage.GetRecord: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Returns the first row of the unfiltered table, or Nothing when the table is empty. There is
    ''' no ORDER BY, so the server chooses which row comes first and callers should not rely on a
    ''' particular one.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDrKillDamage
        GetDataRow = Nothing

        Try
            Dim strSQL As String = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage]"
            ' The transaction must be passed when the connection has a pending local transaction;
            ' it may be Nothing when there is none.
            Using cmSELECT As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSELECT.CommandTimeout = 30
                Using daTable As New SqlClient.SqlDataAdapter(cmSELECT)
                    Using dtTable As New clsDtKillDamage
                        daTable.Fill(dtTable)
                        ' Option Strict Off lets this plain DataRow be assigned to the
                        ' clsDrKillDamage result. The conversion succeeds at run time only if the
                        ' row object really is of that type.
                        If dtTable.Rows.Count > 0 Then GetDataRow = dtTable.Rows(0)
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbKillDamage.GetDataRow: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the first row that matches all the parameters under the caller's transaction, or
    ''' Nothing when nothing matches. When several rows match, all but the first are discarded, so a
    ''' filter meant to find one record should use a column whose values are unique.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrKillDamage
        GetDataRow = Nothing

        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)()
            strSQL = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")

            Using cmSELECT As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSELECT.CommandTimeout = 30
                cmSELECT.Parameters.AddRange(aspParams)
                Using daTable As New SqlClient.SqlDataAdapter(cmSELECT)
                    Using dtTable As New clsDtKillDamage
                        daTable.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then GetDataRow = dtTable.Rows(0)
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbKillDamage.GetDataRow: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)

        End Try
    End Function


    ''' <summary>
    ''' LIKE counterpart of the filtered GetDataRow: string values act as patterns, other values are
    ''' compared with '=', and only the first matching row in server order is returned.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrKillDamage
        GetDataRowLike = Nothing

        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)()
            strSQL = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")

            Using cmSELECT As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSELECT.CommandTimeout = 30
                cmSELECT.Parameters.AddRange(aspParams)
                Using daTable As New SqlClient.SqlDataAdapter(cmSELECT)
                    Using dtTable As New clsDtKillDamage
                        daTable.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then GetDataRowLike = dtTable.Rows(0)
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbKillDamage.GetDataRow: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)

        End Try
    End Function


    ''' <summary>
    ''' Looks a row up by its fldKillDamageID value and returns Nothing when no row has that ID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldKillDamageID As Long) As clsDrKillDamage
        GetDataRow = Nothing

        Try
            Dim strSQL As String = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage] WHERE [fldKillDamageID] = @fldKillDamageID"
            Using cmSELECT As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSELECT.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long argument, so the ID is sent as
                ' bigint.
                cmSELECT.Parameters.AddWithValue("@fldKillDamageID", lngfldKillDamageID)
                Using daTable As New SqlClient.SqlDataAdapter(cmSELECT)
                    Using dtTable As New clsDtKillDamage
                        daTable.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then GetDataRow = dtTable.Rows(0)
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbKillDamage.GetDataRow: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads the entire KillDamage table into a new clsDtKillDamage under the caller's transaction.
    ''' An empty table gives an empty result, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtKillDamage
        Try
            Dim strSQL As String = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage]"
            Using cmSELECT As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSELECT.CommandTimeout = 30
                Using daTable As New SqlClient.SqlDataAdapter(cmSELECT)
                    GetDataTable = New clsDtKillDamage
                    daTable.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbKillDamage.GetDataTable: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same as the unfiltered GetDataTable but sorted. strOrderBy is a comma-separated list of
    ''' column names, each optionally followed by ASC or DESC.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtKillDamage
        Try
            ' Only the checked and re-bracketed output of BuildOrderBy is appended, never
            ' strOrderBy itself, because ORDER BY terms cannot be passed as SQL parameters. An
            ' invalid or empty expression throws here and reaches the caller wrapped.
            Dim strSQL As String = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage] ORDER BY " & BuildOrderBy(strOrderBy)
            Using cmSELECT As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSELECT.CommandTimeout = 30
                Using daTable As New SqlClient.SqlDataAdapter(cmSELECT)
                    GetDataTableSort = New clsDtKillDamage
                    daTable.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbKillDamage.GetDataTable: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Filtered table read under the transaction, using the same AND-joined equality WHERE clause
    ''' as GetRecord; passing no parameters returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtKillDamage
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)()
            strSQL = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
       
            Using cmSELECT As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSELECT.CommandTimeout = 30
                cmSELECT.Parameters.AddRange(aspParams)
                Using daTable As New SqlClient.SqlDataAdapter(cmSELECT)
                    GetDataTable = New clsDtKillDamage
                    daTable.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbKillDamage.GetDataTable: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Filtered and sorted table read; the ORDER BY clause is appended after the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtKillDamage
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)()
            strSQL = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            ' ORDER BY must follow WHERE in the statement, so this step has to stay after the
            ' filter is added. For example, 'fldKillDamageDescription desc' gives '... WHERE ...
            ' ORDER BY [fldKillDamageDescription] DESC'.
            strSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)
       
            Using cmSELECT As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSELECT.CommandTimeout = 30
                cmSELECT.Parameters.AddRange(aspParams)
                Using daTable As New SqlClient.SqlDataAdapter(cmSELECT)
                    GetDataTableSort = New clsDtKillDamage
                    daTable.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbKillDamage.GetDataTable: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns every matching row in a table, using LIKE for string-valued parameters and '=' for
    ''' all others.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtKillDamage
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)()
            strSQL = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else

                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
       
            Using cmSELECT As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSELECT.CommandTimeout = 30
                cmSELECT.Parameters.AddRange(aspParams)
                Using daTable As New SqlClient.SqlDataAdapter(cmSELECT)
                    GetDataTableLike = New clsDtKillDamage
                    daTable.Fill(GetDataTableLike)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbKillDamage.GetDataTable: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Combines LIKE filtering with a checked sort. The sort expression is checked only after the
    ''' WHERE clause is built, so a bad '@' name is reported before a bad sort expression.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtKillDamage
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)()
            strSQL = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else

                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            strSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)
       
            Using cmSELECT As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSELECT.CommandTimeout = 30
                cmSELECT.Parameters.AddRange(aspParams)
                Using daTable As New SqlClient.SqlDataAdapter(cmSELECT)
                    GetDataTableLikeSort = New clsDtKillDamage
                    daTable.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbKillDamage.GetDataTable: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Table form of the ID lookup: it holds every row with that ID and is an empty table, not
    ''' Nothing, when none exists.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldKillDamageID As Long) As clsDtKillDamage
        Try
            Dim strSQL As String = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage] WHERE [fldKillDamageID] = @fldKillDamageID"
            Using cmSELECT As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSELECT.CommandTimeout = 30
                cmSELECT.Parameters.AddWithValue("@fldKillDamageID", lngfldKillDamageID)
                Using daTable As New SqlClient.SqlDataAdapter(cmSELECT)
                    GetDataTable = New clsDtKillDamage
                    daTable.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbKillDamage.GetDataTable: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' ID lookup with a sort, built by appending BuildOrderBy's output to the fixed WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldKillDamageID As Long) As clsDtKillDamage
        Try
            Dim strSQL As String = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage] WHERE [fldKillDamageID] = @fldKillDamageID" & " ORDER BY " & BuildOrderBy(strOrderBy)
            Using cmSELECT As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSELECT.CommandTimeout = 30
                cmSELECT.Parameters.AddWithValue("@fldKillDamageID", lngfldKillDamageID)
                Using daTable As New SqlClient.SqlDataAdapter(cmSELECT)
                    GetDataTableSort = New clsDtKillDamage
                    daTable.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbKillDamage.GetDataTable: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads the whole table into a new clsDsKillDamage under the caller's transaction, unlike
    ''' GetRecord, which takes no transaction.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsKillDamage
        Try
            Dim strSQL As String = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage]"
            Using cmSELECT As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSELECT.CommandTimeout = 30
                Using daTable As New SqlClient.SqlDataAdapter(cmSELECT)
                    GetDataSet = New clsDsKillDamage
                    daTable.Fill(GetDataSet, "KillDamage")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbKillDamage.GetDataSet: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Sorted counterpart of GetDataSet; it uses the same BuildOrderBy checks.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsKillDamage
        Try
            Dim strSQL As String = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage] ORDER BY " & BuildOrderBy(strOrderBy)
            Using cmSELECT As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSELECT.CommandTimeout = 30
                Using daTable As New SqlClient.SqlDataAdapter(cmSELECT)
                    GetDataSetSort = New clsDsKillDamage
                    daTable.Fill(GetDataSetSort, "KillDamage")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbKillDamage.GetDataSet: Error retrieving data from table ""KillDamage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Turns a caller's sort string into an ORDER BY list by accepting only the three known column
    ''' names and the directions ASC and DESC, rebuilding each term from the canonical spellings.
    ''' For example, 'killdamage.FLDKILLDAMAGEDESCRIPTION desc, [fldKillDamageID]' becomes
    ''' '[fldKillDamageDescription] DESC, [fldKillDamageID]'. Any other input throws an
    ''' ApplicationException; Nothing fails at Split with a NullReferenceException.
    ''' </summary>
    Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String
        ' List of the columns that can be sorted on; a new column in the SELECT must be added here
        ' before it can be used for sorting.
        Dim astrColumns() As String = {"fldKillDamageID", "fldKillDamageDescription", "fldKillDamageActive"}
        Dim strTerms As New List(Of String)()
        ' Each comma-separated item is one term. An empty string or a trailing comma yields an
        ' empty item, which is rejected below.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Splitting on spaces and tabs with empty entries dropped tolerates extra whitespace,
            ' so 'fldKillDamageID   DESC' gives two parts.
            Dim astrParts() As String = strItem.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' Zero parts means an empty term, and more than two means extra words such as
            ' 'fldKillDamageID DESC X'. Both throw, with the whole expression in the message.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            Dim strColumn As String = astrParts(0)
            ' An optional table qualifier is stripped, bracketed or not and in any case, so
            ' '[KillDamage].[fldKillDamageActive]' leaves '[fldKillDamageActive]'.
            If strColumn.StartsWith("[KillDamage].", StringComparison.OrdinalIgnoreCase) Then
                strColumn = strColumn.Substring("[KillDamage].".Length)
            ElseIf strColumn.StartsWith("KillDamage.", StringComparison.OrdinalIgnoreCase) Then
                strColumn = strColumn.Substring("KillDamage.".Length)
            End If
            ' Surrounding brackets are removed so '[fldKillDamageID]' compares as
            ' 'fldKillDamageID'. A name with only one bracket is left as it is and then fails the
            ' match below.
            If strColumn.Length > 1 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then strColumn = strColumn.Substring(1, strColumn.Length - 2)
            Dim strMatch As String = Nothing
            For Each strName As String In astrColumns
                ' The comparison ignores case, and strMatch takes the list's spelling, so the SQL
                ' always uses the canonical names whatever case the caller typed.
                If String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase) Then strMatch = strName
            Next strName
            ' The message quotes the part as the caller wrote it, before the qualifier and
            ' brackets were stripped.
            If strMatch Is Nothing Then Throw New ApplicationException("Invalid sort column: " & astrParts(0))
            Dim strTerm As String = "[" & strMatch & "]"
            If astrParts.Length = 2 Then
                ' The direction is upper-cased before the comparison, so 'desc' and 'Desc' are
                ' accepted and emitted as DESC. A term without a direction keeps the server's
                ' default ascending order.
                Dim strDirection As String = astrParts(1).ToUpperInvariant()
                If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then Throw New ApplicationException("Invalid sort direction: " & astrParts(1))
                strTerm &= " " & strDirection
            End If
            strTerms.Add(strTerm)
        Next strItem
        ' Terms are joined with ', ' in the caller's order, which sets their sort priority.
        Return Join(strTerms.ToArray, ", ")
    End Function
End Class
