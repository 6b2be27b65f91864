' Reads rows of the MSABoning table into DataSets through SqlClient, with each method issuing one
' SELECT of the same twenty columns. The functions run on a connection and transaction that the
' caller owns and return a new clsDsMSABoning. The Fill subs open their own connection from
' modGlobals.Connection.PcsConnectionString and load into a DataSet that the caller passes in.
' Filtered variants turn each SqlParameter name into a column test and join the tests with AND,
' and the Like variants compare string values with LIKE. The Sort variants append an ORDER BY made
' from OrderByTerm. Every failure except a thread abort is rethrown as an ApplicationException
' that keeps the original as its inner exception.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Diagnostics

Partial Friend NotInheritable Class clsDbMSABoning

#Region " Functions "

    ''' <summary>
    ''' Returns a new clsDsMSABoning whose MSABoning table holds the rows matching every parameter,
    ''' with string values compared by LIKE, so the caller supplies any % or _ wildcards in the
    ''' value. The connection is used as given and is neither opened nor closed here. The
    ''' transaction must belong to that connection, because SqlCommand refuses to run with a
    ''' transaction from another connection.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsMSABoning

        Try

            ' Declare all variables here for error checking
            Dim txtSQL As String
            Dim aspWhereParam As SqlParameter
            Dim strWhereClause As List(Of String)

            ' Setup the SQL statement
            strWhereClause = New List(Of String)
            ' The same twenty-column list is repeated in every query of this class, so adding or
            ' renaming a column means changing each copy.
            txtSQL = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"

            ' Process all the parameters into the Where clause
            For Each aspWhereParam In aspParams
                ' The name must start with '@' because it is used twice: trimmed as the column
                ' name and untrimmed as the SQL placeholder. This throw is inside the Try, so the
                ' caller receives it wrapped again by the Catch below.
                If Not aspWhereParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspWhereParam.ParameterName)
                End If

                ' A String value selects LIKE and anything else selects '='. For example,
                ' '@fldMSABoningGroupBrand' with value 'AB%' becomes '[fldMSABoningGroupBrand]
                ' LIKE @fldMSABoningGroupBrand', while '@fldMSABoningGroupActive' with value True
                ' becomes '[fldMSABoningGroupActive] = @fldMSABoningGroupActive'. A DBNull value
                ' takes the '=' branch, and under SQL Server's default ANSI_NULLS setting '= NULL'
                ' matches no row.
                If TypeOf aspWhereParam.Value Is String Then
                    ' Trim removes every '@' from both ends, so '@fldMSABoningGroupNo' yields
                    ' [fldMSABoningGroupNo]. The result is spliced into the SQL text, so it has to
                    ' be an exact column name of MSABoning.
                    strWhereClause.Add("[" & aspWhereParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspWhereParam.ParameterName)
                Else
                    strWhereClause.Add("[" & aspWhereParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspWhereParam.ParameterName)
                End If
            Next
            ' With no parameters the list stays empty, no WHERE is added and the whole table is
            ' returned. Two parameters give 'WHERE [a] LIKE @a AND [b] = @b'.
            If strWhereClause.Count > 0 Then
                txtSQL &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If

            ' Create the Data command
            Using cmdData As New SqlClient.SqlCommand(txtSQL, scConnection, stTransaction)
                ' A query running past thirty seconds raises a SqlException, which the Catch
                ' wraps. Next, the caller's own SqlParameter objects are attached to this command,
                ' and SqlClient will not add a parameter that already sits in another command's
                ' collection, so each call needs fresh parameter instances.
                cmdData.CommandTimeout = 30

                ' Add parameters to the Data command
                cmdData.Parameters.AddRange(aspParams)

                ' Create the Data Adaptor
                Using adData As New SqlClient.SqlDataAdapter(cmdData)

                    ' Create and fill the DataSet
                    GetDataSetLike = New clsDsMSABoning
                    ' Rows are loaded into the MSABoning table of the new DataSet. No match leaves
                    ' that table empty rather than returning Nothing.
                    adData.Fill(GetDataSetLike, "MSABoning")

                End Using
            End Using

        Catch Thex As Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort keeps its own type instead of being wrapped by
            ' the general Catch below.
            Throw
        Catch Ex As Exception
            ' Wraps any other failure, including the missing-'@' check above, and keeps the
            ' original as InnerException.
            Throw New ApplicationException("clsDbMSABoning.GetDataSet: Error retrieving data from table ""MSABoning"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Applies the same filter as GetDataSetLike and then puts the ORDER BY after the WHERE clause,
    ''' the position SQL requires. The text returned by OrderByTerm is concatenated into the
    ''' statement, not passed as a parameter.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsMSABoning

        Try

            ' Declare all variables here for error checking
            Dim txtSQL As String
            Dim aspWhereParam As SqlParameter
            Dim strWhereClause As List(Of String)

            ' Setup the SQL statement
            strWhereClause = New List(Of String)
            txtSQL = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"

            ' Process all the parameters into the Where clause
            For Each aspWhereParam In aspParams
                ' The same '@' rule applies as in GetDataSetLike, and the error is wrapped by this
                ' method's Catch.
                If Not aspWhereParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspWhereParam.ParameterName)
                End If

                ' String values match by LIKE and others by '='. The ORDER BY added later changes
                ' only the order of the rows, not which rows match.
                If TypeOf aspWhereParam.Value Is String Then
                    strWhereClause.Add("[" & aspWhereParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspWhereParam.ParameterName)
                Else
                    strWhereClause.Add("[" & aspWhereParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspWhereParam.ParameterName)
                End If
            Next
            ' An empty parameter list leaves 'FROM [MSABoning] ORDER BY ...', which returns all
            ' rows sorted.
            If strWhereClause.Count > 0 Then
                txtSQL &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If

            ' strOrderBy is appended exactly as given, so it must be a complete ORDER BY list such
            ' as "[fldMSABoningGroupNo] DESC".
            txtSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the Data command
            Using cmdData As New SqlClient.SqlCommand(txtSQL, scConnection, stTransaction)
                ' The thirty-second limit covers the sort as well as the filter.
                cmdData.CommandTimeout = 30

                ' Add parameters to the Data command
                cmdData.Parameters.AddRange(aspParams)

                ' Create the Data Adaptor
                Using adData As New SqlClient.SqlDataAdapter(cmdData)

                    ' Create and fill the DataSet
                    GetDataSetLikeSort = New clsDsMSABoning
                    ' Rows are added in the order the reader returns them, so the DataTable starts
                    ' in the requested order.
                    adData.Fill(GetDataSetLikeSort, "MSABoning")

                End Using
            End Using

        Catch Thex As Threading.ThreadAbortException
            ' Keeps a thread abort unwrapped.
            Throw
        Catch Ex As Exception
            ' Any other failure, including a bad parameter name, comes back as an
            ' ApplicationException with the original inside.
            Throw New ApplicationException("clsDbMSABoning.GetDataSet: Error retrieving data from table ""MSABoning"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Fetches the rows whose fldMSABoningGroupID equals the given integer into a new
    ''' clsDsMSABoning, and no match yields an empty table. It runs the same statement as
    ''' GetRecord(connection, transaction, Integer); the two differ only in the Catch message.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intfldMSABoningGroupID As Integer) As clsDsMSABoning

        ' Unlike the parameter-array variants, nothing here can fail before execution, since the
        ' SQL text is fixed.
        Try

            Dim txtSQL As String

            ' Setup the SQL statement
            txtSQL = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID"

            ' Create the Data command
            Using cmdData As New SqlClient.SqlCommand(txtSQL, scConnection, stTransaction)
                cmdData.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Integer, so the value is sent as int.
                ' The name must match the placeholder in the SQL text exactly, or the statement
                ' fails at execution.
                cmdData.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)

                ' Create the Data Adaptor
                Using adData As New SqlClient.SqlDataAdapter(cmdData)

                    ' Create and fill the DataSet
                    GetDataSet = New clsDsMSABoning
                    ' The caller's connection is used as given, so it stays in whatever state it
                    ' was in before the call.
                    adData.Fill(GetDataSet, "MSABoning")

                End Using
            End Using

        Catch Thex As Threading.ThreadAbortException
            ' Keeps a thread abort unwrapped.
            Throw
        Catch Ex As Exception
            ' Wraps any other failure with the original kept as InnerException.
            Throw New ApplicationException("clsDbMSABoning.GetDataSet: Error retrieving data from table ""MSABoning"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Runs the same SELECT by ID as GetDataSet on the caller's connection and transaction; the
    ''' Catch message names GetRecord.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intfldMSABoningGroupID As Integer) As clsDsMSABoning

        Try

            Dim txtSQL As String

            ' Setup the SQL statement
            txtSQL = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID"

            ' Create the Data command
            Using cmdData As New SqlClient.SqlCommand(txtSQL, scConnection, stTransaction)
                cmdData.CommandTimeout = 30
                ' The value is sent as an int parameter, so no string formatting of the ID reaches
                ' the SQL text.
                cmdData.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)

                ' Create the Data Adaptor
                Using adData As New SqlClient.SqlDataAdapter(cmdData)

                    ' Create and fill the DataSet
                    GetRecord = New clsDsMSABoning
                    ' A missing ID gives an empty MSABoning table, so callers must check the row
                    ' count before reading a row.
                    adData.Fill(GetRecord, "MSABoning")

                End Using
            End Using

        Catch Thex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' Wraps any failure except a thread abort.
            Throw New ApplicationException("clsDbMSABoning.GetRecord: Error retrieving data from table ""MSABoning"": " & Ex.Message, Ex)
        End Try

    End Function

    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsMSABoning

        Try

            ' Declare all variables here for error checking
            Dim txtSQL As String
            Dim aspWhereParam As SqlParameter
            Dim strWhereClause As List(Of String)

            ' Setup the SQL statement
            strWhereClause = New List(Of String)
            txtSQL = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"

            ' Process all the parameters into the Where clause
            For Each aspWhereParam In aspParams
                ' The name needs its leading '@' to serve both as column source and placeholder.
                ' The error is wrapped by the Catch below.
                If Not aspWhereParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspWhereParam.ParameterName)
                End If
                ' For example, '@fldMSABoningGroupEQSRef' becomes '[fldMSABoningGroupEQSRef] =
                ' @fldMSABoningGroupEQSRef'.
                strWhereClause.Add("[" & aspWhereParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspWhereParam.ParameterName)
            Next
            ' With no parameters no WHERE is added, so this overload then returns the whole table,
            ' not a single record.
            If strWhereClause.Count > 0 Then
                txtSQL &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If

            ' Create the Data command
            Using cmdData As New SqlClient.SqlCommand(txtSQL, scConnection, stTransaction)
                ' Thirty seconds, as in every other method here. Next, the parameters are attached
                ' to this command and cannot then be added to another one.
                cmdData.CommandTimeout = 30

                ' Add parameters to the Data command
                cmdData.Parameters.AddRange(aspParams)

                ' Create the Data Adaptor
                Using adData As New SqlClient.SqlDataAdapter(cmdData)

                    ' Create and fill the DataSet
                    GetRecord = New clsDsMSABoning
                    ' Matches for all the parameters together are loaded, and with several matches
                    ' the table holds several rows.
                    adData.Fill(GetRecord, "MSABoning")

                End Using
            End Using

        Catch Thex As Threading.ThreadAbortException
            ' Keeps a thread abort unwrapped.
            Throw
        Catch Ex As Exception
            ' Wraps any other failure, including a missing '@'.
            Throw New ApplicationException("clsDbMSABoning.GetRecord: Error retrieving data from table ""MSABoning"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Builds the same statement as GetDataSetLike, with string values compared by LIKE and others
    ''' by '=', and returns it in a new clsDsMSABoning. The two differ only in the Catch message.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsMSABoning

        Try

            ' Declare all variables here for error checking
            Dim txtSQL As String
            Dim aspWhereParam As SqlParameter
            Dim strWhereClause As List(Of String)

            ' Setup the SQL statement
            strWhereClause = New List(Of String)
            txtSQL = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"

            ' Process all the parameters into the Where clause
            For Each aspWhereParam In aspParams
                ' The '@' check runs before any SQL is sent, so a bad name fails without touching
                ' the database.
                If Not aspWhereParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspWhereParam.ParameterName)
                End If
                ' Only the runtime type of Value decides the operator. A number stored as a String
                ' still gets LIKE.
                If TypeOf aspWhereParam.Value Is String Then
                    strWhereClause.Add("[" & aspWhereParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspWhereParam.ParameterName)
                Else
                    strWhereClause.Add("[" & aspWhereParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspWhereParam.ParameterName)
                End If
            Next
            ' Several parameters are joined with AND, so every test must hold for a row to be
            ' returned.
            If strWhereClause.Count > 0 Then
                txtSQL &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If

            ' Create the Data command
            Using cmdData As New SqlClient.SqlCommand(txtSQL, scConnection, stTransaction)
                ' The connection and transaction are the caller's, and the timeout is thirty
                ' seconds.
                cmdData.CommandTimeout = 30

                ' Add parameters to the Data command
                cmdData.Parameters.AddRange(aspParams)

                ' Create the Data Adaptor
                Using adData As New SqlClient.SqlDataAdapter(cmdData)

                    ' Create and fill the DataSet
                    GetRecordLike = New clsDsMSABoning
                    ' Zero matches leave the table empty.
                    adData.Fill(GetRecordLike, "MSABoning")

                End Using
            End Using

        Catch Thex As Threading.ThreadAbortException
            ' Keeps a thread abort unwrapped.
            Throw
        Catch Ex As Exception
            ' Wraps any other failure with the original inside.
            Throw New ApplicationException("clsDbMSABoning.GetRecord: Error retrieving data from table ""MSABoning"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Loads every MSABoning row into the caller's DataSet over a private connection from
    ''' modGlobals.Connection.PcsConnectionString, so no caller transaction is involved. Fill adds
    ''' to an existing 'MSABoning' table instead of clearing it, and if that table has a primary
    ''' key, rows with matching keys are refreshed rather than duplicated.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

        ' Declare variables we need here for error checking
        Dim txtSQL As String

        Try

            ' Setup the SQL statement
            txtSQL = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"

            ' Retrieve the records
            Using scData As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Opened here so the command runs on it. The enclosing Using still closes it if
                ' anything below throws.
                scData.Open()

                Using cmdData As New SqlClient.SqlCommand(txtSQL, scData)
                    ' A query running past thirty seconds raises a SqlException, which is wrapped
                    ' below.
                    cmdData.CommandTimeout = 30

                    Using adData As New SqlClient.SqlDataAdapter(cmdData)
                        ' dsDataSet must not be Nothing. The table name matches the one the
                        ' functions above fill.
                        adData.Fill(dsDataSet, "MSABoning")
                    End Using
                End Using

                ' Closed explicitly on success, and the Using disposes it afterwards either way.
                scData.Close()
            End Using
        Catch Thex As Threading.ThreadAbortException
            ' Keeps a thread abort unwrapped.
            Throw
        Catch Ex As Exception
            ' Connection and query failures alike arrive as an ApplicationException with the
            ' original inside.
            Throw New ApplicationException("clsDbMSABoning.Fill: Error retrieving data from table ""MSABoning"": " & Ex.Message, Ex)
        End Try

    End Sub

    ''' <summary>
    ''' Loads all rows into the caller's DataSet on its own connection, ordered by the term
    ''' OrderByTerm makes from strOrderBy. With no WHERE clause, the ORDER BY follows FROM directly.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

        ' Declare variables we need here for error checking
        Dim txtSQL As String

        Try

            ' Setup the SQL statement
            txtSQL = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning] ORDER BY " & OrderByTerm(strOrderBy)

            ' Retrieve the records
            Using scData As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' A private connection means the caller does not need an open connection of its
                ' own.
                scData.Open()

                Using cmdData As New SqlClient.SqlCommand(txtSQL, scData)
                    cmdData.CommandTimeout = 30

                    Using adData As New SqlClient.SqlDataAdapter(cmdData)
                        ' Rows arrive sorted, but if the target table already holds rows the new
                        ' ones are added after them, so the whole table is only in order when it
                        ' started empty.
                        adData.Fill(dsDataSet, "MSABoning")
                    End Using
                End Using

                ' Closed on success, and the Using covers the failure path.
                scData.Close()
            End Using
        Catch Thex As Threading.ThreadAbortException
            ' Keeps a thread abort unwrapped.
            Throw
        Catch Ex As Exception
            ' Wraps any other failure, including one caused by the ORDER BY text.
            Throw New ApplicationException("clsDbMSABoning.Fill: Error retrieving data from table ""MSABoning"": " & Ex.Message, Ex)
        End Try

    End Sub

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Declare all variables here for error checking
        Dim txtSQL As String
        Dim aspWhereParam As SqlParameter
        Dim strWhereClause As List(Of String)

        Try

            ' Setup the SQL statement
            strWhereClause = New List(Of String)
            txtSQL = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"

            ' Process all the parameters into the Where clause
            For Each aspWhereParam In aspParams
                ' This check runs before the connection is opened, so a bad name costs no database
                ' round trip.
                If Not aspWhereParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspWhereParam.ParameterName)
                End If
                ' '=' is used even for strings, so 'AB%' matches only the literal value 'AB%'.
                strWhereClause.Add("[" & aspWhereParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspWhereParam.ParameterName)
            Next
            ' No parameters means no WHERE and every row.
            If strWhereClause.Count > 0 Then
                txtSQL &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If

            ' Retrieve the records
            Using scData As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Opened before the command so Fill runs on an already open connection.
                scData.Open()

                Using cmdData As New SqlClient.SqlCommand(txtSQL, scData)
                    ' The parameters attached next become owned by this command's collection.
                    cmdData.CommandTimeout = 30

                    ' Add parameters to the Data command
                    cmdData.Parameters.AddRange(aspParams)

                    Using adData As New SqlClient.SqlDataAdapter(cmdData)
                        ' Rows are added to any existing 'MSABoning' table rather than replacing
                        ' it.
                        adData.Fill(dsDataSet, "MSABoning")
                    End Using
                End Using

                ' Closed on success, and the Using also closes it on failure.
                scData.Close()
            End Using
        Catch Thex As Threading.ThreadAbortException
            ' Keeps a thread abort unwrapped.
            Throw
        Catch Ex As Exception
            ' Wraps any other failure with the original kept as InnerException.
            Throw New ApplicationException("clsDbMSABoning.Fill: Error retrieving data from table ""MSABoning"": " & Ex.Message, Ex)
        End Try

    End Sub

    ''' <summary>
    ''' Combines the exact-match WHERE of Fill(DataSet, params) with the ORDER BY of
    ''' FillSort(DataSet, String), on a private connection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Declare all variables here for error checking
        Dim txtSQL As String
        Dim aspWhereParam As SqlParameter
        Dim strWhereClause As List(Of String)

        Try

            ' Setup the SQL statement
            strWhereClause = New List(Of String)
            txtSQL = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"

            ' Process all the parameters into the Where clause
            For Each aspWhereParam In aspParams
                ' The '@' rule here is the same as in the other filtered methods.
                If Not aspWhereParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspWhereParam.ParameterName)
                End If
                ' This is an exact comparison for every value type, with no LIKE.
                strWhereClause.Add("[" & aspWhereParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspWhereParam.ParameterName)
            Next
            ' No parameters means all rows, still sorted.
            If strWhereClause.Count > 0 Then
                txtSQL &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If

            ' The ORDER BY has to follow a completed WHERE clause, so it is appended only after
            ' the loop. The OrderByTerm result is concatenated into the SQL text, not passed as a
            ' parameter.
            txtSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Retrieve the records
            Using scData As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' This connection is independent of any the caller holds.
                scData.Open()

                Using cmdData As New SqlClient.SqlCommand(txtSQL, scData)
                    cmdData.CommandTimeout = 30

                    ' Add parameters to the Data command
                    cmdData.Parameters.AddRange(aspParams)

                    Using adData As New SqlClient.SqlDataAdapter(cmdData)
                        ' Rows are added in sorted order after any rows already in the table.
                        adData.Fill(dsDataSet, "MSABoning")
                    End Using
                End Using

                ' Closed on success, and the Using covers failures.
                scData.Close()
            End Using
        Catch Thex As Threading.ThreadAbortException
            ' Keeps a thread abort unwrapped.
            Throw
        Catch Ex As Exception
            ' Wraps any other failure.
            Throw New ApplicationException("clsDbMSABoning.Fill: Error retrieving data from table ""MSABoning"": " & Ex.Message, Ex)
        End Try

    End Sub

    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Declare all variables here for error checking
        Dim txtSQL As String
        Dim aspWhereParam As SqlParameter
        Dim strWhereClause As List(Of String)

        Try

            ' Setup the SQL statement
            strWhereClause = New List(Of String)
            txtSQL = "SELECT [fldMSABoningGroupID], [fldMSABoningGroupMCMin], [fldMSABoningGroupMCMax], [fldMSABoningGroupPHMin], [fldMSABoningGroupPHMax], [fldMSABoningGroupRFTMin], [fldMSABoningGroupRFTMax], [fldMSABoningGroupOSSMin], [fldMSABoningGroupOSSMax], [fldMSABoningGroupMinWeight], [fldMSABoningGroupMaxWeight], [fldMSABoningGroupEMAMin], [fldMSABoningGroupEMAMAx], [fldMSABoningGroupEQSRef], [fldMSABoningGroupDescription], [fldMSABoningGroupLoinTempMin], [fldMSABoningGroupLoinTempMax], [fldMSABoningGroupActive], [fldMSABoningGroupNo], [fldMSABoningGroupBrand] FROM [MSABoning]"

            ' Process all the parameters into the Where clause
            For Each aspWhereParam In aspParams
                ' A name without '@' fails before the connection opens.
                If Not aspWhereParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspWhereParam.ParameterName)
                End If
                ' A String value gets LIKE and every other type gets '='.
                If TypeOf aspWhereParam.Value Is String Then
                    strWhereClause.Add("[" & aspWhereParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspWhereParam.ParameterName)
                Else
                    strWhereClause.Add("[" & aspWhereParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspWhereParam.ParameterName)
                End If
            Next
            ' Several tests are joined with AND, and no parameters returns the whole table.
            If strWhereClause.Count > 0 Then
                txtSQL &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If

            ' Retrieve the records
            Using scData As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Opened for this call only and closed below.
                scData.Open()

                Using cmdData As New SqlClient.SqlCommand(txtSQL, scData)
                    ' A query running past thirty seconds raises a SqlException, which is wrapped
                    ' below.
                    cmdData.CommandTimeout = 30

                    ' Add parameters to the Data command
                    cmdData.Parameters.AddRange(aspParams)

                    Using adData As New SqlClient.SqlDataAdapter(cmdData)
                        ' Matching rows are added to the caller's 'MSABoning' table without
                        ' clearing it.
                        adData.Fill(dsDataSet, "MSABoning")
                    End Using
                End Using

                ' Closed on success, and the Using closes it on failure.
                scData.Close()
            End Using
        Catch Thex As Threading.ThreadAbortException
            ' Keeps a thread abort unwrapped.
            Throw
        Catch Ex As Exception
            ' Wraps any other failure with the original inside.
            Throw New ApplicationException("clsDbMSABoning.Fill: Error retrieving data from table ""MSABoning"": " & Ex.Message, Ex)
        End Try

    End Sub

#End Region

End Class
