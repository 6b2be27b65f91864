Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbGroup

    '----- table methods, get data -------------------------------------------->>
#Region " table methods, get data "

    ''' <summary>
    ''' Gets a clsRalbetoDsGroup dataset of all Group records, optionally with params.
    ''' </summary>
    ''' <returns>clsRalbetoDsGroup</returns>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsGroup
        Dim dsData As clsRalbetoDsGroup

        'error handling
        Try
            'get sql
            Dim scParams As New List(Of String)
            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"
            For Each spParam As SqlParameter In aspParams
                ' Each parameter name doubles as a column name, so it must be "@" followed by a
                ' column of [Group]. A name without "@" throws before any connection is opened.
                ' Because the throw is inside the Try, the general Catch below wraps it in a
                ' second ApplicationException with this method's message.
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes "@" from both ends of the name, so "@GroupName" becomes
                ' "[GroupName] = @GroupName".
                scParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' All filters are joined with AND, so a row must match every one. With no parameters
            ' no WHERE is added and every row in [Group] is returned.
            If scParams.Count > 0 Then strSql &= " WHERE " & Join(scParams.ToArray, " AND ")

            'open database connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' Opened here, after the SQL text and its checks are built, so a rejected
                ' parameter or sort expression never touches the database.
                scConnection.Open()

                'create sql command
                Using scCommand As New SqlCommand(strSql, scConnection)
                    ' Fifteen seconds, half the SqlCommand default of 30. A query that runs longer
                    ' raises a timeout, which the Catch wraps in an ApplicationException.
                    scCommand.CommandTimeout = 15

                    ' The caller's SqlParameter objects are attached to this command as they are.
                    ' SqlClient allows a parameter in only one collection at a time, so callers
                    ' should pass new parameter objects on each call.
                    scCommand.Parameters.AddRange(aspParams)

                    'create dataset and fill
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dsData = New clsRalbetoDsGroup
                        ' Rows go into the dataset table named "Group". With another name, Fill
                        ' would add a separate table instead of filling the typed one.
                        sdaAdapter.Fill(dsData, "Group")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            'ignore thread aborts
            Throw

        Catch exError As Exception
            'show error
            Throw New ApplicationException("clsRalbetoDbGroup.GetDataSet: Error retrieving data from table ""Group"": " & exError.Message, exError)

        End Try

        ' This line is reached only after a successful fill. Every failure leaves through the
        ' Catch, so callers never get Nothing here.
        Return dsData
    End Function

    ''' <summary>
    ''' Gets a sorted clsRalbetoDsGroup dataset of all Group records, optionally with params.
    ''' </summary>
    ''' <returns>clsRalbetoDsGroup</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsGroup
        Dim dsData As clsRalbetoDsGroup

        'error handling
        Try
            'get sql
            Dim scParams As New List(Of String)
            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                scParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Same AND joining as GetDataSet; the WHERE must come before the ORDER BY appended
            ' next.
            If scParams.Count > 0 Then strSql &= " WHERE " & Join(scParams.ToArray, " AND ")
            ' The sort text is spliced into the SQL, so it is checked first. A rejected expression
            ' throws before the connection opens and is wrapped by the Catch below.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            'open database connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'create sql command
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15

                    ' Parameter objects become owned by this command's collection; pass fresh ones
                    ' per call.
                    scCommand.Parameters.AddRange(aspParams)

                    'create dataset and fill
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dsData = New clsRalbetoDsGroup
                        sdaAdapter.Fill(dsData, "Group")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            'ignore thread aborts
            Throw

        Catch exError As Exception
            'show error
            Throw New ApplicationException("clsRalbetoDbGroup.GetDataSet: Error retrieving data from table ""Group"": " & exError.Message, exError)

        End Try

        Return dsData
    End Function

    ''' <summary>
    ''' Gets a clsRalbetoDsGroup dataset of all Group records, optionally with params, using LIKE in WHERE clauses for string comparisons.
    ''' </summary>
    ''' <returns>clsRalbetoDsGroup</returns>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsGroup
        Dim dsData As clsRalbetoDsGroup

        'error handling
        Try
            'get sql
            Dim scParams As New List(Of String)
            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only String values get LIKE, so the caller puts any % or _ wildcards inside the
                ' value. For example, @GroupName = "Pump%" gives "[GroupName] LIKE @GroupName" and
                ' matches names starting with Pump. Values of any other type, including Boolean
                ' for GroupActive, are compared with "=".
                If TypeOf spParam.Value Is String Then
                    scParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    scParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' A LIKE filter and an "=" filter can mix in one WHERE; all must hold.
            If scParams.Count > 0 Then strSql &= " WHERE " & Join(scParams.ToArray, " AND ")

            'open database connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'create sql command
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15

                    scCommand.Parameters.AddRange(aspParams)

                    'create dataset and fill
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dsData = New clsRalbetoDsGroup
                        sdaAdapter.Fill(dsData, "Group")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            'ignore thread aborts
            Throw

        Catch exError As Exception
            'show error
            Throw New ApplicationException("clsRalbetoDbGroup.GetDataSet: Error retrieving data from table ""Group"": " & exError.Message, exError)

        End Try

        Return dsData
    End Function

    ''' <summary>
    ''' Gets a sorted clsRalbetoDsGroup dataset of all Group records, optionally with params, using LIKE in WHERE clauses for string comparisons.
    ''' </summary>
    ''' <returns>clsRalbetoDsGroup</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsGroup
        Dim dsData As clsRalbetoDsGroup

        'error handling
        Try
            'get sql
            Dim scParams As New List(Of String)
            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Same rule as GetDataSetLike: String values use LIKE with caller-supplied
                ' wildcards, other types use "=".
                If TypeOf spParam.Value Is String Then
                    scParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    scParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If scParams.Count > 0 Then strSql &= " WHERE " & Join(scParams.ToArray, " AND ")
            ' Checked by CheckOrderBy before any connection is opened.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            'open database connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'create sql command
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15

                    scCommand.Parameters.AddRange(aspParams)

                    'create dataset and fill
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dsData = New clsRalbetoDsGroup
                        sdaAdapter.Fill(dsData, "Group")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            'ignore thread aborts
            Throw

        Catch exError As Exception
            'show error
            Throw New ApplicationException("clsRalbetoDbGroup.GetDataSet: Error retrieving data from table ""Group"": " & exError.Message, exError)

        End Try

        Return dsData
    End Function

    ''' <summary>
    ''' Gets a clsRalbetoDsGroup dataset of a specific Group record.
    ''' </summary>
    ''' <param name="intGroupID">Primary key</param>
    ''' <returns>clsRalbetoDsGroup</returns>
    Friend Shared Function GetDataSet(ByVal intGroupID As Integer) As clsRalbetoDsGroup
        Dim dsData As clsRalbetoDsGroup

        'error handling
        Try
            'get sql
            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group] WHERE [GroupID] = @GroupID"

            'open database connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'create sql command
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15

                    ' AddWithValue infers SqlDbType.Int from the Integer argument. The name must
                    ' match the @GroupID placeholder in the SQL above.
                    scCommand.Parameters.AddWithValue("@GroupID", intGroupID)

                    'create dataset and fill
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dsData = New clsRalbetoDsGroup
                        sdaAdapter.Fill(dsData, "Group")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            'ignore thread aborts
            Throw

        Catch exError As Exception
            'show error
            Throw New ApplicationException("clsRalbetoDbGroup.GetDataSet: Error retrieving data from table ""Group"": " & exError.Message, exError)

        End Try

        Return dsData
    End Function

    ''' <summary>
    ''' Gets a sorted clsRalbetoDsGroup dataset of a specific Group record.
    ''' </summary>
    ''' <param name="intGroupID">Primary key</param>
    ''' <returns>clsRalbetoDsGroup</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intGroupID As Integer) As clsRalbetoDsGroup
        Dim dsData As clsRalbetoDsGroup

        'error handling
        Try
            'get sql
            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group] WHERE [GroupID] = @GroupID ORDER BY " & CheckOrderBy(strOrderBy)

            'open database connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'create sql command
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15

                    scCommand.Parameters.AddWithValue("@GroupID", intGroupID)

                    'create dataset and fill
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dsData = New clsRalbetoDsGroup
                        sdaAdapter.Fill(dsData, "Group")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            'ignore thread aborts
            Throw

        Catch exError As Exception
            'show error
            Throw New ApplicationException("clsRalbetoDbGroup.GetDataSet: Error retrieving data from table ""Group"": " & exError.Message, exError)

        End Try

        Return dsData
    End Function

    ''' <summary>
    ''' Gets a clsRalbetoDsGroup dataset of a specific Group record.
    ''' </summary>
    ''' <returns>clsRalbetoDsGroup</returns>
    Friend Shared Function GetRecord(ByVal intGroupID As Integer) As clsRalbetoDsGroup
        Dim dsData As clsRalbetoDsGroup

        'error handling
        Try
            'get sql
            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group] WHERE [GroupID] = @GroupID"

            'open database connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'create sql command
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15

                    ' Same key lookup as GetDataSet(intGroupID); an unknown key yields an empty
                    ' Group table, not an error.
                    scCommand.Parameters.AddWithValue("@GroupID", intGroupID)

                    'create dataset and fill
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dsData = New clsRalbetoDsGroup
                        sdaAdapter.Fill(dsData, "Group")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            'ignore thread aborts
            Throw

        Catch exError As Exception
            'show error
            Throw New ApplicationException("clsRalbetoDbGroup.GetRecord: Error retrieving data from table ""Group"": " & exError.Message, exError)

        End Try

        Return dsData
    End Function

    ''' <summary>
    ''' Gets a clsRalbetoDsGroup dataset of specific Group records, optionally with params.
    ''' </summary>
    ''' <returns>clsRalbetoDsGroup</returns>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsGroup
        Dim dsData As clsRalbetoDsGroup

        'error handling
        Try
            'get sql
            Dim scParams As New List(Of String)
            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Same name-to-column rule as GetDataSet: "@Column" filters [Column] with "=".
                scParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If scParams.Count > 0 Then strSql &= " WHERE " & Join(scParams.ToArray, " AND ")

            'open database connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'create sql command
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15

                    ' Parameter objects are attached to this command; reuse in another call needs
                    ' new instances.
                    scCommand.Parameters.AddRange(aspParams)

                    'create dataset and fill
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dsData = New clsRalbetoDsGroup
                        sdaAdapter.Fill(dsData, "Group")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            'ignore thread aborts
            Throw

        Catch exError As Exception
            'show error
            Throw New ApplicationException("clsRalbetoDbGroup.GetRecord: Error retrieving data from table ""Group"": " & exError.Message, exError)

        End Try

        Return dsData
    End Function

    ''' <summary>
    ''' Gets a clsRalbetoDsGroup dataset of specific Group records, optionally with params, using LIKE in WHERE clauses for string comparisons.
    ''' </summary>
    ''' <returns>clsRalbetoDsGroup</returns>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsGroup
        Dim dsData As clsRalbetoDsGroup

        'error handling
        Try
            'get sql
            Dim scParams As New List(Of String)
            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' String values use LIKE with caller-supplied wildcards; other types use "=".
                    scParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    scParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If scParams.Count > 0 Then strSql &= " WHERE " & Join(scParams.ToArray, " AND ")

            'open database connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'create sql command
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15

                    scCommand.Parameters.AddRange(aspParams)

                    'create dataset and fill
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        dsData = New clsRalbetoDsGroup
                        sdaAdapter.Fill(dsData, "Group")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            'ignore thread aborts
            Throw

        Catch exError As Exception
            'show error
            Throw New ApplicationException("clsRalbetoDbGroup.GetRecord: Error retrieving data from table ""Group"": " & exError.Message, exError)

        End Try

        Return dsData
    End Function

    ''' <summary>
    ''' Accepts a sort expression only if it consists of column names, brackets, commas and sort keywords.
    ''' </summary>
    ''' <returns>The unchanged sort expression.</returns>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' A null or empty expression leaves the rows unsorted. Otherwise the whole text may hold
        ' only column names, each with an optional ASC or DESC. For example, "[GroupName] DESC,
        ' GroupID" passes, while any text with a semicolon, quote, dash or parenthesis is
        ' rejected. The names are not checked against the table, so an unknown column is only
        ' caught by SQL Server when the query runs.
        If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If
        ' Callers append this text straight after ORDER BY, so the pattern above is the only check
        ' on it.
        Return OrderByTerm(strOrderBy)
    End Function

#End Region

    '----- table methods, get data row ---------------------------------------->>
#Region " table methods, get datarow "

    ''' <summary>
    ''' Gets a clsRalbetoDtGroup table of specific Group record.
    ''' </summary>
    ''' <param name="scConnection">Database connection to use.</param>
    ''' <returns>clsRalbetoDrGroup</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDrGroup
        ' Stays Nothing when the query returns no rows, so callers must test for Nothing.
        Dim drData As clsRalbetoDrGroup = Nothing

        'error handling
        Try
            'get sql
            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"

            'create sql command
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' This overload uses the caller's connection and never closes or disposes it.
                ' SqlDataAdapter.Fill opens a closed connection for the fill and closes it again;
                ' an already open connection is left open.
                scCommand.CommandTimeout = 15

                'create dataset and fill
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtData As New clsRalbetoDtGroup
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            ' The query has no WHERE or ORDER BY, and SQL Server then returns rows
                            ' in no guaranteed order, so which group comes first is not fixed.
                            drData = dtData.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            'ignore thread aborts
            Throw

        Catch exError As Exception
            'show error
            Throw New ApplicationException("clsRalbetoDbGroup.GetDataRow: Error retrieving data from table ""Group"": " & exError.Message, exError)

        End Try

        Return drData
    End Function

    ''' <summary>
    ''' Gets a clsRalbetoDtGroup table of specific Group record.
    ''' </summary>
    ''' <param name="scConnection">Database connection to use.</param>
    ''' <returns>clsRalbetoDrGroup</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrGroup
        Dim drData As clsRalbetoDrGroup = Nothing

        'error handling
        Try
            'get sql
            Dim scParams As New List(Of String)
            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Parameter names map to columns as in GetDataSet; a name without "@" throws
                ' inside the Try.
                scParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If scParams.Count > 0 Then strSql &= " WHERE " & Join(scParams.ToArray, " AND ")

            'create sql command
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                ' The caller's connection state is kept; Fill opens and closes it only if it was
                ' closed.
                scCommand.Parameters.AddRange(aspParams)

                'create dataset and fill
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtData As New clsRalbetoDtGroup
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            ' When several rows match the filters, only the first is kept. Without
                            ' ORDER BY, which one that is is not fixed.
                            drData = dtData.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            'ignore thread aborts
            Throw

        Catch exError As Exception
            'show error
            Throw New ApplicationException("clsRalbetoDbGroup.GetDataRow: Error retrieving data from table ""Group"": " & exError.Message, exError)

        End Try

        Return drData
    End Function

    ''' <summary>
    ''' Gets a clsRalbetoDtGroup table of specific Group record.
    ''' </summary>
    ''' <param name="scConnection">Database connection to use.</param>
    ''' <returns>clsRalbetoDrGroup</returns>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrGroup
        Dim drData As clsRalbetoDrGroup = Nothing

        'error handling
        Try
            'get sql
            Dim scParams As New List(Of String)
            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' String values use LIKE, so a value without wildcards compares the whole
                    ' string; other types use "=".
                    scParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    scParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If scParams.Count > 0 Then strSql &= " WHERE " & Join(scParams.ToArray, " AND ")

            'create sql command
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                'create dataset and fill
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtData As New clsRalbetoDtGroup
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            ' Only the first matching row is returned, and with LIKE several rows
                            ' can match easily.
                            drData = dtData.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            'ignore thread aborts
            Throw

        Catch exError As Exception
            'show error
            Throw New ApplicationException("clsRalbetoDbGroup.GetDataRow: Error retrieving data from table ""Group"": " & exError.Message, exError)

        End Try

        Return drData
    End Function

    ''' <summary>
    ''' Gets a clsRalbetoDtGroup table of specific Group record.
    ''' </summary>
    ''' <param name="scConnection">Database connection to use.</param>
    ''' <returns>clsRalbetoDrGroup</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intGroupID As Integer) As clsRalbetoDrGroup
        Dim drData As clsRalbetoDrGroup = Nothing

        'error handling
        Try
            'get sql
            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group] WHERE [GroupID] = @GroupID"

            'create sql command
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                ' Key lookup on the caller's connection; an unknown key leaves drData as Nothing.
                scCommand.Parameters.AddWithValue("@GroupID", intGroupID)

                'create dataset and fill
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtData As New clsRalbetoDtGroup
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            drData = dtData.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            'ignore thread aborts
            Throw

        Catch exError As Exception
            'show error
            Throw New ApplicationException("clsRalbetoDbGroup.GetDataRow: Error retrieving data from table ""Group"": " & exError.Message, exError)

        End Try

        Return drData
    End Function

#End Region

    '----- table methods, get datatable --------------------------------------->>
#Region " table methods, get datatable "

    ''' <summary>
    ''' Gets an unsorted clsRalbetoDtGroup datatable of all Group records.
    ''' </summary>
    ''' <returns>clsRalbetoDtGroup</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDtGroup
        Dim dtData As clsRalbetoDtGroup

        'error handling
        Try
            'get sql
            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"

            'create sql command
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' The connection is the caller's and stays open or closed as it was given.
                scCommand.CommandTimeout = 15

                'create datatable and fill
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtData = New clsRalbetoDtGroup
                    ' An empty table, not Nothing, is returned when [Group] has no rows.
                    sdaAdapter.Fill(dtData)
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            'ignore thread aborts
            Throw

        Catch exError As Exception
            'show error
            Throw New ApplicationException("clsRalbetoDbGroup.GetDataTable: Error retrieving data from table ""Group"": " & exError.Message, exError)

        End Try

        Return dtData
    End Function

    ''' <summary>
    ''' Gets a sorted clsRalbetoDtGroup datatable of all Group records.
    ''' </summary>
    ''' <returns>clsRalbetoDtGroup</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDtGroup
        Dim dtData As clsRalbetoDtGroup

        'error handling
        Try
            'get sql
            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group] ORDER BY " & CheckOrderBy(strOrderBy)

            'create sql command
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                'create datatable and fill
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtData = New clsRalbetoDtGroup
                    sdaAdapter.Fill(dtData)
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            'ignore thread aborts
            Throw

        Catch exError As Exception
            'show error
            Throw New ApplicationException("clsRalbetoDbGroup.GetDataTable: Error retrieving data from table ""Group"": " & exError.Message, exError)

        End Try

        Return dtData
    End Function

    ''' <summary>
    ''' Gets an unsorted clsRalbetoDtGroup datatable of Group records, optionally with params.
    ''' </summary>
    ''' <returns>clsRalbetoDtGroup</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtGroup
        Dim dtData As clsRalbetoDtGroup

        'error handling
        Try
            'get sql
            Dim scParams As New List(Of String)
            Dim strSql As String = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' "@Column" filters [Column] with "=", and all filters are joined with AND.
                scParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If scParams.Count > 0 Then strSql &= " WHERE " & Join(scParams.ToArray, " AND ")

            'create sql command
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                ' The parameters are attached to this command; use new SqlParameter objects on
                ' each call.
                scCommand.Parameters.AddRange(aspParams)

                'create datatable and fill
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtData = New clsRalbetoDtGroup
                    sdaAdapter.Fill(dtData)
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            'ignore thread aborts
            Throw

        Catch exError As Exception
            'show error
            Throw New ApplicationException("clsRalbetoDbGroup.GetDataTable: Error retrieving data from table ""Group"": " & exError.Message, exError)

        End Try

        Return dtData
    End Function

#End Region

End Class
