Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading

Partial Friend NotInheritable Class clsDbCalendar

#Region "Select Functions"

    ''' <summary>
    ''' Returns the rows whose CalendarID equals intCalendarID, sorted by the checked strOrderBy, in
    ''' a typed table rather than a dataset. An id with no row gives an empty table, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intCalendarID As Integer) As clsDtCalendar
        Dim odtCalendar As clsDtCalendar

        ' ThreadAbortException is rethrown unchanged in the first Catch, because the general Catch
        ' would otherwise wrap it in an ApplicationException. Every other failure, including a
        ' rejected sort clause, reaches the caller wrapped, with the original error as
        ' InnerException.
        Try
            ' Define the SELECT SQL Statement to fill the data table.
            Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] "
            strSql += "FROM [Calendar] "
            strSql += "WHERE [CalendarID] = @CalendarID"
            ' ORDER BY must stay the last clause, after the WHERE. ValidateOrderBy runs here,
            ' before the connection opens, so a bad sort clause fails without touching the
            ' database.
            strSql += " ORDER BY " + ValidateOrderBy(strOrderBy)

            ' Create the actual connection to the databse
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' Create the command procedure.
                Using scSelect As New SqlCommand(strSql, scConnection)
                    ' Thirty seconds. A slower query raises a SqlException, which the Catch below
                    ' wraps.
                    scSelect.CommandTimeout = 30

                    ' The Integer value makes AddWithValue type the parameter as int, matching the
                    ' @CalendarID placeholder in the text above.
                    scSelect.Parameters.AddWithValue("@CalendarID", intCalendarID)

                    ' Create the DataAdapter & DataTable
                    Using oda As New SqlDataAdapter(scSelect)
                        odtCalendar = New clsDtCalendar

                        ' Fill the DataTable above
                        oda.Fill(odtCalendar)
                    End Using
                End Using

                ' Close the connection
                scConnection.Close()
            End Using

        Catch Ex As ThreadAbortException
            ' This Catch captures the ThreadAbortException for prevent error Messages
            Throw
        Catch Ex As Exception
            ' Throw an error if failure occurs in the try above
            Throw New System.ApplicationException("clsDbCalendar.GetDataTable: " +
             "Error retrieving data from table ""Calendar"": " + Ex.Message, Ex)
        End Try

        ' This is reached only after a successful fill, because every failure leaves through a
        ' Throw, so the variable is always assigned here.
        Return (odtCalendar)
    End Function

    ''' <summary>
    ''' Returns every calendar row, unfiltered and unsorted. SQL Server gives no fixed row order
    ''' without ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsCalendar
        Dim odsCalendar As clsDsCalendar

        Try
            ' Define the SELECT SQL Statement to fill the dataset.
            Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] "
            strSql += "FROM [Calendar]"

            ' Create the actual connection to the database
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' Create the command procedure.
                Using scSelect As New SqlCommand(strSql, scConnection)
                    scSelect.CommandTimeout = 30

                    ' Create the DataAdapter & DataSet
                    Using oda As New SqlDataAdapter(scSelect)
                        ' Fill is given the table name "Calendar", which must match the table in
                        ' clsDsCalendar. If no table has that name, the adapter adds a separate
                        ' table and the typed one stays empty.
                        odsCalendar = New clsDsCalendar()

                        ' fill the DataSet.
                        oda.Fill(odsCalendar, "Calendar")
                    End Using
                End Using

                ' Close the connection
                scConnection.Close()
            End Using

        Catch Ex As ThreadAbortException
            ' This Catch captures the ThreadAbortException for prevent error Messages
            Throw
        Catch Ex As Exception
            ' Throw an error if failure occurs in the try above
            Throw New System.ApplicationException("clsDbCalendar.GetDataSet: " +
             "Error retrieving data from table ""Calendar"": " + Ex.Message, Ex)
        End Try

        Return (odsCalendar)
    End Function

    ''' <summary>
    ''' Same as GetDataSet() but sorted by the checked strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsCalendar
        Dim odsCalendar As clsDsCalendar

        Try
            ' Define the SELECT SQL Statement to fill the dataset.
            Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] "
            strSql += "FROM [Calendar]"
            strSql += " ORDER BY " + ValidateOrderBy(strOrderBy)

            ' Create the actual connection to the database
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' Create the command procedure.
                Using scSelect As New SqlCommand(strSql, scConnection)
                    scSelect.CommandTimeout = 30

                    ' Create the DataAdapter & DataSet
                    Using oda As New SqlDataAdapter(scSelect)
                        odsCalendar = New clsDsCalendar()

                        ' fill the DataSet.
                        oda.Fill(odsCalendar, "Calendar")
                    End Using
                End Using

                ' Close the connection
                scConnection.Close()
            End Using

        Catch Ex As ThreadAbortException
            ' This Catch captures the ThreadAbortException for prevent error Messages
            Throw
        Catch Ex As Exception
            ' Throw an error if failure occurs in the try above
            Throw New System.ApplicationException("clsDbCalendar.GetDataSet: " +
             "Error retrieving data from table ""Calendar"": " + Ex.Message, Ex)
        End Try

        Return (odsCalendar)
    End Function

    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsCalendar
        Dim odsCalendar As clsDsCalendar
        Try
            ' Define the SELECT SQL Statement to fill the dataset.
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

            For Each spParam As SqlParameter In aspParams
                ' The name must start with '@' because it is written into the SQL text as the
                ' placeholder. This exception is caught by the general Catch below, so callers see
                ' it wrapped with the GetDataSet prefix.
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                Else
                    ' Trim strips '@' from both ends, so "@Name" gives "[Name] = @Name". What
                    ' remains must be a column of Calendar, or SQL Server reports an invalid
                    ' column and the Catch below wraps that error.
                    astrWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
                End If
            Next spParam
            If (astrWhere.Count > 0) Then
                strSql += " WHERE " + Join(astrWhere.ToArray(), " AND ")
            End If

            ' Create the actual connection to the database
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' Create the command procedure.
                Using scSelect As New SqlCommand(strSql, scConnection)
                    ' Thirty seconds. The caller's SqlParameter objects are attached to this
                    ' command below, and a parameter can belong to only one parameter collection
                    ' at a time, so pass new parameter objects to each call rather than reusing
                    ' them.
                    scSelect.CommandTimeout = 30

                    ' Add the parameters
                    scSelect.Parameters.AddRange(aspParams)

                    ' Create the DataAdapter & DataSet
                    Using oda As New SqlDataAdapter(scSelect)
                        odsCalendar = New clsDsCalendar()

                        ' Fill the DataSet
                        oda.Fill(odsCalendar, "Calendar")
                    End Using
                End Using

                ' Close the connection
                scConnection.Close()
            End Using

        Catch Ex As ThreadAbortException
            ' This Catch captures the ThreadAbortException for prevent error Messages
            Throw
        Catch Ex As Exception
            ' Throw an error if failure occurs in the try above
            Throw New System.ApplicationException("clsDbCalendar.GetDataSet: Error retrieving data from table ""Calendar"": " + Ex.Message, Ex)
        End Try
        Return (odsCalendar)
    End Function

    ''' <summary>
    ''' Same filter as GetDataSet(ParamArray), followed by the checked ORDER BY. strOrderBy comes
    ''' first because a ParamArray must be the last argument.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsCalendar
        Dim odsCalendar As clsDsCalendar
        Try
            ' Define the SELECT SQL Statement to fill the dataset.
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

            For Each spParam As SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                Else
                    astrWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
                End If
            Next spParam
            If (astrWhere.Count > 0) Then
                strSql += " WHERE " + Join(astrWhere.ToArray(), " AND ")
            End If
            ' ORDER BY is appended after the optional WHERE so that it stays last whether or not
            ' any parameters were given.
            strSql += " ORDER BY " + ValidateOrderBy(strOrderBy)

            ' Create the actual connection to the database
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' Create the command procedure.
                Using scSelect As New SqlCommand(strSql, scConnection)
                    scSelect.CommandTimeout = 30

                    ' Add the parameters
                    scSelect.Parameters.AddRange(aspParams)

                    ' Create the DataAdapter & DataSet
                    Using oda As New SqlDataAdapter(scSelect)
                        odsCalendar = New clsDsCalendar()

                        ' Fill the DataSet
                        oda.Fill(odsCalendar, "Calendar")
                    End Using
                End Using

                ' Close the connection
                scConnection.Close()
            End Using

        Catch Ex As ThreadAbortException
            ' This Catch captures the ThreadAbortException for prevent error Messages
            Throw
        Catch Ex As Exception
            ' Throw an error if failure occurs in the try above
            Throw New System.ApplicationException("clsDbCalendar.GetDataSet: Error retrieving data from table ""Calendar"": " + Ex.Message, Ex)
        End Try
        Return (odsCalendar)
    End Function

    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsCalendar
        Dim odsCalendar As clsDsCalendar
        Try
            ' Define the SELECT SQL Statement to fill the dataset.
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

            For Each spParam As SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                Else
                    ' The choice of operator rests on the runtime type of Value, not on SqlDbType,
                    ' so a String value gets LIKE whatever SqlDbType the parameter carries.
                    If TypeOf (spParam.Value) Is String Then
                        astrWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + spParam.ParameterName)
                    Else
                        astrWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
                    End If
                End If
            Next spParam
            If (astrWhere.Count > 0) Then
                strSql += " WHERE " + Join(astrWhere.ToArray(), " AND ")
            End If

            ' Create the actual connection to the database
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' Create the command procedure.
                Using scSelect As New SqlCommand(strSql, scConnection)
                    scSelect.CommandTimeout = 30

                    ' Add the parameters
                    scSelect.Parameters.AddRange(aspParams)

                    ' Create the DataAdapter & DataSet
                    Using oda As New SqlDataAdapter(scSelect)
                        odsCalendar = New clsDsCalendar()

                        ' Fill the DataSet
                        oda.Fill(odsCalendar, "Calendar")
                    End Using
                End Using

                ' Close the connection
                scConnection.Close()
            End Using

        Catch Ex As ThreadAbortException
            ' This Catch captures the ThreadAbortException for prevent error Messages
            Throw
        Catch Ex As Exception
            ' Throw an error if failure occurs in the try above
            Throw New System.ApplicationException("clsDbCalendar.GetDataSet: Error retrieving data from table ""Calendar"": " + Ex.Message, Ex)
        End Try
        Return (odsCalendar)
    End Function

    ''' <summary>
    ''' Same as GetDataSetLike, with the checked sort clause appended after the WHERE.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsCalendar
        Dim odsCalendar As clsDsCalendar
        Try
            ' Define the SELECT SQL Statement to fill the dataset.
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

            For Each spParam As SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                Else
                    If TypeOf (spParam.Value) Is String Then
                        astrWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + spParam.ParameterName)
                    Else
                        astrWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
                    End If
                End If
            Next spParam
            If (astrWhere.Count > 0) Then
                strSql += " WHERE " + Join(astrWhere.ToArray(), " AND ")
            End If
            strSql += " ORDER BY " + ValidateOrderBy(strOrderBy)

            ' Create the actual connection to the database
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' Create the command procedure.
                Using scSelect As New SqlCommand(strSql, scConnection)
                    scSelect.CommandTimeout = 30

                    ' Add the parameters
                    scSelect.Parameters.AddRange(aspParams)

                    ' Create the DataAdapter & DataSet
                    Using oda As New SqlDataAdapter(scSelect)
                        odsCalendar = New clsDsCalendar()

                        ' Fill the DataSet
                        oda.Fill(odsCalendar, "Calendar")
                    End Using
                End Using

                ' Close the connection
                scConnection.Close()
            End Using

        Catch Ex As ThreadAbortException
            ' This Catch captures the ThreadAbortException for prevent error Messages
            Throw
        Catch Ex As Exception
            ' Throw an error if failure occurs in the try above
            Throw New System.ApplicationException("clsDbCalendar.GetDataSet: Error retrieving data from table ""Calendar"": " + Ex.Message, Ex)
        End Try
        Return (odsCalendar)
    End Function

    ''' <summary>
    ''' Returns the rows with this CalendarID in a dataset. No match gives an empty Calendar table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal intCalendarID As Integer) As clsDsCalendar
        Dim odsCalendar As clsDsCalendar

        Try
            ' Define the SELECT SQL Statement to fill the dataset.
            Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] "
            strSql += "FROM [Calendar] "
            strSql += "WHERE [CalendarID] = @CalendarID"

            ' Create the actual connection to the database
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' Create the command procedure.
                Using scSelect As New SqlCommand(strSql, scConnection)
                    scSelect.CommandTimeout = 30

                    scSelect.Parameters.AddWithValue("@CalendarID", intCalendarID)

                    ' Create the DataAdapter & DataSet
                    Using oda As New SqlDataAdapter(scSelect)
                        odsCalendar = New clsDsCalendar()

                        ' fill the DataSet.
                        oda.Fill(odsCalendar, "Calendar")
                    End Using
                End Using

                ' Close the connection
                scConnection.Close()
            End Using

        Catch Ex As ThreadAbortException
            ' This Catch captures the ThreadAbortException for prevent error Messages
            Throw
        Catch Ex As Exception
            ' Throw an error if failure occurs in the try above
            Throw New System.ApplicationException("clsDbCalendar.GetDataSet: " +
             "Error retrieving data from table ""Calendar"": " + Ex.Message, Ex)
        End Try

        Return (odsCalendar)
    End Function

    ''' <summary>
    ''' Same as GetDataSet(Integer), sorted by the checked strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intCalendarID As Integer) As clsDsCalendar
        Dim odsCalendar As clsDsCalendar

        Try
            ' Define the SELECT SQL Statement to fill the dataset.
            Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] "
            strSql += "FROM [Calendar] "
            strSql += "WHERE [CalendarID] = @CalendarID"
            strSql += " ORDER BY " + ValidateOrderBy(strOrderBy)

            ' Create the actual connection to the database
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' Create the command procedure.
                Using scSelect As New SqlCommand(strSql, scConnection)
                    scSelect.CommandTimeout = 30

                    scSelect.Parameters.AddWithValue("@CalendarID", intCalendarID)

                    ' Create the DataAdapter & DataSet
                    Using oda As New SqlDataAdapter(scSelect)
                        odsCalendar = New clsDsCalendar()

                        ' fill the DataSet.
                        oda.Fill(odsCalendar, "Calendar")
                    End Using
                End Using

                ' Close the connection
                scConnection.Close()
            End Using

        Catch Ex As ThreadAbortException
            ' This Catch captures the ThreadAbortException for prevent error Messages
            Throw
        Catch Ex As Exception
            ' Throw an error if failure occurs in the try above
            Throw New System.ApplicationException("clsDbCalendar.GetDataSet: " +
             "Error retrieving data from table ""Calendar"": " + Ex.Message, Ex)
        End Try

        Return (odsCalendar)
    End Function

    ''' <summary>
    ''' This runs the same query as GetDataSet(Integer). It returns the whole dataset with every
    ''' matching row, not a single row.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal intCalendarID As Integer) As clsDsCalendar
        Dim odsCalendar As clsDsCalendar

        Try
            Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] "
            strSql += "FROM [Calendar] "
            strSql += "WHERE [CalendarID] = @CalendarID"

            ' Create the actual connection to the database
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' Create the command procedure.
                Using scSelect As New SqlCommand(strSql, scConnection)
                    scSelect.CommandTimeout = 30

                    scSelect.Parameters.AddWithValue("@CalendarID", intCalendarID)

                    ' Create the DataAdapter & DataSet
                    Using oda As New SqlDataAdapter(scSelect)
                        odsCalendar = New clsDsCalendar()

                        ' Fill the DataSet above
                        oda.Fill(odsCalendar, "Calendar")
                    End Using
                End Using

                ' Close the connection
                scConnection.Close()
            End Using

        Catch Ex As ThreadAbortException
            ' This Catch captures the ThreadAbortException for prevent error Messages
            Throw
        Catch Ex As Exception
            ' Throw an error if failure occurs in the try above
            Throw New System.ApplicationException("clsDbCalendar.GetRecord: " +
             "Error retrieving data from table ""Calendar"": " + Ex.Message, Ex)
        End Try

        Return (odsCalendar)
    End Function

    ''' <summary>
    ''' Same query and '@' rule as GetDataSet(ParamArray), returned as a dataset that holds every
    ''' matching row.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsCalendar
        Dim odsCalendar As clsDsCalendar
        Try
            ' Define the SELECT SQL Statement to fill the data table.
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

            For Each spParam As SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                Else
                    astrWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
                End If
            Next spParam
            If (astrWhere.Count > 0) Then
                strSql += " WHERE " + Join(astrWhere.ToArray(), " AND ")
            End If

            ' Create the actual connection to the database
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' Create the command procedure.
                Using scSelect As New SqlCommand(strSql, scConnection)
                    scSelect.CommandTimeout = 30

                    ' Add the parameters
                    scSelect.Parameters.AddRange(aspParams)

                    ' Create the DataAdapter & DataSet
                    Using oda As New SqlDataAdapter(scSelect)
                        odsCalendar = New clsDsCalendar()

                        ' Fill the data set
                        oda.Fill(odsCalendar, "Calendar")
                    End Using
                End Using

                ' Close the connection
                scConnection.Close()
            End Using

        Catch Ex As ThreadAbortException
            ' This Catch captures the ThreadAbortException for prevent error Messages
            Throw
        Catch Ex As Exception
            ' Throw an error if failure occurs in the try above
            Throw New System.ApplicationException("clsDbCalendar.GetRecord: Error retrieving data from table ""Calendar"": " + Ex.Message, Ex)
        End Try
        Return (odsCalendar)
    End Function

    ''' <summary>
    ''' Same query as GetDataSetLike: String values use LIKE and all other values use =.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsCalendar
        Dim odsCalendar As clsDsCalendar
        Try
            ' Define the SELECT SQL Statement to fill the data table.
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

            For Each spParam As SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                Else
                    If TypeOf (spParam.Value) Is String Then
                        astrWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + spParam.ParameterName)
                    Else
                        astrWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
                    End If
                End If
            Next spParam
            If (astrWhere.Count > 0) Then
                strSql += " WHERE " + Join(astrWhere.ToArray(), " AND ")
            End If

            ' Create the actual connection to the database
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' Create the command procedure.
                Using scSelect As New SqlCommand(strSql, scConnection)
                    scSelect.CommandTimeout = 30

                    ' Add the parameters
                    scSelect.Parameters.AddRange(aspParams)

                    ' Create the DataAdapter & DataSet
                    Using oda As New SqlDataAdapter(scSelect)
                        odsCalendar = New clsDsCalendar()

                        ' Fill the data set
                        oda.Fill(odsCalendar, "Calendar")
                    End Using
                End Using

                ' Close the connection
                scConnection.Close()
            End Using

        Catch Ex As ThreadAbortException
            ' This Catch captures the ThreadAbortException for prevent error Messages
            Throw
        Catch Ex As Exception
            ' Throw an error if failure occurs in the try above
            Throw New System.ApplicationException("clsDbCalendar.GetRecord: Error retrieving data from table ""Calendar"": " + Ex.Message, Ex)
        End Try
        Return (odsCalendar)
    End Function

    ''' <summary>
    ''' Checks a caller-supplied sort clause before it is pasted into the SQL text, since ORDER BY
    ''' cannot be sent as a parameter. Column names, each with an optional ASC or DESC, pass, so
    ''' "[CalendarDate] DESC, [Name]" is accepted, while quotes, semicolons, dashes and parentheses
    ''' are refused. Nothing or an empty string also throws, because the pattern needs at least one
    ''' character. The clause comes back unchanged, so it must still name real columns or SQL Server
    ''' rejects the query.
    ''' </summary>
    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
        ' Only column names, brackets, dots, commas and spaces are allowed in the sort clause
        If (strOrderBy Is Nothing) OrElse (Not Regex.IsMatch(strOrderBy, SortListPattern)) Then
            ' Every caller runs this inside its Try, so the message reaches the caller wrapped in
            ' a second ApplicationException with the method prefix, and no connection has been
            ' opened yet.
            Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)
        End If
        Return strOrderBy
    End Function

#End Region

#Region "Get Single Record for Row"

    ''' <summary>
    ''' Unlike the methods above, the GetDataRow functions use the caller's connection and never
    ''' open, close or dispose it. Fill opens a closed connection for the duration and closes it
    ''' again, and leaves an open one open. The result is the first row, or Nothing when the table
    ''' is empty.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrCalendar
        Dim odrCalendar As clsDrCalendar = Nothing

        Try
            ' With no WHERE and no ORDER BY, the "first row" is whichever row SQL Server happens
            ' to return first, and that order is not defined.
            Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] "
            strSql += "FROM [Calendar]"

            ' Create the command procedure.
            Using scSelect As New SqlCommand(strSql, scConnection)
                scSelect.CommandTimeout = 30

                ' Create the DataAdapter & DataTable
                Using oda As New SqlDataAdapter(scSelect)
                    Using odtCalendar As New clsDtCalendar
                        ' Fill the DataTable above
                        oda.Fill(odtCalendar)
                        ' Rows after the first are dropped, and no error is raised when several
                        ' rows match.
                        If (odtCalendar.Rows.Count > 0) Then
                            odrCalendar = odtCalendar.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch Ex As ThreadAbortException
            ' This Catch captures the ThreadAbortException for prevent error Messages
            Throw
        Catch Ex As Exception
            ' Throw an error if failure occurs in the try above
            Throw New System.ApplicationException("clsDbCalendar.GetDataRow: " +
             "Error retrieving data from table ""Calendar"": " + Ex.Message, Ex)
        End Try

        Return (odrCalendar)
    End Function

    ''' <summary>
    ''' Returns the first row matching all the parameters, with the same '@' rule and AND join as
    ''' GetDataSet(ParamArray). With no parameters it behaves like GetDataRow(connection).
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrCalendar
        Dim odrCalendar As clsDrCalendar = Nothing
        Try
            ' Define the SELECT SQL Statement to fill the data table.
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

            For Each spParam As SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                Else
                    astrWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
                End If
            Next spParam
            If (astrWhere.Count > 0) Then
                strSql += " WHERE " + Join(astrWhere.ToArray(), " AND ")
            End If

            ' Create the command procedure.
            Using scSelect As New SqlCommand(strSql, scConnection)
                scSelect.CommandTimeout = 30

                ' Add the parameters
                scSelect.Parameters.AddRange(aspParams)

                ' Create the DataAdapter & DataTable
                Using oda As New SqlDataAdapter(scSelect)
                    Using odtCalendar As New clsDtCalendar
                        ' Fill the DataTable above
                        oda.Fill(odtCalendar)
                        If (odtCalendar.Rows.Count > 0) Then
                            odrCalendar = odtCalendar.Rows(0)
                        End If
                    End Using
                End Using
            End Using


        Catch Ex As ThreadAbortException
            ' This Catch captures the ThreadAbortException for prevent error Messages
            Throw
        Catch Ex As Exception
            ' Throw an error if failure occurs in the try above
            Throw New System.ApplicationException("clsDbCalendar.GetDataRow: Error retrieving data from table ""Calendar"": " + Ex.Message, Ex)
        End Try
        Return (odrCalendar)
    End Function

    ''' <summary>
    ''' Returns the first row of the LIKE filter used by GetDataSetLike, read on the caller's
    ''' connection.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrCalendar
        Dim odrCalendar As clsDrCalendar = Nothing
        Try
            ' Define the SELECT SQL Statement to fill the data table.
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"

            For Each spParam As SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                Else
                    If TypeOf (spParam.Value) Is String Then
                        astrWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + spParam.ParameterName)
                    Else
                        astrWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
                    End If
                End If
            Next spParam
            If (astrWhere.Count > 0) Then
                strSql += " WHERE " + Join(astrWhere.ToArray(), " AND ")
            End If

            ' Create the command procedure.
            Using scSelect As New SqlCommand(strSql, scConnection)
                scSelect.CommandTimeout = 30

                ' Add the parameters
                scSelect.Parameters.AddRange(aspParams)

                ' Create the DataAdapter & DataTable
                Using oda As New SqlDataAdapter(scSelect)
                    Using odtCalendar As New clsDtCalendar
                        ' Fill the DataTable above
                        oda.Fill(odtCalendar)
                        If (odtCalendar.Rows.Count > 0) Then
                            odrCalendar = odtCalendar.Rows(0)
                        End If
                    End Using
                End Using
            End Using


        Catch Ex As ThreadAbortException
            ' This Catch captures the ThreadAbortException for prevent error Messages
            Throw
        Catch Ex As Exception
            ' Throw an error if failure occurs in the try above
            Throw New System.ApplicationException("clsDbCalendar.GetDataRow: Error retrieving data from table ""Calendar"": " + Ex.Message, Ex)
        End Try
        Return (odrCalendar)
    End Function

    ''' <summary>
    ''' Returns the first row with this CalendarID on the caller's connection, or Nothing when no
    ''' such row exists.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intCalendarID As Integer) As clsDrCalendar
        Dim odrCalendar As clsDrCalendar = Nothing

        Try
            Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] "
            strSql += "FROM [Calendar] "
            strSql += "WHERE [CalendarID] = @CalendarID"

            ' Create the command procedure.
            Using scSelect As New SqlCommand(strSql, scConnection)
                scSelect.CommandTimeout = 30

                scSelect.Parameters.AddWithValue("@CalendarID", intCalendarID)

                ' Create the DataAdapter & DataTable
                Using oda As New SqlDataAdapter(scSelect)
                    Using odtCalendar As New clsDtCalendar
                        ' Fill the DataTable above
                        oda.Fill(odtCalendar)
                        If (odtCalendar.Rows.Count > 0) Then
                            odrCalendar = odtCalendar.Rows(0)
                        End If
                    End Using
                End Using
            End Using


        Catch Ex As ThreadAbortException
            ' This Catch captures the ThreadAbortException for prevent error Messages
            Throw
        Catch Ex As Exception
            ' Throw an error if failure occurs in the try above
            Throw New System.ApplicationException("clsDbCalendar.GetDataRow: " +
             "Error retrieving data from table ""Calendar"": " + Ex.Message, Ex)
        End Try

        Return (odrCalendar)
    End Function

#End Region

End Class
