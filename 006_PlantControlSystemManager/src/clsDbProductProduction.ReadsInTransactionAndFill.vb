Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbProductProduction

#Region "    Select"

    ' --------------------------------------------------------
    ' CheckOrderByClause()
    '
    ''' <summary>
    ''' Reject an ORDER BY list that is not made of plain column names with an optional ASC or DESC.
    ''' </summary>
    ''' <param name="strOrderBy">Field list to order by (e.g. "Field1 DESC, Field2 ASC")</param>
    ' --------------------------------------------------------
    Private Shared Sub CheckOrderByClause(ByVal strOrderBy As String)
        ' Nothing or an empty string returns without throwing.
        If String.IsNullOrEmpty(strOrderBy) Then Return
        ' The pattern accepts one or more comma-separated names made only of letters, digits and
        ' underscores. Each name may be wrapped in square brackets and may be followed by ASC or
        ' DESC in any letter case. For example, "fldProductCode DESC,
        ' [fldProductProductionMachine] asc" passes. Anything containing a dot, parenthesis,
        ' semicolon, quote or dash fails. This check matters because every caller pastes the list
        ' into the SQL text unchanged; a sort list cannot be sent as a parameter.
        If Not Regex.IsMatch(strOrderBy, "^\s*\[?\w+\]?(\s+(ASC|DESC))?\s*(,\s*\[?\w+\]?(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase) Then
            ' Every caller runs this check inside its own Try. The exception therefore reaches the
            ' caller wrapped a second time, with that method's label in front and this message in
            ' the text.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
    End Sub

    ' --------------------------------------------------------
    ' GetDataTableLikeSort()
    '
    ''' <summary>
    ''' Return a strongly-typed DataTable based on a LIKE condition specified by the lstOfParams aspParams parameter.
    ''' </summary>
    ''' <param name="strOrderBy">Field list to order by (e.g. "Field1 DESC, Field2 ASC")</param>
    ''' <returns>Strongly-typed DataTable</returns>
    ''' <remarks>Example: all employees with last name that begins with an 'S' and ordered by age: 
    ''' Dim dtEmployees As clsDsEmployee.clsDtEmployee = clsDbEmployee.GetDataTable("Age DESC, LastName ASC", New SqlParameter("@LastName", "S"))</remarks>
    ' --------------------------------------------------------
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtProductProduction
        ' Filters with LIKE on String parameters and "=" on all others, joins the conditions with
        ' AND, then sorts. The result is a typed table.
        Try
            ' Checked first, so a rejected sort list fails before the command is built or run.
            CheckOrderByClause(strOrderBy)
            Dim lstOfParams As New List(Of String)

            Dim strSQL As String = "SELECT [fldProductCode], " & _
                "[fldProductProductionMachine], " & _
                "[fldProductProductionPackedQTY], " & _
                "[fldProductProductionPackedWeight], " & _
                "[fldProductProductionPackets], " & _
                "[fldProductProductionTargetQTY], " & _
                "[fldProductProductionTargetWGT], " & _
                "[fldProductProductionPicked], " & _
                "[fldProductProductionConfigCode]" & _
                " FROM [ProductProduction]"
            For Each sp As SqlParameter In aspParams
                ' The leading '@' is required because the same name serves twice: as the
                ' placeholder in the SQL text, and, with '@' removed, as the column being
                ' filtered.
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                If TypeOf sp.Value Is String Then   ' If this is a string parameter, add the phrase "LIKE <PARAM>" (note: presumes the param value includes wildcard chars like '%')
                    ' The column is the parameter name with '@' trimmed from both ends, so the
                    ' rest of the name must match the column exactly. For example,
                    ' "@fldProductCode" with the value "AB%" yields "[fldProductCode] LIKE
                    ' @fldProductCode", which matches every code starting with AB.
                    lstOfParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else                                ' For all other data types (non-string), add the phrase "= <PARAM>"
                    ' A DBNull value is not a String, so it lands here as "= @name". With
                    ' ANSI_NULLS on, that comparison matches no rows. A value left as Nothing is
                    ' not sent at all, and the server reports the parameter as not supplied.
                    lstOfParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next
            ' With no parameters there is no WHERE clause, and the whole table is read. Two
            ' filters give, for example, " WHERE [fldProductCode] LIKE @fldProductCode AND
            ' [fldProductProductionMachine] = @fldProductProductionMachine", where every condition
            ' must hold.
            If lstOfParams.Count > 0 Then strSQL &= " WHERE " & Join(lstOfParams.ToArray(), " AND ")
            ' strOrderBy was checked at the top of the Try and goes into the SQL text as it is.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            ' If the connection has an open transaction, pass it here; SqlClient refuses to run a
            ' command on that connection without it. When there is no transaction, pass Nothing.
            ' The connection may be open or closed: the adapter opens a closed one for the fill
            ' and closes it again, and it leaves an open one open.
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' 30 seconds, the SqlClient default. A query that runs longer raises a
                ' SqlException, which the catch below wraps.
                cmCommand.CommandTimeout = 30
                ' AddRange attaches the caller's own parameter objects to this command. SqlClient
                ' lets a SqlParameter belong to only one command's collection, so build new
                ' SqlParameter objects for each call rather than reusing them.
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    Dim dtDataTable As New clsDtProductProduction
                    ' Filling a new table means no match gives an empty table, never Nothing.
                    daAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using
        Catch tae As System.Threading.ThreadAbortException
            ' A thread abort is rethrown untouched, so the generic catch below does not wrap it
            ' into an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure, including a rejected sort list or a parameter name without '@',
            ' surfaces as ApplicationException, with the original kept as InnerException.
            Throw New ApplicationException("clsDbProductProduction.GetDataTable: " & _
                "Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try
    End Function

    ' --------------------------------------------------------
    ' GetDataTable()
    '
    ''' <summary>
    ''' Return a strongly-typed DataTable based on a PK.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to the database</param>
    ''' <param name="stTransaction">SqlTransaction pending for this command; pass Nothing if not applicable</param>
    ''' <param name="strfldProductCode">Primary Key. Type: String.</param>
    ''' <param name="strfldProductProductionMachine">Primary Key. Type: String.</param>
    ''' <returns>Strongly-typed DataTable</returns>
    ' --------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String, ByVal strfldProductProductionMachine As String) As clsDtProductProduction
        ' Looks up one pair of values on both key columns, compared with "=". Both values must be
        ' supplied.
        Try
            Dim strSQL As String = "SELECT [fldProductCode], " & _
                "[fldProductProductionMachine], " & _
                "[fldProductProductionPackedQTY], " & _
                "[fldProductProductionPackedWeight], " & _
                "[fldProductProductionPackets], " & _
                "[fldProductProductionTargetQTY], " & _
                "[fldProductProductionTargetWGT], " & _
                "[fldProductProductionPicked], " & _
                "[fldProductProductionConfigCode]" & " FROM [ProductProduction] WHERE [fldProductCode] = @fldProductCode AND [fldProductProductionMachine] = @fldProductProductionMachine"
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                ' AddWithValue sends a String as nvarchar. A key passed as Nothing is not sent as
                ' NULL; the server reports the parameter as not supplied, and the catch below
                ' wraps that error.
                cmCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                cmCommand.Parameters.AddWithValue("@fldProductProductionMachine", strfldProductProductionMachine)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    Dim dtDataTable As New clsDtProductProduction
                    ' No match gives an empty table, not Nothing.
                    daAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataTable: " & _
                "Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try
    End Function

    ' --------------------------------------------------------
    ' GetDataTableSort()
    '
    ''' <summary>
    ''' Return a strongly-typed DataTable based on a PK.
    ''' </summary>
    ''' <param name="strOrderBy">Field list to order by (e.g. "Field1 DESC, Field2 ASC")</param>
    ''' <param name="scConnection">SqlConnection to the database</param>
    ''' <param name="stTransaction">SqlTransaction pending for this command; pass Nothing if not applicable</param>
    ''' <param name="strfldProductCode">Primary Key. Type: String.</param>
    ''' <param name="strfldProductProductionMachine">Primary Key. Type: String.</param>
    ''' <returns>Strongly-typed DataTable</returns>
    ' --------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String, ByVal strfldProductProductionMachine As String) As clsDtProductProduction
        ' Same key lookup as GetDataTable, sorted by strOrderBy.
        Try
            ' Checked before the list is appended to the SQL text below.
            CheckOrderByClause(strOrderBy)
            Dim strSQL As String = "SELECT [fldProductCode], " & _
                "[fldProductProductionMachine], " & _
                "[fldProductProductionPackedQTY], " & _
                "[fldProductProductionPackedWeight], " & _
                "[fldProductProductionPackets], " & _
                "[fldProductProductionTargetQTY], " & _
                "[fldProductProductionTargetWGT], " & _
                "[fldProductProductionPicked], " & _
                "[fldProductProductionConfigCode]" + " FROM [ProductProduction] WHERE [fldProductCode] = @fldProductCode AND [fldProductProductionMachine] = @fldProductProductionMachine ORDER BY " & OrderByTerm(strOrderBy)
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                cmCommand.Parameters.AddWithValue("@fldProductProductionMachine", strfldProductProductionMachine)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    Dim dtDataTable As New clsDtProductProduction
                    daAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataTable: " & _
                "Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try
    End Function

    ' --------------------------------------------------------
    ' GetDataSet()
    '
    ''' <summary>Return a strongly-typed DataSet based on a full table scan</summary>
    ''' <param name="scConnection">SqlConnection to the database</param>
    ''' <param name="stTransaction">SqlTransaction pending for this command; pass Nothing if not applicable</param>
    ''' <remarks>Changed from GetDataTable() to GetDataSet() because of VS bugs with nested Datatables</remarks>
    ' --------------------------------------------------------
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsProductProduction
        ' A full table scan with no filter, returned as a typed data set.
        Try
            Dim strSQL As String = "SELECT [fldProductCode], " & _
                "[fldProductProductionMachine], " & _
                "[fldProductProductionPackedQTY], " & _
                "[fldProductProductionPackedWeight], " & _
                "[fldProductProductionPackets], " & _
                "[fldProductProductionTargetQTY], " & _
                "[fldProductProductionTargetWGT], " & _
                "[fldProductProductionPicked], " & _
                "[fldProductProductionConfigCode]" & " FROM [ProductProduction]"
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    Dim dsDataSet As New clsDsProductProduction
                    ' The name maps the result onto the data set's "ProductProduction" table. If
                    ' the data set has no table by that name, the adapter adds one.
                    daAdapter.Fill(dsDataSet, "ProductProduction")
                    Return dsDataSet
                End Using
            End Using
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataSet: " & _
                "Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try
    End Function

    ' --------------------------------------------------------
    ' GetDataSetSort()
    '
    ''' <summary>Return a strongly-typed DataTable based on a full table scan</summary>
    ''' <param name="strOrderBy">Field list to order by (e.g. "Field1 DESC, Field2 ASC")</param>
    ''' <param name="scConnection">SqlConnection to the database</param>
    ''' <param name="stTransaction">SqlTransaction pending for this command; pass Nothing if not applicable</param>
    ''' <remarks>Changed from GetDataTable() to GetDataSet() because of VS bugs with nested Datatables</remarks>
    ' --------------------------------------------------------
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsProductProduction
        ' A full table scan sorted by strOrderBy, returned as a typed data set.
        Try
            ' Checked before the list is appended to the SQL text below.
            CheckOrderByClause(strOrderBy)
            Dim strSQL As String = "SELECT [fldProductCode], " & _
                "[fldProductProductionMachine], " & _
                "[fldProductProductionPackedQTY], " & _
                "[fldProductProductionPackedWeight], " & _
                "[fldProductProductionPackets], " & _
                "[fldProductProductionTargetQTY], " & _
                "[fldProductProductionTargetWGT], " & _
                "[fldProductProductionPicked], " & _
                "[fldProductProductionConfigCode]" + " FROM [ProductProduction] ORDER BY " & OrderByTerm(strOrderBy)
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    Dim dsDataSet As New clsDsProductProduction
                    daAdapter.Fill(dsDataSet, "ProductProduction")
                    Return dsDataSet
                End Using
            End Using
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataSet: " & _
                "Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try
    End Function

    ' --------------------------------------------------------
    ' GetDataSet()
    '
    ''' <summary>Return a strongly-typed DataTable based on a list of parameters</summary>
    ''' <param name="scConnection">SqlConnection to the database</param>
    ''' <param name="stTransaction">SqlTransaction pending for this command; pass Nothing if not applicable</param>
    ''' <param name="aspParams">Variable length list of SqlParameters</param>
    ''' <remarks>Example: all employees with last name equal to 'Smith':
    ''' Dim dsEmployees As clsDsEmployee = clsDbEmployee.GetDataSet(New SqlParameter("@LastName", "S")</remarks>
    ''' <remarks>Changed from GetDataTable() to GetDataSet() because of VS bugs with nested Datatables</remarks>
    ' --------------------------------------------------------
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductProduction
        ' Filters with "=" on every parameter, joined with AND. With no parameters, every row is
        ' returned.
        Try
            Dim lstOfParams As New List(Of String)
            Dim strSQL As String = "SELECT [fldProductCode], " & _
                "[fldProductProductionMachine], " & _
                "[fldProductProductionPackedQTY], " & _
                "[fldProductProductionPackedWeight], " & _
                "[fldProductProductionPackets], " & _
                "[fldProductProductionTargetQTY], " & _
                "[fldProductProductionTargetWGT], " & _
                "[fldProductProductionPicked], " & _
                "[fldProductProductionConfigCode]" & " FROM [ProductProduction]"
            For Each sp As SqlParameter In aspParams
                ' The name must start with '@'; the rest of the name is used as the column.
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Every parameter becomes "=" here, whatever its type, so wildcards are not
                ' applied. A String value "AB%" for "@fldProductCode" matches only a code that is
                ' literally AB%. The Like overloads treat the same value as a pattern.
                lstOfParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next
            ' An empty parameter list leaves out the WHERE clause, so the whole table is read.
            If lstOfParams.Count > 0 Then strSQL &= " WHERE " & Join(lstOfParams.ToArray(), " AND ")
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                ' The caller's parameter objects are attached here, so pass new SqlParameter
                ' objects for each call.
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    Dim dsDataSet As New clsDsProductProduction
                    daAdapter.Fill(dsDataSet, "ProductProduction")
                    Return dsDataSet
                End Using
            End Using
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataSet: " & _
                "Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try
    End Function

    ' --------------------------------------------------------
    ' GetDataSetSort()
    '
    ''' <summary>Return a strongly-typed DataTable based on a list of parameters</summary>
    ''' <param name="strOrderBy">Field list to order by (e.g. "Field1 DESC, Field2 ASC")</param>
    ''' <param name="scConnection">SqlConnection to the database</param>
    ''' <param name="stTransaction">SqlTransaction pending for this command; pass Nothing if not applicable</param>
    ''' <param name="aspParams">Variable length list of SqlParameters</param>
    ''' <remarks>Example: all employees with last name equal to 'Smith' ordered by years employed:
    ''' Dim dsEmployees As clsDsEmployee = clsDbEmployee.GetDataSet("Years DESC", New SqlParameter("@LastName", "S")</remarks>
    ''' <remarks>Changed from GetDataTable() to GetDataSet() because of VS bugs with nested Datatables</remarks>
    ' --------------------------------------------------------
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductProduction
        ' Filters with "=" on every parameter, joined with AND, then sorts by strOrderBy.
        Try
            ' Checked before the command is built, because the list is appended to the SQL text.
            CheckOrderByClause(strOrderBy)
            Dim lstOfParams As New List(Of String)
            Dim strSQL As String = "SELECT [fldProductCode], " & _
                "[fldProductProductionMachine], " & _
                "[fldProductProductionPackedQTY], " & _
                "[fldProductProductionPackedWeight], " & _
                "[fldProductProductionPackets], " & _
                "[fldProductProductionTargetQTY], " & _
                "[fldProductProductionTargetWGT], " & _
                "[fldProductProductionPicked], " & _
                "[fldProductProductionConfigCode]" & " FROM [ProductProduction]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Every parameter is compared with "=", so a String value containing '%' is
                ' matched literally, not as a pattern.
                lstOfParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next
            If lstOfParams.Count > 0 Then strSQL &= " WHERE " & Join(lstOfParams.ToArray(), " AND ")
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    Dim dsDataSet As New clsDsProductProduction
                    daAdapter.Fill(dsDataSet, "ProductProduction")
                    Return dsDataSet
                End Using
            End Using
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataSet: " & _
                "Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try
    End Function

    ' --------------------------------------------------------
    ' GetDataSetLike()
    '
    ''' <summary>
    ''' Return a strongly-typed DataSet based on a LIKE condition specified by the lstOfParams aspParams parameter.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to the database</param>
    ''' <param name="stTransaction">SqlTransaction pending for this command; pass Nothing if not applicable</param>
    ''' <param name="aspParams">Variable length list of SqlParameters</param>
    ''' <returns>Strongly-typed DataSet</returns>
    ''' <remarks>Example: all employees with last name that begins with an 'S' and ordered by age: 
    ''' Dim dsEmployees As clsDsEmployee = clsDbEmployee.GetDataSetLike(New SqlParameter("@LastName", "S"))</remarks>
    ''' <remarks>Changed from GetDataTable() to GetDataSet() because of VS bugs with nested Datatables</remarks>
    ' --------------------------------------------------------
    Friend Shared Overloads Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductProduction
        ' Filters with LIKE on String parameters and "=" on others, joined with AND. Returns a
        ' typed data set.
        Try
            Dim lstOfParams As New List(Of String)
            Dim strSQL As String = "SELECT [fldProductCode], " & _
                "[fldProductProductionMachine], " & _
                "[fldProductProductionPackedQTY], " & _
                "[fldProductProductionPackedWeight], " & _
                "[fldProductProductionPackets], " & _
                "[fldProductProductionTargetQTY], " & _
                "[fldProductProductionTargetWGT], " & _
                "[fldProductProductionPicked], " & _
                "[fldProductProductionConfigCode]" & " FROM [ProductProduction]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' String values are used as LIKE patterns, so '%' and '_' act as wildcards and
                ' must be escaped to match them literally.
                If TypeOf sp.Value Is String Then   ' If this is a string parameter, add the phrase "LIKE <PARAM>" (note: presumes the param value includes wildcard chars like '%')
                    lstOfParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else                                ' For all other data types (non-string), add the phrase "= <PARAM>"
                    lstOfParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next
            ' With no parameters there is no WHERE clause, and the whole table is read.
            If lstOfParams.Count > 0 Then strSQL &= " WHERE " & Join(lstOfParams.ToArray(), " AND ")
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                ' The caller's parameter objects are attached here, so pass new SqlParameter
                ' objects for each call.
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    Dim dsDataSet As New clsDsProductProduction
                    daAdapter.Fill(dsDataSet, "ProductProduction")
                    Return dsDataSet
                End Using
            End Using
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataSet: " & _
                "Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try
    End Function

    ' --------------------------------------------------------
    ' GetDataSetLikeSort()
    '
    ''' <summary>
    ''' Return a strongly-typed DataSet based on a LIKE condition specified by the lstOfParams aspParams parameter.
    ''' </summary>
    ''' <param name="strOrderBy">Field list to order by (e.g. "Field1 DESC, Field2 ASC")</param>
    ''' <param name="scConnection">SqlConnection to the database</param>
    ''' <param name="stTransaction">SqlTransaction pending for this command; pass Nothing if not applicable</param>
    ''' <param name="aspParams">Variable length list of SqlParameters</param>
    ''' <returns>Strongly-typed DataSet</returns>
    ''' <remarks>Example: all employees with last name that begins with an 'S' and ordered by age: 
    ''' Dim dsEmployees As clsDsEmployee = clsDbEmployee.GetDataSetLike("Age DESC", New SqlParameter("@LastName", "S"))</remarks>
    ''' <remarks>Changed from GetDataTable() to GetDataSet() because of VS bugs with nested Datatables</remarks>
    ' --------------------------------------------------------
    Friend Shared Overloads Function GetDataSetLikeSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsProductProduction
        ' Same filtering as GetDataSetLike, then sorted by strOrderBy.
        Try
            ' Checked before the command is built, because the list is appended to the SQL text.
            CheckOrderByClause(strOrderBy)
            Dim lstOfParams As New List(Of String)
            Dim strSQL As String = "SELECT [fldProductCode], " & _
                "[fldProductProductionMachine], " & _
                "[fldProductProductionPackedQTY], " & _
                "[fldProductProductionPackedWeight], " & _
                "[fldProductProductionPackets], " & _
                "[fldProductProductionTargetQTY], " & _
                "[fldProductProductionTargetWGT], " & _
                "[fldProductProductionPicked], " & _
                "[fldProductProductionConfigCode]" & " FROM [ProductProduction]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' String values are used as LIKE patterns; a DBNull or non-string value takes the
                ' "=" branch.
                If TypeOf sp.Value Is String Then   ' If this is a string parameter, add the phrase "LIKE <PARAM>" (note: presumes the param value includes wildcard chars like '%')
                    lstOfParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else                                ' For all other data types (non-string), add the phrase "= <PARAM>"
                    lstOfParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next
            If lstOfParams.Count > 0 Then strSQL &= " WHERE " & Join(lstOfParams.ToArray(), " AND ")
            ' Appended after the WHERE clause, so the sort applies to the filtered rows.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    Dim dsDataSet As New clsDsProductProduction
                    daAdapter.Fill(dsDataSet, "ProductProduction")
                    Return dsDataSet
                End Using
            End Using
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataSet: " & _
                "Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try
    End Function

    ' --------------------------------------------------------
    ' GetDataSet()
    '
    ''' <summary>
    ''' Return a strongly-typed DataSet based on a PK.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to the database</param>
    ''' <param name="stTransaction">SqlTransaction pending for this command; pass Nothing if not applicable</param>
    ''' <param name="strfldProductCode">Primary Key. Type: String.</param>
    ''' <param name="strfldProductProductionMachine">Primary Key. Type: String.</param>
    ''' <returns>Strongly-typed DataSet</returns>
    ''' <remarks>Changed from GetDataTable() to GetDataSet() because of VS bugs with nested Datatables</remarks>
    ' --------------------------------------------------------
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String, ByVal strfldProductProductionMachine As String) As clsDsProductProduction
        ' Key lookup on both columns, returned as a typed data set instead of a table.
        Try
            Dim strSQL As String = "SELECT [fldProductCode], " & _
                "[fldProductProductionMachine], " & _
                "[fldProductProductionPackedQTY], " & _
                "[fldProductProductionPackedWeight], " & _
                "[fldProductProductionPackets], " & _
                "[fldProductProductionTargetQTY], " & _
                "[fldProductProductionTargetWGT], " & _
                "[fldProductProductionPicked], " & _
                "[fldProductProductionConfigCode]" & " FROM [ProductProduction] WHERE [fldProductCode] = @fldProductCode AND [fldProductProductionMachine] = @fldProductProductionMachine"
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                cmCommand.Parameters.AddWithValue("@fldProductProductionMachine", strfldProductProductionMachine)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    Dim dsDataSet As New clsDsProductProduction
                    ' No match leaves the "ProductProduction" table empty; the data set itself is
                    ' always returned.
                    daAdapter.Fill(dsDataSet, "ProductProduction")
                    Return dsDataSet
                End Using
            End Using
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataSet: " & _
                "Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try
    End Function

    ' --------------------------------------------------------
    ' GetRecord()
    '
    ''' <summary>
    ''' Return a strongly-typed DataSet based on a PK.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to the database</param>
    ''' <param name="stTransaction">SqlTransaction pending for this command; pass Nothing if not applicable</param>
    ''' <param name="strfldProductCode">Primary Key. Type: String.</param>
    ''' <param name="strfldProductProductionMachine">Primary Key. Type: String.</param>
    ''' <returns>Strongly-typed DataSet</returns>
    ''' <remarks>Changed from GetDataTable() to GetDataSet() because of VS bugs with nested Datatables</remarks>
    ' --------------------------------------------------------
    Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String, ByVal strfldProductProductionMachine As String) As clsDsProductProduction
        ' Key lookup on both columns, returned as a typed data set. A key passed as Nothing is
        ' reported by the server as a missing parameter.
        Try
            Dim strSQL As String = "SELECT [fldProductCode], " & _
                "[fldProductProductionMachine], " & _
                "[fldProductProductionPackedQTY], " & _
                "[fldProductProductionPackedWeight], " & _
                "[fldProductProductionPackets], " & _
                "[fldProductProductionTargetQTY], " & _
                "[fldProductProductionTargetWGT], " & _
                "[fldProductProductionPicked], " & _
                "[fldProductProductionConfigCode]" & " FROM [ProductProduction] WHERE [fldProductCode] = @fldProductCode AND [fldProductProductionMachine] = @fldProductProductionMachine"
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                cmCommand.Parameters.AddWithValue("@fldProductProductionMachine", strfldProductProductionMachine)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    Dim dsDataSet As New clsDsProductProduction
                    daAdapter.Fill(dsDataSet, "ProductProduction")
                    Return dsDataSet
                End Using
            End Using
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.GetRecord: " & _
                "Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try
    End Function

    ' --------------------------------------------------------
    ' GetRecord()
    '
    ''' <summary>
    ''' Return a strongly-typed DataSet based on a list of parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to the database</param>
    ''' <param name="stTransaction">SqlTransaction pending for this command; pass Nothing if not applicable</param>
    ''' <param name="aspParams">Variable length list of SqlParameters</param>
    ''' <returns>Strongly-typed DataSet</returns>
    ''' <remarks>Changed from GetDataTable() to GetDataSet() because of VS bugs with nested Datatables</remarks>
    ' --------------------------------------------------------
    Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductProduction
        ' Filters with "=" on every parameter, joined with AND. With no parameters, every row is
        ' returned.
        Try
            Dim lstOfParams As New List(Of String)
            Dim strSQL As String = "SELECT [fldProductCode], " & _
                "[fldProductProductionMachine], " & _
                "[fldProductProductionPackedQTY], " & _
                "[fldProductProductionPackedWeight], " & _
                "[fldProductProductionPackets], " & _
                "[fldProductProductionTargetQTY], " & _
                "[fldProductProductionTargetWGT], " & _
                "[fldProductProductionPicked], " & _
                "[fldProductProductionConfigCode]" & " FROM [ProductProduction]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Every parameter is compared with "=", so a String value containing '%' is
                ' matched literally, not as a pattern.
                lstOfParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next
            If lstOfParams.Count > 0 Then strSQL &= " WHERE " & Join(lstOfParams.ToArray(), " AND ")
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    Dim dsDataSet As New clsDsProductProduction
                    daAdapter.Fill(dsDataSet, "ProductProduction")
                    Return dsDataSet
                End Using
            End Using
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.GetRecord: " & _
                "Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try
    End Function

    ' --------------------------------------------------------
    ' GetRecordLike()
    '
    ''' <summary>
    ''' Return a strongly-typed DataSet based on a LIKE condition specified by the lstOfParams aspParams parameter.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to the database</param>
    ''' <param name="stTransaction">SqlTransaction pending for this command; pass Nothing if not applicable</param>
    ''' <param name="aspParams">Variable length list of SqlParameters</param>
    ''' <returns>Strongly-typed DataSet</returns>
    ''' <remarks>Example: all employees with last name that begins with an 'S' and ordered by age: 
    ''' Dim dsEmployees As clsDsEmployee = clsDbEmployee.GetDataSetLike(New SqlParameter("@LastName", "S"))</remarks>
    ''' <remarks>Changed from GetDataTable() to GetDataSet() because of VS bugs with nested Datatables</remarks>
    ' --------------------------------------------------------
    Friend Shared Overloads Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductProduction
        ' Filters with LIKE on String parameters and "=" on others, joined with AND.
        Try
            Dim lstOfParams As New List(Of String)
            Dim strSQL As String = "SELECT [fldProductCode], " & _
                "[fldProductProductionMachine], " & _
                "[fldProductProductionPackedQTY], " & _
                "[fldProductProductionPackedWeight], " & _
                "[fldProductProductionPackets], " & _
                "[fldProductProductionTargetQTY], " & _
                "[fldProductProductionTargetWGT], " & _
                "[fldProductProductionPicked], " & _
                "[fldProductProductionConfigCode]" & " FROM [ProductProduction]"
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' String values are used as LIKE patterns; a DBNull or non-string value takes the
                ' "=" branch.
                If TypeOf sp.Value Is String Then   ' If this is a string parameter, add the phrase "LIKE <PARAM>" (note: presumes the param value includes wildcard chars like '%')
                    lstOfParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else                                ' For all other data types (non-string), add the phrase "= <PARAM>"
                    lstOfParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next
            ' With no parameters there is no WHERE clause, and the whole table is read.
            If lstOfParams.Count > 0 Then strSQL &= " WHERE " & Join(lstOfParams.ToArray(), " AND ")
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                ' The caller's parameter objects are attached here, so pass new SqlParameter
                ' objects for each call.
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    Dim dsDataSet As New clsDsProductProduction
                    daAdapter.Fill(dsDataSet, "ProductProduction")
                    Return dsDataSet
                End Using
            End Using
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.GetRecord: " & _
                "Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try
    End Function


    ' --------------------------------------------------------
    ' Fill()
    '
    ''' <summary>Populate a user-declared DataSet with a full table scan</summary>
    ''' <param name="dsDataSet">User-declared DataSet to populate. Type: DataSet.</param>
    ''' <remarks>Example: all employees:
    ''' Dim dsEmployees as new clsDsEmployee
    ''' clsDbEmployee.Fill(dsEmployees)</remarks>
    ' --------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        ' Opens its own connection from the global connection string, so the read runs outside any
        ' transaction the caller holds. A full table scan: every row is read.
        Try
            Dim strSQL As String = "SELECT [fldProductCode], " & _
                "[fldProductProductionMachine], " & _
                "[fldProductProductionPackedQTY], " & _
                "[fldProductProductionPackedWeight], " & _
                "[fldProductProductionPackets], " & _
                "[fldProductProductionTargetQTY], " & _
                "[fldProductProductionTargetWGT], " & _
                "[fldProductProductionPicked], " & _
                "[fldProductProductionConfigCode]" & " FROM [ProductProduction]"
            ' Using disposes the connection even when the fill throws, so a failed read does not
            ' leave it open.
            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        ' Rows are added to whatever dsDataSet already holds, because the table is
                        ' not cleared first. Calling twice can therefore double the rows, unless
                        ' the table has a primary key, in which case matching rows are refreshed
                        ' instead.
                        daAdapter.Fill(dsDataSet, "ProductProduction")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductProduction.Fill: " & _
                "Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try
    End Sub

    ' --------------------------------------------------------
    ' FillSort()
    '
    ''' <summary>Populate a user-declared DataSet with a full table scan</summary>
    ''' <param name="dsDataSet">User-declared DataSet to populate. Type: DataSet.</param>
    ''' <param name="strOrderBy">Field list to order by (e.g. "Field1 DESC, Field2 ASC")</param>
    ''' <remarks>Example: all employees ordered by years employed:
    ''' Dim dsEmployees as new clsDsEmployee
    ''' clsDbEmployee.FillSort(dsEmployees, "Years DESC")</remarks>
    ' --------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        ' Like Fill, but sorted, and it runs on its own connection outside any caller transaction.
        Try
            ' The sort list is checked before a connection is opened, so a rejected list costs no
            ' database work.
            CheckOrderByClause(strOrderBy)
            Dim strSQL As String = "SELECT [fldProductCode], " & _
                "[fldProductProductionMachine], " & _
                "[fldProductProductionPackedQTY], " & _
                "[fldProductProductionPackedWeight], " & _
                "[fldProductProductionPackets], " & _
                "[fldProductProductionTargetQTY], " & _
                "[fldProductProductionTargetWGT], " & _
                "[fldProductProductionPicked], " & _
                "[fldProductProductionConfigCode]" & " FROM [ProductProduction] ORDER BY " & OrderByTerm(strOrderBy)
            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        ' Rows are added to whatever dsDataSet already holds; the table is not
                        ' cleared first.
                        daAdapter.Fill(dsDataSet, "ProductProduction")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch tae As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw
        Catch ex As Exception
            ' A rejected sort list also arrives here and is wrapped, with the original kept as
            ' InnerException.
            Throw New ApplicationException("clsDbProductProduction.Fill: " & _
                "Error retrieving data from table ""ProductProduction"": " & ex.Message, ex)
        End Try
    End Sub

#End Region


End Class
