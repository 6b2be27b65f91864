' Reads rows of the CallTransaction table into the typed clsRalbetoDtCallTransaction,
' clsRalbetoDsCallTransaction and clsRalbetoDrCallTransaction containers, always with the same
' fixed seven-column SELECT. Each shared method builds its SQL text, attaches parameters, sets a
' 15-second timeout and lets a SqlDataAdapter fill a new container, so no state is kept between
' calls. Filters come either from a CallTransactionID value or from caller-supplied SqlParameters
' whose names become column names. The Sort variants check the ORDER BY text against
' SortListOrBlankPattern before passing it through OrderByTerm. Only the GetDataRow family runs
' inside a SqlTransaction, and every failure other than ThreadAbortException reaches the caller as
' an ApplicationException wrapping the original error.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading

Partial Friend NotInheritable Class clsRalbetoDbCallTransaction

#Region "Data Retrieval Methods"

#Region "Returns Type DataTable"

    ''' <summary>
    ''' Returns every CallTransaction row whose CallTransactionID equals intCallTransactionID,
    ''' filled into a new typed table; no match gives an empty table, not Nothing. The command
    ''' carries no transaction, so it cannot run on a connection with a pending local
    ''' SqlTransaction: SqlClient rejects such a command with InvalidOperationException, which
    ''' arrives here wrapped. Reads inside a transaction go through the GetDataRow overloads.
    ''' </summary>
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal intCallTransactionID As Integer _
    ) As clsRalbetoDtCallTransaction

        ' Everything from building the SQL to filling the table sits inside this Try, so any
        ' failure, including a SqlException from the server, reaches the caller as the
        ' ApplicationException built below, with the original kept as InnerException. The
        ' ThreadAbortException catch must stay ahead of the general one, or the abort would be
        ' wrapped too.
        Try

            ' Initialize the command string.

            Dim strCommand As String = _
                "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] " & _
                "FROM [CallTransaction] " & _
                "WHERE [CallTransactionID] = @CallTransactionID"

            ' Initialize the command and its parameters.

            Using cmdQuery As New SqlCommand(strCommand, scConnection)

                ' Seconds the server may take before SqlClient gives up; a timeout surfaces as a
                ' SqlException and is wrapped like any other error. The same 15 is repeated in
                ' every method of this file, so a change has to be made in each.
                cmdQuery.CommandTimeout = 15

                ' AddWithValue infers SqlDbType.Int from the Integer argument, so the comparison
                ' runs against an int parameter with no conversion in the SQL text.
                cmdQuery.Parameters.AddWithValue("@CallTransactionID", intCallTransactionID)

                ' Execute the command

                Using daAdapter As New SqlDataAdapter(cmdQuery)

                    ' Initialize the table.

                    Dim dtReturn As New clsRalbetoDtCallTransaction

                    ' Fill the table.

                    daAdapter.Fill(dtReturn)

                    ' Return the table.

                    Return dtReturn

                End Using

            End Using

        Catch Ex As ThreadAbortException

            ' Do not log thread abort error.

            Throw

        Catch Ex As Exception

            ' Replace error with something more env-friendly.

            Throw New ApplicationException( _
                "clsRalbetoDbCallTransaction.GetDataTable: " & _
                "Error retrieving data from table ""CallTransaction"": " & _
                Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' Same lookup as GetDataTable with an ORDER BY added. Because the WHERE clause picks a single
    ''' CallTransactionID, the sort only changes the result when several rows share that ID.
    ''' strOrderBy is checked first, before any SQL is built or anything reaches the server.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal intCallTransactionID As Integer _
    ) As clsRalbetoDtCallTransaction

        Try

            ' Only column names, each with an optional ASC or DESC, pass. So "[CallDate] DESC,
            ' [CallOrder]" is accepted, while quotes, semicolons, dashes and parentheses are
            ' rejected. Nothing checks that the words name real columns, so an unknown name
            ' fails at SQL Server.
            If Not Regex.IsMatch(If(strOrderBy, String.Empty), SortListOrBlankPattern) Then
                ' Thrown inside the Try, so the caller never gets this exception directly: the
                ' general Catch below wraps it, producing a message that starts with the method
                ' prefix and ends with "Invalid sort expression: ...", and this exception becomes
                ' the InnerException.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' Initialize the command string.

            Dim strCommand As String = _
                "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] " & _
                "FROM [CallTransaction] " & _
                "WHERE [CallTransactionID] = @CallTransactionID " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            ' Initialize the command and its parameters.

            Using cmdQuery As New SqlCommand(strCommand, scConnection)

                cmdQuery.CommandTimeout = 15

                cmdQuery.Parameters.AddWithValue("@CallTransactionID", intCallTransactionID)

                ' Execute the command

                Using daAdapter As New SqlDataAdapter(cmdQuery)

                    ' Initialize the table.

                    Dim dtReturn As New clsRalbetoDtCallTransaction

                    ' Fill the table.

                    daAdapter.Fill(dtReturn)

                    ' Return the table.

                    Return dtReturn

                End Using

            End Using

        Catch Ex As ThreadAbortException

            ' Do not log thread abort error.

            Throw

        Catch Ex As Exception

            ' Replace error with something more env-friendly.

            Throw New ApplicationException( _
                "clsRalbetoDbCallTransaction.GetDataTable: " & _
                "Error retrieving data from table ""CallTransaction"": " & _
                Ex.Message, Ex)

        End Try

    End Function

#End Region

#Region "Returns Type DataSet"

    ''' <summary>
    ''' Loads the whole CallTransaction table with no filter and no ORDER BY, so row order is
    ''' whatever SQL Server returns.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDsCallTransaction

        Try

            Dim strCommand As String = _
                "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] " & _
                "FROM [CallTransaction]"

            ' Built without a transaction argument, like every reader here except the GetDataRow
            ' family, so the connection must not have an uncommitted SqlTransaction when this
            ' runs.
            Using cmdQuery As New SqlCommand(strCommand, scConnection)

                cmdQuery.CommandTimeout = 15

                ' Fill opens scConnection if it is closed and closes it again afterwards; a
                ' connection passed in already open is left open, so the caller keeps ownership of
                ' its lifetime either way.
                Using daAdapter As New SqlDataAdapter(cmdQuery)

                    Dim dsReturn As New clsRalbetoDsCallTransaction()

                    ' Results go into the DataSet table named CallTransaction; Fill adds a table
                    ' by that name if the DataSet does not already have one.
                    daAdapter.Fill(dsReturn, "CallTransaction")

                    ' Returned from inside both Using blocks; the command and adapter are disposed
                    ' on the way out, while the filled DataSet does not depend on them and stays
                    ' usable.
                    Return dsReturn

                End Using

            End Using

        Catch Ex As ThreadAbortException

            ' Do not log thread abort error.

            Throw

        Catch Ex As Exception

            ' Wrapping keeps the server's text in the message and the full exception as
            ' InnerException, so callers that need a SqlException number must look there.
            Throw New ApplicationException( _
                "clsRalbetoDbCallTransaction.GetDataSet: " & _
                "Error retrieving data from table ""CallTransaction"": " & _
                Ex.Message, Ex)

        End Try

    End Function


    ''' <summary>
    ''' Whole table, ordered by strOrderBy. The pattern check runs before the SQL is assembled, so a
    ''' rejected sort text never reaches the server.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDsCallTransaction

        Try

            ' If(strOrderBy, String.Empty) only affects the pattern match: a Nothing sort is
            ' tested as an empty string, while OrderByTerm still receives the original Nothing.
            If Not Regex.IsMatch(If(strOrderBy, String.Empty), SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            Dim strCommand As String = _
                "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] " & _
                "FROM [CallTransaction] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdQuery As New SqlCommand(strCommand, scConnection)

                cmdQuery.CommandTimeout = 15

                Using daAdapter As New SqlDataAdapter(cmdQuery)

                    Dim dsReturn As New clsRalbetoDsCallTransaction()

                    daAdapter.Fill(dsReturn, "CallTransaction")

                    Return dsReturn

                End Using

            End Using

        Catch Ex As ThreadAbortException

            ' Do not log thread abort error.

            Throw

        Catch Ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbCallTransaction.GetDataSet: " & _
                "Error retrieving data from table ""CallTransaction"": " & _
                Ex.Message, Ex)

        End Try

    End Function


    ''' <summary>
    ''' Filtered load where each SqlParameter doubles as a column filter: its name without the @ is
    ''' the column, and its Value is what that column must equal. Filters combine with AND; passing
    ''' no parameters returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCallTransaction

        Try

            Dim listFields As New List(Of String)
            Dim strCommand As String

            strCommand = _
                "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] " & _
                "FROM [CallTransaction]"

            ' Every name is checked while the conditions are built, so one bad name stops the call
            ' before a command is created or anything is sent to the server.
            For Each spParam As SqlParameter In aspParams

                ' The leading @ is required because the same name serves both as the T-SQL
                ' variable in the condition and, once trimmed, as the column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Worked example: a parameter named "@EmployeeID" with value 7 gives "[EmployeeID]
                ' = @EmployeeID". Trim strips every leading and trailing @, so the bracketed
                ' column name never keeps one.
                listFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            ' With no parameters the list is empty and no WHERE is added, so every row is read;
            ' two parameters @EmployeeID and @CallCompleted give "WHERE [EmployeeID] = @EmployeeID
            ' AND [CallCompleted] = @CallCompleted".
            If listFields.Count > 0 Then

                strCommand &= " WHERE " & Join(listFields.ToArray, " AND ")

            End If

            Using cmdQuery As New SqlCommand(strCommand, scConnection)

                cmdQuery.CommandTimeout = 15

                ' The caller's own SqlParameter objects are added, not copies. A SqlParameter can
                ' belong to only one SqlParameterCollection and stays in this command's collection
                ' after the call, so passing the same instances to a later call fails with
                ' ArgumentException, which then arrives wrapped.
                cmdQuery.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdQuery)

                    Dim dsReturn As New clsRalbetoDsCallTransaction()

                    daAdapter.Fill(dsReturn, "CallTransaction")

                    Return dsReturn

                End Using

            End Using

        Catch Ex As ThreadAbortException

            ' Do not log thread abort error.

            Throw

        Catch Ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbCallTransaction.GetDataSet: " & _
                "Error retrieving data from table ""CallTransaction"": " & _
                Ex.Message, Ex)

        End Try

    End Function


    ''' <summary>
    ''' Filtered load as in the ParamArray GetDataSet, then sorted. Here the WHERE text is built
    ''' before strOrderBy is checked, so when both are wrong a bad parameter name is reported ahead
    ''' of a bad sort expression.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                ByVal scConnection As SqlConnection, _
                                ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCallTransaction

        Try

            Dim listFields As New List(Of String)
            Dim strCommand As String

            strCommand = _
                "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] " & _
                "FROM [CallTransaction]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                listFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            If listFields.Count > 0 Then

                strCommand &= " WHERE " & Join(listFields.ToArray, " AND ")

            End If

            If Not Regex.IsMatch(If(strOrderBy, String.Empty), SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' ORDER BY goes last because T-SQL requires it after WHERE; with @EmployeeID as the
            ' only parameter the text ends "WHERE [EmployeeID] = @EmployeeID ORDER BY " followed
            ' by OrderByTerm's result.
            strCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdQuery As New SqlCommand(strCommand, scConnection)

                cmdQuery.CommandTimeout = 15

                cmdQuery.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdQuery)

                    Dim dsReturn As New clsRalbetoDsCallTransaction()

                    daAdapter.Fill(dsReturn, "CallTransaction")

                    Return dsReturn

                End Using

            End Using

        Catch Ex As ThreadAbortException

            ' Do not log thread abort error.

            Throw

        Catch Ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbCallTransaction.GetDataSet: " & _
                "Error retrieving data from table ""CallTransaction"": " & _
                Ex.Message, Ex)

        End Try

    End Function


    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                    ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCallTransaction

        Try

            Dim listFields As New List(Of String)
            Dim strCommand As String

            strCommand = _
                "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] " & _
                "FROM [CallTransaction]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' DBNull.Value is not a String, so it takes "=" like numbers, dates and Booleans;
                ' under the default ANSI_NULLS setting "= @X" with a NULL value matches no rows.
                If TypeOf spParam.Value Is String Then
                    listFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    listFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            If listFields.Count > 0 Then

                strCommand &= " WHERE " & Join(listFields.ToArray, " AND ")

            End If

            Using cmdQuery As New SqlCommand(strCommand, scConnection)

                cmdQuery.CommandTimeout = 15

                cmdQuery.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdQuery)

                    Dim dsReturn As New clsRalbetoDsCallTransaction()

                    daAdapter.Fill(dsReturn, "CallTransaction")

                    Return dsReturn

                End Using

            End Using

        Catch Ex As ThreadAbortException

            ' Do not log thread abort error.

            Throw

        Catch Ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbCallTransaction.GetDataSet: " & _
                "Error retrieving data from table ""CallTransaction"": " & _
                Ex.Message, Ex)

        End Try

    End Function


    ''' <summary>
    ''' Combines GetDataSetLike's filtering with a sort; as in the other parameterised Sort
    ''' overload, parameter names are checked before strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCallTransaction

        Try

            Dim listFields As New List(Of String)
            Dim strCommand As String

            strCommand = _
                "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] " & _
                "FROM [CallTransaction]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    listFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    listFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            If listFields.Count > 0 Then

                strCommand &= " WHERE " & Join(listFields.ToArray, " AND ")

            End If

            If Not Regex.IsMatch(If(strOrderBy, String.Empty), SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' With an empty parameter list the statement is the plain SELECT followed directly by
            ' ORDER BY.
            strCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdQuery As New SqlCommand(strCommand, scConnection)

                cmdQuery.CommandTimeout = 15

                cmdQuery.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdQuery)

                    Dim dsReturn As New clsRalbetoDsCallTransaction()

                    daAdapter.Fill(dsReturn, "CallTransaction")

                    Return dsReturn

                End Using

            End Using

        Catch Ex As ThreadAbortException

            ' Do not log thread abort error.

            Throw

        Catch Ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbCallTransaction.GetDataSet: " & _
                "Error retrieving data from table ""CallTransaction"": " & _
                Ex.Message, Ex)

        End Try

    End Function

#End Region

#Region "Returns Type DataTable with one record"

    ''' <summary>
    ''' Loads the rows for one CallTransactionID into the typed DataSet's CallTransaction table
    ''' rather than a standalone table; GetRecord with the same arguments runs the same SQL and
    ''' fills the same way, differing only in the method name inside its error message.
    ''' </summary>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal intCallTransactionID As Integer _
    ) As clsRalbetoDsCallTransaction

        Try

            ' Initialize the command string.

            Dim strCommand As String = _
                "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] " & _
                "FROM [CallTransaction] " & _
                "WHERE [CallTransactionID] = @CallTransactionID"

            ' Initialize the command and its parameters.

            Using cmdQuery As New SqlCommand(strCommand, scConnection)

                cmdQuery.CommandTimeout = 15

                cmdQuery.Parameters.AddWithValue("@CallTransactionID", intCallTransactionID)

                ' Execute the command

                Using daAdapter As New SqlDataAdapter(cmdQuery)

                    ' Initialize the table.

                    Dim dsReturn As New clsRalbetoDsCallTransaction

                    ' Fill the table.

                    daAdapter.Fill(dsReturn, "CallTransaction")

                    ' Return the table.

                    Return dsReturn

                End Using

            End Using

        Catch Ex As ThreadAbortException

            ' Do not log thread abort error.

            Throw

        Catch Ex As Exception

            ' Replace error with something more env-friendly.

            Throw New ApplicationException( _
                "clsRalbetoDbCallTransaction.GetDataSet: " & _
                "Error retrieving data from table ""CallTransaction"": " & _
                Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' DataSet counterpart of GetDataTableSort, keeping the same order: check strOrderBy, then
    ''' build the filtered, ordered query.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal intCallTransactionID As Integer _
    ) As clsRalbetoDsCallTransaction

        Try

            If Not Regex.IsMatch(If(strOrderBy, String.Empty), SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' Initialize the command string.

            Dim strCommand As String = _
                "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] " & _
                "FROM [CallTransaction] " & _
                "WHERE [CallTransactionID] = @CallTransactionID " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            ' Initialize the command and its parameters.

            Using cmdQuery As New SqlCommand(strCommand, scConnection)

                cmdQuery.CommandTimeout = 15

                cmdQuery.Parameters.AddWithValue("@CallTransactionID", intCallTransactionID)

                ' Execute the command

                Using daAdapter As New SqlDataAdapter(cmdQuery)

                    ' Initialize the table.

                    Dim dsReturn As New clsRalbetoDsCallTransaction

                    ' Fill the table.

                    daAdapter.Fill(dsReturn, "CallTransaction")

                    ' Return the table.

                    Return dsReturn

                End Using

            End Using

        Catch Ex As ThreadAbortException

            ' Do not log thread abort error.

            Throw

        Catch Ex As Exception

            ' Replace error with something more env-friendly.

            Throw New ApplicationException( _
                "clsRalbetoDbCallTransaction.GetDataSet: " & _
                "Error retrieving data from table ""CallTransaction"": " & _
                Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' The result is never Nothing: a missing ID gives a DataSet whose CallTransaction table has no
    ''' rows, so callers have to test the row count.
    ''' </summary>
    Friend Shared Function GetRecord( _
        ByVal scConnection As SqlConnection, _
        ByVal intCallTransactionID As Integer _
    ) As clsRalbetoDsCallTransaction

        Try

            ' Initialize the command string.

            Dim strCommand As String = _
                "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] " & _
                "FROM [CallTransaction] " & _
                "WHERE [CallTransactionID] = @CallTransactionID"

            ' Initialize the command and its parameters.

            Using cmdQuery As New SqlCommand(strCommand, scConnection)

                cmdQuery.CommandTimeout = 15

                cmdQuery.Parameters.AddWithValue("@CallTransactionID", intCallTransactionID)

                ' Execute the command

                Using daAdapter As New SqlDataAdapter(cmdQuery)

                    ' Initialize the table.

                    Dim dsReturn As New clsRalbetoDsCallTransaction

                    ' Fill the table.

                    daAdapter.Fill(dsReturn, "CallTransaction")

                    ' Return the table.

                    Return dsReturn

                End Using

            End Using

        Catch Ex As ThreadAbortException

            ' Do not log thread abort error.

            Throw

        Catch Ex As Exception

            ' Replace error with something more env-friendly.

            Throw New ApplicationException( _
                "clsRalbetoDbCallTransaction.GetRecord: " & _
                "Error retrieving data from table ""CallTransaction"": " & _
                Ex.Message, Ex)

        End Try

    End Function


    ''' <summary>
    ''' Nothing limits the result to a single row: every row matching all the equality filters is
    ''' loaded, and a call with no parameters loads the whole table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                               ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCallTransaction

        Try

            Dim listFields As New List(Of String)
            Dim strCommand As String

            strCommand = _
                "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] " & _
                "FROM [CallTransaction]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                listFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            If listFields.Count > 0 Then

                strCommand &= " WHERE " & Join(listFields.ToArray, " AND ")

            End If

            Using cmdQuery As New SqlCommand(strCommand, scConnection)

                cmdQuery.CommandTimeout = 15

                cmdQuery.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdQuery)

                    Dim dsReturn As New clsRalbetoDsCallTransaction()

                    daAdapter.Fill(dsReturn, "CallTransaction")

                    Return dsReturn

                End Using

            End Using

        Catch Ex As ThreadAbortException

            ' Do not log thread abort error.

            Throw

        Catch Ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbCallTransaction.GetRecord: " & _
                "Error retrieving data from table ""CallTransaction"": " & _
                Ex.Message, Ex)

        End Try

    End Function


    ''' <summary>
    ''' Builds the same conditions as GetDataSetLike, string values through LIKE and all others
    ''' through "=", and fills the DataSet with every match.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                   ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCallTransaction

        Try

            Dim listFields As New List(Of String)
            Dim strCommand As String

            strCommand = _
                "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] " & _
                "FROM [CallTransaction]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    listFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    listFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            If listFields.Count > 0 Then

                strCommand &= " WHERE " & Join(listFields.ToArray, " AND ")

            End If

            Using cmdQuery As New SqlCommand(strCommand, scConnection)

                cmdQuery.CommandTimeout = 15

                cmdQuery.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdQuery)

                    Dim dsReturn As New clsRalbetoDsCallTransaction()

                    daAdapter.Fill(dsReturn, "CallTransaction")

                    Return dsReturn

                End Using

            End Using

        Catch Ex As ThreadAbortException

            ' Do not log thread abort error.

            Throw

        Catch Ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbCallTransaction.GetRecord: " & _
                "Error retrieving data from table ""CallTransaction"": " & _
                Ex.Message, Ex)

        End Try

    End Function

#End Region

#Region "Returns Type DataRow"

    ''' <summary>
    ''' Reads inside stTransaction and returns the first CallTransaction row, or Nothing when the
    ''' table is empty. With no WHERE and no ORDER BY the whole table is fetched to keep one row,
    ''' and which row comes first is left to SQL Server. stTransaction must belong to scConnection;
    ''' SqlClient rejects a command whose transaction is on another connection.
    ''' </summary>
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
    ) As clsRalbetoDrCallTransaction

        ' Declared outside the Try and preset to Nothing so the Return after End Try has a value
        ' when no row was read; on any error the method throws instead and this is never returned.
        Dim drReturn As clsRalbetoDrCallTransaction = Nothing

        Try

            ' Initialize the command string.

            Dim strCommand As String = _
                "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] " & _
                "FROM [CallTransaction]"

            ' Initialize the command and its parameters.

            Using cmdQuery As New SqlCommand(strCommand, scConnection, stTransaction)

                ' A read under a transaction can wait on locks held by other sessions; after 15
                ' seconds the wait ends as a timeout SqlException, wrapped below.
                cmdQuery.CommandTimeout = 15

                ' Execute the command

                Using daAdapter As New SqlDataAdapter(cmdQuery)

                    ' Initialize the table.

                    Using dtReturn As New clsRalbetoDtCallTransaction

                        ' Fill the table.

                        daAdapter.Fill(dtReturn)

                        ' Return the table.

                        If dtReturn.Rows.Count > 0 Then

                            ' DirectCast relies on the typed table creating
                            ' clsRalbetoDrCallTransaction rows. Any other row type raises
                            ' InvalidCastException, which reaches callers wrapped.
                            drReturn = DirectCast(dtReturn.Rows(0), clsRalbetoDrCallTransaction)

                        End If

                    End Using

                End Using

            End Using

        Catch Ex As ThreadAbortException

            ' Do not log thread abort error.

            Throw

        Catch Ex As Exception

            ' Replace error with something more env-friendly.

            Throw New ApplicationException( _
                "clsRalbetoDbCallTransaction.GetDataRow: " & _
                "Error retrieving data from table ""CallTransaction"": " & _
                Ex.Message, Ex)

        End Try

        ' The returned object is the typed row itself, still attached to the table filled above,
        ' not a detached copy.
        Return drReturn

    End Function

    ''' <summary>
    ''' Transactional read with equality filters built from the parameter names as in the ParamArray
    ''' GetDataSet; only the first matching row is kept, or Nothing when none match.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                ByVal stTransaction As SqlTransaction, _
                                ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrCallTransaction

        Dim drReturn As clsRalbetoDrCallTransaction = Nothing

        Try

            Dim listFields As New List(Of String)
            Dim strCommand As String

            strCommand = _
                "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] " & _
                "FROM [CallTransaction]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                listFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            If listFields.Count > 0 Then

                strCommand &= " WHERE " & Join(listFields.ToArray, " AND ")

            End If

            ' Passing stTransaction enlists the command; without it, SqlClient refuses to run a
            ' command on a connection that has a pending local transaction.
            Using cmdQuery As New SqlCommand(strCommand, scConnection, stTransaction)

                cmdQuery.CommandTimeout = 15

                cmdQuery.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdQuery)

                    Using dtReturn As New clsRalbetoDtCallTransaction()

                        ' Fill matches result columns to the typed table's columns by name; with
                        ' the adapter's default MissingSchemaAction of Add, a column the table
                        ' lacks is added rather than rejected.
                        daAdapter.Fill(dtReturn)

                        If dtReturn.Rows.Count > 0 Then

                            ' With several matches only Rows(0) is returned and the rest go out of
                            ' scope with the table; with no ORDER BY, which match comes first is
                            ' not defined.
                            drReturn = DirectCast(dtReturn.Rows(0), clsRalbetoDrCallTransaction)

                        End If

                    End Using

                End Using

            End Using

        Catch Ex As ThreadAbortException

            ' Do not log thread abort error.

            Throw

        Catch Ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbCallTransaction.GetDataRow: " & _
                "Error retrieving data from table ""CallTransaction"": " & _
                Ex.Message, Ex)

        End Try

        Return drReturn

    End Function


    ''' <summary>
    ''' Transactional read that keeps only the first matching row, with string values matched
    ''' through LIKE and all others through "=".
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction, _
                                    ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrCallTransaction

        Dim drReturn As clsRalbetoDrCallTransaction = Nothing

        Try

            Dim listFields As New List(Of String)
            Dim strCommand As String

            strCommand = _
                "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] " & _
                "FROM [CallTransaction]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Example: @CallNote set to "%callback%" and @EmployeeID set to 3 give "[CallNote]
                ' LIKE @CallNote AND [EmployeeID] = @EmployeeID".
                If TypeOf spParam.Value Is String Then
                    listFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    listFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            If listFields.Count > 0 Then

                strCommand &= " WHERE " & Join(listFields.ToArray, " AND ")

            End If

            Using cmdQuery As New SqlCommand(strCommand, scConnection, stTransaction)

                cmdQuery.CommandTimeout = 15

                cmdQuery.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdQuery)

                    Using dtReturn As New clsRalbetoDtCallTransaction()

                        daAdapter.Fill(dtReturn)

                        If dtReturn.Rows.Count > 0 Then

                            drReturn = DirectCast(dtReturn.Rows(0), clsRalbetoDrCallTransaction)

                        End If

                    End Using

                End Using

            End Using

        Catch Ex As ThreadAbortException

            ' Do not log thread abort error.

            Throw

        Catch Ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbCallTransaction.GetDataRow: " & _
                "Error retrieving data from table ""CallTransaction"": " & _
                Ex.Message, Ex)

        End Try

        ' Nothing here means no row matched; an error never produces Nothing, because every
        ' failure is rethrown above.
        Return drReturn

    End Function

#End Region

#End Region


End Class
