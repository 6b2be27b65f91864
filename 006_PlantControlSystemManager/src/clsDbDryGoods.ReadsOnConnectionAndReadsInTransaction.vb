' Reads rows of the DryGoods table over a caller-supplied SqlConnection and returns them as the
' typed clsDtDryGoods table, the clsDsDryGoods dataset or a single clsDrDryGoods row. Every method
' selects the same ten columns and may narrow them with a WHERE clause. That clause comes either
' from one code value bound as @fldDryGoodCode, or from caller-built SqlParameters whose names
' also serve as column names. Sorted variants append OrderByTerm's result for the caller's sort
' string after ORDER BY. The text then runs through a SqlCommand with a 30-second timeout and a
' SqlDataAdapter, and only the GetDataRow overloads attach the caller's SqlTransaction to that
' command. ThreadAbortException passes through unchanged, and any other failure is rethrown as an
' ApplicationException whose message starts with the class and a method name and which keeps the
' cause as its inner exception.
Imports PlantControlSystemManager.PlantGlobal
Imports PlantControlSystemManager.clsManageError

Partial Friend NotInheritable Class clsDbDryGoods

    ' *******************************************************************************************************
    ' Returns a table filled with records from table that satisfy the filter arguments.
    ' *******************************************************************************************************
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal strfldDryGoodCode As String) As clsDtDryGoods
        ' The Try wraps query building, parameter binding and the fill, so a failure in any of
        ' them reaches one of the two Catch blocks below.
        Try
            ' The code value is bound as a parameter instead of being concatenated, so its text
            ' never becomes part of the SQL statement itself.
            Dim strSQL As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods] WHERE [fldDryGoodCode] = @fldDryGoodCode"

            ' The command only borrows the caller's connection; disposing the command at End Using
            ' neither closes nor disposes that connection.
            Using cmdDryGoods As New SqlClient.SqlCommand(strSQL, scConnection)

                ' 30 seconds equals the SqlCommand default and is set separately in every method
                ' here, so changing the timeout for all reads means editing each copy.
                cmdDryGoods.CommandTimeout = 30
                ' AddWithValue infers the type from the String and sends it as NVarChar. A Nothing
                ' code leaves the parameter without a value, which SQL Server rejects, so the call
                ' ends in the wrapped ApplicationException.
                cmdDryGoods.Parameters.AddWithValue("@fldDryGoodCode", strfldDryGoodCode)

                Using DaDryGoods As New SqlClient.SqlDataAdapter(cmdDryGoods)

                    ' The function name doubles as the result variable and is created before Fill
                    ' so the adapter loads into this typed table; when no row matches, an empty
                    ' table is returned, not Nothing.
                    GetDataTable = New clsDtDryGoods
                    ' Fill opens the connection when it is closed and closes it again afterwards,
                    ' but leaves an already open connection open, so callers may pass either
                    ' state.
                    DaDryGoods.Fill(GetDataTable)
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as is so an aborting thread is not reported as a
            ' data error; the runtime would re-raise it at the end of the Catch in any case.
            Throw
        Catch exp As Exception
            ' Every other failure, such as a SQL error or a timeout, becomes an
            ' ApplicationException whose message is this fixed prefix followed by the original
            ' message; the original exception stays in InnerException so callers can still inspect
            ' the SqlException.
            Throw New ApplicationException("clsDbDryGoods.GetDataTable: Error retrieving data from table ""DryGoods"": " & exp.Message, exp)
        End Try
    End Function

    ' *******************************************************************************************************
    ' Returns a table filled with records from table that satisfy the filter arguments.
    ' A list of sort criteria can be spacified. The different fields must be separated with commas.
    ' Example: GetDataTableSort("fldId")
    ' *******************************************************************************************************
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal strfldDryGoodCode As String) As clsDtDryGoods
        Try
            ' The code filter stays parameterised, while OrderByTerm's result for strOrderBy is
            ' appended as text after ORDER BY. Example: for "fldDryGoodDescription" the statement
            ' ends in "WHERE [fldDryGoodCode] = @fldDryGoodCode ORDER BY " plus whatever
            ' OrderByTerm returns.
            Dim strSQL As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods] WHERE [fldDryGoodCode] = @fldDryGoodCode ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdDryGoods As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdDryGoods.CommandTimeout = 30
                cmdDryGoods.Parameters.AddWithValue("@fldDryGoodCode", strfldDryGoodCode)

                Using DaDryGoods As New SqlClient.SqlDataAdapter(cmdDryGoods)

                    ' As in GetDataTable, the fill target is created first, and an empty table is
                    ' returned when nothing matches.
                    GetDataTableSort = New clsDtDryGoods
                    DaDryGoods.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbDryGoods.GetDataTable: Error retrieving data from table ""DryGoods"": " & exp.Message, exp)
        End Try
    End Function

    ' *******************************************************************************************************
    ' Returns a dataset filled with all records from table. 
    ' *******************************************************************************************************
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsDryGoods
        Try
            ' With no WHERE clause, every DryGoods row is read into memory in one fill.
            Dim strSQL As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

            Using cmdDryGoods As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdDryGoods.CommandTimeout = 30

                Using DaDryGoods As New SqlClient.SqlDataAdapter(cmdDryGoods)

                    GetDataSet = New clsDsDryGoods
                    ' The name "DryGoods" is used as the source table name, so the rows go into
                    ' the dataset's table of that name if it defines one; otherwise the adapter
                    ' creates a table with that name.
                    DaDryGoods.Fill(GetDataSet, "DryGoods")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbDryGoods.GetDataSet: Error retrieving data from table ""DryGoods"": " & exp.Message, exp)
        End Try
    End Function

    ' *******************************************************************************************************
    ' Returns a sorted dataset filled with all records from table.  
    ' A list of sort criteria can be specified. The different fields must be separated with commas. 
    ' Example: GetDataSetSort("fldId")
    ' *******************************************************************************************************
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDsDryGoods
        Try
            ' The unfiltered read with OrderByTerm's result appended, so the row order in the
            ' returned dataset follows the caller's sort string.
            Dim strSQL As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods] ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdDryGoods As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdDryGoods.CommandTimeout = 30

                Using DaDryGoods As New SqlClient.SqlDataAdapter(cmdDryGoods)

                    GetDataSetSort = New clsDsDryGoods
                    DaDryGoods.Fill(GetDataSetSort, "DryGoods")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbDryGoods.GetDataSet: Error retrieving data from table ""DryGoods"": " & exp.Message, exp)
        End Try
    End Function

    ' *******************************************************************************************************
    ' Returns a dataset filled with records from table that satisfy the filter arguments. 
    ' The parameters follows the naming convention: they start with @ and their names are the same as their
    ' corresponding field names. The following operators are used:
    ' All fields: =
    ' For instance: GetDataSet(scConnection, New SqlClient.SqlParameter("@fldText", "Search Test"))
    ' *******************************************************************************************************
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsDryGoods
        Try
            Dim strSQL As String
            ' Collects one condition per parameter; the conditions are joined with AND only after
            ' every name has passed the check.
            Dim astrWhere As New List(Of String)
            strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"
            For Each spParam In aspParams
                ' The check sits inside the Try, so a badly named parameter surfaces as the outer
                ' ApplicationException, with this message repeated in the outer message and kept
                ' as the inner exception.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Trim strips every leading and trailing '@', so "@fldSupplierCode" yields
                    ' "[fldSupplierCode] = @fldSupplierCode". The stripped name is placed in the
                    ' SQL as written, so it has to match a real DryGoods column or the server
                    ' rejects the query.
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            ' With parameters @fldSupplierCode and @fldDryGoodActive this appends " WHERE
            ' [fldSupplierCode] = @fldSupplierCode AND [fldDryGoodActive] = @fldDryGoodActive"; a
            ' call with no parameters passes an empty ParamArray, adds no WHERE, and returns every
            ' row.
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using cmdDryGoods As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdDryGoods.CommandTimeout = 30
                ' The caller's own SqlParameter objects are bound, so the values match the names
                ' that built the WHERE text, and their types and sizes are whatever the caller
                ' gave them.
                cmdDryGoods.Parameters.AddRange(aspParams)

                Using DaDryGoods As New SqlClient.SqlDataAdapter(cmdDryGoods)

                    GetDataSet = New clsDsDryGoods
                    ' Fills the dataset's DryGoods table with all matching rows; the dataset is
                    ' returned even when it ends up empty.
                    DaDryGoods.Fill(GetDataSet, "DryGoods")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbDryGoods.GetDataSet: Error retrieving data from table ""DryGoods"": " & exp.Message, exp)
        End Try
    End Function

    ' *******************************************************************************************************
    ' Returns a sorted dataset filled with records from table that satisfy the filter arguments.
    ' The parameters follows the naming convention: they start with @ and their names are the same as their
    ' corresponding field names. The following operators are used:
    ' All fields: =
    ' For instance: GetDataSet(scConnection, New SqlClient.SqlParameter("@fldText", "Search Test"))
    ' *******************************************************************************************************
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsDryGoods
        Try
            Dim strSQL As String
            Dim astrWhere As New List(Of String)
            strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"
            ' Builds the same equality conditions as the unsorted overload before the sort clause
            ' is added.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            ' ORDER BY is appended after the WHERE clause has been added, which is the order SQL
            ' requires; appending it before the filter would place WHERE after ORDER BY and the
            ' query would fail.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdDryGoods As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdDryGoods.CommandTimeout = 30
                cmdDryGoods.Parameters.AddRange(aspParams)

                Using DaDryGoods As New SqlClient.SqlDataAdapter(cmdDryGoods)

                    GetDataSetSort = New clsDsDryGoods
                    DaDryGoods.Fill(GetDataSetSort, "DryGoods")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbDryGoods.GetDataSet: Error retrieving data from table ""DryGoods"": " & exp.Message, exp)
        End Try
    End Function

    ' *******************************************************************************************************
    ' Returns a dataset filled with records from table that satisfy the filter arguments. 
    ' The parameters follows the naming convention: they start with @ and their names are the same as their
    ' corresponding field names. The operator "LIKE" is used for text values, "=" for all other values.
    ' For instance: GetDataSet(scConnection, New SqlClient.SqlParameter("@fldText", ""))
    ' *******************************************************************************************************
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsDryGoods
        Try
            Dim strSQL As String
            Dim astrWhere As New List(Of String)
            strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"
            For Each spParam In aspParams
                ' The Throw leaves the loop at once, so the condition below is added only for
                ' names that start with '@'.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only a value that is a String at run time gets LIKE; Nothing, DBNull, numbers,
                ' Booleans and dates fall through to equality. LIKE treats % and _ as wildcards,
                ' so a value of "FLR%" matches every code starting with FLR, and a plain value
                ' with no wildcard characters acts much like equality.
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-text values keep the same equality form as GetDataSet, so mixing a text
                    ' pattern with, say, a Boolean active flag gives one LIKE and one = condition
                    ' joined by AND.
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If

            Next
            ' As in the equality overloads, no parameters means no WHERE and the whole table.
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using cmdDryGoods As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdDryGoods.CommandTimeout = 30
                cmdDryGoods.Parameters.AddRange(aspParams)

                Using DaDryGoods As New SqlClient.SqlDataAdapter(cmdDryGoods)

                    GetDataSetLike = New clsDsDryGoods
                    DaDryGoods.Fill(GetDataSetLike, "DryGoods")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbDryGoods.GetDataSet: Error retrieving data from table ""DryGoods"": " & exp.Message, exp)
        End Try
    End Function

    ' *******************************************************************************************************
    ' Returns a sorted dataset filled with records from table that satisfy the filter arguments. 
    ' The parameters follows the naming convention: they start with @ and their names are the same as their
    ' corresponding field names. The operator "LIKE" is used for text values, "=" for all other values.
    ' For instance: GetDataSet(scConnection, New SqlClient.SqlParameter("@fldText", ""))
    ' *******************************************************************************************************
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsDryGoods
        Try
            Dim strSQL As String
            Dim astrWhere As New List(Of String)
            strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"
            ' Applies the same split between LIKE and equality as GetDataSetLike, followed by the
            ' caller's sort.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If

            Next
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            ' The sort clause is added after the LIKE and equality conditions, so it orders only
            ' the rows the patterns matched.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdDryGoods As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdDryGoods.CommandTimeout = 30
                cmdDryGoods.Parameters.AddRange(aspParams)

                Using DaDryGoods As New SqlClient.SqlDataAdapter(cmdDryGoods)

                    GetDataSetLikeSort = New clsDsDryGoods
                    DaDryGoods.Fill(GetDataSetLikeSort, "DryGoods")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbDryGoods.GetDataSet: Error retrieving data from table ""DryGoods"": " & exp.Message, exp)
        End Try
    End Function

    ' *******************************************************************************************************
    ' Returns a dataset filled with records from table that satisfy the filter arguments
    ' *******************************************************************************************************
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal strfldDryGoodCode As String) As clsDsDryGoods
        Try
            ' Runs the same query as the code-filtered GetDataTable, but loads the rows into the
            ' dataset's DryGoods table instead of a standalone table.
            Dim strSQL As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods] WHERE [fldDryGoodCode] = @fldDryGoodCode"

            Using cmdDryGoods As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdDryGoods.CommandTimeout = 30
                cmdDryGoods.Parameters.AddWithValue("@fldDryGoodCode", strfldDryGoodCode)

                Using DaDryGoods As New SqlClient.SqlDataAdapter(cmdDryGoods)

                    GetDataSet = New clsDsDryGoods
                    DaDryGoods.Fill(GetDataSet, "DryGoods")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbDryGoods.GetDataSet: Error retrieving data from table ""DryGoods"": " & exp.Message, exp)
        End Try
    End Function

    ' *******************************************************************************************************
    ' Returns a sorted dataset filled with records from table that satisfy the filter arguments
    ' *******************************************************************************************************
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal strfldDryGoodCode As String) As clsDsDryGoods
        Try
            ' Sorting a single-code filter only changes the order when several rows share that
            ' code.
            Dim strSQL As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods] WHERE [fldDryGoodCode] = @fldDryGoodCode ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdDryGoods As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdDryGoods.CommandTimeout = 30
                cmdDryGoods.Parameters.AddWithValue("@fldDryGoodCode", strfldDryGoodCode)

                Using DaDryGoods As New SqlClient.SqlDataAdapter(cmdDryGoods)

                    GetDataSetSort = New clsDsDryGoods
                    DaDryGoods.Fill(GetDataSetSort, "DryGoods")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbDryGoods.GetDataSet: Error retrieving data from table ""DryGoods"": " & exp.Message, exp)
        End Try
    End Function

    ' *******************************************************************************************************
    ' Returns row filled with records from table that satisfy the filter arguments
    ' *******************************************************************************************************
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal strfldDryGoodCode As String) As clsDsDryGoods
        Try
            ' Although it is meant as a record lookup, it returns a whole dataset holding every
            ' row whose code equals the argument, so callers read the record from its DryGoods
            ' table and have to handle that table being empty.
            Dim strSQL As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods] WHERE [fldDryGoodCode] = @fldDryGoodCode"

            Using cmdDryGoods As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdDryGoods.CommandTimeout = 30
                cmdDryGoods.Parameters.AddWithValue("@fldDryGoodCode", strfldDryGoodCode)

                Using DaDryGoods As New SqlClient.SqlDataAdapter(cmdDryGoods)

                    GetRecord = New clsDsDryGoods
                    ' No row check is made here; an unmatched code yields a dataset with an empty
                    ' DryGoods table.
                    DaDryGoods.Fill(GetRecord, "DryGoods")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbDryGoods.GetRecord: Error retrieving data from table ""DryGoods"": " & exp.Message, exp)
        End Try
    End Function

    ' *******************************************************************************************************
    ' Returns row filled with records from table that satisfy the filter arguments. 
    ' The parameters follows the naming convention: they start with @ and their names are the same as their
    ' corresponding field names. The following operators are used:
    ' All fields: =
    ' For instance: GetRecord(scConnection, New SqlClient.SqlParameter("@fldText", "Search Text"))
    ' *******************************************************************************************************
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsDryGoods
        Try
            Dim strSQL As String
            Dim astrWhere As New List(Of String)
            strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Uses the equality-only form of the parameter filter; GetRecordLike below
                    ' switches to LIKE for string values.
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using cmdDryGoods As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdDryGoods.CommandTimeout = 30
                cmdDryGoods.Parameters.AddRange(aspParams)

                Using DaDryGoods As New SqlClient.SqlDataAdapter(cmdDryGoods)

                    GetRecord = New clsDsDryGoods
                    DaDryGoods.Fill(GetRecord, "DryGoods")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbDryGoods.GetRecord: Error retrieving data from table ""DryGoods"": " & exp.Message, exp)
        End Try
    End Function

    ' *******************************************************************************************************
    ' Returns row filled with records from table that satisfy the filter arguments. 
    ' The parameters follows the naming convention: they start with @ and their names are the same as their
    ' corresponding field names. The operator "LIKE" is used for text values, "=" for all other values.
    ' For instance: GetRecordLike(scConnection, New SqlClient.SqlParameter("@fldText", ""))
    ' *******************************************************************************************************
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsDryGoods
        Try
            Dim strSQL As String
            Dim astrWhere As New List(Of String)
            strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    ' Text values use LIKE, so one pattern can match several rows, and the
                    ' returned dataset holds all of them, not only one record.
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If

            Next
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using cmdDryGoods As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdDryGoods.CommandTimeout = 30
                cmdDryGoods.Parameters.AddRange(aspParams)

                Using DaDryGoods As New SqlClient.SqlDataAdapter(cmdDryGoods)

                    GetRecordLike = New clsDsDryGoods
                    DaDryGoods.Fill(GetRecordLike, "DryGoods")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbDryGoods.GetRecord: Error retrieving data from table ""DryGoods"": " & exp.Message, exp)
        End Try
    End Function

    ' *******************************************************************************************************
    ' Returns the first data row from table, read within the given transaction.
    ' *******************************************************************************************************
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDrDryGoods
        ' Starts as Nothing and is replaced only when the query returns a row, so an empty table
        ' makes the function return Nothing instead of throwing.
        Dim drDryGoods As clsDrDryGoods = Nothing

        Try
            Dim strSQL As String
            ' With no WHERE and no ORDER BY, all rows are read and the one that comes first
            ' depends on the server, not on any order this code requests.
            strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"
            ' Passing stTransaction enlists the command in the caller's transaction; SqlClient
            ' refuses to run a command on a connection that has a pending local transaction unless
            ' the command carries it, and the read then sees changes made earlier in that
            ' transaction.
            Using cmdDryGoods As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmdDryGoods.CommandTimeout = 30

                Using DaDryGoods As New SqlClient.SqlDataAdapter(cmdDryGoods)

                    ' The whole result is loaded into a temporary typed table only to take its
                    ' first row; the Using disposes that table object when the block ends.
                    Using dtDryGoods As New clsDtDryGoods
                        DaDryGoods.Fill(dtDryGoods)

                        If dtDryGoods.Rows.Count > 0 Then
                            ' Rows(0) is the first row loaded, and the row handed back keeps its
                            ' reference to that temporary table.
                            drDryGoods = dtDryGoods.Rows(0)
                        End If
                    End Using

                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbDryGoods.GetDataRow: Error retrieving data from table ""DryGoods"": " & exp.Message, exp)
        End Try

        ' The Return sits outside the Try, so both the Nothing path and the found-row path leave
        ' here after every Using block has been disposed.
        Return drDryGoods
    End Function

    ' *******************************************************************************************************
    ' Returns a data row filled with records from table that satisfy the filter arguments.
    ' The parameters follows the naming convention: they start with @ and their names are the same as their
    ' corresponding field names. The following operators are used:
    ' All fields: =
    ' *******************************************************************************************************
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrDryGoods
        Dim drDryGoods As clsDrDryGoods = Nothing

        Try
            Dim strSQL As String
            ' Builds the same '@'-named equality filter as GetDataSet, but keeps only the first
            ' matching row.
            Dim astrWhere As New List(Of String)
            strSQL = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            ' The filter parameters and the transaction are both attached to this command, so the
            ' filtered read runs inside the caller's transaction.
            Using cmdDryGoods As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmdDryGoods.CommandTimeout = 30
                cmdDryGoods.Parameters.AddRange(aspParams)

                Using DaDryGoods As New SqlClient.SqlDataAdapter(cmdDryGoods)

                    Using dtDryGoods As New clsDtDryGoods
                        ' Without ORDER BY, when several rows match, which one lands in Rows(0) is
                        ' not fixed by this code.
                        DaDryGoods.Fill(dtDryGoods)

                        If dtDryGoods.Rows.Count > 0 Then
                            drDryGoods = dtDryGoods.Rows(0)
                        End If
                    End Using

                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbDryGoods.GetDataRow: Error retrieving data from table ""DryGoods"": " & exp.Message, exp)
        End Try

        ' Returns Nothing when no row matches the filter, so callers must test the result before
        ' reading its fields.
        Return drDryGoods
    End Function

End Class
