Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbCalendar

   ''' <summary>
   ''' Loads every row of Calendar without filter or sort order, so row order is whatever the server
   ''' returns.
   ''' </summary>
   Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
      Try
         ' the sql select statement will be created all in one line
         Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

         ' open the command object with the sql statement and connection to the database
         Using scCommand As New SqlCommand(strSql, scConnection)

            ' Thirty seconds. A timeout raises a SqlException, which is wrapped below like any
            ' other failure.
            scCommand.CommandTimeout = 30

            ' create a SqlDataAdapter object and assign the select command
            Using sdaDataAdapter As New SqlDataAdapter(scCommand)
               ' fill the data adapter with the data of our select command
               sdaDataAdapter.Fill(dsDataSet, "Calendar")
            End Using
         End Using
      Catch ex As Threading.ThreadAbortException
         ' Rethrown untouched so that a thread abort is not turned into an ApplicationException by
         ' the handler below.
         Throw

      Catch ex As Exception
         ' pack the original exception into a new ApplicationException 
         ' and throw it so further up the call stack we can handle it
         ' in a user-friendly manner in the GUI
         Throw New ApplicationException("clsDbCalendar.Fill: Error retrieving data from table ""Calendar"": " & _
                                         ex.Message, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Like Fill, but strOrderBy is appended verbatim as the ORDER BY list, e.g. "[CalendarDate]".
   ''' </summary>
   Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
      Try
         ' the sql select statement will be created all in one line
         Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar] ORDER BY " & OrderByTerm(strOrderBy)

         ' open the command object with the sql statement and connection to the database
         Using scCommand As New SqlCommand(strSql, scConnection)

            scCommand.CommandTimeout = 30

            ' create a SqlDataAdapter object and assign the select command
            Using sdaDataAdapter As New SqlDataAdapter(scCommand)
               ' fill the data adapter with the data of our select command
               sdaDataAdapter.Fill(dsDataSet, "Calendar")
            End Using
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw

      Catch ex As Exception
         ' pack the original exception into a new ApplicationException 
         ' and throw it so further up the call stack we can handle it
         ' in a user-friendly manner in the GUI
         Throw New ApplicationException("clsDbCalendar.Fill: Error retrieving data from table ""Calendar"": " & _
                                         ex.Message, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Exact-match filter. Each parameter becomes an equality condition on the column of the same
   ''' name.
   ''' </summary>
   Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
      Try
         ' the sql select statement will be created all in one line
         Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"
         ' the where clause will be created during the building process of the sql statement
         Dim strSqlWhere As String


         Dim colsWhere As New List(Of String)
         For Each spCurrentParam As SqlParameter In aspParams
            ' Checked first so that a name like "Name" never produces "[Name] = Name", which would
            ' compare the column with itself. The exception is raised inside Try, so the caller
            ' receives it wrapped again by the handler below.
            If Not spCurrentParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrentParam.ParameterName)
            End If

            ' The parameter name doubles as the column name, so "@Name" becomes "[Name] = @Name".
            ' Each name must match a column of Calendar and appear only once per call. A DBNull
            ' value gives "= NULL", which matches no row under the usual ANSI_NULLS setting.
            colsWhere.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spCurrentParam.ParameterName)
         Next
         If colsWhere.Count > 0 Then
            ' Conditions are joined with AND, so all must hold. For example, @Name and
            ' @IsPublicHoliday give " WHERE [Name] = @Name AND [IsPublicHoliday] =
            ' @IsPublicHoliday".
            strSqlWhere = " WHERE " & Join(colsWhere.ToArray, " AND ")
         Else
            ' With no parameters the result is the same as the unfiltered Fill.
            strSqlWhere = ""
         End If

         strSql &= strSqlWhere


         ' open the command object with the sql statement and connection to the database
         Using scCommand As New SqlCommand(strSql, scConnection)

            scCommand.CommandTimeout = 30
            ' AddRange attaches the caller's SqlParameter objects to this command's collection. A
            ' SqlParameter can belong to only one collection, so callers pass new instances for
            ' each call instead of reusing them.
            scCommand.Parameters.AddRange(aspParams)

            ' create a SqlDataAdapter object and assign the select command
            Using sdaDataAdapter As New SqlDataAdapter(scCommand)
               ' fill the data adapter with the data of our select command
               sdaDataAdapter.Fill(dsDataSet, "Calendar")
            End Using
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw

      Catch ex As Exception
         ' pack the original exception into a new ApplicationException 
         ' and throw it so further up the call stack we can handle it
         ' in a user-friendly manner in the GUI
         Throw New ApplicationException("clsDbCalendar.Fill: Error retrieving data from table ""Calendar"": " & _
                                         ex.Message, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Exact-match filter followed by the caller's ORDER BY list. The WHERE clause must come before
   ''' ORDER BY, so the order of concatenation matters.
   ''' </summary>
   Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                              ByVal ParamArray aspParams() As SqlParameter)
      Try
         ' the sql select statement will be created all in one line
         Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"
         ' the where clause will be created during the building process of the sql statement
         Dim strSqlWhere As String

         Dim colsWhere As New List(Of String)
         For Each spCurrentParam As SqlParameter In aspParams
            If Not spCurrentParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrentParam.ParameterName)
            End If

            colsWhere.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spCurrentParam.ParameterName)
         Next
         If colsWhere.Count > 0 Then
            strSqlWhere = " WHERE " & Join(colsWhere.ToArray, " AND ")
         Else
            strSqlWhere = ""
         End If

         ' strOrderBy is appended verbatim after the WHERE clause, because ORDER BY cannot take a
         ' parameter. It must be a valid ORDER BY list, such as "[CalendarDate] DESC".
         strSql &= strSqlWhere & " ORDER BY " & OrderByTerm(strOrderBy)

         ' open the command object with the sql statement and connection to the database
         Using scCommand As New SqlCommand(strSql, scConnection)

            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddRange(aspParams)

            ' create a SqlDataAdapter object and assign the select command
            Using sdaDataAdapter As New SqlDataAdapter(scCommand)
               ' fill the data adapter with the data of our select command
               sdaDataAdapter.Fill(dsDataSet, "Calendar")
            End Using
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw

      Catch ex As Exception
         ' pack the original exception into a new ApplicationException 
         ' and throw it so further up the call stack we can handle it
         ' in a user-friendly manner in the GUI
         Throw New ApplicationException("clsDbCalendar.Fill: Error retrieving data from table ""Calendar"": " & _
                                         ex.Message, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Pattern filter. String values are compared with LIKE, and all other values with equality.
   ''' </summary>
   Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
                              ByVal ParamArray aspParams() As SqlParameter)
      Try
         ' the sql select statement will be created all in one line
         Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"
         ' the where clause will be created during the building process of the sql statement
         Dim strSqlWhere As String

         Dim colsWhere As New List(Of String)
         For Each spCurrentParam As SqlParameter In aspParams
            If Not spCurrentParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrentParam.ParameterName)
            End If

            ' Only String values are matched with LIKE, and any wildcards come from the value
            ' itself. For example, "New%" matches names starting with "New", while a string
            ' without wildcards matches only the whole value. Dates, flags and ids stay equality
            ' tests.
            If TypeOf spCurrentParam.Value Is String Then
               colsWhere.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spCurrentParam.ParameterName)
            Else
               colsWhere.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spCurrentParam.ParameterName)
            End If
         Next
         If colsWhere.Count > 0 Then
            ' Same joining as the exact filter, so LIKE and equality terms can be mixed in one
            ' call, e.g. " WHERE [Name] LIKE @Name AND [IsPublicHoliday] = @IsPublicHoliday".
            strSqlWhere = " WHERE " & Join(colsWhere.ToArray, " AND ")
         Else
            strSqlWhere = ""
         End If

         strSql &= strSqlWhere


         ' open the command object with the sql statement and connection to the database
         Using scCommand As New SqlCommand(strSql, scConnection)

            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddRange(aspParams)

            ' create a SqlDataAdapter object and assign the select command
            Using sdaDataAdapter As New SqlDataAdapter(scCommand)
               ' fill the data adapter with the data of our select command
               sdaDataAdapter.Fill(dsDataSet, "Calendar")
            End Using
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw

      Catch ex As Exception
         ' pack the original exception into a new ApplicationException 
         ' and throw it so further up the call stack we can handle it
         ' in a user-friendly manner in the GUI
         Throw New ApplicationException("clsDbCalendar.Fill: Error retrieving data from table ""Calendar"": " & _
                                         ex.Message, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Pattern filter as in FillLike, followed by the caller's ORDER BY list.
   ''' </summary>
   Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                  ByVal ParamArray aspParams() As SqlParameter)
      Try
         ' the sql select statement will be created all in one line
         Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"
         ' the where clause will be created during the building process of the sql statement
         Dim strSqlWhere As String

         Dim colsWhere As New List(Of String)
         For Each spCurrentParam As SqlParameter In aspParams
            If Not spCurrentParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrentParam.ParameterName)
            End If

            If TypeOf spCurrentParam.Value Is String Then
               colsWhere.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spCurrentParam.ParameterName)
            Else
               colsWhere.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spCurrentParam.ParameterName)
            End If
         Next
         If colsWhere.Count > 0 Then
            strSqlWhere = " WHERE " & Join(colsWhere.ToArray, " AND ")
         Else
            strSqlWhere = ""
         End If

         ' ORDER BY is appended after the WHERE clause, or directly after the table name when
         ' there are no parameters.
         strSql &= strSqlWhere & " ORDER BY " & OrderByTerm(strOrderBy)

         ' open the command object with the sql statement and connection to the database
         Using scCommand As New SqlCommand(strSql, scConnection)

            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddRange(aspParams)

            ' create a SqlDataAdapter object and assign the select command
            Using sdaDataAdapter As New SqlDataAdapter(scCommand)
               ' fill the data adapter with the data of our select command
               sdaDataAdapter.Fill(dsDataSet, "Calendar")
            End Using
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw

      Catch ex As Exception
         ' pack the original exception into a new ApplicationException 
         ' and throw it so further up the call stack we can handle it
         ' in a user-friendly manner in the GUI
         Throw New ApplicationException("clsDbCalendar.Fill: Error retrieving data from table ""Calendar"": " & _
                                         ex.Message, ex)
      End Try
   End Sub

   Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
                          ByVal intCalendarID As Integer)
      Try
         ' No matching row is not an error. The DataSet then only gains an empty "Calendar" table
         ' if none existed.
         Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar] WHERE [CalendarID] = @CalendarID"

         ' open the command object with the sql statement and connection to the database
         Using scCommand As New SqlCommand(strSql, scConnection)

            scCommand.CommandTimeout = 30
            With scCommand.Parameters
               ' AddWithValue infers the SQL type from the Integer argument, so the id is sent as
               ' int.
               .AddWithValue("@CalendarID", intCalendarID)
            End With

            ' create a SqlDataAdapter object and assign the select command
            Using sdaDataAdapter As New SqlDataAdapter(scCommand)
               ' fill the data adapter with the data of our select command
               sdaDataAdapter.Fill(dsDataSet, "Calendar")
            End Using
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw

      Catch ex As Exception
         ' pack the original exception into a new ApplicationException 
         ' and throw it so further up the call stack we can handle it
         ' in a user-friendly manner in the GUI
         Throw New ApplicationException("clsDbCalendar.Fill: Error retrieving data from table ""Calendar"": " & _
                                         ex.Message, ex)
      End Try
   End Sub

   Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                              ByVal intCalendarID As Integer)
      Try
         ' strOrderBy is appended verbatim after the id filter and must be a valid ORDER BY list.
         Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar] WHERE [CalendarID] = @CalendarID ORDER BY " & OrderByTerm(strOrderBy)

         ' open the command object with the sql statement and connection to the database
         Using scCommand As New SqlCommand(strSql, scConnection)

            scCommand.CommandTimeout = 30
            With scCommand.Parameters
               .AddWithValue("@CalendarID", intCalendarID)
            End With

            ' create a SqlDataAdapter object and assign the select command
            Using sdaDataAdapter As New SqlDataAdapter(scCommand)
               ' fill the data adapter with the data of our select command
               sdaDataAdapter.Fill(dsDataSet, "Calendar")
            End Using
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw

      Catch ex As Exception
         ' pack the original exception into a new ApplicationException 
         ' and throw it so further up the call stack we can handle it
         ' in a user-friendly manner in the GUI
         Throw New ApplicationException("clsDbCalendar.Fill: Error retrieving data from table ""Calendar"": " & _
                                         ex.Message, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Same query as the unfiltered Fill, but enlisted in the caller's transaction. The connection
   ''' must already be open.
   ''' </summary>
   Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
      Try
         ' the sql select statement will be created all in one line
         Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

         ' open the command object with the sql statement and connection to the database
         Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

            scCommand.CommandTimeout = 30

            ' create a SqlDataAdapter object and assign the select command
            Using sdaDataAdapter As New SqlDataAdapter(scCommand)
               ' fill the data adapter with the data of our select command
               sdaDataAdapter.Fill(dsDataSet, "Calendar")
            End Using
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw

      Catch ex As Exception
         ' pack the original exception into a new ApplicationException 
         ' and throw it so further up the call stack we can handle it
         ' in a user-friendly manner in the GUI
         Throw New ApplicationException("clsDbCalendar.Fill: Error retrieving data from table ""Calendar"": " & _
                                         ex.Message, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Sorted read inside the caller's transaction. strOrderBy is appended verbatim.
   ''' </summary>
   Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                              ByVal stTransaction As SqlTransaction)
      Try
         ' the sql select statement will be created all in one line
         Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar] ORDER BY " & OrderByTerm(strOrderBy)

         ' open the command object with the sql statement and connection to the database
         Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

            scCommand.CommandTimeout = 30

            ' create a SqlDataAdapter object and assign the select command
            Using sdaDataAdapter As New SqlDataAdapter(scCommand)
               ' fill the data adapter with the data of our select command
               sdaDataAdapter.Fill(dsDataSet, "Calendar")
            End Using
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw

      Catch ex As Exception
         ' pack the original exception into a new ApplicationException 
         ' and throw it so further up the call stack we can handle it
         ' in a user-friendly manner in the GUI
         Throw New ApplicationException("clsDbCalendar.Fill: Error retrieving data from table ""Calendar"": " & _
                                         ex.Message, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Exact-match filter run inside the caller's transaction. Parameter names follow the same rules
   ''' as the non-transactional overload.
   ''' </summary>
   Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
                          ByVal stTransaction As SqlTransaction, _
                          ByVal ParamArray aspParams() As SqlParameter)
      Try
         ' the sql select statement will be created all in one line
         Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"
         ' the where clause will be created during the building process of the sql statement
         Dim strSqlWhere As String

         Dim colsWhere As New List(Of String)
         For Each spCurrentParam As SqlParameter In aspParams
            If Not spCurrentParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrentParam.ParameterName)
            End If

            colsWhere.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spCurrentParam.ParameterName)
         Next
         If colsWhere.Count > 0 Then
            strSqlWhere = " WHERE " & Join(colsWhere.ToArray, " AND ")
         Else
            strSqlWhere = ""
         End If

         strSql &= strSqlWhere


         ' open the command object with the sql statement and connection to the database
         Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddRange(aspParams)

            ' create a SqlDataAdapter object and assign the select command
            Using sdaDataAdapter As New SqlDataAdapter(scCommand)
               ' fill the data adapter with the data of our select command
               sdaDataAdapter.Fill(dsDataSet, "Calendar")
            End Using
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw

      Catch ex As Exception
         ' pack the original exception into a new ApplicationException 
         ' and throw it so further up the call stack we can handle it
         ' in a user-friendly manner in the GUI
         Throw New ApplicationException("clsDbCalendar.Fill: Error retrieving data from table ""Calendar"": " & _
                                         ex.Message, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Exact-match filter and ORDER BY run inside the caller's transaction.
   ''' </summary>
   Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                              ByVal stTransaction As SqlTransaction, _
                              ByVal ParamArray aspParams() As SqlParameter)
      Try
         ' the sql select statement will be created all in one line
         Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"
         ' the where clause will be created during the building process of the sql statement
         Dim strSqlWhere As String

         Dim colsWhere As New List(Of String)
         For Each spCurrentParam As SqlParameter In aspParams
            If Not spCurrentParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrentParam.ParameterName)
            End If

            colsWhere.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spCurrentParam.ParameterName)
         Next
         If colsWhere.Count > 0 Then
            strSqlWhere = " WHERE " & Join(colsWhere.ToArray, " AND ")
         Else
            strSqlWhere = ""
         End If

         strSql &= strSqlWhere & " ORDER BY " & OrderByTerm(strOrderBy)

         ' open the command object with the sql statement and connection to the database
         Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddRange(aspParams)

            ' create a SqlDataAdapter object and assign the select command
            Using sdaDataAdapter As New SqlDataAdapter(scCommand)
               ' fill the data adapter with the data of our select command
               sdaDataAdapter.Fill(dsDataSet, "Calendar")
            End Using
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw

      Catch ex As Exception
         ' pack the original exception into a new ApplicationException 
         ' and throw it so further up the call stack we can handle it
         ' in a user-friendly manner in the GUI
         Throw New ApplicationException("clsDbCalendar.Fill: Error retrieving data from table ""Calendar"": " & _
                                         ex.Message, ex)
      End Try
   End Sub


   ''' <summary>
   ''' Pattern filter run inside the caller's transaction.
   ''' </summary>
   Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                              ByVal ParamArray aspParams() As SqlParameter)
      Try
         ' the sql select statement will be created all in one line
         Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"
         ' the where clause will be created during the building process of the sql statement
         Dim strSqlWhere As String

         Dim colsWhere As New List(Of String)
         For Each spCurrentParam As SqlParameter In aspParams
            If Not spCurrentParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrentParam.ParameterName)
            End If

            If TypeOf spCurrentParam.Value Is String Then
               colsWhere.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spCurrentParam.ParameterName)
            Else
               colsWhere.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spCurrentParam.ParameterName)
            End If
         Next
         If colsWhere.Count > 0 Then
            strSqlWhere = " WHERE " & Join(colsWhere.ToArray, " AND ")
         Else
            strSqlWhere = ""
         End If

         strSql &= strSqlWhere


         ' open the command object with the sql statement and connection to the database
         Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddRange(aspParams)

            ' create a SqlDataAdapter object and assign the select command
            Using sdaDataAdapter As New SqlDataAdapter(scCommand)
               ' fill the data adapter with the data of our select command
               sdaDataAdapter.Fill(dsDataSet, "Calendar")
            End Using
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw

      Catch ex As Exception
         ' pack the original exception into a new ApplicationException 
         ' and throw it so further up the call stack we can handle it
         ' in a user-friendly manner in the GUI
         Throw New ApplicationException("clsDbCalendar.Fill: Error retrieving data from table ""Calendar"": " & _
                                         ex.Message, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Pattern filter and ORDER BY run inside the caller's transaction.
   ''' </summary>
   Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                  ByVal stTransaction As SqlTransaction, _
                                  ByVal ParamArray aspParams() As SqlParameter)
      Try
         ' the sql select statement will be created all in one line
         Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"
         ' the where clause will be created during the building process of the sql statement
         Dim strSqlWhere As String

         Dim colsWhere As New List(Of String)
         For Each spCurrentParam As SqlParameter In aspParams
            If Not spCurrentParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrentParam.ParameterName)
            End If

            If TypeOf spCurrentParam.Value Is String Then
               colsWhere.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spCurrentParam.ParameterName)
            Else
               colsWhere.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spCurrentParam.ParameterName)
            End If
         Next
         If colsWhere.Count > 0 Then
            strSqlWhere = " WHERE " & Join(colsWhere.ToArray, " AND ")
         Else
            strSqlWhere = ""
         End If

         strSql &= strSqlWhere & " ORDER BY " & OrderByTerm(strOrderBy)

         ' open the command object with the sql statement and connection to the database
         Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddRange(aspParams)

            ' create a SqlDataAdapter object and assign the select command
            Using sdaDataAdapter As New SqlDataAdapter(scCommand)
               ' fill the data adapter with the data of our select command
               sdaDataAdapter.Fill(dsDataSet, "Calendar")
            End Using
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw

      Catch ex As Exception
         ' pack the original exception into a new ApplicationException 
         ' and throw it so further up the call stack we can handle it
         ' in a user-friendly manner in the GUI
         Throw New ApplicationException("clsDbCalendar.Fill: Error retrieving data from table ""Calendar"": " & _
                                         ex.Message, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Single-id read inside the caller's transaction. A missing id returns no rows and raises no
   ''' error.
   ''' </summary>
   Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                          ByVal intCalendarID As Integer)
      Try
         Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar] WHERE [CalendarID] = @CalendarID"

         ' open the command object with the sql statement and connection to the database
         Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

            scCommand.CommandTimeout = 30
            With scCommand.Parameters
               .AddWithValue("@CalendarID", intCalendarID)
            End With

            ' create a SqlDataAdapter object and assign the select command
            Using sdaDataAdapter As New SqlDataAdapter(scCommand)
               ' fill the data adapter with the data of our select command
               sdaDataAdapter.Fill(dsDataSet, "Calendar")
            End Using
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw

      Catch ex As Exception
         ' pack the original exception into a new ApplicationException 
         ' and throw it so further up the call stack we can handle it
         ' in a user-friendly manner in the GUI
         Throw New ApplicationException("clsDbCalendar.Fill: Error retrieving data from table ""Calendar"": " & _
                                         ex.Message, ex)
      End Try
   End Sub
#Region " Delete "

   ''' <summary>
   ''' Deletes by id on a dedicated connection, so the change is committed independently of any open
   ''' transaction elsewhere.
   ''' </summary>
   Friend Shared Sub Delete(ByVal intCalendarID As Integer)
      Try
         Dim strSql As String = "DELETE FROM [Calendar] WHERE [CalendarID] = @CalendarID"

         ' open the connection the to database that is stored in the
         ' global application object
         Using scConnection As New SqlConnection(Connection.PcsConnectionString)

            scConnection.Open()

            ' create a new SqlCommand object with the sql statement and connection to the database
            ' and execute the command
            Using scCommand As New SqlCommand(strSql, scConnection)

               scCommand.CommandTimeout = 30
               With scCommand.Parameters
                  .AddWithValue("@CalendarID", intCalendarID)
               End With

               ' An id that does not exist affects no rows and raises no error. The affected-row
               ' count is discarded.
               scCommand.ExecuteNonQuery()
            End Using
            scConnection.Close()

         End Using
      Catch ex As Threading.ThreadAbortException
         Throw

      Catch ex As Exception
         ' pack the original exception into a new ApplicationException 
         ' and throw it so further up the call stack we can handle it
         ' in a user-friendly manner in the GUI
         Throw New ApplicationException("clsDbCalendar.Delete: Error deleting data from table ""Calendar"": " & _
                                         ex.Message, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Deletes every row matching all given equalities on a dedicated connection. Parameter names
   ''' must equal column names with a leading "@".
   ''' </summary>
   Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
      Try
         ' the sql delete statement will be built slightly different
         ' then most other sql statements
         Dim strSql As String = "DELETE FROM [Calendar]"
         ' the where clause will be created during the building process
         ' of the sql statement
         Dim strSqlWhere As String

         ' open the connection the to database that is stored in the
         ' global application object
         Using scConnection As New SqlConnection(Connection.PcsConnectionString)

            ' The connection is opened before the WHERE clause is built, so a bad parameter name
            ' still costs a connection open. The Using block releases the connection when the
            ' exception leaves it.
            scConnection.Open()

            ' build the where clause and add all parameters
            Dim colsWhere As New List(Of String)
            For Each spCurrentParam As SqlParameter In aspParams

               If Not spCurrentParam.ParameterName.StartsWith("@") Then
                  Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrentParam.ParameterName)
               End If

               colsWhere.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spCurrentParam.ParameterName)
            Next
            ' With no parameters the statement has no WHERE clause, so every row of Calendar is
            ' deleted. An empty ParamArray is a valid call and reaches this branch.
            If colsWhere.Count > 0 Then
               strSqlWhere = " WHERE " & Join(colsWhere.ToArray, " AND ")
            Else
               strSqlWhere = ""
            End If

            strSql &= strSqlWhere

            ' create a new SqlCommand object with the sql statement and connection to the database
            ' and execute the command
            Using scCommand As New SqlCommand(strSql, scConnection)
               scCommand.CommandTimeout = 30
               scCommand.Parameters.AddRange(aspParams)

               ' The number of deleted rows is not returned, so callers cannot tell whether the
               ' criteria matched anything.
               scCommand.ExecuteNonQuery()
            End Using

            scConnection.Close()
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw

      Catch ex As Exception
         ' pack the original exception into a new ApplicationException 
         ' and throw it so further up the call stack we can handle it
         ' in a user-friendly manner in the GUI
         Throw New ApplicationException("clsDbCalendar.Delete: Error deleting data from table ""Calendar"": " & _
                                         ex.Message, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Uses the caller's connection as it is. The connection must be open, and it must not have a
   ''' pending local transaction, because this command is created without one.
   ''' </summary>
   Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intCalendarID As Integer)
      Try
         Dim strSql As String = "DELETE FROM [Calendar] WHERE [CalendarID] = @CalendarID"


         ' create a new SqlCommand object with the sql statement and connection to the database
         ' and execute the command
         Using scCommand As New SqlCommand(strSql, scConnection)

            scCommand.CommandTimeout = 30
            With scCommand.Parameters
               .AddWithValue("@CalendarID", intCalendarID)
            End With

            scCommand.ExecuteNonQuery()
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw

      Catch ex As Exception
         ' pack the original exception into a new ApplicationException 
         ' and throw it so further up the call stack we can handle it
         ' in a user-friendly manner in the GUI
         Throw New ApplicationException("clsDbCalendar.Delete: Error deleting data from table ""Calendar"": " & _
                                         ex.Message, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Runs on a connection the caller owns and never opens or closes it. The connection must
   ''' already be open, because ExecuteNonQuery does not open it. If the connection has a pending
   ''' local transaction, this command carries none and SqlClient rejects it.
   ''' </summary>
   Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
      Try
         ' the sql delete statement will be built slightly different
         ' then most other sql statements
         Dim strSql As String = "DELETE FROM [Calendar]"
         ' the where clause will be created during the building process
         ' of the sql statement
         Dim strSqlWhere As String

         ' build the where clause and add all parameters
         Dim colsWhere As New List(Of String)
         For Each spCurrentParam As SqlParameter In aspParams

            If Not spCurrentParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrentParam.ParameterName)
            End If

            ' Same mapping as the other overloads: "@CalendarDate" becomes "[CalendarDate] =
            ' @CalendarDate".
            colsWhere.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spCurrentParam.ParameterName)
         Next
         ' An empty parameter list deletes the whole table on the caller's connection.
         If colsWhere.Count > 0 Then
            strSqlWhere = " WHERE " & Join(colsWhere.ToArray, " AND ")
         Else
            strSqlWhere = ""
         End If

         strSql &= strSqlWhere

         ' create a new SqlCommand object with the sql statement and connection to the database
         ' and execute the command
         Using scCommand As New SqlCommand(strSql, scConnection)
            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddRange(aspParams)

            scCommand.ExecuteNonQuery()
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw

      Catch ex As Exception
         ' pack the original exception into a new ApplicationException 
         ' and throw it so further up the call stack we can handle it
         ' in a user-friendly manner in the GUI
         Throw New ApplicationException("clsDbCalendar.Delete: Error deleting data from table ""Calendar"": " & _
                                         ex.Message, ex)
      End Try
   End Sub

#End Region


End Class
