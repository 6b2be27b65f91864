Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Partial Friend NotInheritable Class clsRalbetoDbReturns

#Region " Sort Order Check "
    ''' <summary>
    ''' Accepts only a comma-separated list of column names, each optionally dotted and optionally
    ''' followed by ASC or DESC, because the result is pasted straight into the ORDER BY clause. For
    ''' example, "VehicleID, [TimeStamp] DESC" passes, while "VehicleID DESC NULLS" fails and
    ''' throws. A null or empty value is not checked and leaves the rows unsorted.
    ''' </summary>
    Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
        '   Only column names with an optional sort direction, separated by commas, are allowed
        If String.IsNullOrEmpty(strOrderBy) Then Return "(SELECT NULL)"
        ' Each item is either a bracketed name that contains no "]" or a run of word characters.
        ' Digits count as word characters, so an ordinal such as "1" also passes.
        Dim strItem As String = "\s*(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?\s*"
        ' The pattern is anchored at both ends, so a single bad item rejects the whole list.
        ' IgnoreCase lets "asc" and "desc" through in lower case. The exception is raised inside
        ' the callers' Try blocks, so callers receive it wrapped in a second ApplicationException.
        If Not Regex.IsMatch(strOrderBy, "^" & strItem & "(," & strItem & ")*$", RegexOptions.IgnoreCase) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        Return strOrderBy
    End Function
#End Region

#Region " Get Partial DataRow "

#Region " Get DataRow Like "
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrReturns
        Dim dr As clsRalbetoDrReturns = Nothing
        Try
            '   Create the SQL string
            Dim strSql As String
            '   Create a new SelectParamBuilder object
            Dim sbSelectParamBuilder As New List(Of String)
            '   Add each of the statements to the param builder
            strSql = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"
            '   Your Select is dependent on the parameters sent into this function.....
            '   Go through each parameter provided and create the select statement based on available parameter values
            For Each prmParam As SqlParameter In aspParams
                '   Make sure each parameter begins with an @ symbol
                If Not prmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                '   Add the column query to the list
                If TypeOf prmParam.Value Is String Then
                    ' The parameter name with its "@" trimmed off becomes the column name, so it
                    ' must match a column in Returns exactly. String values are compared with
                    ' LIKE, which means the caller supplies any % or _ wildcards. A string without
                    ' wildcards behaves as an equality test.
                    sbSelectParamBuilder.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParam.ParameterName)
                Else
                    ' Non-string values use "=". A DBNull value therefore becomes "= NULL", which
                    ' matches no rows under the default ANSI_NULLS setting.
                    sbSelectParamBuilder.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
                End If
            Next
            '   After going through the possibility of the parameters, check to see if we actually added any
            If sbSelectParamBuilder.Count > 0 Then strSql = strSql & " WHERE " & Join(sbSelectParamBuilder.ToArray, " AND ")
            '   Create the select command
            Using cmSelect As New SqlCommand(strSql, scConnection)
                '   Set the command timeout
                cmSelect.CommandTimeout = 15
                ' The caller's parameter objects are attached to this command rather than copied.
                ' An SqlParameter that already belongs to another command's collection throws
                ' here, and the error arrives wrapped. Passing two parameters with the same name
                ' repeats the condition and declares the variable twice, which the server rejects.
                cmSelect.Parameters.AddRange(aspParams)
                '   Create a data adapter
                Using daSelect As New SqlDataAdapter(cmSelect)
                    '   Use a typed data table
                    Using dt As New clsRalbetoDtReturns
                        '   Fill the datatable
                        daSelect.Fill(dt)
                        '   Check for a single row returned
                        If dt.Rows.Count > 0 Then
                            ' Only the first row is kept, and any further matches are discarded.
                            dr = CType(dt.Rows(0), clsRalbetoDrReturns)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so it is never wrapped. Callers still see
            ' the abort by its own type.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped with the original kept as InnerException. This covers
            ' the "@" check, SQL errors, and the 15-second command timeout. The message text names
            ' GetDataRow for this method as well.
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataRow: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try
        ' The result is Nothing when no row matched.
        Return dr
    End Function
#End Region
#Region " Get DataRow Using Primary Key(s) "
    ''' <summary>
    ''' Looks up a single return by ReturnID. The result is Nothing when the ID is not found.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intReturnID As Int32) As clsRalbetoDrReturns
        Dim dr As clsRalbetoDrReturns = Nothing
        Try
            '   Create the SQL string
            Dim strSql As String
            ' The ID is sent as a parameter, and only the fixed column list is read.
            strSql = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns] WHERE [ReturnID] = @ReturnID"
            '   Create the select command
            Using cmSelect As New SqlCommand(strSql, scConnection)
                '   Set the command timeout
                cmSelect.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Int32 argument.
                cmSelect.Parameters.AddWithValue("@ReturnID", intReturnID)
                '   Create a data adapter
                Using daSelect As New SqlDataAdapter(cmSelect)
                    '   Use a typed data table
                    Using dt As New clsRalbetoDtReturns
                        '   Fill the datatable
                        daSelect.Fill(dt)
                        '   Check for a single row returned
                        If dt.Rows.Count > 0 Then dr = CType(dt.Rows(0), clsRalbetoDrReturns)
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataRow: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try
        ' The result is Nothing if the fill produced no rows.
        Return dr
    End Function
#End Region

#End Region

#Region " Get Partial DataTable "

#Region " Get DataTable "
    ''' <summary>
    ''' Reads every row of Returns with no filter and in no defined order. The table is returned
    ''' undisposed, so the caller owns it. SqlDataAdapter.Fill opens a closed connection and closes
    ''' it again afterwards, but it leaves an already open connection open.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDtReturns
        Try
            '   Create the SQL string ...
            Dim strSql As String
            ' There is no WHERE clause, so the size of the result grows with the whole table.
            strSql = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"
            '   Retrieve a DataTable ...
            '   Create the select command
            Using cmSelect As New SqlCommand(strSql, scConnection)
                '   Set the command timeout
                cmSelect.CommandTimeout = 15
                '   Create a data adapter
                Using daSelect As New SqlDataAdapter(cmSelect)
                    '   Use a typed data table
                    Dim dt As New clsRalbetoDtReturns
                    '   Fill the data table
                    daSelect.Fill(dt)
                    '   Return the data table
                    Return dt
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataTable: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try
    End Function
#Region " Sort "
    ''' <summary>
    ''' Same as GetDataTable, sorted by strOrderBy. The sort text is validated by SafeOrderBy before
    ''' any SQL runs.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDtReturns
        Try
            '   Create the SQL string ...
            Dim strSql As String
            ' SafeOrderBy throws inside the Try block, so a rejected sort order reaches the caller
            ' wrapped in the GetDataTable message.
            strSql = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns] ORDER BY " & SafeOrderBy(strOrderBy)
            '   Retrieve a DataTable ...
            '   Create the select command
            Using cmSelect As New SqlCommand(strSql, scConnection)
                '   Set the command timeout
                cmSelect.CommandTimeout = 15
                '   Create a data adapter
                Using daSelect As New SqlDataAdapter(cmSelect)
                    '   Use a typed data table
                    Dim dt As New clsRalbetoDtReturns
                    '   Fill the data table
                    daSelect.Fill(dt)
                    '   Return the data table
                    Return dt
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataTable: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try
    End Function
#End Region
#End Region

#Region " Get DataTable Using Parameters "
    ''' <summary>
    ''' Exact-match filter in which every parameter, strings included, is compared with "=". With no
    ''' parameters it returns the whole table. The result is empty, not Nothing, when nothing
    ''' matches.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtReturns
        Try
            '   Create the SQL string
            Dim strSql As String
            '   Create a new SelectParamBuilder object
            Dim sbSelectParamBuilder As New List(Of String)
            '   Add each of the statements to the param builder
            strSql = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"
            '   Your Select is dependent on the parameters sent into this function.....
            '   Go through each parameter provided and create the select statement based on available parameter values
            For Each prmParam As SqlParameter In aspParams
                '   Make sure each parameter begins with an @ symbol
                If Not prmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                '   Add the column query to the list
                sbSelectParamBuilder.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
            Next
            '   After going through the possibility of the parameters, check to see if we actually added any
            If sbSelectParamBuilder.Count > 0 Then strSql = strSql & " WHERE " & Join(sbSelectParamBuilder.ToArray, " AND ")
            '   Create the select command
            Using cmSelect As New SqlCommand(strSql, scConnection)
                '   Set the command timeout
                cmSelect.CommandTimeout = 15
                ' The parameters are attached as-is, and an SqlParameter already owned by another
                ' command throws.
                cmSelect.Parameters.AddRange(aspParams)
                '   Create a data adapter
                Using daSelect As New SqlDataAdapter(cmSelect)
                    '   Use a typed data table
                    Dim dt As New clsRalbetoDtReturns
                    '   Fill the datatable
                    daSelect.Fill(dt)
                    '   return the data table
                    Return dt
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataTable: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try
    End Function
#Region " Sort "
    ''' <summary>
    ''' Exact-match filter sorted by strOrderBy. The ORDER BY clause is appended after the optional
    ''' WHERE clause, so both clauses are in their required order.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtReturns
        Try
            '   Create the SQL string
            Dim strSql As String
            '   Create a new SelectParamBuilder object
            Dim sbSelectParamBuilder As New List(Of String)
            '   Add each of the statements to the param builder
            strSql = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"
            '   Your Select is dependent on the parameters sent into this function.....
            '   Go through each parameter provided and create the select statement based on available parameter values
            For Each prmParam As SqlParameter In aspParams
                '   Make sure each parameter begins with an @ symbol
                If Not prmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                '   Add the column query to the list
                sbSelectParamBuilder.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
            Next
            '   After going through the possibility of the parameters, check to see if we actually added any
            If sbSelectParamBuilder.Count > 0 Then strSql = strSql & " WHERE " & Join(sbSelectParamBuilder.ToArray, " AND ")
            '   Add the sort order
            strSql = strSql & " ORDER BY " & SafeOrderBy(strOrderBy)
            '   Create the select command
            Using cmSelect As New SqlCommand(strSql, scConnection)
                '   Set the command timeout
                cmSelect.CommandTimeout = 15
                ' The parameters are attached as-is, and an SqlParameter already owned by another
                ' command throws.
                cmSelect.Parameters.AddRange(aspParams)
                '   Create a data adapter
                Using daSelect As New SqlDataAdapter(cmSelect)
                    '   Use a typed data table
                    Dim dt As New clsRalbetoDtReturns
                    '   Fill the datatable
                    daSelect.Fill(dt)
                    '   return the data table
                    Return dt
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataTable: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try
    End Function
#End Region
#End Region

#Region " Get DataTable Like "
    ''' <summary>
    ''' Pattern filter in which string values use LIKE and every other type uses "=". Conditions are
    ''' joined with AND. With no parameters it returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtReturns
        Try
            '   Create the SQL string
            Dim strSql As String
            '   Create a new SelectParamBuilder object
            Dim sbSelectParamBuilder As New List(Of String)
            '   Add each of the statements to the param builder
            strSql = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"
            '   Your Select is dependent on the parameters sent into this function.....
            '   Go through each parameter provided and create the select statement based on available parameter values
            For Each prmParam As SqlParameter In aspParams
                '   Make sure each parameter begins with an @ symbol
                If Not prmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                '   Add the column query to the list
                If TypeOf prmParam.Value Is String Then
                    ' The string value is the pattern itself. For example, "%late%" finds that
                    ' text anywhere in the column.
                    sbSelectParamBuilder.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParam.ParameterName)
                Else
                    ' A DBNull value becomes "= NULL" and matches nothing.
                    sbSelectParamBuilder.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
                End If
            Next
            '   After going through the possibility of the parameters, check to see if we actually added any
            If sbSelectParamBuilder.Count > 0 Then strSql = strSql & " WHERE " & Join(sbSelectParamBuilder.ToArray, " AND ")
            '   Create the select command
            Using cmSelect As New SqlCommand(strSql, scConnection)
                '   Set the command timeout
                cmSelect.CommandTimeout = 15
                ' The parameters are attached as-is, and an SqlParameter already owned by another
                ' command throws.
                cmSelect.Parameters.AddRange(aspParams)
                '   Create a data adapter
                Using daSelect As New SqlDataAdapter(cmSelect)
                    '   Use a typed data table
                    Dim dt As New clsRalbetoDtReturns
                    '   Fill the datatable
                    daSelect.Fill(dt)
                    '   return the data table
                    Return dt
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataTable: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try
    End Function
#Region " Sort "
    ''' <summary>
    ''' Pattern filter as in GetDataTableLike, followed by the validated ORDER BY clause.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtReturns
        Try
            '   Create the SQL string
            Dim strSql As String
            '   Create a new SelectParamBuilder object
            Dim sbSelectParamBuilder As New List(Of String)
            '   Add each of the statements to the param builder
            strSql = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"
            '   Your Select is dependent on the parameters sent into this function.....
            '   Go through each parameter provided and create the select statement based on available parameter values
            For Each prmParam As SqlParameter In aspParams
                '   Make sure each parameter begins with an @ symbol
                If Not prmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                '   Add the column query to the list
                If TypeOf prmParam.Value Is String Then
                    ' The caller supplies any wildcards in the string value.
                    sbSelectParamBuilder.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParam.ParameterName)
                Else
                    ' Non-string values use equality, and DBNull matches no rows.
                    sbSelectParamBuilder.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
                End If
            Next
            '   After going through the possibility of the parameters, check to see if we actually added any
            If sbSelectParamBuilder.Count > 0 Then strSql = strSql & " WHERE " & Join(sbSelectParamBuilder.ToArray, " AND ")
            '   Add the sort order
            strSql = strSql & " ORDER BY " & SafeOrderBy(strOrderBy)
            '   Create the select command
            Using cmSelect As New SqlCommand(strSql, scConnection)
                '   Set the command timeout
                cmSelect.CommandTimeout = 15
                ' The parameters are attached as-is, and an SqlParameter already owned by another
                ' command throws.
                cmSelect.Parameters.AddRange(aspParams)
                '   Create a data adapter
                Using daSelect As New SqlDataAdapter(cmSelect)
                    '   Use a typed data table
                    Dim dt As New clsRalbetoDtReturns
                    '   Fill the datatable
                    daSelect.Fill(dt)
                    '   Return the data table
                    Return dt
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataTable: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try
    End Function
#End Region
#End Region

#Region " Get Partial DataTable Using Primary Key(s) "
    ''' <summary>
    ''' Returns a table instead of a row for a single ReturnID. The table is empty when the ID is
    ''' not found.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal intReturnID As Int32) As clsRalbetoDtReturns
        Try
            '   Create the SQL string
            Dim strSql As String
            ' Same column list and key filter as GetDataRow.
            strSql = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns] WHERE [ReturnID] = @ReturnID"
            '   Create the select command
            Using cmSelect As New SqlCommand(strSql, scConnection)
                '   Set the command timeout
                cmSelect.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Int32 argument.
                cmSelect.Parameters.AddWithValue("@ReturnID", intReturnID)
                '   Create a data adapter
                Using daSelect As New SqlDataAdapter(cmSelect)
                    '   Use a typed data table
                    Dim dt As New clsRalbetoDtReturns
                    '   Fill the datatable
                    daSelect.Fill(dt)
                    '   Return the data table
                    Return dt
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataTable: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try
    End Function
#Region " Sort "
    ''' <summary>
    ''' Key lookup with a validated ORDER BY clause, which still runs through SafeOrderBy even for
    ''' this narrow filter.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intReturnID As Int32) As clsRalbetoDtReturns
        Try
            '   Create the SQL string
            Dim strSql As String
            ' The sort text is checked before the command is built, so invalid input never reaches
            ' the server.
            strSql = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns] WHERE [ReturnID] = @ReturnID ORDER BY " & SafeOrderBy(strOrderBy)
            '   Create the select command
            Using cmSelect As New SqlCommand(strSql, scConnection)
                '   Set the command timeout
                cmSelect.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Int32 argument.
                cmSelect.Parameters.AddWithValue("@ReturnID", intReturnID)
                '   Create a data adapter
                Using daSelect As New SqlDataAdapter(cmSelect)
                    '   Use a typed data table
                    Dim dt As New clsRalbetoDtReturns
                    '   Fill the datatable
                    daSelect.Fill(dt)
                    '   Return the data table
                    Return dt
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataTable: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try
    End Function
#End Region
#End Region

#End Region

#Region " Get Partial DataSet "

#Region " Get DataSet "
    ''' <summary>
    ''' Fills a new typed data set with every row of Returns. Rows go into the data set table named
    ''' "Returns", and Fill adds that table if the data set does not already have it.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDsReturns
        ' This is assigned only inside the Try block. Any failure throws, so the Return statement
        ' never sees it unassigned.
        Dim ds As clsRalbetoDsReturns
        Try
            '   Create the SQL string
            Dim strSql As String
            ' There is no filter and no order.
            strSql = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"
            '   Create the select command
            Using cmSelect As New SqlCommand(strSql, scConnection)
                '   Set the command timeout
                cmSelect.CommandTimeout = 15
                '   Create a data adapter
                Using daSelect As New SqlDataAdapter(cmSelect)
                    '   Use a typed data set
                    ds = New clsRalbetoDsReturns
                    '   Fill the dataset
                    daSelect.Fill(ds, "Returns")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataSet: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try
        ' The data set is returned undisposed, so the caller owns it.
        Return ds
    End Function
#Region " Sort "
    ''' <summary>
    ''' Whole-table data set sorted by strOrderBy, which SafeOrderBy checks first.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDsReturns
        ' This is assigned only when the fill path is reached. A failed validation throws before
        ' Return.
        Dim ds As clsRalbetoDsReturns
        Try
            '   Create the SQL string
            Dim strSql As String
            ' A rejected sort order throws here and is wrapped in the GetDataSet message.
            strSql = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns] ORDER BY " & SafeOrderBy(strOrderBy)
            '   Create the select command
            Using cmSelect As New SqlCommand(strSql, scConnection)
                '   Set the command timeout
                cmSelect.CommandTimeout = 15
                '   Create a data adapter
                Using daSelect As New SqlDataAdapter(cmSelect)
                    '   Use a typed data set
                    ds = New clsRalbetoDsReturns
                    '   Fill the dataset
                    daSelect.Fill(ds, "Returns")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortException passes through unwrapped.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataSet: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try
        ' The caller owns the returned data set.
        Return ds
    End Function
#End Region
#End Region

#Region " Get DataSet Using Parameters "
    ''' <summary>
    ''' Exact-match filter returned as a data set. All parameter values are compared with "=",
    ''' strings included.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsReturns
        ' This is assigned only inside the Try block, and any failure throws before Return.
        Dim ds As clsRalbetoDsReturns
        Try
            '   Create the SQL string
            Dim strSql As String
            '   Create a new SelectParamBuilder object
            Dim sbSelectParamBuilder As New List(Of String)
            '   Add each of the statements to the param builder
            strSql = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"
            '   Your Select is dependent on the parameters sent into this function.....
            '   Go through each parameter provided and create the select statement based on available parameter values
            For Each prmParam As SqlParameter In aspParams
                '   Make sure each parameter begins with an @ symbol
                If Not prmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                '   Add the column query to the list
                sbSelectParamBuilder.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
            Next
            '   After going through the possibility of the parameters, check to see if we actually added any
            If sbSelectParamBuilder.Count > 0 Then strSql = strSql & " WHERE " & Join(sbSelectParamBuilder.ToArray, " AND ")
            '   Create the select command
            Using cmSelect As New SqlCommand(strSql, scConnection)
                '   Set the command timeout
                cmSelect.CommandTimeout = 15
                ' The parameters are attached as-is, and an SqlParameter already owned by another
                ' command throws.
                cmSelect.Parameters.AddRange(aspParams)
                '   Create a data adapter
                Using daSelect As New SqlDataAdapter(cmSelect)
                    '   Use a typed data set
                    ds = New clsRalbetoDsReturns
                    '   Fill the dataset
                    daSelect.Fill(ds, "Returns")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataSet: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try
        ' The "Returns" table is empty, not Nothing, when no rows match.
        Return ds
    End Function
#Region " Sort "
    ''' <summary>
    ''' Exact-match filter with the validated ORDER BY clause appended after WHERE.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsReturns
        Dim ds As clsRalbetoDsReturns
        Try
            '   Create the SQL string
            Dim strSql As String
            '   Create a new SelectParamBuilder object
            Dim sbSelectParamBuilder As New List(Of String)
            '   Add each of the statements to the param builder
            strSql = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"
            '   Your Select is dependent on the parameters sent into this function.....
            '   Go through each parameter provided and create the select statement based on available parameter values
            For Each prmParam As SqlParameter In aspParams
                '   Make sure each parameter begins with an @ symbol
                If Not prmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                '   Add the column query to the list
                sbSelectParamBuilder.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
            Next
            '   After going through the possibility of the parameters, check to see if we actually added any
            If sbSelectParamBuilder.Count > 0 Then strSql = strSql & " WHERE " & Join(sbSelectParamBuilder.ToArray, " AND ")
            '   Add the sort order
            strSql = strSql & " ORDER BY " & SafeOrderBy(strOrderBy)
            '   Create the select command
            Using cmSelect As New SqlCommand(strSql, scConnection)
                '   Set the command timeout
                cmSelect.CommandTimeout = 15
                ' The parameters are attached as-is, and an SqlParameter already owned by another
                ' command throws.
                cmSelect.Parameters.AddRange(aspParams)
                '   Create a data adapter
                Using daSelect As New SqlDataAdapter(cmSelect)
                    '   Use a typed data set
                    ds = New clsRalbetoDsReturns
                    '   Fill the dataset
                    daSelect.Fill(ds, "Returns")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataSet: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try
        ' The caller owns the returned data set.
        Return ds
    End Function
#End Region
#End Region

#Region " Get DataSet Like "
    ''' <summary>
    ''' Pattern filter returned as a data set, in which strings use LIKE and other types use "=".
    ''' With no parameters it returns every row.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsReturns
        Dim ds As clsRalbetoDsReturns
        Try
            '   Create the SQL string
            Dim strSql As String
            '   Create a new SelectParamBuilder object
            Dim sbSelectParamBuilder As New List(Of String)
            '   Add each of the statements to the param builder
            strSql = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"
            '   Your Select is dependent on the parameters sent into this function.....
            '   Go through each parameter provided and create the select statement based on available parameter values
            For Each prmParam As SqlParameter In aspParams
                '   Make sure each parameter begins with an @ symbol
                If Not prmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                '   Add the column query to the list
                If TypeOf prmParam.Value Is String Then
                    ' The caller supplies any wildcards in the string value.
                    sbSelectParamBuilder.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParam.ParameterName)
                Else
                    ' DBNull becomes "= NULL" and matches nothing.
                    sbSelectParamBuilder.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
                End If
            Next
            '   After going through the possibility of the parameters, check to see if we actually added any
            If sbSelectParamBuilder.Count > 0 Then strSql = strSql & " WHERE " & Join(sbSelectParamBuilder.ToArray, " AND ")
            '   Create the select command
            Using cmSelect As New SqlCommand(strSql, scConnection)
                '   Set the command timeout
                cmSelect.CommandTimeout = 15
                ' The parameters are attached as-is, and an SqlParameter already owned by another
                ' command throws.
                cmSelect.Parameters.AddRange(aspParams)
                '   Create a data adapter
                Using daSelect As New SqlDataAdapter(cmSelect)
                    '   Use a typed data set
                    ds = New clsRalbetoDsReturns
                    '   Fill the dataset
                    daSelect.Fill(ds, "Returns")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataSet: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try
        ' The "Returns" table is empty, not Nothing, when no rows match.
        Return ds
    End Function
#End Region

#End Region


End Class
