Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbMSAAdjDays
#Region " ---  PERFORM QUERY  --- "

    ' Accept only column lists such as "[fldMSAAdjDay] DESC, fldMSAAdjValue" for the ORDER BY clause.
    Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
        ' The pattern accepts one or more comma-separated column references made only of letters,
        ' digits, underscores, square brackets and dots. Each may be followed by ASC or DESC in
        ' any case. "[fldMSAAdjDay] DESC, fldMSAAdjValue" passes. "fldMSAAdjValue + 1",
        ' "LEN(fldMSAAdjValue)" and anything with quotes or semicolons fail. Nothing, an empty
        ' string and whitespace alone also fail, because at least one name is required. The string
        ' is returned unchanged and names are checked only for shape, so an unknown column reaches
        ' the server and fails there.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*[\w\[\]\.]+(\s+(ASC|DESC))?(\s*,\s*[\w\[\]\.]+(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
            ' Every caller runs this inside its Try block, so this exception reaches them wrapped
            ' in an ApplicationException, with this one as InnerException.
            Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
        End If

        Return strOrderBy
    End Function

    ' Return a dataset containing MSAAdjDays based on a PrimaryKey containing:
    '   (fldMSAAdjDay Int )
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDsMSAAdjDays
        ' Returns a new clsDsMSAAdjDays on every call, so rows from earlier calls never carry
        ' over. The Fill methods instead add rows to a dataset the caller supplies.
        Try
            Dim sSQL As String                  'SQL statement

            'This will dynamically create the WHERE expression. 
            Dim aryWhere As New Generic.List(Of String)
            Dim spParam As SqlParameter

            sSQL = "SELECT [fldMSAAdjDay], [fldMSAAdjValue]"
            sSQL &= " FROM [MSAAdjDays]"

            For Each spParam In aspParams
                ' The same name serves as the placeholder in the SQL text and, without its '@', as
                ' the column name. A name lacking '@' could not act as a placeholder.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The column name is the parameter name with '@' trimmed from both ends, so
                ' "@fldMSAAdjDay" yields "[fldMSAAdjDay] = @fldMSAAdjDay". Every parameter name
                ' must therefore match a column of MSAAdjDays, or the server rejects the whole
                ' statement.
                aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' An empty parameter list leaves out WHERE and returns every row. Passing Nothing in
            ' place of the parameter array makes the loop above throw, which the catch below
            ' wraps.
            If aryWhere.Count > 0 Then
                ' Conditions are joined with AND, so a row must match every parameter. With
                ' @fldMSAAdjDay = 3 and @fldMSAAdjValue = 10, only rows holding both values are
                ' returned.
                sSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            ' The caller owns both the connection and the transaction. stTransaction may be
            ' Nothing only when the connection has no pending transaction; otherwise it must be
            ' that transaction, or the command fails when executed.
            Using scCmd As New SqlCommand(sSQL, scConnection, stTransaction)
                ' A statement running longer than 30 seconds raises a SqlException, which the
                ' catch below wraps.
                scCmd.CommandTimeout = 30

                scCmd.Parameters.AddRange(aspParams)

                Using adpAdapter As New SqlDataAdapter(scCmd)
                    ' Create a DataSet object that will contain our data. 
                    GetRecord = New clsDsMSAAdjDays

                    adpAdapter.Fill(GetRecord, "MSAAdjDays")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Rethrown as-is so an aborting thread sees the abort itself rather than an
            ' ApplicationException wrapping it.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException and its message is appended, so the
            ' SQL Server error text reaches the caller.
            Throw New ApplicationException("clsDbMSAAdjDays.GetRecord: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try
    End Function

    ' Return a dataset containing MSAAdjDays based on a PrimaryKey containing:
    '   (fldMSAAdjDay Int )
    ' Uses the LIKE statement for all string fields. 
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDsMSAAdjDays
        ' Differs from GetRecord only in comparing string values with LIKE; it also returns a new
        ' dataset on each call.
        Try
            Dim sSQL As String                  'SQL statement

            'This will dynamically create the WHERE expression. 
            Dim aryWhere As New Generic.List(Of String)
            Dim spParam As SqlParameter

            sSQL = "SELECT [fldMSAAdjDay], [fldMSAAdjValue]"
            sSQL &= " FROM [MSAAdjDays]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Only a value whose runtime type is String gets LIKE, so % and _ inside it act as
                ' wildcards. Integers, dates and DBNull get '='. Under SQL Server's default
                ' ANSI_NULLS setting, '=' against DBNull matches no rows.
                If TypeOf spParam.Value Is String Then
                    aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aryWhere.Count > 0 Then
                sSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            Using scCmd As New SqlCommand(sSQL, scConnection, stTransaction)
                scCmd.CommandTimeout = 30

                scCmd.Parameters.AddRange(aspParams)

                Using adpAdapter As New SqlDataAdapter(scCmd)
                    ' Create a DataSet object that will contain our data. 
                    GetRecordLike = New clsDsMSAAdjDays

                    adpAdapter.Fill(GetRecordLike, "MSAAdjDays")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetRecord: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try
    End Function

    ' Fill a MSAAdjDays Dataset with all the data based on a PrimaryKey containing:
    '                   (fldMSAAdjDay Int )
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet)
        ' Loads every row of the table with no filter and no defined order.
        Try
            'Define the select statement to retrieve all the data. 
            Const strSelect As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue]" &
                                        " FROM [MSAAdjDays]"

            ' Each call opens and disposes its own connection, so it cannot join a caller's
            ' transaction. Use the overloads that take a connection for that.
            Using scConn As New SqlConnection(Connection.PcsConnectionString)
                scConn.Open()

                Using scCmd As New SqlCommand(strSelect, scConn)
                    scCmd.CommandTimeout = 30

                    ' Fill adds to the rows already in the caller's table; clear it first to see
                    ' only this query's result. If that table has a primary key, rows with an
                    ' existing key are overwritten rather than duplicated.
                    Using adpAdapter As New SqlDataAdapter(scCmd)
                        ' Fill the DataSet object with the data retrieved via the SELECT. 
                        adpAdapter.Fill(dsDataSet, "MSAAdjDays")
                    End Using
                End Using

                ' The Using block closes the connection on errors as well; this Close runs only on
                ' the normal path.
                scConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Fill: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try
    End Sub

    ' Fill a MSAAdjDays Dataset with all the data sorted as specified and 
    ' based on a PrimaryKey containing:
    '   (fldMSAAdjDay Int )
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        ' Same as Fill with no filter, but rows arrive in the order given by strOrderBy.
        Try
            'Define the select statement to retrieve all the data. 
            Dim strSelect As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue]" &
                                        " FROM [MSAAdjDays]" &
                                        " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scConn As New SqlConnection(Connection.PcsConnectionString)
                scConn.Open()

                Using scCmd As New SqlCommand(strSelect, scConn)
                    scCmd.CommandTimeout = 30

                    Using adpAdapter As New SqlDataAdapter(scCmd)
                        ' Fill the DataSet object with the data retrieved via the SELECT. 
                        adpAdapter.Fill(dsDataSet, "MSAAdjDays")
                    End Using
                End Using

                scConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Fill: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try
    End Sub

    ' Fill a MSAAdjDays Dataset with all the data based on a list of Parameters. 
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams As SqlParameter())
        Try
            Dim strSelect As String      'SQL statement

            'This will dynamically create the WHERE expression. 
            Dim aryWhere As New Generic.List(Of String)
            Dim spParam As SqlParameter

            strSelect = "SELECT [fldMSAAdjDay], [fldMSAAdjValue]" &
                        " FROM [MSAAdjDays]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Same rule as GetRecord: each parameter name, without its '@', must be a column
                ' of MSAAdjDays.
                aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If aryWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            Using scConn As New SqlConnection(Connection.PcsConnectionString)
                scConn.Open()
                Using scCmd As New SqlCommand(strSelect, scConn)
                    scCmd.CommandTimeout = 30

                    scCmd.Parameters.AddRange(aspParams)

                    Using adpAdapter As New SqlDataAdapter(scCmd)
                        ' Fill the DataSet object with the data retrieved via the SELECT. 
                        adpAdapter.Fill(dsDataSet, "MSAAdjDays")
                    End Using
                End Using
                scConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Fill: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try
    End Sub

    ' Fill a MSAAdjDays Dataset with all the data sorted as specified and 
    ' based on a list of Parameters. 
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter())
        Try
            Dim strSelect As String           'SQL statement

            'This will dynamically create the WHERE expression. 
            Dim aryWhere As New Generic.List(Of String)
            Dim spParam As SqlParameter

            strSelect = "SELECT [fldMSAAdjDay], [fldMSAAdjValue]" &
                        " FROM [MSAAdjDays]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If aryWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If
            ' ORDER BY must come after the WHERE clause. The sort list is checked before any
            ' connection is opened, so a rejected list costs no round trip.
            strSelect &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scConn As New SqlConnection(Connection.PcsConnectionString)
                scConn.Open()
                Using scCmd As New SqlCommand(strSelect, scConn)
                    scCmd.CommandTimeout = 30

                    scCmd.Parameters.AddRange(aspParams)

                    Using adpAdapter As New SqlDataAdapter(scCmd)
                        ' Fill the DataSet object with the data retrieved via the SELECT. 
                        adpAdapter.Fill(dsDataSet, "MSAAdjDays")
                    End Using
                End Using
                scConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Fill: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try
    End Sub

    ' Fill a MSAAdjDays Dataset with all the data based on a list of Parameters. 
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams As SqlParameter())
        Try
            Dim strSelect As String           'SQL statement

            'This will dynamically create the WHERE expression. 
            Dim aryWhere As New Generic.List(Of String)
            Dim spParam As SqlParameter

            strSelect = "SELECT [fldMSAAdjDay], [fldMSAAdjValue]" &
                        " FROM [MSAAdjDays]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' String values get LIKE and all others '=', as in GetRecordLike.
                If TypeOf spParam.Value Is String Then
                    aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aryWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            Using scConn As New SqlConnection(Connection.PcsConnectionString)
                scConn.Open()
                Using scCmd As New SqlCommand(strSelect, scConn)
                    scCmd.CommandTimeout = 30

                    scCmd.Parameters.AddRange(aspParams)

                    Using adpAdapter As New SqlDataAdapter(scCmd)
                        ' Fill the DataSet object with the data retrieved via the SELECT. 
                        adpAdapter.Fill(dsDataSet, "MSAAdjDays")
                    End Using
                End Using
                scConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Fill: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try
    End Sub

    ' Fill a MSAAdjDays Dataset with all the data sorted as specified and 
    ' based on a list of Parameters. 
    Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter())
        Try
            Dim strSelect As String           'SQL statement

            'This will dynamically create the WHERE expression. 
            Dim aryWhere As New Generic.List(Of String)
            Dim spParam As SqlParameter

            strSelect = "SELECT [fldMSAAdjDay], [fldMSAAdjValue]" &
                        " FROM [MSAAdjDays]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' String values get LIKE and all others '=', and the sort list is appended after
                ' the WHERE clause.
                If TypeOf spParam.Value Is String Then
                    aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aryWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If
            strSelect &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scConn As New SqlConnection(Connection.PcsConnectionString)
                scConn.Open()
                Using scCmd As New SqlCommand(strSelect, scConn)
                    scCmd.CommandTimeout = 30

                    scCmd.Parameters.AddRange(aspParams)

                    Using adpAdapter As New SqlDataAdapter(scCmd)
                        ' Fill the DataSet object with the data retrieved via the SELECT. 
                        adpAdapter.Fill(dsDataSet, "MSAAdjDays")
                    End Using
                End Using
                scConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Fill: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try
    End Sub

    ' Fill a MSAAdjDays Dataset with the specified data based on 
    ' a PrimaryKey containing:
    '   (fldMSAAdjDay Int )
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intfldMSAAdjDay As Integer)
        Try
            'Define the select statement to retrieve all the data. 
            Const strSelect As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue]" &
                                        " FROM [MSAAdjDays]" &
                                        " WHERE [fldMSAAdjDay] = @fldMSAAdjDay"

            Using scConn As New SqlConnection(Connection.PcsConnectionString)
                scConn.Open()

                Using scCmd As New SqlCommand(strSelect, scConn)
                    scCmd.CommandTimeout = 30

                    ' AddWithValue types the parameter from the Integer argument, so it is sent as
                    ' int, matching fldMSAAdjDay.
                    scCmd.Parameters.AddWithValue("@fldMSAAdjDay", intfldMSAAdjDay)

                    Using adpAdapter As New SqlDataAdapter(scCmd)
                        ' Fill the DataSet object with the data retrieved via the SELECT. 
                        adpAdapter.Fill(dsDataSet, "MSAAdjDays")
                    End Using
                End Using

                scConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Fill: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try
    End Sub

    ' Fill a MSAAdjDays Dataset with the specified data based on 
    ' a PrimaryKey containing:
    '   (fldMSAAdjDay Int )
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intfldMSAAdjDay As Integer)
        Try
            'Define the select statement to retrieve all the data. 
            Dim strSelect As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue]" &
                                        " FROM [MSAAdjDays]" &
                                        " WHERE [fldMSAAdjDay] = @fldMSAAdjDay" &
                                        " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scConn As New SqlConnection(Connection.PcsConnectionString)
                scConn.Open()

                Using scCmd As New SqlCommand(strSelect, scConn)
                    scCmd.CommandTimeout = 30

                    scCmd.Parameters.AddWithValue("@fldMSAAdjDay", intfldMSAAdjDay)

                    Using adpAdapter As New SqlDataAdapter(scCmd)
                        ' Fill the DataSet object with the data retrieved via the SELECT. 
                        adpAdapter.Fill(dsDataSet, "MSAAdjDays")
                    End Using
                End Using

                scConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Fill: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try
    End Sub

    ' Fill a MSAAdjDays Dataset with all the data based on a PrimaryKey containing:
    '                   (fldMSAAdjDay Int )
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        Try
            'Define the select statement to retrieve all the data. 
            Const strSelect As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue]" &
                                        " FROM [MSAAdjDays]"

            ' The caller owns scConnection and nothing here disposes it. Fill opens it if it is
            ' closed and closes it again afterwards, and it leaves an already open connection
            ' open.
            Using scCmd As New SqlCommand(strSelect, scConnection)
                scCmd.CommandTimeout = 30

                Using adpAdapter As New SqlDataAdapter(scCmd)
                    ' Fill the DataSet object with the data retrieved via the SELECT. 
                    adpAdapter.Fill(dsDataSet, "MSAAdjDays")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Fill: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try
    End Sub

    ' Fill a MSAAdjDays Dataset with all the data sorted as specified and 
    ' based on a PrimaryKey containing:
    '   (fldMSAAdjDay Int )
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        Try
            'Define the select statement to retrieve all the data. 
            Dim strSelect As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue]" &
                                        " FROM [MSAAdjDays]" &
                                        " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scCmd As New SqlCommand(strSelect, scConnection)
                scCmd.CommandTimeout = 30

                Using adpAdapter As New SqlDataAdapter(scCmd)
                    ' Fill the DataSet object with the data retrieved via the SELECT. 
                    adpAdapter.Fill(dsDataSet, "MSAAdjDays")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Fill: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try
    End Sub

    ' Fill a MSAAdjDays Dataset with all the data based on a list of Parameters. 
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
        Try
            Dim strSelect As String      'SQL statement

            'This will dynamically create the WHERE expression. 
            Dim aryWhere As New Generic.List(Of String)
            Dim spParam As SqlParameter

            strSelect = "SELECT [fldMSAAdjDay], [fldMSAAdjValue]" &
                        " FROM [MSAAdjDays]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If aryWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            ' The connection stays the caller's. Fill opens it only if it is closed, and closes it
            ' again afterwards.
            Using scCmd As New SqlCommand(strSelect, scConnection)
                scCmd.CommandTimeout = 30

                scCmd.Parameters.AddRange(aspParams)

                Using adpAdapter As New SqlDataAdapter(scCmd)
                    ' Fill the DataSet object with the data retrieved via the SELECT. 
                    adpAdapter.Fill(dsDataSet, "MSAAdjDays")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Fill: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try
    End Sub

    ' Fill a MSAAdjDays Dataset with all the data sorted as specified and 
    ' based on a list of Parameters. 
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
        Try
            Dim strSelect As String           'SQL statement

            'This will dynamically create the WHERE expression. 
            Dim aryWhere As New Generic.List(Of String)
            Dim spParam As SqlParameter

            strSelect = "SELECT [fldMSAAdjDay], [fldMSAAdjValue]" &
                        " FROM [MSAAdjDays]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If aryWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If
            strSelect &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scCmd As New SqlCommand(strSelect, scConnection)
                scCmd.CommandTimeout = 30

                scCmd.Parameters.AddRange(aspParams)

                Using adpAdapter As New SqlDataAdapter(scCmd)
                    ' Fill the DataSet object with the data retrieved via the SELECT. 
                    adpAdapter.Fill(dsDataSet, "MSAAdjDays")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Fill: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try
    End Sub

    ' Fill a MSAAdjDays Dataset with all the data based on a list of Parameters. 
    ' This is identical to Fill() except that the LIKE operator is used for strings.
    ' This allows for wildcards. 
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
        Try
            Dim strSelect As String      'SQL statement

            'This will dynamically create the WHERE expression. 
            Dim aryWhere As New Generic.List(Of String)
            Dim spParam As SqlParameter

            strSelect = "SELECT [fldMSAAdjDay], [fldMSAAdjValue]" &
                        " FROM [MSAAdjDays]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aryWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            ' Same connection rule as Fill with a connection: the caller keeps ownership, and an
            ' open connection is left open.
            Using scCmd As New SqlCommand(strSelect, scConnection)
                scCmd.CommandTimeout = 30

                scCmd.Parameters.AddRange(aspParams)

                Using adpAdapter As New SqlDataAdapter(scCmd)
                    ' Fill the DataSet object with the data retrieved via the SELECT. 
                    adpAdapter.Fill(dsDataSet, "MSAAdjDays")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Fill: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try
    End Sub

    ' Fill a MSAAdjDays Dataset with all the data sorted as specified and 
    ' based on a list of Parameters. 
    ' This is identical to FillSort() except that the LIKE operator is used for strings.
    ' This allows for wildcards. 
    Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
        Try
            Dim strSelect As String           'SQL statement

            'This will dynamically create the WHERE expression. 
            Dim aryWhere As New Generic.List(Of String)
            Dim spParam As SqlParameter

            strSelect = "SELECT [fldMSAAdjDay], [fldMSAAdjValue]" &
                        " FROM [MSAAdjDays]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aryWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If
            strSelect &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scCmd As New SqlCommand(strSelect, scConnection)
                scCmd.CommandTimeout = 30

                scCmd.Parameters.AddRange(aspParams)

                Using adpAdapter As New SqlDataAdapter(scCmd)
                    ' Fill the DataSet object with the data retrieved via the SELECT. 
                    adpAdapter.Fill(dsDataSet, "MSAAdjDays")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Fill: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try
    End Sub

    ' Fill a MSAAdjDays Dataset with the specified data based on 
    ' a PrimaryKey containing:
    '   (fldMSAAdjDay Int )
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal intfldMSAAdjDay As Integer)
        Try
            'Define the select statement to retrieve all the data. 
            Const strSelect As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue]" &
                                        " FROM [MSAAdjDays]" &
                                        " WHERE [fldMSAAdjDay] = @fldMSAAdjDay"

            ' Filters on the single key value against the caller's connection; nothing here opens,
            ' closes or disposes that connection beyond what Fill does when it finds it closed.
            Using scCmd As New SqlCommand(strSelect, scConnection)
                scCmd.CommandTimeout = 30

                scCmd.Parameters.AddWithValue("@fldMSAAdjDay", intfldMSAAdjDay)

                Using adpAdapter As New SqlDataAdapter(scCmd)
                    ' Fill the DataSet object with the data retrieved via the SELECT. 
                    adpAdapter.Fill(dsDataSet, "MSAAdjDays")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Fill: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try
    End Sub

#End Region
End Class
