Option Strict Off
Option Explicit On


Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports System.Text
Imports Newtonsoft.Json

Partial Friend NotInheritable Class clsDbAgent

#Region "Class Level Constants and Variables"

#End Region
#Region "Public Functions"

    '
    ' Get Data - Select Statement
    '

#Region "GetDataTableSort (SQL Server)"

    '-------------------------------------------------------------------------------
    ' GetDataTableSort
    '
    ' Parameters:   strOrderBy      Order by string
    '               scConnection    SQL connection object for local database
    '               stTransaction   The calling function's transaction object
    '               aspParams       Array of SQL parameters used to filter records 
    '                               returned
    '
    ' Description:  Returns a datatable object populated with record/s from the 
    '               database table all records will be returned based on the 
    '               parameter. The calling function is responsible for disposing
    '               of returned datatable object.
    '               The datatable is sorted using the order by string supplied as a 
    '               parameter.
    '
    '               ***************************************************
    '               NOTE  Calling function is responsible for checking 
    '                     returned dataset has records present prior to 
    '                     accessing the data.
    '               ***************************************************
    '
    ' Returns:      datatable containing all records
    '-------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtAgent
        ' The table is created only inside the Using block. Every path out of the Try either
        ' assigns it or throws, so the Return below never hands back Nothing.
        Dim dtReturnTable As clsDtAgent

        ' Every failure in this block becomes an ApplicationException with the method label and
        ' the original message, and the original is kept as InnerException. That includes the
        ' method's own parameter-name and order-by checks. ThreadAbortException is the one type
        ' rethrown unwrapped.
        Try
            Dim strSelectSQL As String
            Dim alstrWhere As New List(Of String)

            ' Build the sql select statement and the where filter.
            strSelectSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], " & _
                           "[fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], " & _
                           "[fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], " & _
                           "[fldAgentAttacheCode] " & _
                           "FROM [Agent]"

            ' Build where clause based on passed filter parameters.
            For Each spParam In aspParams
                ' The parameter name does two jobs. Stripped of "@" it is the column name, and as
                ' given it is the placeholder. A name without "@" cannot act as a SQL Server
                ' placeholder, so it is refused before any SQL is sent.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, a parameter named "@fldAgentCode" adds "[fldAgentCode] =
                ' @fldAgentCode". The name must therefore spell a column of the Agent table
                ' exactly, or the server rejects the statement.
                alstrWhere.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the WHERE clause is left out and every agent row comes back.
            ' Several parameters are joined with AND, so a row must match all of them.
            If alstrWhere.Count() > 0 Then
                strSelectSQL &= " WHERE " & Join(alstrWhere.ToArray(), " AND ")
            End If

            ' Add the order by string
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid order by string: " & strOrderBy)
            End If
            ' ORDER BY text cannot be sent as a parameter, so it is concatenated only after
            ' IsSafeOrderBy accepts it. It is appended after the WHERE clause because SQL requires
            ' that order.
            strSelectSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create ADO.NET objects.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelectSQL, _
                                                              scConnection, stTransaction)

                ' The timeout is in seconds. A query that runs longer raises a SqlException, which
                ' the catch below wraps. The AddRange that follows makes each SqlParameter part of
                ' this command's collection. ADO.NET will not add a parameter that already belongs
                ' to another command, so callers pass new parameter objects for each call.
                cmdToExecute.CommandTimeout = 30

                ' Fill parameters collection if parameters are present.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Execute the query
                Using adpData As New SqlDataAdapter(cmdToExecute)

                    ' Fill the dataset.
                    dtReturnTable = New clsDtAgent
                    ' Fill opens the connection if it is closed and closes it again afterwards,
                    ' and it leaves an already open connection open. When stTransaction is given,
                    ' it must belong to scConnection and that connection must be open. Columns are
                    ' matched to the typed table by name.
                    adpData.Fill(dtReturnTable)
                End Using
            End Using

        Catch eError As System.Threading.ThreadAbortException
            ' Do nothing group by causes a thread exception.
            Throw

        Catch eError As Exception

            ' Raise error to calling procedure.
            Throw New ApplicationException("clsDbAgent.GetDataTable: " & _
                                           "Error retrieving data from table ""Agent"": " & eError.Message, eError)

        End Try

        ' No matching rows gives an empty table rather than Nothing or an error.
        Return dtReturnTable

    End Function

#End Region

#Region "GetDataTableLike (Access and SQL Server)"

    '-------------------------------------------------------------------------------
    ' GetDataTableLike
    '
    ' Parameters:   scConnection    SQL connection object for local database
    '               stTransaction   The calling function's transaction object
    '               aspParams       Array of SQL parameters used to filter records
    '                               returned, string filters are treated with 
    '                               "LIKE" whereas numeric filters are treated
    '                               with "="
    '
    ' Description:  Returns a datatable object populated with record/s from the 
    '               database table all records will be returned based on the 
    '               parameter. The calling function is responsible for disposing
    '               of returned datatable object.
    '
    '               ***************************************************
    '               NOTE  Calling function is responsible for checking 
    '                     returned dataset has records present prior to 
    '                     accessing the data.
    '               ***************************************************
    '
    ' Returns:      datatable containing all records
    '-------------------------------------------------------------------------------
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtAgent
        ' The same rules hold as in GetDataTableSort: the table is assigned or the method throws,
        ' so Nothing is never returned.
        Dim dtReturnTable As clsDtAgent

        Try
            Dim strSelectSQL As String
            Dim alstrWhere As New List(Of String)

            ' Build the sql select statement and the where filter.
            strSelectSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], " & _
                           "[fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], " & _
                           "[fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], " & _
                           "[fldAgentAttacheCode] " & _
                           "FROM [Agent]"

            ' Build where clause based on passed filter parameters.
            For Each spParam In aspParams
                ' The "@" is required for the same reason as in GetDataTableSort. The stripped
                ' name is the column and the full name is the placeholder.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value is matched with LIKE, so the caller supplies the wildcards.
                ' "%Smith%" finds names containing Smith, and a value with no % or _ matches only
                ' the whole value. Any other value type, including DBNull and Nothing, is matched
                ' with "=". "= NULL" matches no rows under SQL Server's default ANSI_NULLS
                ' setting.
                If TypeOf spParam.Value Is String Then
                    alstrWhere.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrWhere.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
                End If
            Next
            ' No parameters means no WHERE clause and every row is returned. Mixed LIKE and "="
            ' conditions are joined with AND.
            If alstrWhere.Count() > 0 Then
                strSelectSQL &= " WHERE " & Join(alstrWhere.ToArray(), " AND ")
            End If

            ' Create ADO.NET objects.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelectSQL, _
                                                              scConnection, stTransaction)

                ' The timeout is in seconds, and a longer query raises a SqlException that the
                ' catch wraps.
                cmdToExecute.CommandTimeout = 30

                ' Fill parameters collection if parameters are present.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Execute the query
                Using adpData As New SqlDataAdapter(cmdToExecute)

                    ' Fill the dataset.
                    dtReturnTable = New clsDtAgent
                    ' Fill opens a closed connection and closes it afterwards, and an open one
                    ' stays open. The transaction, if given, must belong to this connection.
                    adpData.Fill(dtReturnTable)
                End Using
            End Using

        Catch eError As System.Threading.ThreadAbortException
            ' Do nothing group by causes a thread exception.
            Throw

        Catch eError As Exception

            ' Raise error to calling procedure.
            Throw New ApplicationException("clsDbAgent.GetDataTable: " & _
                                           "Error retrieving data from table ""Agent"": " & eError.Message, eError)

        End Try

        ' No match gives an empty table, not an error.
        Return dtReturnTable

    End Function

#End Region
#Region "GetDataTableLikeSort (Access and SQL Server)"

    '-------------------------------------------------------------------------------
    ' GetDataTableLikeSort
    '
    ' Parameters:   strOrderBy      Order by string
    '               scConnection    SQL connection object for local database
    '               stTransaction   The calling function's transaction object
    '               aspParams       Array of SQL parameters used to filter records
    '                               returned, string filters are treated with 
    '                               "LIKE" whereas numeric filters are treated
    '                               with "="
    '
    ' Description:  Returns a datatable object populated with record/s from the 
    '               database table all records will be returned based on the 
    '               parameter. The calling function is responsible for disposing
    '               of returned datatable object.
    '               The datatable is sorted using the order by string supplied as a 
    '               parameter.
    '
    '               ***************************************************
    '               NOTE  Calling function is responsible for checking 
    '                     returned dataset has records present prior to 
    '                     accessing the data.
    '               ***************************************************
    '
    ' Returns:      datatable containing all records
    '-------------------------------------------------------------------------------
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtAgent
        ' The table is assigned inside the Using block or the method throws, so Nothing is never
        ' returned.
        Dim dtReturnTable As clsDtAgent

        Try
            Dim strSelectSQL As String
            Dim alstrWhere As New List(Of String)

            ' Build the sql select statement and the where filter.
            strSelectSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], " & _
                           "[fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], " & _
                           "[fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], " & _
                           "[fldAgentAttacheCode] " & _
                           "FROM [Agent]"

            ' Build where clause based on passed filter parameters.
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only String values use LIKE, and the caller adds the % or _ wildcards. Any other
                ' type, including DBNull, uses "=", and "= NULL" matches no rows under the default
                ' ANSI_NULLS setting.
                If TypeOf spParam.Value Is String Then
                    alstrWhere.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrWhere.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
                End If
            Next
            If alstrWhere.Count() > 0 Then
                strSelectSQL &= " WHERE " & Join(alstrWhere.ToArray(), " AND ")
            End If

            ' Add the order by string.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid order by string: " & strOrderBy)
            End If
            ' The order string is concatenated into the SQL, so it is appended only after
            ' IsSafeOrderBy accepts it. The throw above runs inside the Try and so reaches the
            ' caller wrapped a second time, with its own message kept as InnerException.
            strSelectSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create ADO.NET objects.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelectSQL, _
                                                              scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30

                ' Fill parameters collection if parameters are present.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Execute the query
                Using adpData As New SqlDataAdapter(cmdToExecute)

                    ' Fill the dataset.
                    dtReturnTable = New clsDtAgent
                    ' Rows are filtered, then sorted by the server, and the table keeps the order
                    ' in which they arrive.
                    adpData.Fill(dtReturnTable)
                End Using
            End Using

        Catch eError As System.Threading.ThreadAbortException
            ' Do nothing group by causes a thread exception.
            Throw

        Catch eError As Exception

            ' Raise error to calling procedure.
            Throw New ApplicationException("clsDbAgent.GetDataTable: " & _
                                           "Error retrieving data from table ""Agent"": " & eError.Message, eError)

        End Try

        ' An empty table comes back when no row matches.
        Return dtReturnTable

    End Function

#End Region

#Region "GetDataTable (Access and SQL Server)"

    '-------------------------------------------------------------------------------
    ' GetDataTable
    '
    ' Parameters:   scConnection        SQL connection object for config database
    '               stTransaction       The calling fatabase's transaction object
    '               lngfldAgentID       ID of the record to be returned.
    '
    ' Description:  Returns a datatable populated with the record
    '               (dependent on the provided ID) 
    '               from the database table.
    '
    '               ***************************************************
    '               NOTE  Calling function is responsible for 
    '                     checking returned dataset has records 
    '                     present prior to accessing the data.
    '               ***************************************************
    '
    ' Returns:      datatable
    '-------------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldAgentID As Long) As clsDtAgent
        Dim dtReturnTable As clsDtAgent

        Try
            ' The ID is the only filter and is always sent as a parameter. AddWithValue gives it
            ' the bigint type because the argument is a Long. An ID with no row yields an empty
            ' table, not an error.
            Dim strSelectSQL As String

            ' Build the SQL Statement
            strSelectSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], " & _
                           "[fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], " & _
                           "[fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], " & _
                           "[fldAgentAttacheCode] " & _
                           "FROM [Agent] " & _
                           "WHERE [fldAgentID] = @fldAgentID"

            ' Create ADO.NET objects
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelectSQL, scConnection, stTransaction)

                ' Setup command timeout 
                cmdToExecute.CommandTimeout = 30

                ' Setup parameters for command object
                cmdToExecute.Parameters.AddWithValue("@fldAgentID", lngfldAgentID)

                ' Open connection and execute command
                Using adpData As New SqlDataAdapter(cmdToExecute)

                    ' Fill the dataset.
                    dtReturnTable = New clsDtAgent
                    ' Fill opens a closed connection and closes it afterwards. The transaction, if
                    ' given, must belong to scConnection.
                    adpData.Fill(dtReturnTable)
                End Using
            End Using

        Catch eError As System.Threading.ThreadAbortException
            ' Do nothing. Group by causes a thread exception
            Throw

        Catch eError As Exception
            ' Raise error to calling procedure.
            Throw New ApplicationException("clsDbAgent.GetDataTable: " & _
                                           "Error retrieving data from table ""Agent"": " & eError.Message, eError)

        End Try

        ' This is reached only after Fill succeeds, so the table is never Nothing here.
        Return dtReturnTable

    End Function

#End Region
#Region "GetDataTableSort (Access and SQL Server)"

    '-------------------------------------------------------------------------------
    ' GetDataTableSort
    '
    ' Parameters:   strOrderBy          Order by string
    '               scConnection        SQL connection object for config database
    '               stTransaction       The calling fatabase's transaction object
    '               lngfldAgentID       ID of the record to be returned.
    '
    ' Description:  Returns a datatable populated with the record
    '               (dependent on the provided ID) 
    '               from the database table.
    '               The results are sorted based on the provided order by string.
    '
    '               ***************************************************
    '               NOTE  Calling function is responsible for 
    '                     checking returned dataset has records 
    '                     present prior to accessing the data.
    '               ***************************************************
    '
    ' Returns:      datatable
    '-------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldAgentID As Long) As clsDtAgent
        Dim dtReturnTable As clsDtAgent

        Try
            Dim strSelectSQL As String

            ' The order string is checked before the SQL is built, so a refused string fails
            ' without a call to the server. The throw is still inside the Try and reaches the
            ' caller wrapped by the catch below.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid order by string: " & strOrderBy)
            End If

            ' Build the SQL Statement
            strSelectSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], " & _
                           "[fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], " & _
                           "[fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], " & _
                           "[fldAgentAttacheCode] " & _
                           "FROM [Agent] " & _
                           "WHERE [fldAgentID] = @fldAgentID ORDER BY " & OrderByTerm(strOrderBy)

            ' Create ADO.NET objects
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelectSQL, scConnection, stTransaction)

                ' Setup command timeout 
                cmdToExecute.CommandTimeout = 30

                ' Setup parameters for command object
                cmdToExecute.Parameters.AddWithValue("@fldAgentID", lngfldAgentID)

                ' Open connection and execute command
                Using adpData As New SqlDataAdapter(cmdToExecute)

                    ' Fill the dataset.
                    dtReturnTable = New clsDtAgent
                    ' Rows sharing the requested ID come back in the order named by strOrderBy.
                    adpData.Fill(dtReturnTable)
                End Using
            End Using

        Catch eError As System.Threading.ThreadAbortException
            ' Do nothing. Group by causes a thread exception
            Throw

        Catch eError As Exception
            ' Raise error to calling procedure.
            Throw New ApplicationException("clsDbAgent.GetDataTable: " & _
                                           "Error retrieving data from table ""Agent"": " & eError.Message, eError)

        End Try

        ' No row with this ID gives an empty table.
        Return dtReturnTable

    End Function

#End Region

#Region "GetDataSet (Access and SQL)"

    '-------------------------------------------------------------------------------
    ' GetDataset
    '
    ' Parameters:   scConnection        SQL connection object for config database
    '               stTransaction       The calling fatabase's transaction object
    '
    ' Description:  Returns a dataset populated with all records from the 
    '               database table.
    '
    '               ***************************************************
    '               NOTE  Calling function is responsible for 
    '                     checking returned dataset has records 
    '                     present prior to accessing the data.
    '               ***************************************************
    '
    ' Returns:      dataset
    '-------------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsAgent
        Dim dsReturnDataset As clsDsAgent

        Try
            ' There is no filter, so every row of Agent is loaded and the result grows with the
            ' table.
            Dim strSelectSQL As String

            ' Build the SQL Statement
            strSelectSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], " & _
                           "[fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], " & _
                           "[fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], " & _
                           "[fldAgentAttacheCode] " & _
                           "FROM [Agent]"

            ' Create ADO.NET objects
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelectSQL, scConnection, stTransaction)

                ' Setup command timeout 
                cmdToExecute.CommandTimeout = 30

                ' Open connection and execute command
                Using adpData As New SqlDataAdapter(cmdToExecute)

                    ' Fill the dataset.
                    dsReturnDataset = New clsDsAgent
                    ' The rows go into the dataset table named "Agent". Fill creates a table by
                    ' that name if the dataset has none. The name must match the typed dataset's
                    ' table for its typed members to see the rows.
                    adpData.Fill(dsReturnDataset, "Agent")
                End Using
            End Using

        Catch eError As System.Threading.ThreadAbortException
            ' Do nothing. Group by causes a thread exception
            Throw

        Catch eError As Exception
            ' Raise error to calling procedure.
            Throw New ApplicationException("clsDbAgent.GetDataSet: " & _
                                           "Error retrieving data from table ""Agent"": " & eError.Message, eError)

        End Try

        ' This is reached only after Fill succeeds, so the dataset is never Nothing. An empty
        ' Agent table means the database table has no rows.
        Return dsReturnDataset

    End Function

#End Region
#Region "GetDataSetSort (Access and SQL)"

    '-------------------------------------------------------------------------------
    ' GetDataSetSort
    '
    ' Parameters:   strOrderBy as String - Order by string.
    '               scConnection        SQL connection object for config database
    '               stTransaction       The calling fatabase's transaction object
    '
    ' Description:  Returns a dataset populated with all records from the 
    '               database table. The dataset is sorted using the order by
    '               string supplied as a parameter.
    '
    '               ***************************************************
    '               NOTE  Calling function is responsible for 
    '                     checking returned dataset has records 
    '                     present prior to accessing the data.
    '               ***************************************************
    '
    ' Returns:      dataset
    '-------------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsAgent
        Dim dsReturnDataset As clsDsAgent

        Try
            Dim strSelectSQL As String

            ' The order string is checked before the SQL is built, and a refused string never
            ' reaches the server. The throw is wrapped by the catch below like any other failure.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid order by string: " & strOrderBy)
            End If

            ' Build the SQL Statement
            strSelectSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], " & _
                           "[fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], " & _
                           "[fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], " & _
                           "[fldAgentAttacheCode] " & _
                           "FROM [Agent] " & _
                           "ORDER BY " & OrderByTerm(strOrderBy)

            ' Create ADO.NET objects
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelectSQL, scConnection, stTransaction)

                ' Setup command timeout 
                cmdToExecute.CommandTimeout = 30

                ' Open connection and execute command
                Using adpData As New SqlDataAdapter(cmdToExecute)

                    ' Fill the dataset.
                    dsReturnDataset = New clsDsAgent
                    ' The table name "Agent" must match the typed dataset's table, or Fill creates
                    ' a separate untyped table by that name.
                    adpData.Fill(dsReturnDataset, "Agent")
                End Using
            End Using

        Catch eError As System.Threading.ThreadAbortException
            ' Do nothing. Group by causes a thread exception
            Throw

        Catch eError As Exception
            ' Raise error to calling procedure.
            Throw New ApplicationException("clsDbAgent.GetDataSet: " & _
                                           "Error retrieving data from table ""Agent"": " & eError.Message, eError)

        End Try

        Return dsReturnDataset

    End Function

#End Region

#Region "GetDataSet (Access and SQL)"

    '-------------------------------------------------------------------------------
    ' GetDataSet
    '
    ' Parameters:   scConnection    SQL connection object for local database
    '               stTransaction   The calling function's transaction object
    '               aspParams        Array of SQL parameters used to filter records 
    '                               returned
    '
    ' Description:  Returns a dataset populated with record/s from the 
    '               database table all records will be returned based on the 
    '               parameter.
    '
    '               ***************************************************
    '               NOTE  Calling function is responsible for checking 
    '                     returned dataset has records present prior to 
    '                     accessing the data.
    '               ***************************************************
    '
    ' Returns:      dataset containing all records
    '-------------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsAgent
        Dim dsReturnDataset As clsDsAgent

        Try
            Dim strSelectSQL As String
            Dim alstrWhere As New List(Of String)

            ' Build the sql select statement and the where filter.
            strSelectSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], " & _
                           "[fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], " & _
                           "[fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], " & _
                           "[fldAgentAttacheCode] " & _
                           "FROM [Agent]"

            ' Build where clause based on passed filter parameters.
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, "@fldAgentActive" becomes "[fldAgentActive] = @fldAgentActive", so
                ' the name must be an Agent column. Every value is compared with "=", including
                ' strings, so wildcards in a string are matched literally.
                alstrWhere.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
            Next
            ' No parameters means no WHERE clause and every row is returned.
            If alstrWhere.Count() > 0 Then
                strSelectSQL &= " WHERE " & Join(alstrWhere.ToArray(), " AND ")
            End If

            ' Create ADO.NET objects.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelectSQL, scConnection, stTransaction)

                ' The timeout is in seconds. The parameters added next join this command's
                ' collection and cannot also be added to another command.
                cmdToExecute.CommandTimeout = 30

                ' Fill parameters collection if parameters are present.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Execute the query
                Using adpData As New SqlDataAdapter(cmdToExecute)

                    ' Fill the dataset.
                    dsReturnDataset = New clsDsAgent
                    ' Filtered rows go into the dataset's "Agent" table. Fill opens a closed
                    ' connection and closes it again afterwards.
                    adpData.Fill(dsReturnDataset, "Agent")
                End Using
            End Using

        Catch eError As System.Threading.ThreadAbortException
            ' Do nothing group by causes a thread exception.
            Throw

        Catch eError As Exception

            ' Raise error to calling procedure.
            Throw New ApplicationException("clsDbAgent.GetDataSet: " & _
                                           "Error retrieving data from table ""Agent"": " & eError.Message, eError)

        End Try

        ' No matching rows leaves the Agent table empty, and the dataset itself is not Nothing.
        Return dsReturnDataset

    End Function

#End Region
#Region "GetDataSetSort (Access and SQL)"

    '-------------------------------------------------------------------------------
    ' GetDataSetSort
    '
    ' Parameters:   strOrderBy      Order by string
    '               scConnection    SQL connection object for local database
    '               stTransaction   The calling function's transaction object
    '               aspParams        Array of SQL parameters used to filter records 
    '                               returned
    '
    ' Description:  Returns a dataset populated with record/s from the 
    '               database table all records will be returned based on the 
    '               parameter. The dataset is sorted using the order by string
    '               supplied as a parameter.
    '
    '               ***************************************************
    '               NOTE  Calling function is responsible for checking 
    '                     returned dataset has records present prior to 
    '                     accessing the data.
    '               ***************************************************
    '
    ' Returns:      dataset containing all records
    '-------------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsAgent
        Dim dsReturnDataset As clsDsAgent

        Try
            Dim strSelectSQL As String
            Dim alstrWhere As New List(Of String)

            ' Build the sql select statement and the where filter.
            strSelectSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], " & _
                           "[fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], " & _
                           "[fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], " & _
                           "[fldAgentAttacheCode] " & _
                           "FROM [Agent]"

            ' Build where clause based on passed filter parameters.
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' All filters use "=", so string values must match exactly. This is the "="
                ' counterpart of GetDataSetLikeSort.
                alstrWhere.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
            Next
            If alstrWhere.Count() > 0 Then
                strSelectSQL &= " WHERE " & Join(alstrWhere.ToArray(), " AND ")
            End If

            ' Add the order by string.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid order by string: " & strOrderBy)
            End If
            ' The order string is appended after the WHERE clause and only once IsSafeOrderBy
            ' accepts it.
            strSelectSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create ADO.NET objects.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelectSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30

                ' Fill parameters collection if parameters are present.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Execute the query
                Using adpData As New SqlDataAdapter(cmdToExecute)

                    ' Fill the dataset.
                    dsReturnDataset = New clsDsAgent
                    ' Filtered, sorted rows go into the "Agent" table in the order the server
                    ' returns them.
                    adpData.Fill(dsReturnDataset, "Agent")
                End Using
            End Using

        Catch eError As System.Threading.ThreadAbortException
            ' Do nothing group by causes a thread exception.
            Throw

        Catch eError As Exception

            ' Raise error to calling procedure.
            Throw New ApplicationException("clsDbAgent.GetDataSet: " & _
                                           "Error retrieving data from table ""Agent"": " & eError.Message, eError)

        End Try

        ' No matching rows leaves the Agent table empty.
        Return dsReturnDataset

    End Function

#End Region
#Region "GetDataSetLike (Access and SQL Server)"

    '-------------------------------------------------------------------------------
    ' GetDataSetLike
    '
    ' Parameters:   scConnection    SQL connection object for local database
    '               stTransaction   The calling function's transaction object
    '               aspParams       Array of SQL parameters used to filter records
    '                               returned, string filters are treated with 
    '                               "LIKE" whereas numeric filters are treated
    '                               with "="
    '
    ' Description:  Returns a dataset populated with record/s from the 
    '               database table all records will be returned based on the 
    '               parameter.
    '
    '               ***************************************************
    '               NOTE  Calling function is responsible for checking 
    '                     returned dataset has records present prior to 
    '                     accessing the data.
    '               ***************************************************
    '
    ' Returns:      dataset containing all records
    '-------------------------------------------------------------------------------
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsAgent
        Dim dsReturnDataset As clsDsAgent

        Try
            Dim strSelectSQL As String
            Dim alstrWhere As New List(Of String)

            ' Build the sql select statement and the where filter.
            strSelectSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], " & _
                           "[fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], " & _
                           "[fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], " & _
                           "[fldAgentAttacheCode] " & _
                           "FROM [Agent]"

            ' Build where clause based on passed filter parameters.
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Strings use LIKE with caller-supplied wildcards, and all other types use "=". A
                ' DBNull value matches no rows under the default ANSI_NULLS setting.
                If TypeOf spParam.Value Is String Then
                    alstrWhere.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrWhere.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
                End If
            Next
            If alstrWhere.Count() > 0 Then
                ' The conditions are joined with AND, and with no parameters the WHERE clause is
                ' omitted.
                strSelectSQL &= " WHERE " & Join(alstrWhere.ToArray(), " AND ")
            End If

            ' Create ADO.NET objects.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelectSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30

                ' Fill parameters collection if parameters are present.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Execute the query
                Using adpData As New SqlDataAdapter(cmdToExecute)

                    ' Fill the dataset.
                    dsReturnDataset = New clsDsAgent
                    ' Rows go into the dataset table named "Agent". Fill creates that table if the
                    ' typed dataset has none by that name.
                    adpData.Fill(dsReturnDataset, "Agent")
                End Using
            End Using

        Catch eError As System.Threading.ThreadAbortException
            ' Do nothing group by causes a thread exception.
            Throw

        Catch eError As Exception

            ' Raise error to calling procedure.
            Throw New ApplicationException("clsDbAgent.GetDataSet: " & _
                                           "Error retrieving data from table ""Agent"": " & eError.Message, eError)

        End Try

        Return dsReturnDataset

    End Function

#End Region
#Region "GetDataSetLikeSort (Access and SQL Server)"

    '-------------------------------------------------------------------------------
    ' GetDataSetLikeSort
    '
    ' Parameters:   strOrderBy      Order by string
    '               scConnection    SQL connection object for local database
    '               stTransaction   The calling function's transaction object
    '               aspParams       Array of SQL parameters used to filter records
    '                               returned, string filters are treated with 
    '                               "LIKE" whereas numeric filters are treated
    '                               with "="
    '
    ' Description:  Returns a dataset populated with record/s from the 
    '               database table all records will be returned based on the 
    '               parameter. The dataset is sorted using the order by string
    '               supplied as a parameter.
    '
    '               ***************************************************
    '               NOTE  Calling function is responsible for checking 
    '                     returned dataset has records present prior to 
    '                     accessing the data.
    '               ***************************************************
    '
    ' Returns:      dataset containing all records
    '-------------------------------------------------------------------------------
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsAgent
        Dim dsReturnDataset As clsDsAgent

        Try
            Dim strSelectSQL As String
            Dim alstrWhere As New List(Of String)

            ' Build the sql select statement and the where filter.
            strSelectSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], " & _
                           "[fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], " & _
                           "[fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], " & _
                           "[fldAgentAttacheCode] " & _
                           "FROM [Agent]"

            ' Build where clause based on passed filter parameters.
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values use LIKE, so "AB%" on fldAgentCode finds every code starting with
                ' AB. Other types use "=".
                If TypeOf spParam.Value Is String Then
                    alstrWhere.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrWhere.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
                End If
            Next
            If alstrWhere.Count() > 0 Then
                strSelectSQL &= " WHERE " & Join(alstrWhere.ToArray(), " AND ")
            End If

            ' Add the order by string.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid order by string: " & strOrderBy)
            End If
            ' The order string is concatenated after the WHERE clause, and only after
            ' IsSafeOrderBy accepts it.
            strSelectSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create ADO.NET objects.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelectSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30

                ' Fill parameters collection if parameters are present.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Execute the query
                Using adpData As New SqlDataAdapter(cmdToExecute)

                    ' Fill the dataset.
                    dsReturnDataset = New clsDsAgent
                    ' Rows are filtered and sorted by the server before they reach the "Agent"
                    ' table.
                    adpData.Fill(dsReturnDataset, "Agent")
                End Using
            End Using

        Catch eError As System.Threading.ThreadAbortException
            ' Do nothing group by causes a thread exception.
            Throw

        Catch eError As Exception

            ' Raise error to calling procedure.
            Throw New ApplicationException("clsDbAgent.GetDataSet: " & _
                                           "Error retrieving data from table ""Agent"": " & eError.Message, eError)

        End Try

        Return dsReturnDataset

    End Function

#End Region

#Region "GetDataSet (Access and SQL)"

    '-------------------------------------------------------------------------------
    ' GetDataSet
    '
    ' Parameters:   scConnection        SQL connection object for config database
    '               stTransaction       The calling fatabase's transaction object
    '               lngfldAgentID       ID of the record to be returned.
    '
    ' Description:  Returns a dataset populated with the record
    '               (dependent on the provided ID) 
    '               from the database table.
    '
    '               ***************************************************
    '               NOTE  Calling function is responsible for 
    '                     checking returned dataset has records 
    '                     present prior to accessing the data.
    '               ***************************************************
    '
    ' Returns:      dataset
    '-------------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldAgentID As Long) As clsDsAgent
        Dim dsReturnDataset As clsDsAgent

        Try
            ' The ID is sent as a bigint parameter built from the Long argument. An ID with no row
            ' leaves the Agent table empty.
            Dim strSelectSQL As String

            ' Build the SQL Statement
            strSelectSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], " & _
                           "[fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], " & _
                           "[fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], " & _
                           "[fldAgentAttacheCode] " & _
                           "FROM [Agent] " & _
                           "WHERE [fldAgentID] = @fldAgentID"

            ' Create ADO.NET objects
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelectSQL, scConnection, stTransaction)

                ' Setup command timeout 
                cmdToExecute.CommandTimeout = 30

                ' Setup parameters for command object
                cmdToExecute.Parameters.AddWithValue("@fldAgentID", lngfldAgentID)

                ' Open connection and execute command
                Using adpData As New SqlDataAdapter(cmdToExecute)

                    ' Fill the dataset.
                    dsReturnDataset = New clsDsAgent
                    ' Fill opens a closed connection and closes it afterwards, and an open one
                    ' stays open. The transaction, if given, must belong to scConnection.
                    adpData.Fill(dsReturnDataset, "Agent")
                End Using
            End Using

        Catch eError As System.Threading.ThreadAbortException
            ' Do nothing. Group by causes a thread exception
            Throw

        Catch eError As Exception
            ' Raise error to calling procedure.
            Throw New ApplicationException("clsDbAgent.GetDataSet: " & _
                                           "Error retrieving data from table ""Agent"": " & eError.Message, eError)

        End Try

        Return dsReturnDataset

    End Function

#End Region
#Region "GetRecord (Access and SQL Server)"

    '-------------------------------------------------------------------------------
    ' GetRecord
    '
    ' Parameters:   scConnection        SQL connection object for config database
    '               stTransaction       The calling function's transaction object
    '               lngfldAgentID Long - ID of the record to be returned.
    '
    ' Description:  Returns a dataset object populated with the record from the 
    '               database table requested. The calling function is responsible
    '               for disposing of returned dataset object.
    '
    ' Returns:      dataset object
    '-------------------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldAgentID As Long) As clsDsAgent
        Dim dsReturnDS As clsDsAgent

        Try
            ' This uses the same single-ID query as GetDataSet. Failures carry the GetRecord label
            ' instead.
            Dim strSelectSQL As String

            ' Build the SQL Statement
            strSelectSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], " & _
                           "[fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], " & _
                           "[fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], " & _
                           "[fldAgentAttacheCode] " & _
                           "FROM [Agent] " & _
                           "WHERE [fldAgentID] = @fldAgentID"

            ' Create ADO.NET objects
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelectSQL, scConnection, stTransaction)

                ' Setup command timeout 
                cmdToExecute.CommandTimeout = 30

                ' Setup parameters for command object
                cmdToExecute.Parameters.AddWithValue("@fldAgentID", lngfldAgentID)

                ' Open connection and execute command
                Using adpData As New SqlDataAdapter(cmdToExecute)

                    ' Fill the dataset.
                    dsReturnDS = New clsDsAgent
                    ' An ID with no row leaves the Agent table empty rather than raising an error.
                    adpData.Fill(dsReturnDS, "Agent")
                End Using
            End Using

        Catch eError As System.Threading.ThreadAbortException
            ' Do nothing. Group by causes a thread exception
            Throw

        Catch eError As Exception

            ' Raise error to calling procedure.
            Throw New ApplicationException("clsDbAgent.GetRecord: " & _
                                           "Error retrieving data from table ""Agent"": " & eError.Message, eError)

        End Try

        ' Return dataset containing record.
        Return dsReturnDS

    End Function

#End Region
#Region "GetRecord (Access and SQL Server)"

    '-------------------------------------------------------------------------------
    ' GetRecord
    '
    ' Parameters:   scConnection    SQL connection object for local database
    '               stTransaction   The calling function's transaction object
    '               aspParams        Array of SQL parameters used to filter records
    '                               returned
    '
    ' Description:  Returns a dataset object populated with record/s from the 
    '               database table requested all records will be returned based on
    '               the parameter. The calling function is responsible for disposing
    '               of returned dataset object.
    '
    ' Returns:      dataset object
    '-------------------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsAgent
        Dim dsReturnDS As clsDsAgent

        Try
            Dim strSelectSQL As String
            Dim alstrWhere As New List(Of String)

            ' Build the sql select statement and the where filter.
            strSelectSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], " & _
                           "[fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], " & _
                           "[fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], " & _
                           "[fldAgentAttacheCode] " & _
                           "FROM [Agent]"

            ' Build where clause based on passed filter parameters.
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Every filter uses "=", so string values must match the column exactly. The "@"
                ' check above is needed because the stripped name becomes the column.
                alstrWhere.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
            Next
            ' No parameters means no WHERE clause, so every agent row is loaded, not a single
            ' record.
            If alstrWhere.Count() > 0 Then
                strSelectSQL &= " WHERE " & Join(alstrWhere.ToArray(), " AND ")
            End If

            ' Create ADO.NET objects.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelectSQL, scConnection, stTransaction)

                ' The timeout is in seconds. The parameters added next cannot also be added to
                ' another command's collection.
                cmdToExecute.CommandTimeout = 30

                ' Fill parameters collection if parameters are present.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Execute the query
                Using adpData As New SqlDataAdapter(cmdToExecute)

                    ' Fill the dataset with the record.
                    dsReturnDS = New clsDsAgent
                    ' The rows go into the "Agent" table. More than one row comes back when the
                    ' filters match several agents.
                    adpData.Fill(dsReturnDS, "Agent")
                End Using
            End Using

        Catch eError As System.Threading.ThreadAbortException
            ' Do nothing group by causes a thread exception.
            Throw

        Catch eError As Exception

            ' Raise error to calling procedure.
            Throw New ApplicationException("clsDbAgent.GetRecord: " & _
                                           "Error retrieving data from table ""Agent"": " & eError.Message, eError)

        End Try

        ' This is reached only after Fill succeeds, so the dataset is never Nothing.
        Return dsReturnDS

    End Function

#End Region

#End Region

#Region "Class Level Helper Functions"

    '-------------------------------------------------------------------------------
    ' IsSafeOrderBy
    '
    ' Parameters:   strOrderBy      Order by string
    '
    ' Description:  Checks that the order by string holds only column names,
    '               brackets, commas, periods and sort directions.
    '
    ' Returns:      True if the string may be appended to the SQL statement
    '-------------------------------------------------------------------------------
    Private Shared Function IsSafeOrderBy(ByVal strOrderBy As String) As Boolean
        ' Only column names, each with an optional ASC or DESC, pass. So "[fldAgentName] DESC,
        ' fldAgentCode" is accepted, and any string with a semicolon, quote, hyphen or parenthesis
        ' is refused. A column name that is not in the table also passes here and fails at the
        ' server instead. Null is tested as an empty string, and an empty string matches.
        Return System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern)
    End Function

#End Region

End Class
