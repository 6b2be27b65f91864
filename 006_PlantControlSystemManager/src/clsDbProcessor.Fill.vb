#Region " Option Statements "

Option Strict On
Option Explicit On
Option Infer Off

#End Region

#Region " Imports "

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Runtime.CompilerServices
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars

#End Region


Partial Friend NotInheritable Class clsDbProcessor

    ''' <summary>
    ''' Checks caller text that the Sort overloads paste straight into the ORDER BY clause, since
    ''' that part cannot be passed as a SqlParameter. Nothing fails the check, and so does text of
    ''' only whitespace, because the pattern needs at least one word. Each item is a column name,
    ''' optionally bracketed and dot-qualified, with an optional ASC or DESC. Items are separated by
    ''' commas, so "fldProcessorName DESC, [Processor].[fldProcessorCode]" passes, while text with
    ''' parentheses, quotes, semicolons or comment marks fails.
    ''' </summary>
    Private Shared Sub CheckProcessorOrderBy(ByVal strOrderBy As String)

        ' Allow only column names, optionally qualified and followed by ASC or DESC.
        Const strOrderByPattern As String = "^\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$"
        ' IgnoreCase also lets "asc" and "Desc" through, and \w matches letters and digits outside
        ' ASCII as well as the underscore.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, strOrderByPattern, RegexOptions.IgnoreCase) Then
            ' Every caller runs this inside its own Try, so this exception reaches the caller as
            ' the inner exception of a second ApplicationException.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
    End Sub


    ''' <summary>
    ''' Fills the "Processor" table of the dataset with the rows where every given parameter equals
    ''' the column of the same name, on a connection opened and closed here. With no parameters
    ''' every row is returned. Rows are appended to the table, which is created if missing. Rows
    ''' already there are kept, so a repeat call on a table with no primary key adds the same rows
    ''' again.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams As SqlParameter())
        Try

            ' Setup the sql statement (parameterised).
            Const strSql As String = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive] FROM [Processor]"
            Dim strSqlParamsSection As String

            ' Define the parameter list.
            Dim astrParamList As New List(Of String)
            ' Each parameter name doubles as column name and placeholder. A name that is not a
            ' column of Processor only fails when SQL Server runs the query. A parameter with no
            ' name fails on its first check, and Nothing passed for the whole array fails at the
            ' For Each. Both end in the wrapped exception below.
            For Each spParam As SqlParameter In aspParams

                ' Check that the parameter name has the '@' prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The separate prefix check only gives a clearer message; the pattern below
                    ' would also reject the name.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Check that the parameter name is a plain column name.
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    ' Only "@" followed by word characters is allowed, so the name cannot carry
                    ' brackets, spaces or quotes into the SQL text built below.
                    Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
                End If

                ' Add the parameter to the list.
                Const strKeyValueTemplate As String = "[{0}] = {1}"
                ' "@fldProcessorCode" becomes "[fldProcessorCode] = @fldProcessorCode". Trim
                ' removes "@" from both ends, but the check above leaves only the leading one.
                astrParamList.Add(String.Format(strKeyValueTemplate, spParam.ParameterName.Trim("@"c), spParam.ParameterName))

                ' Next parameter.
            Next
            ' With no parameters strSqlParamsSection stays Nothing, and concatenating Nothing adds
            ' no text, so the bare SELECT runs.
            If astrParamList.Count > 0 Then

                ' Add the parameter list to the sql statement.
                strSqlParamsSection = String.Join(" AND ", astrParamList.ToArray)
                Const strWhereTemplate As String = " WHERE {0}"
                ' For example, "@fldProcessorCode" and "@fldProcessorActive" give " WHERE
                ' [fldProcessorCode] = @fldProcessorCode AND [fldProcessorActive] =
                ' @fldProcessorActive"; a row must meet every condition.
                strSqlParamsSection = String.Format(strWhereTemplate, strSqlParamsSection)

                ' End If params to add.
            End If

            ' Setup the connection.
            Using cnPcs As New SqlConnection(Connection.PcsConnectionString)

                ' Open the connection.
                cnPcs.Open()

                ' Setup the command.
                Using cmdSelect As New SqlCommand(strSql & strSqlParamsSection, cnPcs)
                    ' The timeout is in seconds, and a timeout is wrapped like any other failure.
                    ' A SqlParameter can belong to only one parameter collection at a time, so the
                    ' parameters passed in must not already sit in another command's collection.
                    cmdSelect.CommandTimeout = 30

                    ' Add the parameters.
                    cmdSelect.Parameters.AddRange(aspParams)

                    ' Setup the adaptor.
                    Using daAdaptor As New SqlDataAdapter(cmdSelect)

                        ' Fill the adaptor.
                        daAdaptor.Fill(dsDataSet, "Processor")

                        ' Release the adaptor.
                    End Using

                    ' Release the command.
                End Using
                ' The Using block also closes the connection, and it is the only close that runs
                ' when an exception is thrown.
                cnPcs.Close()

                ' Release the connection.
            End Using

        Catch ex As ThreadAbortException

            ' Re-throw the exception.
            Throw

        Catch ex As Exception
            ' The ThreadAbortException handler must stay ahead of this one, because catch blocks
            ' are tried in order and this one would wrap the abort. The original exception is kept
            ' as the inner exception and its message is appended. Every overload uses this same
            ' "clsDbProcessor.Fill" prefix.
            Throw New ApplicationException("clsDbProcessor.Fill: Error retrieving data from table ""Processor"": " & ex.Message, ex)

            ' End Try.
        End Try
    End Sub


    ''' <summary>
    ''' Same filter as the parameter Fill above, with the rows sorted by strOrderBy.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter())
        Try

            ' Setup the sql statement (parameterised).
            Const strSql As String = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive] FROM [Processor]"
            Dim strSqlParamsSection As String

            ' Define the parameter list.
            Dim astrParamList As New List(Of String)
            ' Each name maps to "[column] = @column" exactly as in Fill.
            For Each spParam As SqlParameter In aspParams

                ' Check that the parameter name has the '@' prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Check that the parameter name is a plain column name.
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
                End If

                ' Add the parameter to the list.
                Const strKeyValueTemplate As String = "[{0}] = {1}"
                astrParamList.Add(String.Format(strKeyValueTemplate, spParam.ParameterName.Trim("@"c), spParam.ParameterName))

                ' Next parameter.
            Next
            ' With no parameters the section stays Nothing until the ORDER BY is added.
            If astrParamList.Count > 0 Then

                ' Add the parameter list to the sql statement.
                strSqlParamsSection = String.Join(" AND ", astrParamList.ToArray)
                Const strWhereTemplate As String = " WHERE {0}"
                strSqlParamsSection = String.Format(strWhereTemplate, strSqlParamsSection)

                ' End If params to add.
            End If

            ' Add the ORDER BY clause.
            CheckProcessorOrderBy(strOrderBy)
            ' The check runs inside the Try and before any connection opens, so rejected sort text
            ' fails without touching the database.
            Const strOrderByTemplate As String = " ORDER BY {0}"
            ' When there were no parameters, += on Nothing yields only the ORDER BY, giving "...
            ' FROM [Processor] ORDER BY fldProcessorName".
            strSqlParamsSection += String.Format(strOrderByTemplate, strOrderBy)

            ' Setup the connection.
            Using cnPcs As New SqlConnection(Connection.PcsConnectionString)

                ' Open the connection.
                cnPcs.Open()

                ' Setup the command.
                Using cmdSelect As New SqlCommand(strSql & strSqlParamsSection, cnPcs)
                    cmdSelect.CommandTimeout = 30

                    ' Add the parameters.
                    cmdSelect.Parameters.AddRange(aspParams)

                    ' Setup the adaptor.
                    Using daAdaptor As New SqlDataAdapter(cmdSelect)

                        ' Fill the adaptor.
                        daAdaptor.Fill(dsDataSet, "Processor")

                        ' Release the adaptor.
                    End Using

                    ' Release the command.
                End Using
                ' The Using block also closes the connection when an exception is thrown.
                cnPcs.Close()

                ' Release the connection.
            End Using

        Catch ex As ThreadAbortException

            ' Re-throw the exception.
            Throw

        Catch ex As Exception
            ' The prefix names Fill here as well; the inner exception keeps the original detail.
            Throw New ApplicationException("clsDbProcessor.Fill: Error retrieving data from table ""Processor"": " & ex.Message, ex)

            ' End Try.
        End Try
    End Sub


    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams As SqlParameter())
        Try

            ' Setup the sql statement (parameterised).
            Const strSql As String = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive] FROM [Processor]"
            Dim strSqlParamsSection As String

            ' Define the parameter list.
            Dim astrParamList As New List(Of String)
            For Each spParam As SqlParameter In aspParams

                ' Check that the parameter name has the '@' prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Check that the parameter name is a plain column name.
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
                End If

                ' Add the parameter to the list.
                If TypeOf spParam.Value Is String Then

                    ' Use LIKE for strings.
                    Const strKeyValueTemplate As String = "[{0}] LIKE {1}"
                    ' The test is on the runtime type of Value, not on SqlDbType, so a string
                    ' value gets LIKE even when its column is numeric.
                    astrParamList.Add(String.Format(strKeyValueTemplate, spParam.ParameterName.Trim("@"c), spParam.ParameterName))

                Else

                    ' Use equals for everything else.
                    Const strKeyValueTemplate As String = "[{0}] = {1}"
                    ' An Int64 value for "@fldProcessorID" gives "[fldProcessorID] =
                    ' @fldProcessorID".
                    astrParamList.Add(String.Format(strKeyValueTemplate, spParam.ParameterName.Trim("@"c), spParam.ParameterName))

                    ' End If string.
                End If

                ' Next parameter.
            Next
            If astrParamList.Count > 0 Then

                ' Add the parameter list to the sql statement.
                strSqlParamsSection = String.Join(" AND ", astrParamList.ToArray)
                Const strWhereTemplate As String = " WHERE {0}"
                strSqlParamsSection = String.Format(strWhereTemplate, strSqlParamsSection)

                ' End If params to add.
            End If

            ' Setup the connection.
            Using cnPcs As New SqlConnection(Connection.PcsConnectionString)

                ' Open the connection.
                cnPcs.Open()

                ' Setup the command.
                Using cmdSelect As New SqlCommand(strSql & strSqlParamsSection, cnPcs)
                    cmdSelect.CommandTimeout = 30

                    ' Add the parameters.
                    cmdSelect.Parameters.AddRange(aspParams)

                    ' Setup the adaptor.
                    Using daAdaptor As New SqlDataAdapter(cmdSelect)

                        ' Fill the adaptor.
                        daAdaptor.Fill(dsDataSet, "Processor")

                        ' Release the adaptor.
                    End Using

                    ' Release the command.
                End Using
                cnPcs.Close()

                ' Release the connection.
            End Using

        Catch ex As ThreadAbortException

            ' Re-throw the exception.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProcessor.Fill: Error retrieving data from table ""Processor"": " & ex.Message, ex)

            ' End Try.
        End Try
    End Sub


    ''' <summary>
    ''' Combines the LIKE filter of FillLike with a checked ORDER BY.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter())
        Try

            ' Setup the sql statement (parameterised).
            Const strSql As String = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive] FROM [Processor]"
            Dim strSqlParamsSection As String

            ' Define the parameter list.
            Dim astrParamList As New List(Of String)
            For Each spParam As SqlParameter In aspParams

                ' Check that the parameter name has the '@' prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Check that the parameter name is a plain column name.
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
                End If

                ' Add the parameter to the list.
                If TypeOf spParam.Value Is String Then

                    ' Use LIKE for strings.
                    Const strKeyValueTemplate As String = "[{0}] LIKE {1}"
                    ' Strings get LIKE, so any wildcards must already be in the value.
                    astrParamList.Add(String.Format(strKeyValueTemplate, spParam.ParameterName.Trim("@"c), spParam.ParameterName))

                Else

                    ' Use equals for everything else.
                    Const strKeyValueTemplate As String = "[{0}] = {1}"
                    astrParamList.Add(String.Format(strKeyValueTemplate, spParam.ParameterName.Trim("@"c), spParam.ParameterName))

                    ' End If string.
                End If

                ' Next parameter.
            Next
            If astrParamList.Count > 0 Then

                ' Add the parameter list to the sql statement.
                strSqlParamsSection = String.Join(" AND ", astrParamList.ToArray)
                Const strWhereTemplate As String = " WHERE {0}"
                strSqlParamsSection = String.Format(strWhereTemplate, strSqlParamsSection)

                ' End If params to add.
            End If

            ' Add the ORDER BY clause.
            CheckProcessorOrderBy(strOrderBy)
            ' The sort text is checked before any connection opens.
            Const strOrderByTemplate As String = " ORDER BY {0}"
            ' The WHERE part, if any, must come before ORDER BY, which is why the sort text is
            ' appended last.
            strSqlParamsSection += String.Format(strOrderByTemplate, strOrderBy)

            ' Setup the connection.
            Using cnPcs As New SqlConnection(Connection.PcsConnectionString)

                ' Open the connection.
                cnPcs.Open()

                ' Setup the command.
                Using cmdSelect As New SqlCommand(strSql & strSqlParamsSection, cnPcs)
                    cmdSelect.CommandTimeout = 30

                    ' Add the parameters.
                    cmdSelect.Parameters.AddRange(aspParams)

                    ' Setup the adaptor.
                    Using daAdaptor As New SqlDataAdapter(cmdSelect)

                        ' Fill the adaptor.
                        daAdaptor.Fill(dsDataSet, "Processor")

                        ' Release the adaptor.
                    End Using

                    ' Release the command.
                End Using
                cnPcs.Close()

                ' Release the connection.
            End Using

        Catch ex As ThreadAbortException

            ' Re-throw the exception.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProcessor.Fill: Error retrieving data from table ""Processor"": " & ex.Message, ex)

            ' End Try.
        End Try
    End Sub


    ''' <summary>
    ''' Fills the row whose fldProcessorID equals the value. An ID with no row adds nothing to the
    ''' table and raises no error.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldProcessorID As Int64)
        Try

            ' Setup the sql statement (parameterised).
            Const strSql As String = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive] FROM [Processor] WHERE [fldProcessorID] = @fldProcessorID"

            ' Setup the connection.
            Using cnPcs As New SqlConnection(Connection.PcsConnectionString)

                ' Open the connection.
                cnPcs.Open()

                ' Setup the command.
                Using cmdSelect As New SqlCommand(strSql, cnPcs)
                    ' AddWithValue with an Int64 sends the value as a bigint parameter.
                    cmdSelect.CommandTimeout = 30

                    ' Setup the parameters.
                    cmdSelect.Parameters.AddWithValue("@fldProcessorID", lngfldProcessorID)

                    ' Setup the adaptor.
                    Using daAdaptor As New SqlDataAdapter(cmdSelect)

                        ' Fill the adaptor.
                        daAdaptor.Fill(dsDataSet, "Processor")

                        ' Release the adaptor.
                    End Using

                    ' Release the command.
                End Using
                cnPcs.Close()

                ' Release the connection.
            End Using

        Catch ex As ThreadAbortException

            ' Re-throw the exception.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProcessor.Fill: Error retrieving data from table ""Processor"": " & ex.Message, ex)

            ' End Try.
        End Try
    End Sub


    ''' <summary>
    ''' The ID filter is fixed, so only the sort text comes from the caller.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldProcessorID As Int64)
        Try

            ' Setup the sql statement (parameterised).
            Const strSql As String = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive] FROM [Processor] WHERE [fldProcessorID] = @fldProcessorID"
            ' The check must stay ahead of the concatenation on the next line, since strOrderBy
            ' goes into the SQL text unchanged.
            CheckProcessorOrderBy(strOrderBy)
            Dim strSqlOrderBy As String = " ORDER BY " & strOrderBy

            ' Setup the connection.
            Using cnPcs As New SqlConnection(Connection.PcsConnectionString)

                ' Open the connection.
                cnPcs.Open()

                ' Setup the command.
                Using cmdSelect As New SqlCommand(strSql & strSqlOrderBy, cnPcs)
                    cmdSelect.CommandTimeout = 30

                    ' Setup the parameters.
                    cmdSelect.Parameters.AddWithValue("@fldProcessorID", lngfldProcessorID)

                    ' Setup the adaptor.
                    Using daAdaptor As New SqlDataAdapter(cmdSelect)

                        ' Fill the adaptor.
                        daAdaptor.Fill(dsDataSet, "Processor")

                        ' Release the adaptor.
                    End Using

                    ' Release the command.
                End Using
                cnPcs.Close()

                ' Release the connection.
            End Using

        Catch ex As ThreadAbortException

            ' Re-throw the exception.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProcessor.Fill: Error retrieving data from table ""Processor"": " & ex.Message, ex)

            ' End Try.
        End Try
    End Sub


    ''' <summary>
    ''' Reads every row on the caller's connection, which the caller owns. This method neither opens
    ''' nor disposes it. The adapter opens a closed connection and closes it again afterwards, so
    ''' the connection is left in the state it was found. If the connection has a pending local
    ''' transaction, this command fails because it has no Transaction set; the transaction overload
    ''' is for that case.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        Try

            ' Setup the sql statement (parameterised).
            Const strSql As String = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive] FROM [Processor]"

            ' Setup the command.
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                ' Only the command and the adapter are disposed here; the connection stays with
                ' the caller.
                cmdSelect.CommandTimeout = 30

                ' Setup the adaptor.
                Using daAdaptor As New SqlDataAdapter(cmdSelect)

                    ' Fill the adaptor.
                    daAdaptor.Fill(dsDataSet, "Processor")

                    ' Release the adaptor.
                End Using

            End Using

        Catch ex As ThreadAbortException

            ' Re-throw the exception.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProcessor.Fill: Error retrieving data from table ""Processor"": " & ex.Message, ex)

            ' End Try.
        End Try
    End Sub


    ''' <summary>
    ''' Sorted read of every row on the caller's connection, which keeps the state it had on entry.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        Try

            ' Setup the sql statement (parameterised).
            Const strSql As String = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive] FROM [Processor]"
            ' Checked before the text is appended to the SQL.
            CheckProcessorOrderBy(strOrderBy)
            Dim strSqlOrderBy As String = " ORDER BY " & strOrderBy

            ' Setup the command.
            Using cmdSelect As New SqlCommand(strSql & strSqlOrderBy, scConnection)
                cmdSelect.CommandTimeout = 30

                ' Setup the adaptor.
                Using daAdaptor As New SqlDataAdapter(cmdSelect)

                    ' Fill the adaptor.
                    daAdaptor.Fill(dsDataSet, "Processor")

                    ' Release the adaptor.
                End Using

            End Using

        Catch ex As ThreadAbortException

            ' Re-throw the exception.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProcessor.Fill: Error retrieving data from table ""Processor"": " & ex.Message, ex)

            ' End Try.
        End Try
    End Sub


    ''' <summary>
    ''' Equality filter as in the first Fill, run on the caller's connection instead of a new one.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
        Try

            ' Setup the sql statement (parameterised).
            Const strSql As String = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive] FROM [Processor]"
            Dim strSqlParamsSection As String

            ' Define the parameter list.
            Dim astrParamList As New List(Of String)
            ' Each name maps to "[column] = @column"; no parameters means no WHERE.
            For Each spParam As SqlParameter In aspParams

                ' Check that the parameter name has the '@' prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Check that the parameter name is a plain column name.
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
                End If

                ' Add the parameter to the list.
                Const strKeyValueTemplate As String = "[{0}] = {1}"
                astrParamList.Add(String.Format(strKeyValueTemplate, spParam.ParameterName.Trim("@"c), spParam.ParameterName))

                ' Next parameter.
            Next
            ' A section left as Nothing adds no text to the SELECT.
            If astrParamList.Count > 0 Then

                ' Add the parameter list to the sql statement.
                strSqlParamsSection = String.Join(" AND ", astrParamList.ToArray)
                Const strWhereTemplate As String = " WHERE {0}"
                strSqlParamsSection = String.Format(strWhereTemplate, strSqlParamsSection)

                ' End If params to add.
            End If

            ' Setup the command.
            Using cmdSelect As New SqlCommand(strSql & strSqlParamsSection, scConnection)
                ' The same parameter objects must not already belong to another command's
                ' collection.
                cmdSelect.CommandTimeout = 30

                ' Add the parameters.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Setup the adaptor.
                Using daAdaptor As New SqlDataAdapter(cmdSelect)

                    ' Fill the adaptor.
                    daAdaptor.Fill(dsDataSet, "Processor")

                    ' Release the adaptor.
                End Using

            End Using

        Catch ex As ThreadAbortException

            ' Re-throw the exception.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProcessor.Fill: Error retrieving data from table ""Processor"": " & ex.Message, ex)

            ' End Try.
        End Try
    End Sub


    ''' <summary>
    ''' Equality filter and checked ORDER BY on the caller's connection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
        Try

            ' Setup the sql statement (parameterised).
            Const strSql As String = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive] FROM [Processor]"
            Dim strSqlParamsSection As String

            ' Define the parameter list.
            Dim astrParamList As New List(Of String)
            For Each spParam As SqlParameter In aspParams

                ' Check that the parameter name has the '@' prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Check that the parameter name is a plain column name.
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
                End If

                ' Add the parameter to the list.
                Const strKeyValueTemplate As String = "[{0}] = {1}"
                astrParamList.Add(String.Format(strKeyValueTemplate, spParam.ParameterName.Trim("@"c), spParam.ParameterName))

                ' Next parameter.
            Next
            If astrParamList.Count > 0 Then

                ' Add the parameter list to the sql statement.
                strSqlParamsSection = String.Join(" AND ", astrParamList.ToArray)
                Const strWhereTemplate As String = " WHERE {0}"
                strSqlParamsSection = String.Format(strWhereTemplate, strSqlParamsSection)

                ' End If params to add.
            End If

            ' Add the ORDER BY clause.
            CheckProcessorOrderBy(strOrderBy)
            ' The sort text is checked before this point and appended after the WHERE.
            Const strOrderByTemplate As String = " ORDER BY {0}"
            strSqlParamsSection += String.Format(strOrderByTemplate, strOrderBy)

            ' Setup the command.
            Using cmdSelect As New SqlCommand(strSql & strSqlParamsSection, scConnection)
                cmdSelect.CommandTimeout = 30

                ' Add the parameters.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Setup the adaptor.
                Using daAdaptor As New SqlDataAdapter(cmdSelect)

                    ' Fill the adaptor.
                    daAdaptor.Fill(dsDataSet, "Processor")

                    ' Release the adaptor.
                End Using

            End Using

        Catch ex As ThreadAbortException

            ' Re-throw the exception.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProcessor.Fill: Error retrieving data from table ""Processor"": " & ex.Message, ex)

            ' End Try.
        End Try
    End Sub


    ''' <summary>
    ''' LIKE filter for string values on the caller's connection; wildcards come from the caller.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
        Try

            ' Setup the sql statement (parameterised).
            Const strSql As String = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive] FROM [Processor]"
            Dim strSqlParamsSection As String

            ' Define the parameter list.
            Dim astrParamList As New List(Of String)
            For Each spParam As SqlParameter In aspParams

                ' Check that the parameter name has the '@' prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Check that the parameter name is a plain column name.
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
                End If

                ' Add the parameter to the list.
                If TypeOf spParam.Value Is String Then

                    ' Use LIKE for strings.
                    Const strKeyValueTemplate As String = "[{0}] LIKE {1}"
                    ' The choice is made by the runtime type of Value.
                    astrParamList.Add(String.Format(strKeyValueTemplate, spParam.ParameterName.Trim("@"c), spParam.ParameterName))

                Else

                    ' Use equals for everything else.
                    Const strKeyValueTemplate As String = "[{0}] = {1}"
                    astrParamList.Add(String.Format(strKeyValueTemplate, spParam.ParameterName.Trim("@"c), spParam.ParameterName))

                    ' End If string.
                End If

                ' Next parameter.
            Next
            If astrParamList.Count > 0 Then

                ' Add the parameter list to the sql statement.
                strSqlParamsSection = String.Join(" AND ", astrParamList.ToArray)
                Const strWhereTemplate As String = " WHERE {0}"
                strSqlParamsSection = String.Format(strWhereTemplate, strSqlParamsSection)

                ' End If params to add.
            End If

            ' Setup the command.
            Using cmdSelect As New SqlCommand(strSql & strSqlParamsSection, scConnection)
                cmdSelect.CommandTimeout = 30

                ' Add the parameters.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Setup the adaptor.
                Using daAdaptor As New SqlDataAdapter(cmdSelect)

                    ' Fill the adaptor.
                    daAdaptor.Fill(dsDataSet, "Processor")

                    ' Release the adaptor.
                End Using

            End Using

        Catch ex As ThreadAbortException

            ' Re-throw the exception.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProcessor.Fill: Error retrieving data from table ""Processor"": " & ex.Message, ex)

            ' End Try.
        End Try
    End Sub


    ''' <summary>
    ''' LIKE filter and checked ORDER BY on the caller's connection.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
        Try

            ' Setup the sql statement (parameterised).
            Const strSql As String = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive] FROM [Processor]"
            Dim strSqlParamsSection As String

            ' Define the parameter list.
            Dim astrParamList As New List(Of String)
            For Each spParam As SqlParameter In aspParams

                ' Check that the parameter name has the '@' prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Check that the parameter name is a plain column name.
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
                End If

                ' Add the parameter to the list.
                If TypeOf spParam.Value Is String Then

                    ' Use LIKE for strings.
                    Const strKeyValueTemplate As String = "[{0}] LIKE {1}"
                    astrParamList.Add(String.Format(strKeyValueTemplate, spParam.ParameterName.Trim("@"c), spParam.ParameterName))

                Else

                    ' Use equals for everything else.
                    Const strKeyValueTemplate As String = "[{0}] = {1}"
                    astrParamList.Add(String.Format(strKeyValueTemplate, spParam.ParameterName.Trim("@"c), spParam.ParameterName))

                    ' End If string.
                End If

                ' Next parameter.
            Next
            If astrParamList.Count > 0 Then

                ' Add the parameter list to the sql statement.
                strSqlParamsSection = String.Join(" AND ", astrParamList.ToArray)
                Const strWhereTemplate As String = " WHERE {0}"
                strSqlParamsSection = String.Format(strWhereTemplate, strSqlParamsSection)

                ' End If params to add.
            End If

            ' Add the ORDER BY clause.
            CheckProcessorOrderBy(strOrderBy)
            ' The sort text is checked before this point, and ORDER BY must follow the WHERE.
            Const strOrderByTemplate As String = " ORDER BY {0}"
            strSqlParamsSection += String.Format(strOrderByTemplate, strOrderBy)

            ' Setup the command.
            Using cmdSelect As New SqlCommand(strSql & strSqlParamsSection, scConnection)
                cmdSelect.CommandTimeout = 30

                ' Add the parameters.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Setup the adaptor.
                Using daAdaptor As New SqlDataAdapter(cmdSelect)

                    ' Fill the adaptor.
                    daAdaptor.Fill(dsDataSet, "Processor")

                    ' Release the adaptor.
                End Using

            End Using

        Catch ex As ThreadAbortException

            ' Re-throw the exception.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProcessor.Fill: Error retrieving data from table ""Processor"": " & ex.Message, ex)

            ' End Try.
        End Try
    End Sub


    ''' <summary>
    ''' Single-ID read on the caller's connection; a missing ID adds no rows.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngfldProcessorID As Int64)
        Try

            ' Define the sql statement.
            Const strSql As String = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive] FROM [Processor] WHERE [fldProcessorID] = @fldProcessorID"

            ' Setup the command.
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30

                ' Setup the parameters.
                cmdSelect.Parameters.AddWithValue("@fldProcessorID", lngfldProcessorID)

                ' Setup the adaptor.
                Using daAdaptor As New SqlDataAdapter(cmdSelect)

                    ' Fill the adaptor.
                    daAdaptor.Fill(dsDataSet, "Processor")

                    ' Release the adaptor.
                End Using

            End Using

        Catch ex As ThreadAbortException

            ' Re-throw the exception.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProcessor.Fill: Error retrieving data from table ""Processor"": " & ex.Message, ex)

            ' End Try.
        End Try
    End Sub


    ''' <summary>
    ''' Single-ID read with a checked sort, on the caller's connection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldProcessorID As Int64)
        Try

            ' Define the sql statement.
            Const strSql As String = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive] FROM [Processor] WHERE [fldProcessorID] = @fldProcessorID"
            ' Must run before the next line, which pastes strOrderBy into the SQL.
            CheckProcessorOrderBy(strOrderBy)
            Dim strSqlOrderBy As String = " ORDER BY " & strOrderBy

            ' Setup the command.
            Using cmdSelect As New SqlCommand(strSql & strSqlOrderBy, scConnection)
                cmdSelect.CommandTimeout = 30

                ' Setup the parameters.
                cmdSelect.Parameters.AddWithValue("@fldProcessorID", lngfldProcessorID)

                ' Setup the adaptor.
                Using daAdaptor As New SqlDataAdapter(cmdSelect)

                    ' Fill the adaptor.
                    daAdaptor.Fill(dsDataSet, "Processor")

                    ' Release the adaptor.
                End Using

            End Using

        Catch ex As ThreadAbortException

            ' Re-throw the exception.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProcessor.Fill: Error retrieving data from table ""Processor"": " & ex.Message, ex)

            ' End Try.
        End Try
    End Sub


    ''' <summary>
    ''' Reads every row inside the caller's transaction, which SqlClient requires when the
    ''' connection has a pending local transaction. The read sees that transaction's own uncommitted
    ''' changes. The transaction must belong to scConnection, and the caller commits or rolls it
    ''' back; nothing here ends it.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try

            ' Setup the sql statement (parameterised).
            Const strSql As String = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive] FROM [Processor]"

            ' Setup the command.
            Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30

                ' Setup the adaptor.
                Using daAdaptor As New SqlDataAdapter(cmdSelect)

                    ' Fill the adaptor.
                    daAdaptor.Fill(dsDataSet, "Processor")

                    ' Release the adaptor.
                End Using

            End Using

        Catch ex As ThreadAbortException

            ' Re-throw the exception.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProcessor.Fill: Error retrieving data from table ""Processor"": " & ex.Message, ex)

            ' End Try.
        End Try
    End Sub

End Class
