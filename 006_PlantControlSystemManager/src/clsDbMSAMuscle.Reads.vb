' Reads rows of the MSAMuscle SQL Server table into the typed containers clsDsMSAMuscle,
' clsDtMSAMuscle and clsDrMSAMuscle, always selecting the same fixed list of 27 columns. The
' filtered methods turn each SqlParameter they receive into a WHERE condition on the column named
' after that parameter, and join the conditions with AND, so the parameter name also serves as the
' column name. The "Like" methods compare string values with LIKE, while the others always use
' equality. GetRecordLike opens and closes its own connection from Connection.PcsConnectionString;
' every other method runs on a connection the caller owns. Every failure except
' ThreadAbortException is rethrown as an ApplicationException that wraps the original.
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbMSAMuscle

#Region "Methods: GetRecordLike - Overloaded"

    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAMuscle
        Try
            Dim strSql As String
            Dim strWhere As New List(Of String)
            Dim dsMSAMuscle As clsDsMSAMuscle

            ' The same column list is repeated word for word in every method in this file, so a
            ' column added to the table must be added to each copy.
            strSql = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"
            For Each spParam As SqlParameter In aspParams
                ' The name is used both as the bracketed column and as the placeholder, so it must
                ' start with '@'. Rejecting a bad name here fails before any connection is opened,
                ' and the ApplicationException it raises is caught below and wrapped again.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only a String value selects LIKE, so wildcards such as % or _ must already be in
                ' the value. Numbers, dates, DBNull and a Nothing value all fall through to the
                ' equality test.
                If TypeOf spParam.Value Is String Then
                    ' Trim removes '@' from both ends of the name, so "@fldMSAMuscleCode" becomes
                    ' the column [fldMSAMuscleCode] and keeps its placeholder as written.
                    strWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Conditions are only ever combined with AND; callers cannot express OR through this
            ' method.
            If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

            ' The connection is created, opened and disposed inside this method, so callers need
            ' no connection of their own.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    ' Thirty-second command timeout, the same in every method of this file.
                    scCommand.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached to the command. If one
                    ' already belongs to another command's parameter collection, ADO.NET throws
                    ' here, and the caller receives that error wrapped.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dsMSAMuscle = New clsDsMSAMuscle
                        ' A new dataset is created for each call, and Fill puts the rows into its
                        ' table named "MSAMuscle".
                        sdaAdapter.Fill(dsMSAMuscle, "MSAMuscle")
                    End Using
                End Using
                ' Closes the connection before the Using block ends, although disposing it would
                ' release it anyway.
                scConnection.Close()
            End Using
            Return (dsMSAMuscle)

        Catch exp As System.Threading.ThreadAbortException
            ' Lets a thread abort pass through unchanged instead of being turned into an
            ' ApplicationException by the general handler below.
            Throw
        Catch exp As Exception
            ' Any other error becomes an ApplicationException: SQL errors, timeouts and the '@'
            ' check above all land here. Its message starts with the original text, and its
            ' InnerException keeps the original exception for callers.
            Throw New ApplicationException("clsDbMSAMuscle.GetRecord: Error retrieving data from table ""MSAMuscle"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Reads the whole table on the caller's connection but keeps only the first row returned, or
    ''' Nothing when the table is empty. There is no ORDER BY, so the server decides which row comes
    ''' first.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrMSAMuscle
        Try
            Dim strSql As String
            Dim drMSAMuscle As clsDrMSAMuscle = Nothing

            strSql = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"
            ' The caller owns scConnection. Fill opens it if it is closed and closes it again
            ' afterwards, and leaves an already open connection open.
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtMSAMuscle As New clsDtMSAMuscle
                        sdaAdapter.Fill(dtMSAMuscle)
                        If dtMSAMuscle.Rows.Count > 0 Then
                            ' The cast relies on clsDtMSAMuscle producing clsDrMSAMuscle rows. If
                            ' it did not, the InvalidCastException would be wrapped like any other
                            ' error.
                            drMSAMuscle = CType(dtMSAMuscle.Rows(0), clsDrMSAMuscle)
                        End If
                    End Using
                End Using
            End Using
            ' Nothing here means no row was found, not that an error occurred.
            Return (drMSAMuscle)

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbMSAMuscle.GetDataRow: Error retrieving data from table ""MSAMuscle"": " & exp.Message, exp)
        End Try
    End Function

    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrMSAMuscle
        Try
            Dim strSql As String
            Dim strWhere As New List(Of String)
            Dim drMSAMuscle As clsDrMSAMuscle = Nothing

            strSql = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"
            For Each spParam As SqlParameter In aspParams
                ' Same '@' rule as in GetRecordLike. The error is raised inside the Try, so the
                ' caller sees it wrapped a second time.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' There is no LIKE branch here, so a value such as "A%" matches only a column
                ' holding exactly that text.
                strWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
            Next
            ' With zero parameters the WHERE clause is skipped and this behaves like the overload
            ' that takes only a connection.
            If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The caller's parameters are bound as they are; their names must match the
                ' placeholders written into the WHERE text above.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtMSAMuscle As New clsDtMSAMuscle
                        sdaAdapter.Fill(dtMSAMuscle)
                        If dtMSAMuscle.Rows.Count > 0 Then
                            drMSAMuscle = CType(dtMSAMuscle.Rows(0), clsDrMSAMuscle)
                        End If
                    End Using
                End Using
            End Using
            Return (drMSAMuscle)

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbMSAMuscle.GetDataRow: Error retrieving data from table ""MSAMuscle"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Same as the exact-match GetDataRow, except that string values use LIKE. A pattern such as
    ''' "A%" on fldMSAMuscleCode can match many rows, and only the first one the server returns is
    ''' kept.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrMSAMuscle
        Try
            Dim strSql As String
            Dim strWhere As New List(Of String)
            Dim drMSAMuscle As clsDrMSAMuscle = Nothing

            strSql = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value selects LIKE and anything else selects '=', so one call can mix
                ' pattern and exact conditions.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtMSAMuscle As New clsDtMSAMuscle
                        sdaAdapter.Fill(dtMSAMuscle)
                        ' An empty result leaves drMSAMuscle as Nothing, which callers must check
                        ' before use.
                        If dtMSAMuscle.Rows.Count > 0 Then
                            drMSAMuscle = CType(dtMSAMuscle.Rows(0), clsDrMSAMuscle)
                        End If
                    End Using
                End Using
            End Using
            Return (drMSAMuscle)

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbMSAMuscle.GetDataRow: Error retrieving data from table ""MSAMuscle"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Looks up one row by fldMSAMuscleCode with a fixed query and returns it, or Nothing when no
    ''' row has that code.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal strfldMSAMuscleCode As String) As clsDrMSAMuscle
        Try
            Dim strSql As String
            Dim drMSAMuscle As clsDrMSAMuscle = Nothing

            strSql = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle] WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode"
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET value, so the String code is sent
                ' as nvarchar.
                scCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtMSAMuscle As New clsDtMSAMuscle
                        sdaAdapter.Fill(dtMSAMuscle)
                        If dtMSAMuscle.Rows.Count > 0 Then
                            ' If several rows share the code, only the first one returned is kept.
                            drMSAMuscle = CType(dtMSAMuscle.Rows(0), clsDrMSAMuscle)
                        End If
                    End Using
                End Using
            End Using
            Return (drMSAMuscle)

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbMSAMuscle.GetDataRow: Error retrieving data from table ""MSAMuscle"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row of the table, unfiltered and unsorted, as a new typed table. An empty
    ''' table, not Nothing, means there are no rows.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtMSAMuscle
        Try
            Dim strSql As String
            Dim dtMSAMuscle As clsDtMSAMuscle

            strSql = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtMSAMuscle = New clsDtMSAMuscle
                    ' The table is created just before the fill, so each call returns a new
                    ' instance that the caller then owns.
                    sdaAdapter.Fill(dtMSAMuscle)
                End Using
            End Using
            Return (dtMSAMuscle)

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbMSAMuscle.GetDataTable: Error retrieving data from table ""MSAMuscle"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Unfiltered read sorted by strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtMSAMuscle
        Try
            Dim strSql As String
            Dim dtMSAMuscle As clsDtMSAMuscle

            ' strOrderBy is passed to CheckOrderBy before the SQL is built, and only afterwards is
            ' the text from OrderByTerm appended after ORDER BY. Unlike the filter values, the
            ' sort term goes into the SQL text itself rather than being bound as a parameter. Any
            ' exception from CheckOrderBy is wrapped by the general handler below.
            CheckOrderBy(strOrderBy)
            strSql = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle] ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtMSAMuscle = New clsDtMSAMuscle
                    ' Rows arrive in the order the ORDER BY produces, and the typed table keeps
                    ' that order.
                    sdaAdapter.Fill(dtMSAMuscle)
                End Using
            End Using
            Return (dtMSAMuscle)

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbMSAMuscle.GetDataTable: Error retrieving data from table ""MSAMuscle"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Exact-match filter that returns all matching rows, not just the first. Passing no parameters
    ''' returns the whole table, as the overload without parameters does.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtMSAMuscle
        Try
            Dim strSql As String
            Dim strWhere As New List(Of String)
            Dim dtMSAMuscle As clsDtMSAMuscle

            strSql = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values are also compared with '='; use GetDataTableLike for pattern
                ' matching.
                strWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
            Next
            If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The caller's parameter objects are attached to this command's collection and
                ' stay there when the method returns.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtMSAMuscle = New clsDtMSAMuscle
                    sdaAdapter.Fill(dtMSAMuscle)
                End Using
            End Using
            Return (dtMSAMuscle)

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbMSAMuscle.GetDataTable: Error retrieving data from table ""MSAMuscle"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Combines the exact-match filter with sorting. Because ORDER BY must follow WHERE, the sort
    ''' term is appended only after the conditions are joined.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtMSAMuscle
        Try
            Dim strSql As String
            Dim strWhere As New List(Of String)
            Dim dtMSAMuscle As clsDtMSAMuscle

            strSql = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
            Next
            If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
            ' Here CheckOrderBy runs only after the WHERE text is built, so a parameter name
            ' without '@' is reported before a bad sort term.
            CheckOrderBy(strOrderBy)
            ' With no parameters the SQL becomes "FROM [MSAMuscle] ORDER BY" followed by the term,
            ' a sorted read of the whole table.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' Parameters are bound after the SQL is complete; the sort term has no
                ' placeholder.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtMSAMuscle = New clsDtMSAMuscle
                    sdaAdapter.Fill(dtMSAMuscle)
                End Using
            End Using
            Return (dtMSAMuscle)

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbMSAMuscle.GetDataTable: Error retrieving data from table ""MSAMuscle"": " & exp.Message, exp)
        End Try
    End Function

    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtMSAMuscle
        Try
            Dim strSql As String
            Dim strWhere As New List(Of String)
            Dim dtMSAMuscle As clsDtMSAMuscle

            strSql = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A DBNull or Nothing value is not a String, so it takes the '=' branch.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtMSAMuscle = New clsDtMSAMuscle
                    ' An empty result still returns an empty typed table, not Nothing.
                    sdaAdapter.Fill(dtMSAMuscle)
                End Using
            End Using
            Return (dtMSAMuscle)

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' Shares its message prefix with the other table readers, so the text alone does not
            ' tell which of them failed; the stack trace in InnerException does.
            Throw New ApplicationException("clsDbMSAMuscle.GetDataTable: Error retrieving data from table ""MSAMuscle"": " & exp.Message, exp)
        End Try
    End Function


#End Region

End Class
