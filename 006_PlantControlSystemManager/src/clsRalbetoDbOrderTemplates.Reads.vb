' Reads the four columns of the OrderTemplates table into typed tables, typed datasets or a single
' typed row. Each method builds one SELECT, runs it through a SqlDataAdapter and returns the
' filled object. Filters arrive either as an OrderTemplateID integer or as SqlParameter objects
' whose names double as column names; these become a WHERE clause joined with AND. Any sort text
' from the caller passes through SafeOrderBy before it reaches ORDER BY. Each method opens and
' disposes its own connection from the shared connection string, except GetDataRow, which uses the
' connection it is given, and failures other than a thread abort come back wrapped in
' ApplicationException with the original error as inner exception.
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsRalbetoDbOrderTemplates

#Region " clsRalbetoDbOrderTemplates Retrieval "
    ''' <summary>
    ''' Checks a caller-supplied sort expression before it is appended to ORDER BY, and returns the
    ''' input unchanged when every comma-separated term is one of the four OrderTemplates columns,
    ''' optionally followed by ASC or DESC. Null or empty input leaves the rows unsorted.
    ''' Example: "OrderTemplateDescription desc, [CompanyID]" passes, but "CompanyID DESC NULLS"
    ''' (three words) and "Name" (unknown column) throw.
    ''' </summary>
    Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
        ' ORDER BY (SELECT NULL) sorts by a constant, so the server imposes no particular order;
        ' it lets every caller append " ORDER BY " unconditionally.
        If String.IsNullOrEmpty(strOrderBy) Then Return "(SELECT NULL)"

        ' The names are upper case and are compared against the upper-cased first word of each
        ' term, so matching ignores case: "companyid" and "CompanyID" both pass.
        Dim lstColumns As New List(Of String)(New String() {"ORDERTEMPLATEID", "ORDERTEMPLATEACTIVE", "ORDERTEMPLATEDESCRIPTION", "COMPANYID"})

        ' Each comma-separated term is checked on its own. An empty term, as from a trailing comma
        ' in "CompanyID," or a leading one in ",CompanyID", has no words and fails the length test
        ' below.
        For Each strPart As String In strOrderBy.Split(","c)
            ' Spaces and tabs separate words and runs of them collapse, so "CompanyID   DESC"
            ' gives two words. A string of only spaces is not empty above, so it reaches here,
            ' yields zero words and throws.
            Dim astrWords() As String = strPart.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' Three rules per term: one or two words, a known column after square brackets are
            ' stripped from both ends, and if present a second word of ASC or DESC in any case.
            ' Tracing "[OrderTemplateID] asc": the words are "[OrderTemplateID]" and "asc",
            ' trimming and upper-casing give "ORDERTEMPLATEID" and "ASC", so the term passes.
            If astrWords.Length < 1 OrElse astrWords.Length > 2 _
                OrElse Not lstColumns.Contains(astrWords(0).Trim("["c, "]"c).ToUpperInvariant()) _
                OrElse (astrWords.Length = 2 AndAlso astrWords(1).ToUpperInvariant() <> "ASC" AndAlso astrWords(1).ToUpperInvariant() <> "DESC") Then
                ' The message carries the whole expression, not just the failing term. Every
                ' caller invokes this inside its own Try, so the exception reaches callers wrapped
                ' again in that method's ApplicationException.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
        Next

        ' The returned text is the caller's own, with its casing, brackets and spacing kept;
        ' nothing is normalized.
        Return strOrderBy
    End Function

    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtOrderTemplates
        Try

            Dim strSelect As String
            Dim lstArgs As New List(Of String)()

            ' The four columns are named explicitly, so the adapter can map them by name onto the
            ' typed table's columns.
            strSelect = _
                "SELECT [OrderTemplateID]," & _
                " [OrderTemplateActive]," & _
                " [OrderTemplateDescription]," & _
                " [CompanyID] FROM [OrderTemplates]"

            ' now, append arguments, if passed as aspParams
            For Each spParam As SqlParameter In aspParams
                ' This check runs before any connection is opened, so a badly named parameter
                ' costs no round trip; its exception is caught below and wrapped like any other.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    ' Trim removes every '@' from both ends, so "@CompanyID" yields the column
                    ' [CompanyID] while the placeholder keeps its '@'. The column comes from the
                    ' parameter name, so each parameter must be named after a column. The code
                    ' adds no % or _ wildcards; a string value must carry its own.
                    lstArgs.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, DBNull included, use =. Under SQL's default null
                    ' handling, a comparison with NULL is never true, so such a parameter matches
                    ' no rows.
                    lstArgs.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' WHERE is added only when at least one parameter arrived; with none, every row of the
            ' table is read.
            If lstArgs.Count > 0 Then
                strSelect &= " WHERE " & Join(lstArgs.ToArray(), " AND ")
            End If

            ' ORDER BY must follow the WHERE clause, so the sort is appended last. An invalid sort
            ' throws here, still before the connection opens.
            strSelect = strSelect & " ORDER BY " & SafeOrderBy(strOrderBy)

            ' The Using blocks dispose the adapter, command and connection in reverse order, even
            ' when Fill throws.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelect, scConnection)
                    ' Fifteen seconds, half the SqlCommand default of 30; a timeout surfaces as a
                    ' SqlException and is wrapped below.
                    scCommand.CommandTimeout = 15
                    ' These are the same SqlParameter objects the WHERE text was built from, so
                    ' each placeholder in the text finds its value by name.
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        ' The result is assigned through the function name. If Fill throws, the
                        ' Catch raises an exception instead, so no partly filled table reaches the
                        ' caller.
                        GetDataTableLikeSort = New clsRalbetoDtOrderTemplates()
                        daAdapter.Fill(GetDataTableLikeSort)
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown unwrapped, so the abort stays visible as an abort
            ' rather than becoming an ApplicationException.
            Throw

        Catch Ex As Exception
            ' The wrapper keeps the original as InnerException and repeats its message, so an
            ' invalid sort or parameter name also shows in the outer text.
            Throw New ApplicationException( _
                "clsRalbetoDbOrderTemplates.GetDataTable: Error retrieving data from table ""OrderTemplates"": " & Ex.Message, Ex)

        End Try
    End Function

    ''' <summary>
    ''' Returns a typed table of rows whose OrderTemplateID equals the argument. No match gives an
    ''' empty table, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal intOrderTemplateID As Int32) As clsRalbetoDtOrderTemplates
        Try

            Dim strSelect As String

            strSelect = _
                    "SELECT [OrderTemplateID]," & _
                    " [OrderTemplateActive]," & _
                    " [OrderTemplateDescription]," & _
                    " [CompanyID] FROM [OrderTemplates]" & _
                    " WHERE [OrderTemplateID] = @OrderTemplateID"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 15
                    ' AddWithValue infers the SQL type from the Int32 argument, so the value is
                    ' sent as an int.
                    scCommand.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        GetDataTable = New clsRalbetoDtOrderTemplates()
                        daAdapter.Fill(GetDataTable)
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbOrderTemplates.GetDataTable: Error retrieving data from table ""OrderTemplates"": " & Ex.Message, Ex)

        End Try
    End Function


    ''' <summary>
    ''' Applies the same ID filter as GetDataTable(Int32) with the vetted sort appended. The sort is
    ''' checked while the string is built, before the connection opens.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intOrderTemplateID As Int32) As clsRalbetoDtOrderTemplates
        Try

            Dim strSelect As String

            strSelect = _
                    "SELECT [OrderTemplateID]," & _
                    " [OrderTemplateActive]," & _
                    " [OrderTemplateDescription]," & _
                    " [CompanyID] FROM [OrderTemplates]" & _
                    " WHERE [OrderTemplateID] = @OrderTemplateID" & _
                    " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        GetDataTableSort = New clsRalbetoDtOrderTemplates()
                        daAdapter.Fill(GetDataTableSort)
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbOrderTemplates.GetDataTable: Error retrieving data from table ""OrderTemplates"": " & Ex.Message, Ex)

        End Try
    End Function


#Region " GetDataSet "

    ''' <summary>
    ''' Reads the whole table, with no filter and no sort, into a typed dataset.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsRalbetoDsOrderTemplates
        Try

            Dim strSelect As String

            strSelect = _
                    "SELECT [OrderTemplateID]," & _
                    " [OrderTemplateActive]," & _
                    " [OrderTemplateDescription]," & _
                    " [CompanyID] FROM [OrderTemplates]"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 15

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        GetDataSet = New clsRalbetoDsOrderTemplates()
                        ' Because "OrderTemplates" is passed, the adapter fills the dataset table
                        ' of that name and adds one if none exists. The typed dataset's own table
                        ' is therefore populated only when its name matches.
                        daAdapter.Fill(GetDataSet, "OrderTemplates")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbOrderTemplates.GetDataSet: Error retrieving data from table ""OrderTemplates"": " & Ex.Message, Ex)

        End Try
    End Function


    ''' <summary>
    ''' Reads the whole table sorted by the vetted expression. A null or empty sort gives the same
    ''' rows as GetDataSet().
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsOrderTemplates
        Try

            Dim strSelect As String

            strSelect = _
                    "SELECT [OrderTemplateID]," & _
                    " [OrderTemplateActive]," & _
                    " [OrderTemplateDescription]," & _
                    " [CompanyID] FROM [OrderTemplates]" & _
                    " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 15

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsRalbetoDsOrderTemplates()
                        daAdapter.Fill(GetDataSetSort, "OrderTemplates")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbOrderTemplates.GetDataSet: Error retrieving data from table ""OrderTemplates"": " & Ex.Message, Ex)

        End Try
    End Function


    ''' <summary>
    ''' Uses = for every parameter whatever its value type, unlike the Like variants, so a string
    ''' value such as "Mix%" matches only text equal to it, percent sign included. A call with no
    ''' arguments binds to GetDataSet() instead, though both return the whole table. An Int32
    ''' argument selects GetDataSet(Int32), since an integer does not convert to SqlParameter.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrderTemplates
        Try

            Dim strSelect As String
            Dim lstArgs As New List(Of String)()

            strSelect = _
                    "SELECT [OrderTemplateID]," & _
                    " [OrderTemplateActive]," & _
                    " [OrderTemplateDescription]," & _
                    " [CompanyID] FROM [OrderTemplates]"

            ' now, append arguments, if passed as aspParams
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Equality applies to all parameters here, so a DBNull value compares as =
                    ' NULL and matches no rows.
                    lstArgs.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstArgs.Count > 0 Then
                strSelect &= " WHERE " & Join(lstArgs.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 15
                    ' The parameters are attached after the text is complete; their names must
                    ' match the placeholders built in the loop above.
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        GetDataSet = New clsRalbetoDsOrderTemplates()
                        daAdapter.Fill(GetDataSet, "OrderTemplates")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbOrderTemplates.GetDataSet: Error retrieving data from table ""OrderTemplates"": " & Ex.Message, Ex)

        End Try
    End Function


    ''' <summary>
    ''' Combines the equality filter of GetDataSet(ParamArray) with the vetted sort. A call such as
    ''' GetDataSetSort("CompanyID", 7) binds to the Int32 overload, not this one.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrderTemplates
        Try

            Dim strSelect As String
            Dim lstArgs As New List(Of String)()

            strSelect = _
                    "SELECT [OrderTemplateID]," & _
                    " [OrderTemplateActive]," & _
                    " [OrderTemplateDescription]," & _
                    " [CompanyID] FROM [OrderTemplates]"

            ' now, append arguments, if passed as aspParams
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstArgs.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstArgs.Count > 0 Then
                strSelect &= " WHERE " & Join(lstArgs.ToArray(), " AND ")
            End If
            ' The sort goes after the WHERE clause, as SQL requires. With no parameters the whole
            ' table comes back sorted.
            strSelect = strSelect & " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsRalbetoDsOrderTemplates()
                        daAdapter.Fill(GetDataSetSort, "OrderTemplates")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbOrderTemplates.GetDataSet: Error retrieving data from table ""OrderTemplates"": " & Ex.Message, Ex)

        End Try
    End Function


    ''' <summary>
    ''' Works as GetDataSet(ParamArray) does, except that string values use LIKE, as in
    ''' GetDataTableLikeSort. The result is a typed dataset with no sort.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrderTemplates
        Try

            Dim strSelect As String
            Dim lstArgs As New List(Of String)()

            strSelect = _
                    "SELECT [OrderTemplateID]," & _
                    " [OrderTemplateActive]," & _
                    " [OrderTemplateDescription]," & _
                    " [CompanyID] FROM [OrderTemplates]"

            ' now, append arguments, if passed as aspParams
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    lstArgs.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstArgs.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstArgs.Count > 0 Then
                strSelect &= " WHERE " & Join(lstArgs.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetLike = New clsRalbetoDsOrderTemplates()
                        daAdapter.Fill(GetDataSetLike, "OrderTemplates")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbOrderTemplates.GetDataSet: Error retrieving data from table ""OrderTemplates"": " & Ex.Message, Ex)

        End Try
    End Function


    ''' <summary>
    ''' Dataset counterpart of GetDataTableLikeSort: string parameters use LIKE, others use =, all
    ''' are joined with AND, and the vetted sort follows.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrderTemplates
        Try

            Dim strSelect As String
            Dim lstArgs As New List(Of String)()

            strSelect = _
                    "SELECT [OrderTemplateID]," & _
                    " [OrderTemplateActive]," & _
                    " [OrderTemplateDescription]," & _
                    " [CompanyID] FROM [OrderTemplates]"

            ' now, append arguments, if passed as aspParams
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    lstArgs.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstArgs.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstArgs.Count > 0 Then
                strSelect &= " WHERE " & Join(lstArgs.ToArray(), " AND ")
            End If
            strSelect = strSelect & " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetLikeSort = New clsRalbetoDsOrderTemplates()
                        daAdapter.Fill(GetDataSetLikeSort, "OrderTemplates")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbOrderTemplates.GetDataSet: Error retrieving data from table ""OrderTemplates"": " & Ex.Message, Ex)

        End Try
    End Function


    ''' <summary>
    ''' Returns rows whose OrderTemplateID equals the argument, in a typed dataset. Query and fill
    ''' are identical to GetRecord(Int32); only the error text differs.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal intOrderTemplateID As Int32) As clsRalbetoDsOrderTemplates
        Try

            Dim strSelect As String

            strSelect = _
                    "SELECT [OrderTemplateID]," & _
                    " [OrderTemplateActive]," & _
                    " [OrderTemplateDescription]," & _
                    " [CompanyID] FROM [OrderTemplates]" & _
                    " WHERE [OrderTemplateID] = @OrderTemplateID"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        GetDataSet = New clsRalbetoDsOrderTemplates()
                        daAdapter.Fill(GetDataSet, "OrderTemplates")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbOrderTemplates.GetDataSet: Error retrieving data from table ""OrderTemplates"": " & Ex.Message, Ex)

        End Try
    End Function


    ''' <summary>
    ''' Applies the same ID filter as GetDataSet(Int32) with the vetted sort appended.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intOrderTemplateID As Int32) As clsRalbetoDsOrderTemplates
        Try

            Dim strSelect As String

            strSelect = _
                    "SELECT [OrderTemplateID]," & _
                    " [OrderTemplateActive]," & _
                    " [OrderTemplateDescription]," & _
                    " [CompanyID] FROM [OrderTemplates]" & _
                    " WHERE [OrderTemplateID] = @OrderTemplateID" & _
                    " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsRalbetoDsOrderTemplates()
                        daAdapter.Fill(GetDataSetSort, "OrderTemplates")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbOrderTemplates.GetDataSet: Error retrieving data from table ""OrderTemplates"": " & Ex.Message, Ex)

        End Try
    End Function

#End Region

    ''' <summary>
    ''' Builds the same query and fill as GetDataSet(Int32); the error text names GetRecord. No
    ''' match leaves the returned dataset without rows rather than returning Nothing.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal intOrderTemplateID As Int32) As clsRalbetoDsOrderTemplates
        Try

            Dim strSelect As String

            strSelect = _
                    "SELECT [OrderTemplateID]," & _
                    " [OrderTemplateActive]," & _
                    " [OrderTemplateDescription]," & _
                    " [CompanyID] FROM [OrderTemplates]" & _
                    " WHERE [OrderTemplateID] = @OrderTemplateID"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        GetRecord = New clsRalbetoDsOrderTemplates()
                        daAdapter.Fill(GetRecord, "OrderTemplates")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbOrderTemplates.GetRecord: Error retrieving data from table ""OrderTemplates"": " & Ex.Message, Ex)

        End Try
    End Function


    ''' <summary>
    ''' Builds the same equality filter and query as GetDataSet(ParamArray). An Int32 argument binds
    ''' to GetRecord(Int32) instead, and the result may hold any number of rows.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrderTemplates
        Try

            Dim strSelect As String
            Dim lstArgs As New List(Of String)()

            strSelect = _
                    "SELECT [OrderTemplateID]," & _
                    " [OrderTemplateActive]," & _
                    " [OrderTemplateDescription]," & _
                    " [CompanyID] FROM [OrderTemplates]"

            ' now, append arguments, if passed as aspParams
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstArgs.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstArgs.Count > 0 Then
                strSelect &= " WHERE " & Join(lstArgs.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        GetRecord = New clsRalbetoDsOrderTemplates()
                        daAdapter.Fill(GetRecord, "OrderTemplates")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbOrderTemplates.GetRecord: Error retrieving data from table ""OrderTemplates"": " & Ex.Message, Ex)

        End Try
    End Function


    ''' <summary>
    ''' Uses LIKE for string values and = otherwise, the same query as GetDataSetLike; only the
    ''' error text differs. The result may hold any number of rows.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrderTemplates
        Try

            Dim strSelect As String
            Dim lstArgs As New List(Of String)()

            strSelect = _
                    "SELECT [OrderTemplateID]," & _
                    " [OrderTemplateActive]," & _
                    " [OrderTemplateDescription]," & _
                    " [CompanyID] FROM [OrderTemplates]"

            ' now, append arguments, if passed as aspParams
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    lstArgs.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstArgs.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstArgs.Count > 0 Then
                strSelect &= " WHERE " & Join(lstArgs.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        GetRecordLike = New clsRalbetoDsOrderTemplates()
                        daAdapter.Fill(GetRecordLike, "OrderTemplates")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbOrderTemplates.GetRecord: Error retrieving data from table ""OrderTemplates"": " & Ex.Message, Ex)

        End Try
    End Function


    ''' <summary>
    ''' Runs an unfiltered SELECT on the caller's connection and returns the first row the server
    ''' sends, or Nothing when the table is empty. The query has no ORDER BY, so which row comes
    ''' first is left to the server. The method neither opens nor closes the connection itself:
    ''' SqlDataAdapter.Fill opens a closed connection for the call and closes it again, and leaves
    ''' an already open one open.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDrOrderTemplates
        ' Nothing stays the result whenever no row is read.
        GetDataRow = Nothing

        Try

            Dim strSelect As String

            strSelect = _
                    "SELECT [OrderTemplateID]," & _
                    " [OrderTemplateActive]," & _
                    " [OrderTemplateDescription]," & _
                    " [CompanyID] FROM [OrderTemplates]"

            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 15

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtOrderTemplates As New clsRalbetoDtOrderTemplates()
                        ' Fill reads every row of the table into the local typed table; only the
                        ' first row is kept.
                        daAdapter.Fill(dtOrderTemplates)
                        If dtOrderTemplates.Rows.Count > 0 Then
                            ' The cast holds only if the typed table creates
                            ' clsRalbetoDrOrderTemplates rows. Any cast failure is wrapped by the
                            ' handler below.
                            GetDataRow = DirectCast(dtOrderTemplates.Rows(0), clsRalbetoDrOrderTemplates)
                        End If
                    End Using
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbOrderTemplates.GetDataRow: Error retrieving data from table ""OrderTemplates"": " & Ex.Message, Ex)

        End Try
    End Function


#End Region

End Class
