Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbCalendar
#Region " get data table functions "

#Region " get data table no sort no where "


    ''' <summary>Populates a data table with records from table Calendar.
    ''' The order of records in the underlying table is undefined.</summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtCalendar
        Try

            Const strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"
            Using sqcCommand As New SqlCommand(strSql, scConnection)
                ' The timeout is in seconds and applies to each Fill. If a query runs longer, the
                ' SqlException is wrapped by the Catch below.
                sqcCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(sqcCommand)
                    Dim dtCalendar As New clsDtCalendar
                    ' Fill opens the connection if it is closed and closes it again afterwards. A
                    ' connection that was already open is left open, so the caller keeps ownership
                    ' of it.
                    sdaAdapter.Fill(dtCalendar)
                    ' Returning inside the Using blocks disposes the command and adapter. The
                    ' filled table stays valid because it holds its own rows.
                    Return dtCalendar
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' Rethrown on its own so that a thread abort keeps its type and is never wrapped as an
            ' ApplicationException by the general Catch.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException. Only its message is copied into
            ' the new text.
            Throw New ApplicationException("clsDbCalendar.GetDataTable: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Function 'GetDataTable
#End Region 'get data table no sort no where

#Region " get data table no where "


    ''' <summary>Populates a data table with records from table Calendar sorted
    ''' according to the specified ORDER BY clause.</summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtCalendar
        Try

            ' An invalid sort clause throws inside this Try, so the caller sees it wrapped in the
            ' ApplicationException below.
            Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar] ORDER BY " & CheckOrderBy(strOrderBy)
            Using sqcCommand As New SqlCommand(strSql, scConnection)
                sqcCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(sqcCommand)
                    Dim dtCalendar As New clsDtCalendar
                    sdaAdapter.Fill(dtCalendar)
                    Return dtCalendar
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCalendar.GetDataTable: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Function 'GetDataTableSort
#End Region 'get data table no where


#Region " get data table sort where "


    ''' <summary>Populates a data table with records from table Calendar filtered
    ''' according to the specified WHERE parameters.
    ''' The order of records in the underlying table is undefined.</summary>
    ''' <param name="scConnection">A SQL connection.</param>
    ''' <param name="aspParams">Array of SQL parameters to filter on.</param>
    ''' <returns>The filled data table.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter) _
                                        As clsDtCalendar
        Try
            Dim aspParam As SqlParameter

            ' --- Generate SQL
            Dim strSql As String
            Dim lstrWhere As New List(Of String)

            strSql = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"
            For Each aspParam In aspParams
                ' Each filter column name comes from the parameter name, so the "@" prefix is
                ' required. Without it the name could not appear as a placeholder in the SQL.
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & "Parameter: " & aspParam.ParameterName)
                ' Trim strips "@" from both ends of the name. For example, "@CalendarDate" yields
                ' "[CalendarDate] = @CalendarDate". The column is not checked here, so an unknown
                ' name fails in SQL Server and is reported through the wrapping Catch.
                lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            ' With no parameters, no WHERE is added and every row is returned. Several parameters
            ' are joined with AND. For example, "@Name" and "@IsPublicHoliday" give "WHERE [Name]
            ' = @Name AND [IsPublicHoliday] = @IsPublicHoliday".
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            ' --- Populate data table
            Using sqcCommand As New SqlCommand(strSql, scConnection)
                sqcCommand.CommandTimeout = 30
                ' The same parameter objects that named the columns are attached here, so names
                ' and placeholders always agree. A SqlParameter can belong to only one command's
                ' collection, so pass new parameter objects on each call.
                sqcCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqcCommand)

                    Dim dtCalendar As New clsDtCalendar
                    sdaAdapter.Fill(dtCalendar)

                    Return dtCalendar
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCalendar.GetDataTable: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Function 'GetDataTable

    ''' <summary>Populates a data table with records from table Calendar filtered
    ''' according to the specified WHERE parameters sorted as specified.</summary>
    ''' <param name="strOrderBy">Parameter for the ORDER BY clause.</param>
    ''' <param name="scConnection">A SQL connection.</param>
    ''' <param name="aspParams">Array of SQL parameters to filter on.</param>
    ''' <returns>The filled data table.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                            ByVal ParamArray aspParams() As SqlParameter) _
                                            As clsDtCalendar
        Try
            Dim aspParam As SqlParameter

            ' --- Generate SQL
            Dim strSql As String
            Dim lstrWhere As New List(Of String)

            strSql = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & "Parameter: " & aspParam.ParameterName)
                lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            ' ORDER BY must come after any WHERE, so it is appended last. CheckOrderBy runs here,
            ' after the WHERE loop, so a bad parameter name is reported before a bad sort clause.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' --- Populate data table
            Using sqcCommand As New SqlCommand(strSql, scConnection)
                sqcCommand.CommandTimeout = 30
                sqcCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqcCommand)

                    Dim dtCalendar As New clsDtCalendar
                    sdaAdapter.Fill(dtCalendar)

                    Return dtCalendar
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCalendar.GetDataTable: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Function 'GetDataTableSort

    ''' <summary>Populates a data table with records from table Calendar filtered
    ''' according to the specified WHERE parameters.
    ''' The order of records in the underlying table is undefined.
    ''' If a parameter is a string, the filter becomes LIKE instead of =</summary>
    ''' <param name="scConnection">A SQL connection.</param>
    ''' <param name="aspParams">Array of SQL parameters to filter on.</param>
    ''' <returns>The filled data table.</returns>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
                                            ByVal ParamArray aspParams() As SqlParameter) _
    As clsDtCalendar
        Try
            Dim aspParam As SqlParameter

            ' --- Generate SQL
            Dim strSql As String
            Dim lstrWhere As New List(Of String)

            strSql = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & "Parameter: " & aspParam.ParameterName)
                ' Only a value that is a String at this moment takes LIKE. Nothing, DBNull, dates,
                ' numbers and Booleans all take "=". With ANSI_NULLS on, a DBNull value compared
                ' with "=" matches no rows.
                If TypeOf aspParam.Value Is String Then
                    ' The caller supplies any wildcards (% or _) inside the value. A string
                    ' without wildcards matches like equality, but "_" and "%" in stored names are
                    ' still treated as wildcards.
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            ' --- Populate data table
            Using sqcCommand As New SqlCommand(strSql, scConnection)
                sqcCommand.CommandTimeout = 30
                sqcCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqcCommand)

                    Dim dtCalendar As New clsDtCalendar
                    sdaAdapter.Fill(dtCalendar)

                    Return dtCalendar
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCalendar.GetDataTable: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Function 'GetDataTableLike

    ''' <summary>Populates a data table with records from table Calendar filtered
    ''' according to the specified WHERE parameters sorted as specified.
    ''' If a parameter is a string, the filter becomes LIKE instead of =</summary>
    ''' <param name="strOrderBy">Parameter for the ORDER BY clause.</param>
    ''' <param name="scConnection">A SQL connection.</param>
    ''' <param name="aspParams">Array of SQL parameters to filter on.</param>
    ''' <returns>The filled data table.</returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                                ByVal ParamArray aspParams() As SqlParameter) _
    As clsDtCalendar
        Try
            Dim aspParam As SqlParameter

            ' --- Generate SQL
            Dim strSql As String
            Dim lstrWhere As New List(Of String)

            strSql = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & "Parameter: " & aspParam.ParameterName)
                ' Strings become LIKE and every other value becomes "=", the same rule as
                ' GetDataTableLike. ORDER BY is then appended after the WHERE.
                If TypeOf aspParam.Value Is String Then
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' --- Populate data table
            Using sqcCommand As New SqlCommand(strSql, scConnection)
                sqcCommand.CommandTimeout = 30
                sqcCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqcCommand)

                    Dim dtCalendar As New clsDtCalendar
                    sdaAdapter.Fill(dtCalendar)

                    Return dtCalendar
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCalendar.GetDataTable: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Function 'GetDataTableLikeSort

#End Region 'get data table sort where

#Region " get data table with key "

    ''' <summary>Populates a data table with records from table Calendar.
    ''' The order of records in the underlying table is undefined.</summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal intCalendarID As Integer) _
                                        As clsDtCalendar
        Try

            Const strSql As String = _
"SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar] WHERE [CalendarID] = @CalendarID"
            Using sqcCommand As New SqlCommand(strSql, scConnection)
                sqcCommand.CommandTimeout = 30
                ' The ID is passed as a parameter, not concatenated into the SQL. If no row has
                ' this ID, the result is an empty table rather than an error.
                sqcCommand.Parameters.AddWithValue("@CalendarID", intCalendarID)
                Using sdaAdapter As New SqlDataAdapter(sqcCommand)
                    Dim dtCalendar As New clsDtCalendar
                    sdaAdapter.Fill(dtCalendar)
                    Return dtCalendar
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCalendar.GetDataTable: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Function 'GetDataTable

    ''' <summary>Populates a data table with records from table Calendar sorted
    ''' according to the specified ORDER BY clause.</summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                            ByVal intCalendarID As Integer) _
                                            As clsDtCalendar
        Try

            Dim strSql As String = _
"SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar] WHERE [CalendarID] = @CalendarID ORDER BY " & CheckOrderBy(strOrderBy)
            Using sqcCommand As New SqlCommand(strSql, scConnection)
                sqcCommand.CommandTimeout = 30
                ' The key filter comes before ORDER BY. The sort only changes the result if
                ' several rows share this ID.
                sqcCommand.Parameters.AddWithValue("@CalendarID", intCalendarID)
                Using sdaAdapter As New SqlDataAdapter(sqcCommand)
                    Dim dtCalendar As New clsDtCalendar
                    sdaAdapter.Fill(dtCalendar)
                    Return dtCalendar
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCalendar.GetDataTable: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Function 'GetDataTableSort
#End Region 'get data table with key

#End Region 'get data table functions

#Region " get data set functions "


#Region " get data set no sort no where "


    ''' <summary>Populates a data set with records from table Calendar.
    ''' The order of records in the underlying table is undefined.</summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsCalendar
        Try

            Const strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"
            Using sqcCommand As New SqlCommand(strSql, scConnection)
                sqcCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(sqcCommand)
                    Dim dsCalendar As New clsDsCalendar
                    ' Rows go into the data set's table named "Calendar". If the data set has no
                    ' table by that name, the adapter creates one, so this name must match the
                    ' table in clsDsCalendar.
                    sdaAdapter.Fill(dsCalendar, "Calendar")
                    Return dsCalendar
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCalendar.GetDataSet: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Function 'GetDataSet
#End Region 'get data set no sort no where

#Region " get data set no where "


    ''' <summary>Populates a data set with records from table Calendar sorted
    ''' according to the specified ORDER BY clause.</summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsCalendar
        Try

            Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar] ORDER BY " & CheckOrderBy(strOrderBy)
            Using sqcCommand As New SqlCommand(strSql, scConnection)
                sqcCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(sqcCommand)
                    Dim dsCalendar As New clsDsCalendar
                    sdaAdapter.Fill(dsCalendar, "Calendar")
                    Return dsCalendar
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCalendar.GetDataSet: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Function 'GetDataSetSort
#End Region 'get data set no where

#Region " get data set sort where "

    ''' <summary>Populates a data set with records from table Calendar filtered
    ''' according to the specified WHERE parameters.</summary>
    ''' <param name="scConnection">A SQL connection.</param>
    ''' <param name="aspParams">Array of SQL parameters to filter on.</param>
    ''' <returns>The filled data set.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal ParamArray aspParams() As SqlParameter) _
                                      As clsDsCalendar
        Try
            Dim aspParam As SqlParameter

            ' --- Generate SQL
            Dim strSql As String
            Dim lstrWhere As New List(Of String)

            strSql = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & "Parameter: " & aspParam.ParameterName)
                lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            ' --- Populate data set
            Using sqcCommand As New SqlCommand(strSql, scConnection)
                sqcCommand.CommandTimeout = 30
                sqcCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqcCommand)

                    Dim dsCalendar As New clsDsCalendar
                    ' As with the data table versions, the WHERE built from the parameter names
                    ' fills the "Calendar" table of the data set.
                    sdaAdapter.Fill(dsCalendar, "Calendar")

                    Return dsCalendar
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCalendar.GetDataSet: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Function 'GetDataSet

    ''' <summary>Populates a data set with records from table Calendar filtered
    ''' according to the specified WHERE parameters sorted as specified.</summary>
    ''' <param name="strOrderBy">Parameter for the ORDER BY clause.</param>
    ''' <param name="scConnection">A SQL connection.</param>
    ''' <param name="aspParams">Array of SQL parameters to filter on.</param>
    ''' <returns>The filled data set.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlParameter) _
                                          As clsDsCalendar
        Try
            Dim aspParam As SqlParameter

            ' --- Generate SQL
            Dim strSql As String
            Dim lstrWhere As New List(Of String)

            strSql = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & "Parameter: " & aspParam.ParameterName)
                lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' --- Populate data set
            Using sqcCommand As New SqlCommand(strSql, scConnection)
                sqcCommand.CommandTimeout = 30
                sqcCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqcCommand)

                    Dim dsCalendar As New clsDsCalendar
                    sdaAdapter.Fill(dsCalendar, "Calendar")

                    Return dsCalendar
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCalendar.GetDataSet: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Function 'GetDataSetSort

    ''' <summary>Populates a data set with records from table Calendar filtered
    ''' according to the specified WHERE parameters.
    ''' If a parameter is a string, the filter becomes LIKE instead of =</summary>
    ''' <param name="scConnection">A SQL connection.</param>
    ''' <param name="aspParams">Array of SQL parameters to filter on.</param>
    ''' <returns>The filled data set.</returns>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlParameter) _
    As clsDsCalendar
        Try
            Dim aspParam As SqlParameter

            ' --- Generate SQL
            Dim strSql As String
            Dim lstrWhere As New List(Of String)

            strSql = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & "Parameter: " & aspParam.ParameterName)
                ' The same LIKE rule as the data table versions: only String values take LIKE, and
                ' any wildcards come from the caller.
                If TypeOf aspParam.Value Is String Then
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            ' --- Populate data set
            Using sqcCommand As New SqlCommand(strSql, scConnection)
                sqcCommand.CommandTimeout = 30
                sqcCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqcCommand)

                    Dim dsCalendar As New clsDsCalendar
                    sdaAdapter.Fill(dsCalendar, "Calendar")

                    Return dsCalendar
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCalendar.GetDataSet: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Function 'GetDataSetLike

    ''' <summary>Populates a data set with records from table Calendar filtered
    ''' according to the specified WHERE parameters sorted as specified.
    ''' If a parameter is a string, the filter becomes LIKE instead of =</summary>
    ''' <param name="strOrderBy">Parameter for the ORDER BY clause.</param>
    ''' <param name="scConnection">A SQL connection.</param>
    ''' <param name="aspParams">Array of SQL parameters to filter on.</param>
    ''' <returns>The filled data set.</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                              ByVal ParamArray aspParams() As SqlParameter) _
    As clsDsCalendar
        Try
            Dim aspParam As SqlParameter

            ' --- Generate SQL
            Dim strSql As String
            Dim lstrWhere As New List(Of String)

            strSql = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & "Parameter: " & aspParam.ParameterName)
                If TypeOf aspParam.Value Is String Then
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' --- Populate data set
            Using sqcCommand As New SqlCommand(strSql, scConnection)
                sqcCommand.CommandTimeout = 30
                sqcCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqcCommand)

                    Dim dsCalendar As New clsDsCalendar
                    sdaAdapter.Fill(dsCalendar, "Calendar")

                    Return dsCalendar
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCalendar.GetDataSet: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Function 'GetDataSetLikeSort

#End Region 'get data set sort where

#Region " get data set with key "


    ''' <summary>Populates a data set with records from table Calendar.
    ''' The order of records in the underlying table is undefined.</summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal intCalendarID As Integer) _
                                      As clsDsCalendar
        Try

            Const strSql As String = _
"SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar] WHERE [CalendarID] = @CalendarID"
            Using sqcCommand As New SqlCommand(strSql, scConnection)
                sqcCommand.CommandTimeout = 30
                ' If no row has this ID, the "Calendar" table is left empty. No exception is
                ' raised for a missing key.
                sqcCommand.Parameters.AddWithValue("@CalendarID", intCalendarID)
                Using sdaAdapter As New SqlDataAdapter(sqcCommand)
                    Dim dsCalendar As New clsDsCalendar
                    sdaAdapter.Fill(dsCalendar, "Calendar")
                    Return dsCalendar
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCalendar.GetDataSet: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Function 'GetDataSet

    ''' <summary>Populates a data set with records from table Calendar sorted
    ''' according to the specified ORDER BY clause.</summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                          ByVal intCalendarID As Integer) As clsDsCalendar
        Try

            Dim strSql As String = _
"SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar] WHERE [CalendarID] = @CalendarID ORDER BY " & CheckOrderBy(strOrderBy)
            Using sqcCommand As New SqlCommand(strSql, scConnection)
                sqcCommand.CommandTimeout = 30
                sqcCommand.Parameters.AddWithValue("@CalendarID", intCalendarID)
                Using sdaAdapter As New SqlDataAdapter(sqcCommand)
                    Dim dsCalendar As New clsDsCalendar
                    sdaAdapter.Fill(dsCalendar, "Calendar")
                    Return dsCalendar
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCalendar.GetDataSet: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Function 'GetDataSetSort

#End Region 'get data set with key

#Region " get single row data set "


    ''' <summary>Populates a data set with a single record from table Calendar.</summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal intCalendarID As Integer) As clsDsCalendar
        Try
            ' The query is the same as in GetDataSet with a key. The result is a data set whose
            ' "Calendar" table has no row when the ID is not found.
            Const strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar] WHERE [CalendarID] = @CalendarID"
            Using sqcCommand As New SqlCommand(strSql, scConnection)
                sqcCommand.CommandTimeout = 30
                sqcCommand.Parameters.AddWithValue("@CalendarID", intCalendarID)
                Using sdaAdapter As New SqlDataAdapter(sqcCommand)
                    Dim dsCalendar As New clsDsCalendar
                    ' The caller must check the row count before reading the first row, because an
                    ' unknown ID gives zero rows.
                    sdaAdapter.Fill(dsCalendar, "Calendar")
                    Return dsCalendar
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The method name in the message identifies this lookup. The inner exception keeps the
            ' SQL Server details.
            Throw New ApplicationException("clsDbCalendar.GetRecord: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
        End Try
    End Function 'GetRecord

#End Region 'get single row data set

#End Region 'get data set functions

#Region " order by check "

    ''' <summary>
    ''' Checked on each comma-separated item, trimmed, and case-insensitive. Each item is one
    ''' Calendar column name, optionally bracketed and optionally prefixed with "Calendar.",
    ''' followed by optional ASC or DESC. For example, "CalendarDate DESC, [Name]" passes, while
    ''' "Name; SELECT 1" or "Name ASC DESC" is rejected.
    ''' </summary>
    Private Shared ReadOnly rxOrderByItem As New Regex( _
        "^(\[?Calendar\]?\.)?\[?(CalendarID|CalendarDate|Name|IsPublicHoliday)\]?(\s+(ASC|DESC))?$", _
        RegexOptions.IgnoreCase)

    ''' <summary>Accepts only columns of table Calendar, optionally with ASC or DESC,
    ''' as the ORDER BY clause.</summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Null or empty text gives a term that leaves the rows unsorted.
        If String.IsNullOrWhiteSpace(strOrderBy) Then Return "(SELECT NULL)"
        ' The clause is split on commas only. A single item with a space in the wrong place, such
        ' as "Calendar Date", fails the pattern and is not read as two columns.
        For Each strItem As String In strOrderBy.Split(","c)
            ' One bad item rejects the whole clause. This throws before any command is built, so
            ' nothing reaches the database.
            If Not rxOrderByItem.IsMatch(strItem.Trim()) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        Next
        ' The caller's text is returned as given, not a normalised copy, so the original
        ' bracketing and spacing end up in the SQL.
        Return strOrderBy
    End Function 'CheckOrderBy

#End Region 'order by check

End Class 'clsDbCalendar
