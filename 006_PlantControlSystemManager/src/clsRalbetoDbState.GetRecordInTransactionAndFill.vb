' Reads the two columns StateID and StateName of the SQL Server table [State] into a DataSet table
' named "State", through many overloads that differ in three ways. The first is the connection:
' Fill, FillSort, FillLike and FillLikeSort each open their own connection from
' modGlobals.Connection.RalbetoConnectionString or run on a connection the caller passes in, while
' GetRecord and GetRecordLike use the caller's connection and transaction and return a new
' clsRalbetoDsState. The second is the filter: there is none, or a single StateID, or a set of
' SqlParameters whose names, minus '@', become column names joined with AND. Those columns are
' compared with "=", or with LIKE for string values in the Like variants. The third is the sort:
' the Sort variants append an ORDER BY that must first pass CheckStateOrderBy. Each query method
' lets ThreadAbortException through and wraps any other failure in an ApplicationException that
' keeps the original as InnerException.
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbState

#Region "Public Methods: Get Data"
    ''' <summary>
    ''' Builds a SELECT on [State] from the given parameters and returns a new clsRalbetoDsState. Each
    ''' parameter is compared with "=". With no parameters the WHERE clause is left out and every
    ''' row is returned. The caller's connection and transaction are used and not closed or disposed
    ''' here. stTransaction must be the pending transaction of scConnection, if it has one.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsState
        ' Any failure inside this block reaches the caller as an ApplicationException whose
        ' InnerException is the original error. That includes the missing-'@' check below, whose
        ' own ApplicationException gets wrapped again. Only ThreadAbortException passes through
        ' unwrapped.
        Try
            ' *****************************************************************************
            ' Dieser Code wird nicht zur Kompilierzeit, sondern zur Laufzeit generiert
            ' *****************************************************************************

            ' Initialisierung
            Dim dsDataSet As clsRalbetoDsState
            ' Holds one condition per parameter, and its count decides whether a WHERE clause is
            ' appended at all.
            Dim lststrSelectList As New List(Of String)
            Dim strSql As String
            Dim spParam As SqlParameter

            ' SELECT
            strSql = "SELECT [StateID], [StateName] FROM [State]"

            ' Selektion
            For Each spParam In aspParams
                ' The column name is taken from the parameter name, so the '@' prefix is required.
                ' A name such as "StateName" without it is rejected before any SQL is sent.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                ' Trim removes '@' from both ends of the name, and the rest is bracketed as the
                ' column. For example, "@StateName" becomes "[StateName] = @StateName". The name
                ' must therefore match a column of [State], or SQL Server reports an invalid
                ' column name when the command runs.
                lststrSelectList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            If lststrSelectList.Count > 0 Then
                ' Joining with " AND " means a row must satisfy every parameter. For @StateID and
                ' @StateName the text ends "WHERE [StateID] = @StateID AND [StateName] =
                ' @StateName".
                strSql &= " WHERE " & Join(lststrSelectList.ToArray, " AND ")
            End If

            ' Command anlegen
            Using cmdSelectCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' A query that runs past 15 seconds ends in a timeout SqlException, which the
                ' handler below wraps like any other failure.
                cmdSelectCommand.CommandTimeout = 15 ' seconds
                ' The caller's SqlParameter objects themselves are added to this command, not
                ' copies. SqlClient throws if one of them is already held by another command's
                ' parameter collection.
                cmdSelectCommand.Parameters.AddRange(aspParams)

                ' Adapter anlegen
                Using daDataAdapter As New SqlDataAdapter(cmdSelectCommand)

                    ' Daten abfragen
                    dsDataSet = New clsRalbetoDsState
                    ' Fill opens scConnection itself if it is closed and closes it again
                    ' afterwards, and it leaves an already open connection open. An empty result
                    ' still returns the new dataset, with no rows added.
                    daDataAdapter.Fill(dsDataSet, "State")

                End Using ' daDataAdapter
            End Using ' cmdSelectCommand

            Return dsDataSet

        Catch ex As ThreadAbortException
            ' This handler comes before the general one so that a thread abort keeps its own type
            ' instead of being wrapped in an ApplicationException.
            Throw
        Catch ex As Exception
            ' The message names the method and table and repeats ex.Message. ex itself stays
            ' available as InnerException, with its stack and SQL error details.
            Throw New ApplicationException("clsRalbetoDbState.GetRecord: " & _
                "Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsState
        Try
            ' *****************************************************************************
            ' Dieser Code wird nicht zur Kompilierzeit, sondern zur Laufzeit generiert
            ' *****************************************************************************

            ' Initialisierung
            Dim dsDataSet As clsRalbetoDsState
            Dim lststrSelectList As New List(Of String)
            Dim strSql As String
            Dim spParam As SqlParameter

            ' SELECT
            strSql = "SELECT [StateID], [StateName] FROM [State]"

            ' Selektion
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                ' Only the runtime type of Value decides the operator. A DBNull value is not a
                ' String and falls to "=", and under SQL Server's default ANSI_NULLS setting "=
                ' NULL" matches no row.
                If TypeOf spParam.Value Is String Then
                    lststrSelectList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lststrSelectList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If lststrSelectList.Count > 0 Then
                ' Operators can be mixed in one statement. An Integer @StateID with a String
                ' @StateName gives "WHERE [StateID] = @StateID AND [StateName] LIKE @StateName".
                strSql &= " WHERE " & Join(lststrSelectList.ToArray, " AND ")
            End If

            ' Command anlegen
            Using cmdSelectCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelectCommand.CommandTimeout = 15 ' seconds
                ' Only the parameter names appear in the SQL text, and their values travel
                ' separately with the command.
                cmdSelectCommand.Parameters.AddRange(aspParams)

                ' Adapter anlegen
                Using daDataAdapter As New SqlDataAdapter(cmdSelectCommand)

                    ' Daten abfragen
                    dsDataSet = New clsRalbetoDsState
                    daDataAdapter.Fill(dsDataSet, "State")

                End Using ' daDataAdapter
            End Using ' cmdSelectCommand

            Return dsDataSet

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            ' This catch uses the same "GetRecord" prefix as GetRecord itself. The stack of the
            ' InnerException still shows which method ran.
            Throw New ApplicationException("clsRalbetoDbState.GetRecord: " & _
                "Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Function


#End Region


#Region "Public Methods: Filling DataSets"

#Region "Fill - new connection"
    ''' <summary>
    ''' Reads all rows of [State] over a new connection built from
    ''' modGlobals.Connection.RalbetoConnectionString. Rows are added to the "State" table of dsDataSet,
    ''' which Fill creates when it is missing. Earlier rows stay, or are updated by primary key if
    ''' the table has one, so clear the table first for a fresh result.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        ' The connection is created, opened and disposed inside this method, so the query runs
        ' outside any connection or transaction the caller may hold.
        Try
            ' *****************************************************************************
            ' Dieser Code wird nicht zur Kompilierzeit, sondern zur Laufzeit generiert
            ' *****************************************************************************

            ' SELECT
            Dim strSql As String = "SELECT [StateID], [StateName] FROM [State]"

            ' Verbindung und Command anlegen
            Using cnConnection As New System.Data.SqlClient.SqlConnection( _
                    modGlobals.Connection.RalbetoConnectionString)
                ' Opening before Fill hands the adapter an open connection, so opening and closing
                ' stay under this method's control.
                cnConnection.Open()
                Using cmdSelectCommand As New System.Data.SqlClient.SqlCommand( _
                        strSql, cnConnection)
                    cmdSelectCommand.CommandTimeout = 15 ' seconds

                    ' Adapter anlegen
                    Using daDataAdapter As New System.Data.SqlClient.SqlDataAdapter( _
                            cmdSelectCommand)

                        ' Daten abfragen
                        daDataAdapter.Fill(dsDataSet, "State")

                    End Using ' daDataAdapter
                End Using ' cmdSelectCommand
                ' Close runs only on the success path. If Fill throws, this line is skipped and
                ' the Using block disposes the connection instead.
                cnConnection.Close()
            End Using ' cnConnection

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.Fill: " & _
                "Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Like the parameterless Fill over a new connection, but appends an ORDER BY that
    ''' CheckStateOrderBy has checked. The check runs while the SQL string is built, so a sort such
    ''' as "Name" fails before any connection is opened. New rows are added to "State" in the
    ''' returned order, after any rows the table already holds.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            ' *****************************************************************************
            ' Dieser Code wird nicht zur Kompilierzeit, sondern zur Laufzeit generiert
            ' *****************************************************************************

            ' SELECT
            Dim strSql As String = "SELECT [StateID], [StateName] FROM [State] " & _
                                   "ORDER BY " & CheckStateOrderBy(strOrderBy)

            ' Verbindung und Command anlegen
            Using cnConnection As New System.Data.SqlClient.SqlConnection( _
                    modGlobals.Connection.RalbetoConnectionString)
                ' Reached only after the sort text has passed CheckStateOrderBy.
                cnConnection.Open()
                Using cmdSelectCommand As New System.Data.SqlClient.SqlCommand( _
                        strSql, cnConnection)
                    cmdSelectCommand.CommandTimeout = 15 ' seconds

                    ' Adapter anlegen
                    Using daDataAdapter As New System.Data.SqlClient.SqlDataAdapter( _
                            cmdSelectCommand)

                        ' Daten abfragen
                        daDataAdapter.Fill(dsDataSet, "State")

                    End Using ' daDataAdapter
                End Using ' cmdSelectCommand
                cnConnection.Close()
            End Using ' cnConnection

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.Fill: " & _
                "Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Filters each parameter with "=" like GetRecord, but runs on a new connection from the global
    ''' connection string and fills a dataset the caller supplies. With no parameters the WHERE
    ''' clause is left out and the whole table is read.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' *****************************************************************************
            ' Dieser Code wird nicht zur Kompilierzeit, sondern zur Laufzeit generiert
            ' *****************************************************************************

            ' Variablen deklarieren
            Dim lststrSelectList As New List(Of String)
            Dim strSql As String
            Dim spParam As SqlParameter

            ' SELECT
            strSql = "SELECT [StateID], [StateName] FROM [State]"

            ' Selektion
            For Each spParam In aspParams
                ' This throw happens inside the Try, so the caller gets this message wrapped in a
                ' second ApplicationException with the "clsRalbetoDbState.Fill" prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                lststrSelectList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            If lststrSelectList.Count > 0 Then
                strSql &= " WHERE " & Join(lststrSelectList.ToArray, " AND ")
            End If

            ' Verbindung und Command anlegen
            Using cnConnection As New System.Data.SqlClient.SqlConnection( _
                    modGlobals.Connection.RalbetoConnectionString)
                ' A failing Open, for example an unreachable server, is wrapped the same way as a
                ' query error.
                cnConnection.Open()
                Using cmdSelectCommand As New System.Data.SqlClient.SqlCommand( _
                        strSql, cnConnection)
                    cmdSelectCommand.CommandTimeout = 15 ' seconds
                    ' As in GetRecord, the caller's parameter objects are attached directly.
                    cmdSelectCommand.Parameters.AddRange(aspParams)

                    ' Adapter anlegen
                    Using daDataAdapter As New System.Data.SqlClient.SqlDataAdapter( _
                            cmdSelectCommand)

                        ' Daten abfragen
                        daDataAdapter.Fill(dsDataSet, "State")

                    End Using ' daDataAdapter
                End Using ' cmdSelectCommand
                cnConnection.Close()
            End Using ' cnConnection

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.Fill: " & _
                "Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' *****************************************************************************
            ' Dieser Code wird nicht zur Kompilierzeit, sondern zur Laufzeit generiert
            ' *****************************************************************************

            ' Variablen deklarieren
            Dim lststrSelectList As New List(Of String)
            Dim strSql As String
            Dim spParam As SqlParameter

            ' SELECT
            strSql = "SELECT [StateID], [StateName] FROM [State]"

            ' Selektion
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                lststrSelectList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            If lststrSelectList.Count > 0 Then
                strSql &= " WHERE " & Join(lststrSelectList.ToArray, " AND ")
            End If

            ' Sortierung
            strSql &= " ORDER BY " & CheckStateOrderBy(strOrderBy)

            ' Verbindung und Command anlegen
            Using cnConnection As New System.Data.SqlClient.SqlConnection( _
                    modGlobals.Connection.RalbetoConnectionString)
                ' By this point the sort text has passed CheckStateOrderBy, so a rejected sort
                ' never reaches the database.
                cnConnection.Open()
                Using cmdSelectCommand As New System.Data.SqlClient.SqlCommand( _
                        strSql, cnConnection)
                    cmdSelectCommand.CommandTimeout = 15 ' seconds
                    cmdSelectCommand.Parameters.AddRange(aspParams)

                    ' Adapter anlegen
                    Using daDataAdapter As New System.Data.SqlClient.SqlDataAdapter( _
                            cmdSelectCommand)

                        ' Daten abfragen
                        daDataAdapter.Fill(dsDataSet, "State")

                    End Using ' daDataAdapter
                End Using ' cmdSelectCommand
                cnConnection.Close()
            End Using ' cnConnection

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.Fill: " & _
                "Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' New-connection counterpart of GetRecordLike. String values are compared with LIKE and all
    ''' others with "=", and the rows go into the caller's dataset.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' *****************************************************************************
            ' Dieser Code wird nicht zur Kompilierzeit, sondern zur Laufzeit generiert
            ' *****************************************************************************

            ' Variablen deklarieren
            Dim lststrSelectList As New List(Of String)
            Dim strSql As String
            Dim spParam As SqlParameter

            ' SELECT
            strSql = "SELECT [StateID], [StateName] FROM [State]"

            ' Selektion
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                ' The parameter's SqlDbType plays no part here. A Value of type Char or SqlString
                ' is not a String, so it gets "=" even for a text column.
                If TypeOf spParam.Value Is String Then
                    lststrSelectList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lststrSelectList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If lststrSelectList.Count > 0 Then
                strSql &= " WHERE " & Join(lststrSelectList.ToArray, " AND ")
            End If

            ' Verbindung und Command anlegen
            Using cnConnection As New System.Data.SqlClient.SqlConnection( _
                    modGlobals.Connection.RalbetoConnectionString)
                ' The WHERE text is complete before the connection opens, so a parameter without
                ' '@' fails without any database contact.
                cnConnection.Open()
                Using cmdSelectCommand As New System.Data.SqlClient.SqlCommand( _
                        strSql, cnConnection)
                    cmdSelectCommand.CommandTimeout = 15 ' seconds
                    cmdSelectCommand.Parameters.AddRange(aspParams)

                    ' Adapter anlegen
                    Using daDataAdapter As New System.Data.SqlClient.SqlDataAdapter( _
                            cmdSelectCommand)

                        ' Daten abfragen
                        daDataAdapter.Fill(dsDataSet, "State")

                    End Using ' daDataAdapter
                End Using ' cmdSelectCommand
                cnConnection.Close()
            End Using ' cnConnection

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.Fill: " & _
                "Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' *****************************************************************************
            ' Dieser Code wird nicht zur Kompilierzeit, sondern zur Laufzeit generiert
            ' *****************************************************************************

            ' Variablen deklarieren
            Dim lststrSelectList As New List(Of String)
            Dim strSql As String
            Dim spParam As SqlParameter

            ' SELECT
            strSql = "SELECT [StateID], [StateName] FROM [State]"

            ' Selektion
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    ' A String value of just "%" matches every non-NULL value of that column. Rows
                    ' holding NULL there still drop out, because NULL LIKE '%' is not true.
                    lststrSelectList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lststrSelectList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If lststrSelectList.Count > 0 Then
                strSql &= " WHERE " & Join(lststrSelectList.ToArray, " AND ")
            End If

            ' Sortierung
            strSql &= " ORDER BY " & CheckStateOrderBy(strOrderBy)

            ' Verbindung und Command anlegen
            Using cnConnection As New System.Data.SqlClient.SqlConnection( _
                    modGlobals.Connection.RalbetoConnectionString)
                ' Connection handling from here on is the same as in FillLike.
                cnConnection.Open()
                Using cmdSelectCommand As New System.Data.SqlClient.SqlCommand( _
                        strSql, cnConnection)
                    cmdSelectCommand.CommandTimeout = 15 ' seconds
                    cmdSelectCommand.Parameters.AddRange(aspParams)

                    ' Adapter anlegen
                    Using daDataAdapter As New System.Data.SqlClient.SqlDataAdapter( _
                            cmdSelectCommand)

                        ' Daten abfragen
                        daDataAdapter.Fill(dsDataSet, "State")

                    End Using ' daDataAdapter
                End Using ' cmdSelectCommand
                cnConnection.Close()
            End Using ' cnConnection

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.Fill: " & _
                "Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Sub


    ' Einzig sinnvolle Where-Clause soll über den Primärschlüssel abgehandelt werden
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intStateID As Integer)
        ' The filter is fixed to [StateID], so the parameter-name rules above do not apply. An ID
        ' with no matching row adds nothing and raises no error.
        Try
            ' *****************************************************************************
            ' Dieser Code wird nicht zur Kompilierzeit, sondern zur Laufzeit generiert
            ' *****************************************************************************

            ' Statements erstellen
            Dim strSql As String = "SELECT [StateID], [StateName] FROM [State] " & _
                                   "WHERE [StateID] = @StateID"

            ' Verbindung und Command anlegen
            Using cnConnection As New System.Data.SqlClient.SqlConnection( _
                    modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmdSelectCommand As New System.Data.SqlClient.SqlCommand( _
                        strSql, cnConnection)
                    cmdSelectCommand.CommandTimeout = 15 ' seconds
                    ' AddWithValue infers the type from the Integer argument, so @StateID is sent
                    ' as int.
                    cmdSelectCommand.Parameters.AddWithValue("@StateID", intStateID)

                    ' Adapter anlegen
                    Using daDataAdapter As New System.Data.SqlClient.SqlDataAdapter( _
                            cmdSelectCommand)

                        ' Daten abfragen
                        daDataAdapter.Fill(dsDataSet, "State")

                    End Using ' daDataAdapter
                End Using ' cmdSelectCommand
                cnConnection.Close()
            End Using ' cnConnection

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.Fill: " & _
                "Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The same single-ID read with an ORDER BY appended. The sort text is still checked, and a
    ''' rejected value throws even though the result is limited to one StateID value.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intStateID As Integer)
        Try
            ' *****************************************************************************
            ' Dieser Code wird nicht zur Kompilierzeit, sondern zur Laufzeit generiert
            ' *****************************************************************************

            ' Statements erstellen
            Dim strSql As String = "SELECT [StateID], [StateName] FROM [State] " & _
                                   "WHERE [StateID] = @StateID " & _
                                   "ORDER BY " & CheckStateOrderBy(strOrderBy)

            ' Verbindung und Command anlegen
            Using cnConnection As New System.Data.SqlClient.SqlConnection( _
                    modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmdSelectCommand As New System.Data.SqlClient.SqlCommand( _
                        strSql, cnConnection)
                    cmdSelectCommand.CommandTimeout = 15 ' seconds
                    cmdSelectCommand.Parameters.AddWithValue("@StateID", intStateID)

                    ' Adapter anlegen
                    Using daDataAdapter As New System.Data.SqlClient.SqlDataAdapter( _
                            cmdSelectCommand)

                        ' Daten abfragen
                        daDataAdapter.Fill(dsDataSet, "State")

                    End Using ' daDataAdapter
                End Using ' cmdSelectCommand
                cnConnection.Close()
            End Using ' cnConnection

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.Fill: " & _
                "Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Fill - current connection"
    ''' <summary>
    ''' Reads the whole table over the caller's connection, which is not opened beforehand or
    ''' disposed here. SqlDataAdapter.Fill opens a closed connection for the call and closes it
    ''' again, and leaves an open one open. No transaction is set on the command, so SqlClient
    ''' refuses to run it on a connection with a pending local transaction; GetRecord is the variant
    ''' that takes one.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        Try
            ' *****************************************************************************
            ' Dieser Code wird nicht zur Kompilierzeit, sondern zur Laufzeit generiert
            ' *****************************************************************************

            ' SELECT
            Dim strSql As String = "SELECT [StateID], [StateName] FROM [State]"

            ' Command anlegen
            Using cmdSelectCommand As New System.Data.SqlClient.SqlCommand( _
                    strSql, scConnection)
                cmdSelectCommand.CommandTimeout = 15 ' seconds

                ' Adapter anlegen
                Using daDataAdapter As New System.Data.SqlClient.SqlDataAdapter( _
                        cmdSelectCommand)

                    ' Daten abfragen
                    daDataAdapter.Fill(dsDataSet, "State")

                End Using ' daDataAdapter
            End Using ' cmdSelectCommand

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.Fill: " & _
                "Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Caller's-connection form of FillSort without a filter. The ORDER BY is checked before the
    ''' command exists, so a rejected sort throws without touching scConnection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        Try
            ' *****************************************************************************
            ' Dieser Code wird nicht zur Kompilierzeit, sondern zur Laufzeit generiert
            ' *****************************************************************************

            ' SELECT
            Dim strSql As String = "SELECT [StateID], [StateName] FROM [State] " & _
                                   "ORDER BY " & CheckStateOrderBy(strOrderBy)

            ' Command anlegen
            Using cmdSelectCommand As New System.Data.SqlClient.SqlCommand( _
                    strSql, scConnection)
                cmdSelectCommand.CommandTimeout = 15 ' seconds

                ' Adapter anlegen
                Using daDataAdapter As New System.Data.SqlClient.SqlDataAdapter( _
                        cmdSelectCommand)

                    ' Daten abfragen
                    daDataAdapter.Fill(dsDataSet, "State")

                End Using ' daDataAdapter
            End Using ' cmdSelectCommand

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.Fill: " & _
                "Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Caller's-connection form of the "=" parameter filter. It builds the same SQL as GetRecord,
    ''' but sets no transaction and fills the caller's dataset instead of a new one.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' *****************************************************************************
            ' Dieser Code wird nicht zur Kompilierzeit, sondern zur Laufzeit generiert
            ' *****************************************************************************

            ' Variablen deklarieren
            Dim lststrSelectList As New List(Of String)
            Dim strSql As String
            Dim spParam As SqlParameter

            ' SELECT
            strSql = "SELECT [StateID], [StateName] FROM [State]"

            ' Selektion
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                ' The parameter name is used twice, as the column without '@' and as the
                ' placeholder, so it must match the [State] column name.
                lststrSelectList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            If lststrSelectList.Count > 0 Then
                strSql &= " WHERE " & Join(lststrSelectList.ToArray, " AND ")
            End If

            ' Command anlegen
            Using cmdSelectCommand As New System.Data.SqlClient.SqlCommand( _
                    strSql, scConnection)
                cmdSelectCommand.CommandTimeout = 15 ' seconds
                cmdSelectCommand.Parameters.AddRange(aspParams)

                ' Adapter anlegen
                Using daDataAdapter As New System.Data.SqlClient.SqlDataAdapter( _
                        cmdSelectCommand)

                    ' Daten abfragen
                    daDataAdapter.Fill(dsDataSet, "State")

                End Using ' daDataAdapter
            End Using ' cmdSelectCommand

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.Fill: " & _
                "Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same SQL as the new-connection FillSort with parameters, run on scConnection without a
    ''' transaction.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' *****************************************************************************
            ' Dieser Code wird nicht zur Kompilierzeit, sondern zur Laufzeit generiert
            ' *****************************************************************************

            ' Variablen deklarieren
            Dim lststrSelectList As New List(Of String)
            Dim strSql As String
            Dim spParam As SqlParameter

            ' SELECT
            strSql = "SELECT [StateID], [StateName] FROM [State]"

            ' Selektion
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                lststrSelectList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            If lststrSelectList.Count > 0 Then
                strSql &= " WHERE " & Join(lststrSelectList.ToArray, " AND ")
            End If

            ' Sortierung
            strSql &= " ORDER BY " & CheckStateOrderBy(strOrderBy)

            ' Command anlegen
            Using cmdSelectCommand As New System.Data.SqlClient.SqlCommand( _
                    strSql, scConnection)
                cmdSelectCommand.CommandTimeout = 15 ' seconds
                cmdSelectCommand.Parameters.AddRange(aspParams)

                ' Adapter anlegen
                Using daDataAdapter As New System.Data.SqlClient.SqlDataAdapter( _
                        cmdSelectCommand)

                    ' Daten abfragen
                    daDataAdapter.Fill(dsDataSet, "State")

                End Using ' daDataAdapter
            End Using ' cmdSelectCommand

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.Fill: " & _
                "Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same LIKE/"=" selection as FillLike, run on scConnection. If scConnection is Nothing, the
    ''' adapter fails and that error arrives wrapped in ApplicationException.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' *****************************************************************************
            ' Dieser Code wird nicht zur Kompilierzeit, sondern zur Laufzeit generiert
            ' *****************************************************************************

            ' Variablen deklarieren
            Dim lststrSelectList As New List(Of String)
            Dim strSql As String
            Dim spParam As SqlParameter

            ' SELECT
            strSql = "SELECT [StateID], [StateName] FROM [State]"

            ' Selektion
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                ' Checks the runtime type of Value, as in FillLike.
                If TypeOf spParam.Value Is String Then
                    lststrSelectList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lststrSelectList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If lststrSelectList.Count > 0 Then
                strSql &= " WHERE " & Join(lststrSelectList.ToArray, " AND ")
            End If

            ' Command anlegen
            Using cmdSelectCommand As New System.Data.SqlClient.SqlCommand( _
                    strSql, scConnection)
                cmdSelectCommand.CommandTimeout = 15 ' seconds
                cmdSelectCommand.Parameters.AddRange(aspParams)

                ' Adapter anlegen
                Using daDataAdapter As New System.Data.SqlClient.SqlDataAdapter( _
                        cmdSelectCommand)

                    ' Daten abfragen
                    daDataAdapter.Fill(dsDataSet, "State")

                End Using ' daDataAdapter
            End Using ' cmdSelectCommand

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.Fill: " & _
                "Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' *****************************************************************************
            ' Dieser Code wird nicht zur Kompilierzeit, sondern zur Laufzeit generiert
            ' *****************************************************************************

            ' Variablen deklarieren
            Dim lststrSelectList As New List(Of String)
            Dim strSql As String
            Dim spParam As SqlParameter

            ' SELECT
            strSql = "SELECT [StateID], [StateName] FROM [State]"

            ' Selektion
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lststrSelectList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lststrSelectList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If lststrSelectList.Count > 0 Then
                strSql &= " WHERE " & Join(lststrSelectList.ToArray, " AND ")
            End If

            ' Sortierung
            strSql &= " ORDER BY " & CheckStateOrderBy(strOrderBy)

            ' Command anlegen
            Using cmdSelectCommand As New System.Data.SqlClient.SqlCommand( _
                    strSql, scConnection)
                cmdSelectCommand.CommandTimeout = 15 ' seconds
                cmdSelectCommand.Parameters.AddRange(aspParams)

                ' Adapter anlegen
                Using daDataAdapter As New System.Data.SqlClient.SqlDataAdapter( _
                        cmdSelectCommand)

                    ' Daten abfragen
                    daDataAdapter.Fill(dsDataSet, "State")

                End Using ' daDataAdapter
            End Using ' cmdSelectCommand

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.Fill: " & _
                "Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Sub

    ' Einzig sinnvolle Where-Clause soll über den Primärschlüssel abgehandelt werden
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal intStateID As Integer)
        ' Single-ID read on the caller's connection. Like the other current-connection overloads,
        ' it sets no transaction and leaves scConnection open or closed as it was.
        Try
            ' *****************************************************************************
            ' Dieser Code wird nicht zur Kompilierzeit, sondern zur Laufzeit generiert
            ' *****************************************************************************

            ' Statements erstellen
            Dim strSql As String = "SELECT [StateID], [StateName] FROM [State] " & _
                                   "WHERE [StateID] = @StateID"

            ' Command anlegen
            Using cmdSelectCommand As New System.Data.SqlClient.SqlCommand( _
                    strSql, scConnection)
                cmdSelectCommand.CommandTimeout = 15 ' seconds
                cmdSelectCommand.Parameters.AddWithValue("@StateID", intStateID)

                ' Adapter anlegen
                Using daDataAdapter As New System.Data.SqlClient.SqlDataAdapter( _
                        cmdSelectCommand)

                    ' Daten abfragen
                    daDataAdapter.Fill(dsDataSet, "State")

                End Using ' daDataAdapter
            End Using ' cmdSelectCommand

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.Fill: " & _
                "Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the checked ORDER BY to the single-ID read on scConnection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intStateID As Integer)
        Try
            ' *****************************************************************************
            ' Dieser Code wird nicht zur Kompilierzeit, sondern zur Laufzeit generiert
            ' *****************************************************************************

            ' Statements erstellen
            Dim strSql As String = "SELECT [StateID], [StateName] FROM [State] " & _
                                   "WHERE [StateID] = @StateID " & _
                                   "ORDER BY " & CheckStateOrderBy(strOrderBy)

            ' Command anlegen
            Using cmdSelectCommand As New System.Data.SqlClient.SqlCommand( _
                    strSql, scConnection)
                cmdSelectCommand.CommandTimeout = 15 ' seconds
                cmdSelectCommand.Parameters.AddWithValue("@StateID", intStateID)

                ' Adapter anlegen
                Using daDataAdapter As New System.Data.SqlClient.SqlDataAdapter( _
                        cmdSelectCommand)

                    ' Daten abfragen
                    daDataAdapter.Fill(dsDataSet, "State")

                End Using ' daDataAdapter
            End Using ' cmdSelectCommand

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbState.Fill: " & _
                "Error retrieving data from table ""State"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#End Region

    ' Sortierung nur über Spalten der Tabelle zulassen
    Private Shared Function CheckStateOrderBy(ByVal strOrderBy As String) As String
        ' Accepts only a comma-separated list of StateID or StateName, each with optional brackets
        ' and an optional ASC or DESC, in any letter case and with surrounding whitespace.
        ' "stateName desc, [StateID]" passes, while "StateName, Other" fails at Other. An empty or
        ' blank string also fails, because at least one column is required. Nothing is tested
        ' first, so Regex.IsMatch never receives a null input.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, _
                "^\s*\[?(StateID|StateName)\]?(\s+(ASC|DESC))?(\s*,\s*\[?(StateID|StateName)\]?(\s+(ASC|DESC))?)*\s*$", _
                RegexOptions.IgnoreCase) Then
            ' This is raised inside the callers' Try blocks, so they pass it on as InnerException
            ' of their ApplicationException. For Nothing the message simply ends after the colon.
            Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
        End If
        ' The accepted text is returned unchanged, keeping its spacing and letter case, and the
        ' callers concatenate it directly after "ORDER BY ".
        Return strOrderBy
    End Function

End Class
