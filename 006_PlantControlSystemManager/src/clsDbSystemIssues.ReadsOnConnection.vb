Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbSystemIssues

#Region " Shared Methods "

#Region " GetDataRowLike() Methods "

    ''' <summary>
    ''' Returns one row filtered by the given parameters. Strings are pattern-matched and other
    ''' values must be equal. Returns Nothing when nothing matches.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrSystemIssues

        ' This stays Nothing when no row matches, so callers must test the result before using it.
        Dim drSystemIssues As clsDrSystemIssues = Nothing

        Try

            Dim strSQLCmd As String
            Dim aspParam As SqlParameter
            Dim lstParams As New List(Of String)

            ' Populate SQLCommand
            strSQLCmd = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues]"
            For Each aspParam In aspParams
                ' Each parameter name becomes a column name once its '@' is removed. For example,
                ' @fldSystemIssuesPriority with value 3 gives "[fldSystemIssuesPriority] =
                ' @fldSystemIssuesPriority", so every name must match a SystemIssues column. This
                ' throw sits inside the Try, so the caller gets this message wrapped again by the
                ' ApplicationException below.
                If (aspParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Only String values are compared with LIKE, and the caller supplies any
                ' wildcards. For example, "%pump%" on @fldSystemIssuesDescription matches any
                ' description containing "pump", while a string with no % or _ must match the
                ' whole value. Values of every other type, such as Int64 or Date, use "=".
                If (TypeOf (aspParam.Value) Is String) Then
                    lstParams.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstParams.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next aspParam
            ' With no parameters there is no WHERE clause and the whole table is read. Here that
            ' means the first row of the entire table is returned.
            If (lstParams.Count > 0) Then
                ' The conditions are joined with AND, so a row must satisfy every parameter.
                strSQLCmd &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' Connect to database and execute command
            Using cmdSelect As New SqlCommand(strSQLCmd, scConnection)

                ' Set timeout to 30 seconds (instead of default 15)
                cmdSelect.CommandTimeout = 30
                ' AddRange puts the caller's own SqlParameter objects into this command's
                ' collection. A SqlParameter can belong to only one SqlParameterCollection, so
                ' passing the same parameter objects to a second call fails. Build new ones for
                ' each call.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Retrieve data as a table (should be just one row if found)
                Using daSystemIssues As New SqlDataAdapter(cmdSelect)
                    Using dtSystemIssues As New clsDtSystemIssues
                        daSystemIssues.Fill(dtSystemIssues)

                        ' If there is a row, copy it out to drSystemIssues
                        If (dtSystemIssues.Rows.Count > 0) Then
                            ' Only the first row is returned. The query has no ORDER BY, so when
                            ' several rows match, which one comes first is not fixed. The cast
                            ' relies on clsDtSystemIssues producing clsDrSystemIssues rows; if it
                            ' does not, the failure reaches the caller as an ApplicationException.
                            drSystemIssues = CType(dtSystemIssues.Rows(0), clsDrSystemIssues)
                        End If
                    End Using
                End Using
            End Using

            ' Catch any ADO related errors
        Catch ex As System.Threading.ThreadAbortException
            ' This exception gets raised when Response.End() gets called - the try..catch intercepts the thread
            ' being aborted, so re-raise it
            Throw

        Catch ex As Exception
            ' Every failure ends up here: a bad parameter name, an SQL error, a timeout after 30
            ' seconds, or a failed cast. The original exception is kept as InnerException and its
            ' message is appended to this one.
            Throw New ApplicationException("clsDbSystemIssues.GetDataRow: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
        End Try

        ' Return row data if any was found, or Nothing if no record was matched
        Return drSystemIssues

    End Function

#End Region

#Region " GetDataRow() Methods "

    ''' <summary>
    ''' Looks up rows by exact fldSystemIssuesID and returns the first one, or Nothing when none
    ''' matches.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngfldSystemIssuesID As Int64) As clsDrSystemIssues

        Dim drSystemIssues As clsDrSystemIssues = Nothing

        Try

            Dim strSQLCmd As String

            ' Populate SQLCommand
            strSQLCmd = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues] WHERE [fldSystemIssuesID] = @fldSystemIssuesID"

            ' Connect to database and execute command
            Using cmdSelect As New SqlCommand(strSQLCmd, scConnection)

                ' Set timeout to 30 seconds (instead of default 15)
                cmdSelect.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET type, so the Int64 is sent as
                ' bigint.
                cmdSelect.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)

                ' Retrieve data as a table (should be just one row if found)
                Using daSystemIssues As New SqlDataAdapter(cmdSelect)
                    Using dtSystemIssues As New clsDtSystemIssues
                        daSystemIssues.Fill(dtSystemIssues)

                        ' If there is a row, copy it out to drSystemIssues
                        If (dtSystemIssues.Rows.Count > 0) Then
                            drSystemIssues = CType(dtSystemIssues.Rows(0), clsDrSystemIssues)
                        End If
                    End Using
                End Using
            End Using

            ' Catch any ADO related errors
        Catch ex As System.Threading.ThreadAbortException
            ' This exception gets raised when Response.End() gets called - the try..catch intercepts the thread
            ' being aborted, so re-raise it
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataRow: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
        End Try

        ' Return row data if any was found, or Nothing if no record was matched
        Return drSystemIssues

    End Function

#End Region

#Region " GetDataTable() Methods "

    ''' <summary>
    ''' Reads the whole table with no filter and no ORDER BY, so row order is whatever SQL Server
    ''' returns.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtSystemIssues

        ' This has no initial value. It is safe because the only path to Return goes through the
        ' assignment below.
        Dim dtSystemIssues As clsDtSystemIssues

        Try

            Dim strSQLCmd As String

            ' Populate SQLCommand
            strSQLCmd = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues]"

            ' Connect to database and execute command
            Using cmdSelect As New SqlCommand(strSQLCmd, scConnection)

                ' Set timeout to 30 seconds (instead of default 15)
                cmdSelect.CommandTimeout = 30

                ' Retrieve data as a table
                Using daSystemIssues As New SqlDataAdapter(cmdSelect)
                    ' The table is created and filled inside the Try. Every Catch rethrows, so the
                    ' Return below only runs after Fill has succeeded. The table is not disposed
                    ' here; the caller owns it.
                    dtSystemIssues = New clsDtSystemIssues
                    daSystemIssues.Fill(dtSystemIssues)
                End Using
            End Using

            ' Catch any ADO related errors
        Catch ex As System.Threading.ThreadAbortException
            ' This exception gets raised when Response.End() gets called - the try..catch intercepts the thread
            ' being aborted, so re-raise it
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataTable: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
        End Try

        ' Return the matched data as a table object
        Return dtSystemIssues

    End Function

    ''' <summary>
    ''' strOrderBy is pasted into the SQL text. CheckOrderBy throws unless it is a plain list of
    ''' column names, and that throw happens inside the Try, so it arrives wrapped in an
    ''' ApplicationException. A Nothing or empty value leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtSystemIssues

        Dim dtSystemIssues As clsDtSystemIssues

        Try

            Dim strSQLCmd As String

            ' Populate SQLCommand
            strSQLCmd = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues] ORDER BY " & CheckOrderBy(strOrderBy)

            ' Connect to database and execute command
            Using cmdSelect As New SqlCommand(strSQLCmd, scConnection)

                ' Set timeout to 30 seconds (instead of default 15)
                cmdSelect.CommandTimeout = 30

                ' Retrieve data as a table
                Using daSystemIssues As New SqlDataAdapter(cmdSelect)
                    dtSystemIssues = New clsDtSystemIssues
                    daSystemIssues.Fill(dtSystemIssues)
                End Using
            End Using

            ' Catch any ADO related errors
        Catch ex As System.Threading.ThreadAbortException
            ' This exception gets raised when Response.End() gets called - the try..catch intercepts the thread
            ' being aborted, so re-raise it
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataTable: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
        End Try

        ' Return the matched data as a table object
        Return dtSystemIssues

    End Function

    ''' <summary>
    ''' This is the exact-match version: strings are compared with "=", so % and _ in a value are
    ''' taken literally. A call with no parameters binds to GetDataTable(scConnection), and both
    ''' produce the same unfiltered query.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtSystemIssues

        Dim dtSystemIssues As clsDtSystemIssues

        Try

            Dim strSQLCmd As String
            Dim aspParam As SqlParameter
            Dim lstParams As New List(Of String)

            ' Populate SQLCommand
            strSQLCmd = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues]"
            For Each aspParam In aspParams
                If (aspParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                lstParams.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next aspParam
            If (lstParams.Count > 0) Then
                strSQLCmd &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' Connect to database and execute command
            Using cmdSelect As New SqlCommand(strSQLCmd, scConnection)

                ' Set timeout to 30 seconds (instead of default 15)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                ' Retrieve data as a table
                Using daSystemIssues As New SqlDataAdapter(cmdSelect)
                    dtSystemIssues = New clsDtSystemIssues
                    daSystemIssues.Fill(dtSystemIssues)
                End Using
            End Using

            ' Catch any ADO related errors
        Catch ex As System.Threading.ThreadAbortException
            ' This exception gets raised when Response.End() gets called - the try..catch intercepts the thread
            ' being aborted, so re-raise it
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataTable: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
        End Try

        ' Return the matched data as a table object
        Return dtSystemIssues

    End Function

    ''' <summary>
    ''' strOrderBy comes first because a ParamArray must be the last parameter. The Sort overloads
    ''' keep this same order throughout.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtSystemIssues

        Dim dtSystemIssues As clsDtSystemIssues

        Try

            Dim strSQLCmd As String
            Dim aspParam As SqlParameter
            Dim lstParams As New List(Of String)

            ' Populate SQLCommand
            strSQLCmd = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues]"
            For Each aspParam In aspParams
                If (aspParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                lstParams.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next aspParam
            If (lstParams.Count > 0) Then
                strSQLCmd &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If
            ' ORDER BY must follow WHERE, so it is appended only after the filter has been built.
            strSQLCmd &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Connect to database and execute command
            Using cmdSelect As New SqlCommand(strSQLCmd, scConnection)

                ' Set timeout to 30 seconds (instead of default 15)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                ' Retrieve data as a table
                Using daSystemIssues As New SqlDataAdapter(cmdSelect)
                    dtSystemIssues = New clsDtSystemIssues
                    daSystemIssues.Fill(dtSystemIssues)
                End Using
            End Using

            ' Catch any ADO related errors
        Catch ex As System.Threading.ThreadAbortException
            ' This exception gets raised when Response.End() gets called - the try..catch intercepts the thread
            ' being aborted, so re-raise it
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataTable: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
        End Try

        ' Return the matched data as a table object
        Return dtSystemIssues

    End Function

#End Region

#Region " GetDataTableLike() Methods "

    ''' <summary>
    ''' Same filtering as GetDataRowLike, but every matching row is returned in a table.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtSystemIssues

        Dim dtSystemIssues As clsDtSystemIssues

        Try

            Dim strSQLCmd As String
            Dim aspParam As SqlParameter
            Dim lstParams As New List(Of String)

            ' Populate SQLCommand
            strSQLCmd = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues]"
            For Each aspParam In aspParams
                If (aspParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If (TypeOf (aspParam.Value) Is String) Then
                    lstParams.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstParams.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next aspParam
            If (lstParams.Count > 0) Then
                strSQLCmd &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' Connect to database and execute command
            Using cmdSelect As New SqlCommand(strSQLCmd, scConnection)

                ' Set timeout to 30 seconds (instead of default 15)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                ' Retrieve data as a table
                Using daSystemIssues As New SqlDataAdapter(cmdSelect)
                    dtSystemIssues = New clsDtSystemIssues
                    daSystemIssues.Fill(dtSystemIssues)
                End Using
            End Using

            ' Catch any ADO related errors
        Catch ex As System.Threading.ThreadAbortException
            ' This exception gets raised when Response.End() gets called - the try..catch intercepts the thread
            ' being aborted, so re-raise it
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataTable: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
        End Try

        ' Return the matched data as a table object
        Return dtSystemIssues

    End Function

    ''' <summary>
    ''' Pattern-matching filter plus a checked ORDER BY. With no parameters, this returns the whole
    ''' table sorted.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtSystemIssues

        Dim dtSystemIssues As clsDtSystemIssues

        Try

            Dim strSQLCmd As String
            Dim aspParam As SqlParameter
            Dim lstParams As New List(Of String)

            ' Populate SQLCommand
            strSQLCmd = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues]"
            For Each aspParam In aspParams
                If (aspParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If (TypeOf (aspParam.Value) Is String) Then
                    lstParams.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstParams.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next aspParam
            If (lstParams.Count > 0) Then
                strSQLCmd &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If
            strSQLCmd &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Connect to database and execute command
            Using cmdSelect As New SqlCommand(strSQLCmd, scConnection)

                ' Set timeout to 30 seconds (instead of default 15)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                ' Retrieve data as a table
                Using daSystemIssues As New SqlDataAdapter(cmdSelect)
                    dtSystemIssues = New clsDtSystemIssues
                    daSystemIssues.Fill(dtSystemIssues)
                End Using
            End Using

            ' Catch any ADO related errors
        Catch ex As System.Threading.ThreadAbortException
            ' This exception gets raised when Response.End() gets called - the try..catch intercepts the thread
            ' being aborted, so re-raise it
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataTable: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
        End Try

        ' Return the matched data as a table object
        Return dtSystemIssues

    End Function

#End Region

#Region " GetDataTable() - By Parentkey Methods "

    ''' <summary>
    ''' Uses the same ID filter as GetDataRow, but returns every matching row in a table instead of
    ''' only the first.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal lngfldSystemIssuesID As Int64) As clsDtSystemIssues

        Dim dtSystemIssues As clsDtSystemIssues

        Try

            Dim strSQLCmd As String

            ' Populate SQLCommand
            strSQLCmd = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues] WHERE [fldSystemIssuesID] = @fldSystemIssuesID"

            ' Connect to database and execute command
            Using cmdSelect As New SqlCommand(strSQLCmd, scConnection)

                ' Set timeout to 30 seconds (instead of default 15)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)

                ' Retrieve data as a table
                Using daSystemIssues As New SqlDataAdapter(cmdSelect)
                    dtSystemIssues = New clsDtSystemIssues
                    daSystemIssues.Fill(dtSystemIssues)
                End Using
            End Using

            ' Catch any ADO related errors
        Catch ex As System.Threading.ThreadAbortException
            ' This exception gets raised when Response.End() gets called - the try..catch intercepts the thread
            ' being aborted, so re-raise it
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataTable: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
        End Try

        ' Return the matched data as a table object
        Return dtSystemIssues

    End Function

    ''' <summary>
    ''' Same ID filter, with matching rows sorted by the checked order text.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldSystemIssuesID As Int64) As clsDtSystemIssues

        Dim dtSystemIssues As clsDtSystemIssues

        Try

            Dim strSQLCmd As String

            ' Populate SQLCommand
            strSQLCmd = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues] WHERE [fldSystemIssuesID] = @fldSystemIssuesID ORDER BY " & CheckOrderBy(strOrderBy)

            ' Connect to database and execute command
            Using cmdSelect As New SqlCommand(strSQLCmd, scConnection)

                ' Set timeout to 30 seconds (instead of default 15)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)

                ' Retrieve data as a table
                Using daSystemIssues As New SqlDataAdapter(cmdSelect)
                    dtSystemIssues = New clsDtSystemIssues
                    daSystemIssues.Fill(dtSystemIssues)
                End Using
            End Using

            ' Catch any ADO related errors
        Catch ex As System.Threading.ThreadAbortException
            ' This exception gets raised when Response.End() gets called - the try..catch intercepts the thread
            ' being aborted, so re-raise it
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataTable: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
        End Try

        ' Return the matched data as a table object
        Return dtSystemIssues

    End Function

#End Region

#Region " GetDataSet() Methods "

    ''' <summary>
    ''' Data set version of the unfiltered read.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsSystemIssues

        Dim dsSystemIssues As clsDsSystemIssues

        Try

            Dim strSQLCmd As String

            ' Populate SQLCommand
            strSQLCmd = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues]"

            ' Connect to database and execute command
            Using cmdSelect As New SqlCommand(strSQLCmd, scConnection)

                ' Set timeout to 30 seconds (instead of default 15)
                cmdSelect.CommandTimeout = 30

                ' Retrieve data as a dataset
                Using daSystemIssues As New SqlDataAdapter(cmdSelect)
                    dsSystemIssues = New clsDsSystemIssues
                    ' Rows go into the data set's table named "SystemIssues". If the data set has
                    ' no table of that name, the adapter adds a plain one, so this name must match
                    ' the table defined in clsDsSystemIssues.
                    daSystemIssues.Fill(dsSystemIssues, "SystemIssues")
                End Using
            End Using

            ' Catch any ADO related errors
        Catch ex As System.Threading.ThreadAbortException
            ' This exception gets raised when Response.End() gets called - the try..catch intercepts the thread
            ' being aborted, so re-raise it
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataSet: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
        End Try

        ' Return the matched data as a dataset object
        Return dsSystemIssues

    End Function

    ''' <summary>
    ''' Unfiltered data set read, sorted by the checked order text.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsSystemIssues

        Dim dsSystemIssues As clsDsSystemIssues

        Try

            Dim strSQLCmd As String

            ' Populate SQLCommand
            strSQLCmd = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues] ORDER BY " & CheckOrderBy(strOrderBy)

            ' Connect to database and execute command
            Using cmdSelect As New SqlCommand(strSQLCmd, scConnection)

                ' Set timeout to 30 seconds (instead of default 15)
                cmdSelect.CommandTimeout = 30

                ' Retrieve data as a dataset
                Using daSystemIssues As New SqlDataAdapter(cmdSelect)
                    dsSystemIssues = New clsDsSystemIssues
                    daSystemIssues.Fill(dsSystemIssues, "SystemIssues")
                End Using
            End Using

            ' Catch any ADO related errors
        Catch ex As System.Threading.ThreadAbortException
            ' This exception gets raised when Response.End() gets called - the try..catch intercepts the thread
            ' being aborted, so re-raise it
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataSet: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
        End Try

        ' Return the matched data as a dataset object
        Return dsSystemIssues

    End Function

    ''' <summary>
    ''' Exact-match filter returning a data set. Strings are compared with "=", unlike
    ''' GetDataSetLike.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsSystemIssues

        Dim dsSystemIssues As clsDsSystemIssues

        Try

            Dim strSQLCmd As String
            Dim aspParam As SqlParameter
            Dim lstParams As New List(Of String)

            ' Populate SQLCommand
            strSQLCmd = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues]"
            For Each aspParam In aspParams
                If (aspParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                lstParams.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next aspParam
            If (lstParams.Count > 0) Then
                strSQLCmd &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' Connect to database and execute command
            Using cmdSelect As New SqlCommand(strSQLCmd, scConnection)

                ' Set timeout to 30 seconds (instead of default 15)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                ' Retrieve data as a dataset
                Using daSystemIssues As New SqlDataAdapter(cmdSelect)
                    dsSystemIssues = New clsDsSystemIssues
                    daSystemIssues.Fill(dsSystemIssues, "SystemIssues")
                End Using
            End Using

            ' Catch any ADO related errors
        Catch ex As System.Threading.ThreadAbortException
            ' This exception gets raised when Response.End() gets called - the try..catch intercepts the thread
            ' being aborted, so re-raise it
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataSet: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
        End Try

        ' Return the matched data as a dataset object
        Return dsSystemIssues

    End Function

    ''' <summary>
    ''' Exact-match filter plus a checked ORDER BY, returning a data set.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsSystemIssues

        Dim dsSystemIssues As clsDsSystemIssues

        Try

            Dim strSQLCmd As String
            Dim aspParam As SqlParameter
            Dim lstParams As New List(Of String)

            ' Populate SQLCommand
            strSQLCmd = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues]"
            For Each aspParam In aspParams
                If (aspParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                lstParams.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next aspParam
            If (lstParams.Count > 0) Then
                strSQLCmd &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If
            strSQLCmd &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Connect to database and execute command
            Using cmdSelect As New SqlCommand(strSQLCmd, scConnection)

                ' Set timeout to 30 seconds (instead of default 15)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                ' Retrieve data as a dataset
                Using daSystemIssues As New SqlDataAdapter(cmdSelect)
                    dsSystemIssues = New clsDsSystemIssues
                    daSystemIssues.Fill(dsSystemIssues, "SystemIssues")
                End Using
            End Using

            ' Catch any ADO related errors
        Catch ex As System.Threading.ThreadAbortException
            ' This exception gets raised when Response.End() gets called - the try..catch intercepts the thread
            ' being aborted, so re-raise it
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataSet: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
        End Try

        ' Return the matched data as a dataset object
        Return dsSystemIssues

    End Function

#End Region

#Region " GetDataSetLike() Methods "

    ''' <summary>
    ''' Pattern-matching filter returning a data set. As elsewhere, only String values use LIKE.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsSystemIssues

        Dim dsSystemIssues As clsDsSystemIssues

        Try

            Dim strSQLCmd As String
            Dim aspParam As SqlParameter
            Dim lstParams As New List(Of String)

            ' Populate SQLCommand
            strSQLCmd = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues]"
            For Each aspParam In aspParams
                If (aspParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If (TypeOf (aspParam.Value) Is String) Then
                    lstParams.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstParams.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next aspParam
            If (lstParams.Count > 0) Then
                strSQLCmd &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' Connect to database and execute command
            Using cmdSelect As New SqlCommand(strSQLCmd, scConnection)

                ' Set timeout to 30 seconds (instead of default 15)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                ' Retrieve data as a dataset
                Using daSystemIssues As New SqlDataAdapter(cmdSelect)
                    dsSystemIssues = New clsDsSystemIssues
                    daSystemIssues.Fill(dsSystemIssues, "SystemIssues")
                End Using
            End Using

            ' Catch any ADO related errors
        Catch ex As System.Threading.ThreadAbortException
            ' This exception gets raised when Response.End() gets called - the try..catch intercepts the thread
            ' being aborted, so re-raise it
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataSet: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
        End Try

        ' Return the matched data as a dataset object
        Return dsSystemIssues

    End Function

#End Region

#End Region

End Class
