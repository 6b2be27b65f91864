' Loads rows of the LotSchedule table into DataSets through SqlDataAdapter, and every query
' selects the same sixteen columns. Callers pick an overload by how the connection is supplied: a
' new one from Connection.PcsConnectionString, the caller's own connection, or the caller's
' connection plus a transaction. They also choose whether SqlParameter objects become WHERE terms
' and whether a sort string is added. Parameter names double as column names in the filter; string
' values give LIKE terms in the Like methods and "=" terms elsewhere. Sort strings pass through
' GetOrderByClause, and each Friend method reports any failure other than a thread abort as an
' ApplicationException wrapping the original error.
Option Strict On
Option Explicit On
Imports System.Data.Common
Imports System.Data.Sql
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbLotSchedule

#Region "Methods"

#Region "Select Methods"

    ''' <summary>
    ''' Sort columns accepted by GetOrderByClause. They match the select list, so any selected
    ''' column can be sorted on and no other name reaches the ORDER BY text. Matching is
    ''' case-insensitive, and the entry here supplies the casing written into the SQL.
    ''' </summary>
    Private Shared ReadOnly astrOrderByColumns() As String = {"fldLotScheduleID", "fldLotScheduleDeliveryDate", "fldLotScheduleKillDate", "fldLotScheduleBoneDate", _
        "fldLotScheduleClosed", "fldProducerID", "fldAgentID", "fldProcessorID", "fldLotScheduleNote", _
        "fldLotScheduleCount", "fldLotScheduleMalePrice", "fldLotScheduleFemalePrice", _
        "fldLotScheduleBone", "fldLotScheduleOver", "fldSpecieCode", "fldGradeFedCode"}

    ''' <summary>
    ''' Turns a comma-separated sort string into a bracketed ORDER BY list and throws
    ''' ApplicationException at the first item that is not a listed column with an optional ASC or
    ''' DESC. For example "fldlotschedulekilldate desc, [fldAgentID]" becomes
    ''' "[fldLotScheduleKillDate] DESC, [fldAgentID]". The result has no "ORDER BY" keyword, so
    ''' callers prepend it. A null strOrderBy fails at the Split call, and callers wrap that error
    ''' like any other.
    ''' </summary>
    Private Shared Function GetOrderByClause(ByVal strOrderBy As String) As String
        Dim aList As New List(Of String)
        ' The string is split on commas only, so an empty string or a trailing comma yields an
        ' empty item that fails the part-count check below.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Each item must be a column, optionally followed by one direction word, separated by
            ' spaces or tabs. Runs of blanks collapse because empty entries are dropped:
            ' "fldAgentID   ASC" gives two parts, while "fldAgentID ASC x" gives three and is
            ' rejected.
            Dim astrParts() As String = strItem.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' Zero parts means the item was blank, e.g. the second item of "fldAgentID,".
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            Dim strColumn As String = astrParts(0)
            ' Strips one outer pair of square brackets so "[fldAgentID]" matches the list. The
            ' length test leaves "[]" untouched, and it then fails the lookup. "[[fldAgentID]]"
            ' keeps its inner brackets and is not found either.
            If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If
            ' Array.Find returns Nothing when no entry matches, which signals an unknown column.
            Dim strMatch As String = Array.Find(astrOrderByColumns, Function(s As String) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
            If strMatch Is Nothing Then
                ' The message quotes the column as the caller wrote it, brackets included.
                Throw New ApplicationException("Invalid sort column: " & astrParts(0))
            End If
            ' The bracketed name comes from the list entry, not from the caller's text, so the SQL
            ' always carries the stored spelling.
            Dim strEntry As String = "[" & strMatch & "]"
            If astrParts.Length = 2 Then
                ' The direction is compared without regard to case and written in upper case, so
                ' "desc" becomes "DESC". Any other word throws.
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strEntry &= " " & astrParts(1).ToUpperInvariant()
                Else
                    Throw New ApplicationException("Invalid sort direction: " & astrParts(1))
                End If
            End If
            aList.Add(strEntry)
        Next strItem
        ' Entries keep the caller's order, so the leftmost column sorts first. Repeated columns
        ' are not removed.
        Return Join(aList.ToArray, ", ")
    End Function

    ''' <summary>
    ''' Runs the select on the caller's connection inside the caller's transaction and returns a new
    ''' clsDsLotSchedule with the rows in its "LotSchedule" table. Because the command is enlisted
    ''' in stTransaction, rows changed earlier in that transaction are read as they stand within it.
    ''' String-valued parameters filter with LIKE and all others with "="; with no parameters every
    ''' row is returned.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsLotSchedule
        Try
            Dim strSQL As String
            Dim aList As New List(Of String)
            strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], " & _
                "[fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], " & _
                "[fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], " & _
                "[fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode] FROM [LotSchedule]"
            ' Each parameter becomes one WHERE term named after its column. For example
            ' "@fldProducerID" with an Integer value gives "[fldProducerID] = @fldProducerID". The
            ' name is written into the SQL text as given, so it must name a column of LotSchedule
            ' or the server rejects the query.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Only a value whose runtime type is String picks LIKE, and the caller
                    ' supplies any wildcards. "Sm%" matches values starting with "Sm", while a
                    ' string with no wildcard acts as an exact match. Numbers, dates, Booleans and
                    ' DBNull.Value are not String and get "=".
                    If TypeOf spParam.Value Is String Then
                        ' Trim removes "@" from both ends of the name, so "@fldLotScheduleNote"
                        ' yields the column fldLotScheduleNote.
                        aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next spParam
            ' Terms are joined with AND, so a row must satisfy every parameter. An empty parameter
            ' list leaves the statement without a WHERE clause.
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' Passing stTransaction enlists the command in the caller's transaction. The
            ' transaction must belong to scConnection, and that connection must be open for it.
            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is in seconds and applies to each query in this file.
                scmdCommand.CommandTimeout = 30
                ' The same parameter objects supply both the placeholder names in the WHERE text
                ' and the values sent to the server, so the two stay in step. A SqlParameter can
                ' sit in only one parameter collection at a time; adding one already held
                ' elsewhere throws.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    ' Assigning to the function name hands the dataset to the adapter and makes it
                    ' the return value. If Fill throws, the caller gets the wrapped error instead.
                    GetRecordLike = New clsDsLotSchedule
                    sdaAdapter.Fill(GetRecordLike, "LotSchedule")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged rather than wrapped, so callers see the abort
            ' itself.
            Throw
        Catch ex As Exception
            ' The inner error text goes into the message, and the original exception is kept as
            ' InnerException.
            Throw New ApplicationException("clsDbLotSchedule.GetRecord: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads every row of the table into dsDataSet, using a connection opened here from
    ''' Connection.PcsConnectionString and disposed before returning. Rows are added to the
    ''' dataset's "LotSchedule" table, which the adapter creates if absent. Existing rows stay, and
    ''' when that table has a primary key, rows with matching keys are refreshed instead of added
    ''' again.
    ''' </summary>
    Friend Shared Sub Fill(dsDataSet As DataSet)
        Try
            Dim strSQL As String = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], " & _
                "[fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], " & _
                "[fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], " & _
                "[fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode] FROM [LotSchedule]"
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdCommand As New SqlCommand(strSQL, scnConnection)
                    scmdCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                        sdaAdapter.Fill(dsDataSet, "LotSchedule")
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotSchedule.Fill: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same as Fill(dsDataSet) but ordered by strOrderBy. The SQL text is built before the
    ''' connection is created, so an invalid sort string throws without touching the database.
    ''' </summary>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String)
        Try
            Dim strSQL As String = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], " & _
                "[fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], " & _
                "[fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], " & _
                "[fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode] FROM [LotSchedule] " & _
                "ORDER BY " & GetOrderByClause(strOrderBy)
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdCommand As New SqlCommand(strSQL, scnConnection)
                    scmdCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                        sdaAdapter.Fill(dsDataSet, "LotSchedule")
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotSchedule.Fill: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Fill(dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim aList As New List(Of String)
            strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], " & _
                "[fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], " & _
                "[fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], " & _
                "[fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode] FROM [LotSchedule]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdCommand As New SqlCommand(strSQL, scnConnection)
                    scmdCommand.CommandTimeout = 30
                    ' Parameters are attached only after the text is complete; the placeholders in
                    ' the WHERE terms are the parameter names themselves.
                    scmdCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                        sdaAdapter.Fill(dsDataSet, "LotSchedule")
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotSchedule.Fill: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same "=" filter as Fill with parameters, followed by the sort. SQL requires WHERE before
    ''' ORDER BY, which is why the sort text is appended last.
    ''' </summary>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim aList As New List(Of String)
            strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], " & _
                "[fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], " & _
                "[fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], " & _
                "[fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode] FROM [LotSchedule]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' A bad sort string throws here, after the filter text is built but before any
            ' connection is opened.
            strSQL &= " ORDER BY " & GetOrderByClause(strOrderBy)
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdCommand As New SqlCommand(strSQL, scnConnection)
                    scmdCommand.CommandTimeout = 30
                    scmdCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                        sdaAdapter.Fill(dsDataSet, "LotSchedule")
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotSchedule.Fill: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same LIKE-or-"=" filter as GetRecordLike, but opens its own connection and loads
    ''' into the caller's dataset instead of a new one.
    ''' </summary>
    Friend Shared Sub FillLike(dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim aList As New List(Of String)
            strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], " & _
                "[fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], " & _
                "[fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], " & _
                "[fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode] FROM [LotSchedule]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next spParam
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdCommand As New SqlCommand(strSQL, scnConnection)
                    scmdCommand.CommandTimeout = 30
                    scmdCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                        sdaAdapter.Fill(dsDataSet, "LotSchedule")
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotSchedule.Fill: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub FillLikeSort(dsDataSet As DataSet, strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim aList As New List(Of String)
            strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], " & _
                "[fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], " & _
                "[fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], " & _
                "[fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode] FROM [LotSchedule]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next spParam
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            strSQL &= " ORDER BY " & GetOrderByClause(strOrderBy)
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdCommand As New SqlCommand(strSQL, scnConnection)
                    scmdCommand.CommandTimeout = 30
                    scmdCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                        sdaAdapter.Fill(dsDataSet, "LotSchedule")
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotSchedule.Fill: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the rows whose fldLotScheduleID equals the given key. A key with no row adds nothing
    ''' and raises no error.
    ''' </summary>
    Friend Shared Sub Fill(dsDataSet As DataSet, lngfldLotScheduleID As Long)
        Try
            Dim strSQL As String = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], " & _
                "[fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], " & _
                "[fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], " & _
                "[fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode] FROM [LotSchedule] " & _
                "WHERE [fldLotScheduleID] = @fldLotScheduleID"
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdCommand As New SqlCommand(strSQL, scnConnection)
                    scmdCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long argument, which maps to
                    ' bigint.
                    scmdCommand.Parameters.AddWithValue("@fldLotScheduleID", lngfldLotScheduleID)
                    Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                        sdaAdapter.Fill(dsDataSet, "LotSchedule")
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotSchedule.Fill: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Key lookup plus sort. The sort string is still validated, and a bad one throws before the
    ''' connection opens even though only one key value is filtered.
    ''' </summary>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, lngfldLotScheduleID As Long)
        Try
            Dim strSQL As String = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], " & _
                "[fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], " & _
                "[fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], " & _
                "[fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode] FROM [LotSchedule] " & _
                "WHERE [fldLotScheduleID] = @fldLotScheduleID ORDER BY " & GetOrderByClause(strOrderBy)
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdCommand As New SqlCommand(strSQL, scnConnection)
                    scmdCommand.CommandTimeout = 30
                    scmdCommand.Parameters.AddWithValue("@fldLotScheduleID", lngfldLotScheduleID)
                    Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                        sdaAdapter.Fill(dsDataSet, "LotSchedule")
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotSchedule.Fill: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the caller's connection; nothing here opens, closes or disposes it. SqlDataAdapter.Fill
    ''' opens a closed connection for the call and closes it afterwards, and it leaves an already
    ''' open connection open.
    ''' </summary>
    Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection)
        Try
            Dim strSQL As String = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], " & _
                "[fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], " & _
                "[fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], " & _
                "[fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode] FROM [LotSchedule]"
            ' No transaction is assigned to this command, and SqlClient refuses to run such a
            ' command on a connection with a pending local transaction. GetRecordLike is the
            ' variant that accepts one.
            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    sdaAdapter.Fill(dsDataSet, "LotSchedule")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotSchedule.Fill: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Caller-connection form of FillSort. The sort string is checked before the command is
    ''' created.
    ''' </summary>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection)
        Try
            Dim strSQL As String = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], " & _
                "[fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], " & _
                "[fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], " & _
                "[fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode] FROM [LotSchedule] " & _
                "ORDER BY " & GetOrderByClause(strOrderBy)
            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    sdaAdapter.Fill(dsDataSet, "LotSchedule")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotSchedule.Fill: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Caller-connection form of the "=" filter, with every parameter compared by equality whatever
    ''' its type.
    ''' </summary>
    Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim aList As New List(Of String)
            strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], " & _
                "[fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], " & _
                "[fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], " & _
                "[fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode] FROM [LotSchedule]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                ' The parameters move into this command's collection, so the same objects cannot
                ' be added to another command while this one holds them.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    sdaAdapter.Fill(dsDataSet, "LotSchedule")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotSchedule.Fill: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Caller-connection form with the "=" filter followed by the sort; WHERE terms come first,
    ''' then ORDER BY.
    ''' </summary>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim aList As New List(Of String)
            strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], " & _
                "[fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], " & _
                "[fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], " & _
                "[fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode] FROM [LotSchedule]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' GetOrderByClause throws here for an unknown column or direction, before the query is
            ' sent.
            strSQL &= " ORDER BY " & GetOrderByClause(strOrderBy)
            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    sdaAdapter.Fill(dsDataSet, "LotSchedule")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotSchedule.Fill: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Caller-connection form with LIKE for string values and "=" for all others. Unlike
    ''' GetRecordLike, it takes no transaction and loads into the caller's dataset.
    ''' </summary>
    Friend Shared Sub FillLike(dsDataSet As DataSet, scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim aList As New List(Of String)
            strSQL = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], " & _
                "[fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], " & _
                "[fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], " & _
                "[fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode] FROM [LotSchedule]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next spParam
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    ' Rows go into the "LotSchedule" table of dsDataSet. Calling twice without
                    ' clearing that table adds the rows again, unless the table has a primary key
                    ' that lets matching rows be refreshed.
                    sdaAdapter.Fill(dsDataSet, "LotSchedule")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotSchedule.Fill: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#End Region

End Class
