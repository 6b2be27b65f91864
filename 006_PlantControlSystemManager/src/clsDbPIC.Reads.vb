' Reads rows of the PIC table, always the two columns fldPICCode and fldPICName, into a new
' clsDtPIC table or clsDsPIC dataset on each call. The overloads differ only in filter and sort:
' no filter, an exact fldPICCode match, or a WHERE built from caller SqlParameters whose names
' double as column names, matched with '=' or, in the Like forms, with LIKE for String values.
' Every Sort form passes its sort text through SafeOrderBy while the SQL string is being built,
' before any connection opens. Each method opens and disposes its own connection from
' Connection.PcsConnectionString, so the methods share no state and can be called in any order.
' Failures other than a thread abort come back as an ApplicationException naming GetDataTable,
' GetDataSet or GetRecord, with the original as InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsDbPIC

    ''' <summary>
    ''' Checks a caller's sort text before it is joined into the SQL, because an ORDER BY list
    ''' cannot be sent as a parameter. Text that passes is returned exactly as given, and
    ''' Nothing leaves the rows unsorted.
    ''' </summary>
    Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
        ' Only a comma-separated list of column names, each optionally followed by ASC or DESC, is
        ' allowed. For example, "[fldPICName] DESC, fldPICCode" passes, while "fldPICName;", a
        ' further word or any text with a quote or a dash is refused. The empty string also passes
        ' and, like Nothing, leaves the rows unsorted.
        If strOrderBy IsNot Nothing AndAlso _
                Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' Every caller here invokes SafeOrderBy inside its own Try, so a refused sort text
            ' reaches that caller's general Catch and is wrapped once more in its 'Error
            ' retrieving data' ApplicationException, with this exception as the inner one.
            Throw New ApplicationException( _
                "Invalid sort expression: " & strOrderBy)
        End If
        ' The checked text goes through OrderByTerm, and that result, not strOrderBy itself, is
        ' what each Sort method places after ORDER BY.
        Return OrderByTerm(strOrderBy)
    End Function

#Region "GetDataTable (Overloads)"
    ''' <summary>
    ''' Reads every row of PIC with no filter and no ORDER BY into a new clsDtPIC, so the row order
    ''' is whatever the server returns.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable() As clsDtPIC
        Dim dtPIC As clsDtPIC
        ' dtPIC is assigned only inside the Using block, and every failure leaves through a Throw,
        ' so the Return below is reached only with a filled table.
        Try
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldPICCode], " & _
                    "[fldPICName] " & _
                "FROM [PIC]"

            ' Each call opens its own connection and disposes it on exit, so no connection is
            ' shared between these methods or between calls.
            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    ' The timeout is in seconds; a query that runs longer fails, and the Catch
                    ' below wraps the failure.
                    cmd.CommandTimeout = 30
                    Using da As New SqlDataAdapter(cmd)
                        dtPIC = New clsDtPIC
                        ' Fill matches result columns to the table's columns by name, so a renamed
                        ' column in the SELECT would be added as an extra column rather than
                        ' filling the existing one.
                        da.Fill(dtPIC)
                    End Using
                End Using
                ' Closes on the normal path; on the exception path the Using's Dispose closes the
                ' connection instead.
                cn.Close()
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so the general handler below does not turn it
            ' into an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped with the method name and the original kept as
            ' InnerException, so callers see one exception type. This includes the
            ' ApplicationException raised inside the Try for bad input.
            Throw New ApplicationException( _
                "clsDbPIC.GetDataTable: Error retrieving data " & _
                "from table ""PIC"": " & _
                ex.Message, ex)
        End Try 'Try ... Catch...

        Return dtPIC
    End Function

    ''' <summary>
    ''' Same query as GetDataTable(), plus an ORDER BY clause taken from SafeOrderBy.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtPIC
        Dim dtPIC As clsDtPIC
        Try
            ' The sort text is checked while strSQL is built, before the connection below is
            ' opened, so a refused expression never reaches the server.
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldPICCode], " & _
                    "[fldPICName] " & _
                "FROM [PIC] " & _
                "ORDER BY " & SafeOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    Using da As New SqlDataAdapter(cmd)
                        dtPIC = New clsDtPIC
                        da.Fill(dtPIC)
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message names GetDataTable even though the method is GetDataTableSort, so logs
            ' read the same for both; the inner exception holds the real cause.
            Throw New ApplicationException( _
                "clsDbPIC.GetDataTable: Error retrieving data " & _
                "from table ""PIC"": " & _
                ex.Message, ex)
        End Try 'Try ... Catch...

        Return dtPIC
    End Function

    Friend Overloads Shared Function GetDataTable( _
            ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDtPIC

        Dim dtPIC As clsDtPIC
        Try
            Dim strWhere As New List(Of String)
            Dim strSQL As String

            strSQL = _
                "SELECT " & _
                    "[fldPICCode], " & _
                    "[fldPICName] " & _
                "FROM [PIC]"

            ' Names are checked before anything runs, so one bad name stops the whole query
            ' instead of silently dropping that condition.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                        "Parameter: " & sp.ParameterName)

                ' Trim removes '@' from both ends of the name, and the result is bracketed as a
                ' column name, so the name must match a column of PIC or the server rejects the
                ' query.
                strWhere.Add( _
                    "[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            ' Conditions are joined only with AND, so every one must hold. An empty array leaves
            ' the plain SELECT.
            If strWhere.Count > 0 Then _
                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached, so their types, sizes
                    ' and values reach the server as set. The placeholders in the WHERE text line
                    ' up with them because both come from the same ParameterName.
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        dtPIC = New clsDtPIC
                        da.Fill(dtPIC)
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPIC.GetDataTable: Error retrieving data " & _
                "from table ""PIC"": " & _
                ex.Message, ex)
        End Try 'Try ... Catch...

        Return dtPIC
    End Function

    ''' <summary>
    ''' Combines the equality filter of GetDataTable(ParamArray) with the checked sort. ORDER BY is
    ''' appended after the WHERE clause, which is the clause order SQL requires.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDtPIC

        Dim dtPIC As clsDtPIC
        Try
            Dim strWhere As New List(Of String)
            Dim strSQL As String

            strSQL = _
                "SELECT " & _
                    "[fldPICCode], " & _
                    "[fldPICName] " & _
                "FROM [PIC]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                        "Parameter: " & sp.ParameterName)

                strWhere.Add( _
                    "[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            If strWhere.Count > 0 Then _
                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")

            ' ORDER BY is written even when no parameters were given, giving 'FROM [PIC] ORDER BY
            ' ...' in that case.
            strSQL += " ORDER BY " & SafeOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    ' Parameters are attached after the text is complete. The WHERE placeholders
                    ' and the collection both come from aspParams, so their counts always match.
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        dtPIC = New clsDtPIC
                        da.Fill(dtPIC)
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPIC.GetDataTable: Error retrieving data " & _
                "from table ""PIC"": " & _
                ex.Message, ex)
        End Try 'Try ... Catch...

        Return dtPIC
    End Function

    Friend Overloads Shared Function GetDataTableLike( _
            ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDtPIC

        Dim dtPIC As clsDtPIC
        Try
            Dim strWhere As New List(Of String)
            Dim strSQL As String

            strSQL = _
                "SELECT " & _
                    "[fldPICCode], " & _
                    "[fldPICName] " & _
                "FROM [PIC]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                        "Parameter: " & sp.ParameterName)

                ' The choice rests on the runtime type of Value: Nothing, DBNull and numbers all
                ' fall to '='. A String holding no wildcard still goes through LIKE and matches
                ' only that text.
                If TypeOf sp.Value Is String Then
                    strWhere.Add( _
                        "[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    ' Non-string values keep an exact comparison, because LIKE compares text.
                    strWhere.Add( _
                        "[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then _
                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        dtPIC = New clsDtPIC
                        da.Fill(dtPIC)
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPIC.GetDataTable: Error retrieving data " & _
                "from table ""PIC"": " & _
                ex.Message, ex)
        End Try 'Try ... Catch...

        Return dtPIC
    End Function

    Friend Overloads Shared Function GetDataTableLikeSort( _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDtPIC

        Dim dtPIC As clsDtPIC
        Try
            Dim strWhere As New List(Of String)
            Dim strSQL As String

            strSQL = _
                "SELECT " & _
                    "[fldPICCode], " & _
                    "[fldPICName] " & _
                "FROM [PIC]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                        "Parameter: " & sp.ParameterName)

                If TypeOf sp.Value Is String Then
                    strWhere.Add( _
                        "[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    strWhere.Add( _
                        "[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then _
                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")

            ' Unlike the filter values, the sort text is not a parameter; it reaches the SQL only
            ' after SafeOrderBy has accepted it.
            strSQL += " ORDER BY " & SafeOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        dtPIC = New clsDtPIC
                        da.Fill(dtPIC)
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPIC.GetDataTable: Error retrieving data " & _
                "from table ""PIC"": " & _
                ex.Message, ex)
        End Try 'Try ... Catch...

        Return dtPIC
    End Function

    ''' <summary>
    ''' Returns the rows whose fldPICCode equals strfldPICCode as a clsDtPIC. When no row matches,
    ''' the table is empty rather than Nothing, and no error is raised.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable _
    ( _
        ByVal strfldPICCode As String _
    ) As clsDtPIC
        Dim dtPIC As clsDtPIC
        Try
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldPICCode], " & _
                    "[fldPICName] " & _
                "FROM [PIC] " & _
                "WHERE " & _
                    "[fldPICCode] = @fldPICCode"

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    ' AddWithValue takes the parameter type from the .NET value, here NVarChar for
                    ' a String. Passing Nothing leaves Value unset; SqlClient then fails the query
                    ' for a parameter that was not supplied, and the Catch wraps that failure.
                    cmd.Parameters.AddWithValue("@fldPICCode", strfldPICCode)
                    Using da As New SqlDataAdapter(cmd)
                        dtPIC = New clsDtPIC
                        da.Fill(dtPIC)
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPIC.GetDataTable: Error retrieving data " & _
                "from table ""PIC"": " & _
                ex.Message, ex)
        End Try 'Try ... Catch...

        Return dtPIC
    End Function

    ''' <summary>
    ''' The sort text comes first and the code second. Both are Strings, so swapped arguments still
    ''' compile.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort _
    ( _
        ByVal strOrderBy As String, _
        ByVal strfldPICCode As String _
    ) As clsDtPIC
        Dim dtPIC As clsDtPIC
        Try
            ' The fixed WHERE comes before ORDER BY in one literal, and the trailing space after
            ' @fldPICCode keeps the two clauses apart.
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldPICCode], " & _
                    "[fldPICName] " & _
                "FROM [PIC] " & _
                "WHERE " & _
                    "[fldPICCode] = @fldPICCode " & _
                "ORDER BY " & SafeOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddWithValue("@fldPICCode", strfldPICCode)
                    Using da As New SqlDataAdapter(cmd)
                        dtPIC = New clsDtPIC
                        da.Fill(dtPIC)
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPIC.GetDataTable: Error retrieving data " & _
                "from table ""PIC"": " & _
                ex.Message, ex)
        End Try 'Try ... Catch...

        Return dtPIC
    End Function

#End Region ' GetDataTable (Overloads)

#Region "GetDataSet (Overloads)"
    ''' <summary>
    ''' Runs the same unfiltered query as GetDataTable(), but fills a new clsDsPIC instead of a bare
    ''' table.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet() As clsDsPIC
        Dim dsPIC As clsDsPIC
        Try
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldPICCode], " & _
                    "[fldPICName] " & _
                "FROM [PIC]"

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    Using da As New SqlDataAdapter(cmd)
                        dsPIC = New clsDsPIC
                        ' Rows go into the dataset's table named 'PIC'. If the dataset has no
                        ' table of that name, Fill creates one from the result schema.
                        da.Fill(dsPIC, "PIC")
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message names GetDataSet, which tells these failures apart from the
            ' table-returning overloads in logs.
            Throw New ApplicationException( _
                "clsDbPIC.GetDataSet: Error retrieving data " & _
                "from table ""PIC"": " & _
                ex.Message, ex)
        End Try 'Try ... Catch...

        Return dsPIC
    End Function

    ''' <summary>
    ''' Dataset counterpart of GetDataTableSort(String): the same checked ORDER BY, filled into
    ''' table 'PIC' of a new clsDsPIC.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsPIC
        Dim dsPIC As clsDsPIC
        Try
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldPICCode], " & _
                    "[fldPICName] " & _
                "FROM [PIC] " & _
                "ORDER BY " & SafeOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    Using da As New SqlDataAdapter(cmd)
                        dsPIC = New clsDsPIC
                        da.Fill(dsPIC, "PIC")
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPIC.GetDataSet: Error retrieving data " & _
                "from table ""PIC"": " & _
                ex.Message, ex)
        End Try 'Try ... Catch...

        Return dsPIC
    End Function

    Friend Overloads Shared Function GetDataSet( _
            ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDsPIC

        Dim dsPIC As clsDsPIC
        Try
            Dim strWhere As New List(Of String)
            Dim strSQL As String

            strSQL = _
                "SELECT " & _
                    "[fldPICCode], " & _
                    "[fldPICName] " & _
                "FROM [PIC]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                        "Parameter: " & sp.ParameterName)

                strWhere.Add( _
                    "[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            If strWhere.Count > 0 Then _
                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        dsPIC = New clsDsPIC
                        ' A filter that matches nothing returns the dataset with zero rows, not
                        ' Nothing.
                        da.Fill(dsPIC, "PIC")
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPIC.GetDataSet: Error retrieving data " & _
                "from table ""PIC"": " & _
                ex.Message, ex)
        End Try 'Try ... Catch...

        Return dsPIC
    End Function

    ''' <summary>
    ''' Dataset form of GetDataTableSort(String, ParamArray): the equality filter first, then the
    ''' checked ORDER BY, then one Fill into 'PIC'.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDsPIC

        Dim dsPIC As clsDsPIC
        Try
            Dim strWhere As New List(Of String)
            Dim strSQL As String

            strSQL = _
                "SELECT " & _
                    "[fldPICCode], " & _
                    "[fldPICName] " & _
                "FROM [PIC]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                        "Parameter: " & sp.ParameterName)

                strWhere.Add( _
                    "[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            If strWhere.Count > 0 Then _
                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")

            ' Appended after the WHERE loop, so the clauses stay in the order SELECT, FROM, WHERE,
            ' ORDER BY even when the loop adds nothing.
            strSQL += " ORDER BY " & SafeOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        dsPIC = New clsDsPIC
                        da.Fill(dsPIC, "PIC")
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPIC.GetDataSet: Error retrieving data " & _
                "from table ""PIC"": " & _
                ex.Message, ex)
        End Try 'Try ... Catch...

        Return dsPIC
    End Function

    ''' <summary>
    ''' Dataset form of GetDataTableLike: String values are matched with LIKE, and all other values
    ''' with '='.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLike( _
            ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDsPIC

        Dim dsPIC As clsDsPIC
        Try
            Dim strWhere As New List(Of String)
            Dim strSQL As String

            strSQL = _
                "SELECT " & _
                    "[fldPICCode], " & _
                    "[fldPICName] " & _
                "FROM [PIC]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                        "Parameter: " & sp.ParameterName)

                ' The test is TypeOf on Value, so a code passed as a String is matched with LIKE
                ' even when an exact match is meant, and any '%' or '_' inside it then acts as a
                ' wildcard.
                If TypeOf sp.Value Is String Then
                    strWhere.Add( _
                        "[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    strWhere.Add( _
                        "[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then _
                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        dsPIC = New clsDsPIC
                        da.Fill(dsPIC, "PIC")
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPIC.GetDataSet: Error retrieving data " & _
                "from table ""PIC"": " & _
                ex.Message, ex)
        End Try 'Try ... Catch...

        Return dsPIC
    End Function

    ''' <summary>
    ''' Dataset form of GetDataTableLikeSort, applying both the per-parameter LIKE or '=' filter and
    ''' the checked sort before one Fill into 'PIC'.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLikeSort( _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDsPIC

        Dim dsPIC As clsDsPIC
        Try
            Dim strWhere As New List(Of String)
            Dim strSQL As String

            strSQL = _
                "SELECT " & _
                    "[fldPICCode], " & _
                    "[fldPICName] " & _
                "FROM [PIC]"

            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                        "Parameter: " & sp.ParameterName)

                If TypeOf sp.Value Is String Then
                    strWhere.Add( _
                        "[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    strWhere.Add( _
                        "[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then _
                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")

            ' The sort is added after the filter has been fully built, so this string is complete
            ' before the connection opens.
            strSQL += " ORDER BY " & SafeOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        dsPIC = New clsDsPIC
                        da.Fill(dsPIC, "PIC")
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPIC.GetDataSet: Error retrieving data " & _
                "from table ""PIC"": " & _
                ex.Message, ex)
        End Try 'Try ... Catch...

        Return dsPIC
    End Function

    ''' <summary>
    ''' Exact match on fldPICCode, filled into 'PIC' of a new clsDsPIC. A missing code yields zero
    ''' rows, not an error.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet _
    ( _
        ByVal strfldPICCode As String _
    ) As clsDsPIC
        Dim dsPIC As clsDsPIC
        Try
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldPICCode], " & _
                    "[fldPICName] " & _
                "FROM [PIC] " & _
                "WHERE " & _
                    "[fldPICCode] = @fldPICCode"

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    ' The code is always sent as a parameter and never joined into the SQL text,
                    ' so any characters it holds are compared as data.
                    cmd.Parameters.AddWithValue("@fldPICCode", strfldPICCode)
                    Using da As New SqlDataAdapter(cmd)
                        dsPIC = New clsDsPIC
                        da.Fill(dsPIC, "PIC")
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPIC.GetDataSet: Error retrieving data " & _
                "from table ""PIC"": " & _
                ex.Message, ex)
        End Try 'Try ... Catch...

        Return dsPIC
    End Function

    ''' <summary>
    ''' Dataset form of GetDataTableSort(String, String), with the sort text first and the code
    ''' second.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort _
    ( _
        ByVal strOrderBy As String, _
        ByVal strfldPICCode As String _
    ) As clsDsPIC
        Dim dsPIC As clsDsPIC
        Try
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldPICCode], " & _
                    "[fldPICName] " & _
                "FROM [PIC] " & _
                "WHERE " & _
                    "[fldPICCode] = @fldPICCode " & _
                "ORDER BY " & SafeOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddWithValue("@fldPICCode", strfldPICCode)
                    Using da As New SqlDataAdapter(cmd)
                        dsPIC = New clsDsPIC
                        da.Fill(dsPIC, "PIC")
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPIC.GetDataSet: Error retrieving data " & _
                "from table ""PIC"": " & _
                ex.Message, ex)
        End Try 'Try ... Catch...

        Return dsPIC
    End Function

#End Region ' GetDataSet (Overloads)

#Region "GetRecord (Overloads)"
    ''' <summary>
    ''' Runs the same single-code query and fill as GetDataSet(String). Nothing here limits the
    ''' result to one row, so the 'PIC' table holds however many rows the table has for that code.
    ''' </summary>
    Friend Overloads Shared Function GetRecord _
    ( _
        ByVal strfldPICCode As String _
    ) As clsDsPIC
        Dim dsPIC As clsDsPIC
        Try
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldPICCode], " & _
                    "[fldPICName] " & _
                "FROM [PIC] " & _
                "WHERE " & _
                    "[fldPICCode] = @fldPICCode"

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddWithValue("@fldPICCode", strfldPICCode)
                    Using da As New SqlDataAdapter(cmd)
                        dsPIC = New clsDsPIC
                        da.Fill(dsPIC, "PIC")
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' This message carries the GetRecord name, the only difference from
            ' GetDataSet(String).
            Throw New ApplicationException( _
                "clsDbPIC.GetRecord: Error retrieving data " & _
                "from table ""PIC"": " & _
                ex.Message, ex)
        End Try 'Try ... Catch...

        Return dsPIC
    End Function

#End Region ' GetRecord (Overloads)

End Class 'clsDbPIC
