' Reads rows of the Grade table into the typed row, table and set classes clsDrGrade, clsDtGrade
' and clsDsGrade, using a connection and transaction that the caller supplies. When a transaction
' is given, the reads see that transaction's own pending changes. Every query selects the same ten
' columns and differs only in its WHERE and ORDER BY text. The WHERE is either none, the
' fldGradeCode key, or one condition per SqlParameter joined with AND, matched with = or, in the
' Like methods, with LIKE for string values. Sort methods check the caller's order text against
' SortListOrBlankPattern before OrderByTerm builds the clause, and any failure except a thread
' abort reaches the caller as an ApplicationException wrapping the original error.
Option Explicit On
Option Strict On

Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbGrade

#Region " Select containing Parameters and LIKE Rather Than = "

    Friend Shared Function GetDataRowLike(
     ByVal scConnection As SqlClient.SqlConnection,
     ByVal stTransaction As SqlClient.SqlTransaction,
     ByVal ParamArray aspParams() As SqlParameter) As clsDrGrade

        ' Stays Nothing unless the fill yields at least one row, and is then the value returned
        ' for "no match".
        Dim drData As clsDrGrade = Nothing

        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter

            ' The same ten-column list appears in every query in this file, so changing it in one
            ' method alone would make the methods return differently shaped results.
            strSql = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]"
            For Each spParam In aspParams
                ' A name without a leading '@' is rejected before any SQL is built, because the
                ' name serves both as the column (once stripped) and as the placeholder. This
                ' exception is caught by the general handler below and rewrapped, so the caller
                ' receives it as the InnerException.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values become LIKE conditions so the caller can pass wildcards:
                ' @fldGradeDescription with value "Prime%" gives [fldGradeDescription] LIKE
                ' @fldGradeDescription and matches any description starting with Prime. Every
                ' other value type, DBNull included, gets an equality test instead.
                If TypeOf spParam.Value Is String Then
                    ' Trim strips every '@' from both ends, so @fldSexCode becomes [fldSexCode],
                    ' while the name with its '@' stays the placeholder on the right-hand side.
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Omitting WHERE for an empty list turns a call with no parameters into a read of the
            ' whole table rather than invalid SQL. Two parameters give "WHERE [a] LIKE @a AND [b]
            ' = @b", and both must hold.
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' If scConnection has an open transaction, this command must be given it, because
            ' SqlClient refuses to run a command on such a connection unless the command is
            ' enlisted in that transaction.
            Using cmdSelect As SqlClient.SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                ' Thirty seconds, set explicitly here as in every other query in this file.
                cmdSelect.CommandTimeout = 30
                ' The caller's own parameter objects are attached, so the values bound are exactly
                ' the ones whose names built the WHERE text.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    Using dtData As clsDtGrade = New clsDtGrade
                        ' Fill opens the connection if it is closed and leaves it as it found it.
                        ' When a transaction is used, the connection is already open and stays
                        ' open.
                        daAdapter.Fill(dtData)
                        ' Only the first row is kept. If several rows match, which one comes back
                        ' depends on the order the server returns them in.
                        If dtData.Rows.Count > 0 Then drData = DirectCast(dtData.Rows(0), clsDrGrade)
                    End Using
                End Using
            End Using
        Catch exGeneric As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, ahead of the general handler, so it is not
            ' hidden inside an ApplicationException.
            Throw
        Catch exGeneric As Exception
            ' Every other failure, including the exceptions raised above for bad parameter names,
            ' is wrapped with the table name and original message, and the original is kept as
            ' InnerException.
            Throw New ApplicationException("clsDbGrade.GetDataRow: Error retrieving data from table ""Grade"": " & exGeneric.Message, exGeneric)
        End Try

        Return drData

    End Function

#End Region

#Region " Select Returning clsDrGrade Using the Primary Key "

    ''' <summary>
    ''' Looks up a Grade row by fldGradeCode and returns it, or Nothing when no row has that code.
    ''' </summary>
    Friend Shared Function GetDataRow(
     ByVal scConnection As SqlClient.SqlConnection,
     ByVal stTransaction As SqlClient.SqlTransaction,
     ByVal strfldGradeCode As String) As clsDrGrade

        Dim drData As clsDrGrade = Nothing

        Try
            Dim strSql As String

            strSql = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade] WHERE [fldGradeCode] = @fldGradeCode"

            Using cmdSelect As SqlClient.SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                ' AddWithValue infers the parameter type from the String argument, so the code is
                ' sent as NVarChar.
                cmdSelect.Parameters.AddWithValue("@fldGradeCode", strfldGradeCode)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    Using dtData As clsDtGrade = New clsDtGrade
                        daAdapter.Fill(dtData)
                        ' Only the first row is taken. An empty result leaves drData as Nothing.
                        If dtData.Rows.Count > 0 Then drData = DirectCast(dtData.Rows(0), clsDrGrade)
                    End Using
                End Using
            End Using
        Catch exGeneric As System.Threading.ThreadAbortException
            Throw
        Catch exGeneric As Exception
            Throw New ApplicationException("clsDbGrade.GetDataRow: Error retrieving data from table ""Grade"": " & exGeneric.Message, exGeneric)
        End Try

        Return drData

    End Function

#End Region

#Region " Select containing No Parameters "

    ''' <summary>
    ''' Reads every Grade row, unfiltered and unsorted, into a new clsDtGrade. An empty table yields
    ''' an empty clsDtGrade, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(
     ByVal scConnection As SqlClient.SqlConnection,
     ByVal stTransaction As SqlClient.SqlTransaction) As clsDtGrade

        ' Assigned only inside the Try. Any path that skips the assignment ends in a throw, so the
        ' Return never sees an unassigned value.
        Dim dtData As clsDtGrade

        Try
            Dim strSql As String

            strSql = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]"

            Using cmdSelect As SqlClient.SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    ' The table is created inside the adapter's Using block but is not disposed,
                    ' because it is the result handed back to the caller.
                    dtData = New clsDtGrade
                    daAdapter.Fill(dtData)
                End Using
            End Using
        Catch exGeneric As System.Threading.ThreadAbortException
            Throw
        Catch exGeneric As Exception
            Throw New ApplicationException("clsDbGrade.GetDataTable: Error retrieving data from table ""Grade"": " & exGeneric.Message, exGeneric)
        End Try

        Return dtData

    End Function

    ''' <summary>
    ''' Reads every Grade row in the order described by strOrderBy. That text goes into the SQL
    ''' string itself rather than into a parameter, which is why it is checked before anything is
    ''' built.
    ''' </summary>
    Friend Shared Function GetDataTableSort(
     ByVal strOrderBy As String,
     ByVal scConnection As SqlClient.SqlConnection,
     ByVal stTransaction As SqlClient.SqlTransaction) As clsDtGrade

        Dim dtData As clsDtGrade

        Try
            Dim strSql As String

            ' Nothing skips the pattern check and is passed straight to OrderByTerm. Any other
            ' string, empty included, must match SortListOrBlankPattern, or the call fails before
            ' the database is touched.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' ORDER BY is always emitted here, so OrderByTerm has to return a usable term for
            ' every accepted input, Nothing included, or the statement will not parse.
            strSql = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade] ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As SqlClient.SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    dtData = New clsDtGrade
                    daAdapter.Fill(dtData)
                End Using
            End Using
        Catch exGeneric As System.Threading.ThreadAbortException
            Throw
        Catch exGeneric As Exception
            Throw New ApplicationException("clsDbGrade.GetDataTable: Error retrieving data from table ""Grade"": " & exGeneric.Message, exGeneric)
        End Try

        Return dtData

    End Function

#End Region

#Region " Select containing Parameters "

    ''' <summary>
    ''' Returns every Grade row whose columns equal all supplied parameters. Unlike the Like
    ''' methods, strings are compared with = here, so a value such as "A%" matches only that literal
    ''' text.
    ''' </summary>
    Friend Shared Function GetDataTable(
     ByVal scConnection As SqlClient.SqlConnection,
     ByVal stTransaction As SqlClient.SqlTransaction,
     ByVal ParamArray aspParams() As SqlParameter) As clsDtGrade

        Dim dtData As clsDtGrade

        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality regardless of value type: @fldGradeActive with True gives
                ' [fldGradeActive] = @fldGradeActive.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using cmdSelect As SqlClient.SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                ' The parameters are attached after their names have been checked and turned into
                ' WHERE text, so every placeholder in the query has a matching bound value.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    dtData = New clsDtGrade
                    daAdapter.Fill(dtData)
                End Using
            End Using
        Catch exGeneric As System.Threading.ThreadAbortException
            Throw
        Catch exGeneric As Exception
            Throw New ApplicationException("clsDbGrade.GetDataTable: Error retrieving data from table ""Grade"": " & exGeneric.Message, exGeneric)
        End Try

        Return dtData

    End Function

    Friend Shared Function GetDataTableSort(
     ByVal strOrderBy As String,
     ByVal scConnection As SqlClient.SqlConnection,
     ByVal stTransaction As SqlClient.SqlTransaction,
     ByVal ParamArray aspParams() As SqlParameter) As clsDtGrade

        Dim dtData As clsDtGrade

        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' The sort check runs after the parameter loop, so when both a parameter name and the
            ' sort text are bad, the parameter error is the one reported.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' ORDER BY must follow WHERE in a SELECT, which is why it is appended only after the
            ' filter text is complete.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As SqlClient.SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    dtData = New clsDtGrade
                    daAdapter.Fill(dtData)
                End Using
            End Using
        Catch exGeneric As System.Threading.ThreadAbortException
            Throw
        Catch exGeneric As Exception
            Throw New ApplicationException("clsDbGrade.GetDataTable: Error retrieving data from table ""Grade"": " & exGeneric.Message, exGeneric)
        End Try

        Return dtData

    End Function

    ''' <summary>
    ''' Uses the same filter building as GetDataRowLike but returns every matching row in a new
    ''' clsDtGrade instead of only the first. Without parameters it returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTableLike(
     ByVal scConnection As SqlClient.SqlConnection,
     ByVal stTransaction As SqlClient.SqlTransaction,
     ByVal ParamArray aspParams() As SqlParameter) As clsDtGrade

        Dim dtData As clsDtGrade

        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice is made per parameter, not per call: a String code pattern and a
                ' numeric weight in one call give one LIKE and one = condition in the same WHERE.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using cmdSelect As SqlClient.SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    dtData = New clsDtGrade
                    daAdapter.Fill(dtData)
                End Using
            End Using
        Catch exGeneric As System.Threading.ThreadAbortException
            Throw
        Catch exGeneric As Exception
            Throw New ApplicationException("clsDbGrade.GetDataTable: Error retrieving data from table ""Grade"": " & exGeneric.Message, exGeneric)
        End Try

        Return dtData

    End Function

    ''' <summary>
    ''' LIKE-for-strings filtering followed by the validated sort. Wildcards in string values and
    ''' the order text are handled independently, one in parameters and one in the statement text.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(
     ByVal strOrderBy As String,
     ByVal scConnection As SqlClient.SqlConnection,
     ByVal stTransaction As SqlClient.SqlTransaction,
     ByVal ParamArray aspParams() As SqlParameter) As clsDtGrade

        Dim dtData As clsDtGrade

        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' As in the other Sort methods, a Nothing order text bypasses the pattern check, and
            ' any non-Nothing text must match SortListOrBlankPattern.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As SqlClient.SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    dtData = New clsDtGrade
                    daAdapter.Fill(dtData)
                End Using
            End Using
        Catch exGeneric As System.Threading.ThreadAbortException
            Throw
        Catch exGeneric As Exception
            Throw New ApplicationException("clsDbGrade.GetDataTable: Error retrieving data from table ""Grade"": " & exGeneric.Message, exGeneric)
        End Try

        Return dtData

    End Function

#End Region

#Region " Select containing the Primary Key "

    ''' <summary>
    ''' Returns a clsDtGrade holding the rows whose fldGradeCode equals the given code, for callers
    ''' that want a table rather than a single row. An unknown code yields an empty table.
    ''' </summary>
    Friend Shared Function GetDataTable(
     ByVal scConnection As SqlClient.SqlConnection,
     ByVal stTransaction As SqlClient.SqlTransaction,
     ByVal strfldGradeCode As String) As clsDtGrade

        Dim dtData As clsDtGrade

        Try
            Dim strSql As String

            strSql = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade] WHERE [fldGradeCode] = @fldGradeCode"

            Using cmdSelect As SqlClient.SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                ' Bound by name to the fixed @fldGradeCode placeholder in the query text, so the
                ' two spellings must stay identical.
                cmdSelect.Parameters.AddWithValue("@fldGradeCode", strfldGradeCode)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    dtData = New clsDtGrade
                    daAdapter.Fill(dtData)
                End Using
            End Using
        Catch exGeneric As System.Threading.ThreadAbortException
            Throw
        Catch exGeneric As Exception
            Throw New ApplicationException("clsDbGrade.GetDataTable: Error retrieving data from table ""Grade"": " & exGeneric.Message, exGeneric)
        End Try

        Return dtData

    End Function

    ''' <summary>
    ''' Key lookup with an ORDER BY added. The order text is validated the same way as in the other
    ''' Sort methods before it is placed after the fixed WHERE.
    ''' </summary>
    Friend Shared Function GetDataTableSort(
     ByVal strOrderBy As String,
     ByVal scConnection As SqlClient.SqlConnection,
     ByVal stTransaction As SqlClient.SqlTransaction,
     ByVal strfldGradeCode As String) As clsDtGrade

        Dim dtData As clsDtGrade

        Try
            Dim strSql As String

            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' Here the WHERE is fixed in the string literal, so the only text taken from the
            ' caller is what OrderByTerm returns for strOrderBy.
            strSql = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade] WHERE [fldGradeCode] = @fldGradeCode ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As SqlClient.SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@fldGradeCode", strfldGradeCode)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    dtData = New clsDtGrade
                    daAdapter.Fill(dtData)
                End Using
            End Using
        Catch exGeneric As System.Threading.ThreadAbortException
            Throw
        Catch exGeneric As Exception
            Throw New ApplicationException("clsDbGrade.GetDataTable: Error retrieving data from table ""Grade"": " & exGeneric.Message, exGeneric)
        End Try

        Return dtData

    End Function

#End Region

#Region " Select DataSet containing No Parameters "

    ''' <summary>
    ''' Reads every Grade row into a new clsDsGrade, for callers that need the rows inside a
    ''' DataSet, such as for binding or merging.
    ''' </summary>
    Friend Shared Function GetDataSet(
     ByVal scConnection As SqlClient.SqlConnection,
     ByVal stTransaction As SqlClient.SqlTransaction) As clsDsGrade

        Dim dsData As clsDsGrade

        Try
            Dim strSql As String

            strSql = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]"

            Using cmdSelect As SqlClient.SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    dsData = New clsDsGrade
                    ' Naming "Grade" maps the result into the set's table of that name, and the
                    ' adapter creates one by that name if the set lacks it, so callers find the
                    ' rows under Tables("Grade").
                    daAdapter.Fill(dsData, "Grade")
                End Using
            End Using
        Catch exGeneric As System.Threading.ThreadAbortException
            Throw
        Catch exGeneric As Exception
            Throw New ApplicationException("clsDbGrade.GetDataSet: Error retrieving data from table ""Grade"": " & exGeneric.Message, exGeneric)
        End Try

        Return dsData

    End Function

    ''' <summary>
    ''' Same as GetDataSet, but the rows arrive ordered by the validated strOrderBy text.
    ''' </summary>
    Friend Shared Function GetDataSetSort(
     ByVal strOrderBy As String,
     ByVal scConnection As SqlClient.SqlConnection,
     ByVal stTransaction As SqlClient.SqlTransaction) As clsDsGrade

        Dim dsData As clsDsGrade

        Try
            Dim strSql As String

            ' Validated before the SQL is built, so a rejected sort fails without any command
            ' being created.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            strSql = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade] ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As SqlClient.SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    dsData = New clsDsGrade
                    daAdapter.Fill(dsData, "Grade")
                End Using
            End Using
        Catch exGeneric As System.Threading.ThreadAbortException
            Throw
        Catch exGeneric As Exception
            Throw New ApplicationException("clsDbGrade.GetDataSet: Error retrieving data from table ""Grade"": " & exGeneric.Message, exGeneric)
        End Try

        Return dsData

    End Function

#End Region

#Region " Select DataSet containing Parameters "

    ''' <summary>
    ''' Fills the set's Grade table with the rows whose columns equal every supplied parameter. With
    ''' no parameters it reads the whole table, like the parameterless overload.
    ''' </summary>
    Friend Shared Function GetDataSet(
     ByVal scConnection As SqlClient.SqlConnection,
     ByVal stTransaction As SqlClient.SqlTransaction,
     ByVal ParamArray aspParams() As SqlParameter) As clsDsGrade

        Dim dsData As clsDsGrade

        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Column name from the stripped parameter name, placeholder from the full name,
                ' for example @fldDentition giving [fldDentition] = @fldDentition.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using cmdSelect As SqlClient.SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    dsData = New clsDsGrade
                    daAdapter.Fill(dsData, "Grade")
                End Using
            End Using
        Catch exGeneric As System.Threading.ThreadAbortException
            Throw
        Catch exGeneric As Exception
            Throw New ApplicationException("clsDbGrade.GetDataSet: Error retrieving data from table ""Grade"": " & exGeneric.Message, exGeneric)
        End Try

        Return dsData

    End Function

    ''' <summary>
    ''' Equality filter plus validated sort, written into the set's Grade table. The order of
    ''' building (WHERE, then check, then ORDER BY) matches the table-returning version.
    ''' </summary>
    Friend Shared Function GetDataSetSort(
     ByVal strOrderBy As String,
     ByVal scConnection As SqlClient.SqlConnection,
     ByVal stTransaction As SqlClient.SqlTransaction,
     ByVal ParamArray aspParams() As SqlParameter) As clsDsGrade

        Dim dsData As clsDsGrade

        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As SqlClient.SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    dsData = New clsDsGrade
                    daAdapter.Fill(dsData, "Grade")
                End Using
            End Using
        Catch exGeneric As System.Threading.ThreadAbortException
            Throw
        Catch exGeneric As Exception
            Throw New ApplicationException("clsDbGrade.GetDataSet: Error retrieving data from table ""Grade"": " & exGeneric.Message, exGeneric)
        End Try

        Return dsData

    End Function

    ''' <summary>
    ''' Fills the set's Grade table using LIKE for string values and = for all others, so string
    ''' parameters may carry % and _ wildcards.
    ''' </summary>
    Friend Shared Function GetDataSetLike(
     ByVal scConnection As SqlClient.SqlConnection,
     ByVal stTransaction As SqlClient.SqlTransaction,
     ByVal ParamArray aspParams() As SqlParameter) As clsDsGrade

        Dim dsData As clsDsGrade

        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A string without wildcards still goes through LIKE, which then behaves like an
                ' equality test for ordinary text.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using cmdSelect As SqlClient.SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    dsData = New clsDsGrade
                    ' The new set is handed back undisposed and becomes the caller's to use and
                    ' dispose.
                    daAdapter.Fill(dsData, "Grade")
                End Using
            End Using
        Catch exGeneric As System.Threading.ThreadAbortException
            Throw
        Catch exGeneric As Exception
            Throw New ApplicationException("clsDbGrade.GetDataSet: Error retrieving data from table ""Grade"": " & exGeneric.Message, exGeneric)
        End Try

        Return dsData

    End Function

#End Region

End Class
