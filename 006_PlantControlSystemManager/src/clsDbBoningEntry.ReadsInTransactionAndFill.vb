' Reads rows of the BoningEntry table, always the same seven columns, into a new clsDsBoningEntry
' or clsDtBoningEntry, or into a DataSet the caller passes in. The Get methods run on the caller's
' connection and transaction and return a freshly built object. The Fill methods open their own
' connection from modGlobals.Connection.PcsConnectionString and add rows to the caller's DataSet
' outside any caller transaction. Filtered variants turn each SqlParameter name into a column
' condition and join the conditions with AND, the Like variants compare string values with LIKE,
' and the Sort variants check the sort text with ValidateBoningEntryOrderBy before appending an
' ORDER BY. Any failure in a Get or Fill method other than a thread abort leaves as an
' ApplicationException that keeps the original exception as InnerException.
Option Strict On
Option Explicit On 

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsDbBoningEntry

#Region "Public Methods - Ultra DataSet"
    ''' <summary>
    ''' Rejects a sort clause containing anything other than column names, each with an optional
    ''' ASC or DESC. A null or empty clause passes without any check. The caller's text is
    ''' appended to the SQL unchanged, so this check is the only limit on what follows ORDER BY.
    ''' </summary>
    Private Shared Sub ValidateBoningEntryOrderBy(ByVal strOrderBy As String)
        If String.IsNullOrEmpty(strOrderBy) Then
            Exit Sub
        End If
        ' The ArgumentException thrown here never reaches a caller as it is. Every method below
        ' calls this check inside its own Try, so the general Catch there rewraps it as an
        ' ApplicationException with this exception as InnerException.
        If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
        End If
    End Sub

    ''' <summary>
    ''' Fills a clsDtBoningEntry directly as a table with the rows whose fldBoningEntryID equals the
    ''' given key, or with no rows if nothing matches. The ORDER BY only orders the rows that share
    ''' that key.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                           ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction, ByVal lngfldBoningEntryID As Long) As clsDtBoningEntry
        Try
            ' Checking first means a rejected sort text throws before any SQL text or command is
            ' built.
            ValidateBoningEntryOrderBy(strOrderBy)
            ' The key travels as a parameter, but the sort text is spliced into the statement
            ' through OrderByTerm, which is why it had to pass the check above.
            Dim strSQL As String = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], " & _
                        "[fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] " & _
                        "FROM [BoningEntry] " & _
                        "WHERE [fldBoningEntryID] = @fldBoningEntryID " & _
                        "ORDER BY " & OrderByTerm(strOrderBy)

            ' Passing stTransaction binds the command to the caller's transaction, because
            ' SqlClient refuses to run a command on a connection with a pending local transaction
            ' unless the command carries that transaction. The caller owns both objects: nothing
            ' here opens, commits or disposes them.
            Using sqlcmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Thirty seconds, the same as SqlCommand's default, set explicitly on every
                ' command in this file.
                sqlcmdSelect.CommandTimeout = 30

                ' AddWithValue infers the SQL type from the Long argument, which gives bigint.
                sqlcmdSelect.Parameters.AddWithValue("@fldBoningEntryID", lngfldBoningEntryID)

                Using sqldadSelect As New SqlDataAdapter(sqlcmdSelect)
                    ' The result is assigned just before Fill. If Fill throws, the partly filled
                    ' object is never returned because the Catch throws instead.
                    GetDataTableSort = New clsDtBoningEntry()
                    ' SqlDataAdapter.Fill opens a closed connection and closes it again
                    ' afterwards, but leaves an already open connection open, so the connection
                    ' ends in the state it started in.
                    sqldadSelect.Fill(GetDataTableSort)
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            'Do not do anything
            Throw

        Catch Ex As Exception
            ' The message names the failing method and table and keeps the original exception as
            ' InnerException, so callers see one exception type for SQL errors and validation
            ' errors alike.
            Throw New ApplicationException("clsDbBoningEntry.GetDataTable: Error retrieving data " & _
                                           "from table ""BoningEntry"": " & Ex.Message, Ex)

        End Try
    End Function

    ''' <summary>
    ''' Reads every row of BoningEntry, with no filter and no order, inside the caller's
    ''' transaction. In VB overload resolution, a call passing only a connection and a transaction
    ''' picks this overload over the ParamArray one.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction) As clsDsBoningEntry
        Try
            Dim strSQL As String = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], " & _
                        "[fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] " & _
                        "FROM [BoningEntry]"


            Using sqlcmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlcmdSelect.CommandTimeout = 30


                Using sqldadSelect As New SqlDataAdapter(sqlcmdSelect)
                    GetDataSet = New clsDsBoningEntry()
                    ' Fill with a table name maps the result to the DataSet's table named
                    ' BoningEntry, and creates that table only when the DataSet has none by that
                    ' name.
                    sqldadSelect.Fill(GetDataSet, "BoningEntry")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            'Do not do anything
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataSet: Error retrieving data " & _
                                           "from table ""BoningEntry"": " & Ex.Message, Ex)

        End Try
    End Function

    ''' <summary>
    ''' The same unfiltered read as GetDataSet, with the rows ordered. A null or empty sort text
    ''' passes validation and is handed to OrderByTerm as it is.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction) As clsDsBoningEntry
        Try
            ValidateBoningEntryOrderBy(strOrderBy)
            Dim strSQL As String = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], " & _
                        "[fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] " & _
                        "FROM [BoningEntry] ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlcmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlcmdSelect.CommandTimeout = 30

                Using sqldadSelect As New SqlDataAdapter(sqlcmdSelect)
                    GetDataSetSort = New clsDsBoningEntry()
                    sqldadSelect.Fill(GetDataSetSort, "BoningEntry")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            'Do not do anything
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataSet: Error retrieving data " & _
                                           "from table ""BoningEntry"": " & Ex.Message, Ex)

        End Try
    End Function

    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDsBoningEntry
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], " & _
                        "[fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] " & _
                        "FROM [BoningEntry]"

            For Each spParam As SqlParameter In aspParams
                ' The parameter name also serves as the SQL placeholder, so a name without '@'
                ' could not be referenced in the statement. It is rejected before any SQL runs,
                ' though the outer Catch rewraps this ApplicationException.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                       "Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name, and the result is bracketed but not
                ' checked against the table. A name that is not a BoningEntry column makes the
                ' server reject the statement, and that error surfaces through the outer Catch.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                             spParam.ParameterName)
            Next
            ' Conditions are joined with AND, so parameters @fldBoningEntryStatusID = 2 and
            ' @fldOperatorCode = 7 return only rows that match both.
            If lstWhere.Count > 0 Then
                strSQL += " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            Using sqlcmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlcmdSelect.CommandTimeout = 30
                ' Values reach the server only through these parameters, one per condition built
                ' above, matched to the placeholders by name.
                sqlcmdSelect.Parameters.AddRange(aspParams)

                Using sqldadSelect As New SqlDataAdapter(sqlcmdSelect)
                    GetDataSet = New clsDsBoningEntry()
                    sqldadSelect.Fill(GetDataSet, "BoningEntry")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            'Do not do anything
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataSet: Error retrieving data " & _
                                           "from table ""BoningEntry"": " & Ex.Message, Ex)

        End Try
    End Function

    ''' <summary>
    ''' Combines the equality filter of the ParamArray GetDataSet with a sort, on the caller's
    ''' connection and transaction.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                           ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDsBoningEntry
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], " & _
                        "[fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] " & _
                        "FROM [BoningEntry]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                       "Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                             spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL += " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Validation runs here, after the conditions are built, so a parameter name missing
            ' '@' is reported ahead of a bad sort clause.
            ValidateBoningEntryOrderBy(strOrderBy)
            ' ORDER BY must follow WHERE in the statement, which is why it is appended only after
            ' the conditions have been joined.
            strSQL += " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlcmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlcmdSelect.CommandTimeout = 30
                sqlcmdSelect.Parameters.AddRange(aspParams)

                Using sqldadSelect As New SqlDataAdapter(sqlcmdSelect)
                    GetDataSetSort = New clsDsBoningEntry()
                    sqldadSelect.Fill(GetDataSetSort, "BoningEntry")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            'Do not do anything
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataSet: Error retrieving data " & _
                                           "from table ""BoningEntry"": " & Ex.Message, Ex)

        End Try
    End Function

    ''' <summary>
    ''' Works like the ParamArray GetDataSet, except that a parameter whose Value is a String is
    ''' compared with LIKE instead of =. No wildcards are added, so the caller's value decides the
    ''' match: 'AB%' returns values that start with AB, while a value with no wildcard matches only
    ''' that text.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDsBoningEntry
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], " & _
                        "[fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] " & _
                        "FROM [BoningEntry]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                       "Parameter: " & spParam.ParameterName)
                End If
                ' The test is on the runtime type of Value, so a number, a date or DBNull.Value
                ' keeps the = comparison even against a text column.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & _
                                 spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                             spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL += " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using sqlcmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlcmdSelect.CommandTimeout = 30
                sqlcmdSelect.Parameters.AddRange(aspParams)

                Using sqldadSelect As New SqlDataAdapter(sqlcmdSelect)
                    GetDataSetLike = New clsDsBoningEntry()
                    sqldadSelect.Fill(GetDataSetLike, "BoningEntry")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            'Do not do anything
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataSet: Error retrieving data " & _
                                           "from table ""BoningEntry"": " & Ex.Message, Ex)

        End Try
    End Function

    ''' <summary>
    ''' Works like GetDataSetLike with an ORDER BY appended after the conditions. The sort text is
    ''' validated only once the filter text has been assembled.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                              ByVal scConnection As SqlConnection, _
                                              ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDsBoningEntry
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], " & _
                        "[fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] " & _
                        "FROM [BoningEntry]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                       "Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & _
                                 spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                             spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL += " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ValidateBoningEntryOrderBy(strOrderBy)
            strSQL += " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlcmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlcmdSelect.CommandTimeout = 30
                sqlcmdSelect.Parameters.AddRange(aspParams)

                Using sqldadSelect As New SqlDataAdapter(sqlcmdSelect)
                    GetDataSetLikeSort = New clsDsBoningEntry()
                    sqldadSelect.Fill(GetDataSetLikeSort, "BoningEntry")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            'Do not do anything
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataSet: Error retrieving data " & _
                                           "from table ""BoningEntry"": " & Ex.Message, Ex)

        End Try
    End Function

    ''' <summary>
    ''' Reads the rows whose fldBoningEntryID equals the key into a clsDsBoningEntry. A key with no
    ''' match leaves the BoningEntry table empty rather than raising an error.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal lngfldBoningEntryID As Long) As clsDsBoningEntry
        Try
            Dim strSQL As String = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], " & _
                        "[fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] " & _
                        "FROM [BoningEntry] " & _
                        "WHERE [fldBoningEntryID] = @fldBoningEntryID"


            Using sqlcmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlcmdSelect.CommandTimeout = 30

                sqlcmdSelect.Parameters.AddWithValue("@fldBoningEntryID", lngfldBoningEntryID)


                Using sqldadSelect As New SqlDataAdapter(sqlcmdSelect)
                    GetDataSet = New clsDsBoningEntry()
                    sqldadSelect.Fill(GetDataSet, "BoningEntry")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            'Do not do anything
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataSet: Error retrieving data " & _
                                           "from table ""BoningEntry"": " & Ex.Message, Ex)

        End Try
    End Function

    ''' <summary>
    ''' Runs the same statement with the same key parameter as the GetDataSet overload that takes a
    ''' Long, so both return the same contents. Callers must check the row count to tell whether the
    ''' record exists.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal lngfldBoningEntryID As Long) As clsDsBoningEntry
        Try
            Dim strSQL As String = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], " & _
                        "[fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] " & _
                        "FROM [BoningEntry] " & _
                        "WHERE [fldBoningEntryID] = @fldBoningEntryID"


            Using sqlcmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlcmdSelect.CommandTimeout = 30

                sqlcmdSelect.Parameters.AddWithValue("@fldBoningEntryID", lngfldBoningEntryID)


                Using sqldadSelect As New SqlDataAdapter(sqlcmdSelect)
                    GetRecord = New clsDsBoningEntry()
                    sqldadSelect.Fill(GetRecord, "BoningEntry")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            'Do not do anything
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetRecord: Error retrieving data " & _
                                           "from table ""BoningEntry"": " & Ex.Message, Ex)

        End Try
    End Function

    ''' <summary>
    ''' Applies the same equality filter as the ParamArray GetDataSet, and only the method name in
    ''' the error message differs. With no parameters it returns every row of the table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDsBoningEntry
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], " & _
                        "[fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] " & _
                        "FROM [BoningEntry]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                       "Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                             spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL += " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            Using sqlcmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlcmdSelect.CommandTimeout = 30
                sqlcmdSelect.Parameters.AddRange(aspParams)

                Using sqldadSelect As New SqlDataAdapter(sqlcmdSelect)
                    GetRecord = New clsDsBoningEntry()
                    sqldadSelect.Fill(GetRecord, "BoningEntry")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            'Do not do anything
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetRecord: Error retrieving data " & _
                                           "from table ""BoningEntry"": " & Ex.Message, Ex)

        End Try
    End Function

    ''' <summary>
    ''' Applies the same LIKE-for-strings rule as GetDataSetLike, so one call can return many rows
    ''' when a string value holds wildcards.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                         ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDsBoningEntry
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], " & _
                        "[fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] " & _
                        "FROM [BoningEntry]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                       "Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & _
                                 spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                             spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL += " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using sqlcmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlcmdSelect.CommandTimeout = 30
                sqlcmdSelect.Parameters.AddRange(aspParams)

                Using sqldadSelect As New SqlDataAdapter(sqlcmdSelect)
                    GetRecordLike = New clsDsBoningEntry()
                    sqldadSelect.Fill(GetRecordLike, "BoningEntry")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            'Do not do anything
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetRecord: Error retrieving data " & _
                                           "from table ""BoningEntry"": " & Ex.Message, Ex)

        End Try
    End Function


    ''' <summary>
    ''' Unlike the Get methods, this opens and closes its own connection from
    ''' modGlobals.Connection.PcsConnectionString and runs outside any transaction the caller holds.
    ''' It adds rows to a DataSet the caller owns instead of returning a new one.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try
            Dim strSQL As String = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], " & _
                        "[fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] " & _
                        "FROM [BoningEntry]"

            Using sqlcnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Opening explicitly keeps the connection open for the whole Using block;
                ' otherwise Fill would open and close it on its own.
                sqlcnConnection.Open()

                Using sqlcmdSelect As New SqlCommand(strSQL, sqlcnConnection)
                    sqlcmdSelect.CommandTimeout = 30

                    Using sqldadSelect As New SqlDataAdapter(sqlcmdSelect)
                        ' Rows go into the caller's table named BoningEntry, which is created if
                        ' absent. Rows already there are kept, and when that table has a primary
                        ' key, incoming rows with matching keys update the existing ones instead
                        ' of being added twice.
                        sqldadSelect.Fill(dsDataSet, "BoningEntry")
                    End Using
                End Using

                ' Leaving the Using block would close the connection through Dispose anyway; this
                ' Close only ends it just before disposal.
                sqlcnConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            'Do not do anything
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.Fill: Error retrieving data " & _
                                           "from table ""BoningEntry"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' The sorted form of Fill. The sort text is validated before the connection is opened, so a
    ''' rejected clause costs no database round trip.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            ValidateBoningEntryOrderBy(strOrderBy)
            Dim strSQL As String = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], " & _
                        "[fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] " & _
                        "FROM [BoningEntry] ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlcnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlcnConnection.Open()

                Using sqlcmdSelect As New SqlCommand(strSQL, sqlcnConnection)
                    sqlcmdSelect.CommandTimeout = 30

                    Using sqldadSelect As New SqlDataAdapter(sqlcmdSelect)
                        sqldadSelect.Fill(dsDataSet, "BoningEntry")
                    End Using
                End Using

                sqlcnConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            'Do not do anything
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.Fill: Error retrieving data " & _
                                           "from table ""BoningEntry"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' An equality-filtered Fill. Parameter names become column conditions as in the ParamArray
    ''' GetDataSet, but the command runs on a connection opened here rather than one the caller
    ''' supplies.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                         ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], " & _
                        "[fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] " & _
                        "FROM [BoningEntry]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                       "Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                             spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL += " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' The WHERE text is finished before the connection opens, so a parameter name without
            ' '@' fails without touching the database.
            Using sqlcnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlcnConnection.Open()

                Using sqlcmdSelect As New SqlCommand(strSQL, sqlcnConnection)
                    sqlcmdSelect.CommandTimeout = 30
                    sqlcmdSelect.Parameters.AddRange(aspParams)

                    Using sqldadSelect As New SqlDataAdapter(sqlcmdSelect)
                        sqldadSelect.Fill(dsDataSet, "BoningEntry")
                    End Using
                End Using

                sqlcnConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            'Do not do anything
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.Fill: Error retrieving data " & _
                                           "from table ""BoningEntry"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' A filtered and sorted Fill. Both the '@' check and the sort validation run before the
    ''' connection is opened.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                                    ByVal strOrderBy As String, _
                                      ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], " & _
                        "[fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] " & _
                        "FROM [BoningEntry]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                       "Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                             spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL += " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' The sort text is checked after the filter text is built and before any connection
            ' exists, so either kind of bad input fails without touching the database.
            ValidateBoningEntryOrderBy(strOrderBy)
            strSQL += " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlcnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlcnConnection.Open()

                Using sqlcmdSelect As New SqlCommand(strSQL, sqlcnConnection)
                    sqlcmdSelect.CommandTimeout = 30
                    sqlcmdSelect.Parameters.AddRange(aspParams)

                    Using sqldadSelect As New SqlDataAdapter(sqlcmdSelect)
                        sqldadSelect.Fill(dsDataSet, "BoningEntry")
                    End Using
                End Using

                sqlcnConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            'Do not do anything
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.Fill: Error retrieving data " & _
                                           "from table ""BoningEntry"": " & Ex.Message, Ex)

        End Try

    End Sub


#End Region


End Class
