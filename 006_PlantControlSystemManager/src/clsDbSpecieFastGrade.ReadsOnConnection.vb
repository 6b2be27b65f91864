Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbSpecieFastGrade

#Region "Instance: Retrieval"

#Region "Order By Check"

    ''' <summary>
    '''   Ensures the ORDER BY list holds only column names, commas and sort directions.
    ''' </summary>
    ''' <param name="strOrderBy"> The comma delimited list of columns. </param>
    Private Shared Sub CheckOrderByClause(ByVal strOrderBy As String)
        ' Each comma separated item must be one column name, plain, dotted or in square brackets,
        ' optionally followed by ASC or DESC. So "[fldGradeCode] DESC, fldSpecieCode" is
        ' accepted, while other words, quotes, semicolons, dashes and parentheses are rejected. A
        ' Nothing value is let through without being checked.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' This is thrown inside the callers' Try blocks, so callers receive it wrapped in that
            ' method's own ApplicationException.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
    End Sub

#End Region

#Region "Get Data Table"

    ''' <summary>
    '''   Gets data from the SpecieFastGrade table as a <see cref="Data.DataTable"/>.
    ''' </summary>
    ''' <param name="scConnection"> A valid <see cref="SqlConnection"/> object. </param>
    ''' <param name="aspParams"> Parameters used to filter the result. </param>
    ''' <returns> A <see cref="clsDtSpecieFastGrade"/> typed <see cref="Data.DataTable"/>. </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtSpecieFastGrade

        ' Fill opens a closed connection for the call and closes it again, and it leaves an
        ' already open connection open. If no row matches, the method returns an empty table, not
        ' Nothing. SqlParameterCollection refuses a parameter that another collection already
        ' holds, so pass new parameter objects on each call.
        Try
            Dim strSELECTCmd As String
            Dim aspParam As SqlParameter
            ' This holds one condition per parameter, in the order the parameters were given.
            Dim aList As New List(Of String)

            strSELECTCmd = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            ' Add the WHERE clauses
            For Each aspParam In aspParams
                ' The name is placed as it is into the SQL text as the placeholder, so it must
                ' carry the '@' that SQL Server expects. The exception below is caught by the
                ' general handler and wrapped again.
                If Not (aspParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The parameter name also serves as the column name, so "@fldGradeCode" becomes
                ' "[fldGradeCode] = @fldGradeCode". Trim strips '@' from both ends, and the rest
                ' must be an existing column name.
                aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            ' With no parameters there is no WHERE clause, and every row is returned. Two
            ' parameters give " WHERE [fldSpecieCode] = @fldSpecieCode AND [fldGradeCode] =
            ' @fldGradeCode", and a row must meet every condition.
            If (aList.Count > 0) Then strSELECTCmd &= " WHERE " & Join(aList.ToArray, " AND ")

            ' Create the Comand object.
            Using scCmd As New SqlCommand(strSELECTCmd, scConnection)
                ' This is the number of seconds the server may take before the command is
                ' abandoned with a timeout error.
                scCmd.CommandTimeout = 30

                ' Add the Parameters
                scCmd.Parameters.AddRange(aspParams)

                ' Create the Data Adapter.
                Using sdaAdapter As New SqlDataAdapter(scCmd)

                    ' Create a DataTable object.
                    GetDataTable = New clsDtSpecieFastGrade

                    ' Fill the table
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' ThreadAbortException is caught ahead of the general handler and rethrown unchanged,
            ' so it is never wrapped in an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure, including the checks above, is wrapped here. The original
            ' exception stays in InnerException, and its message is appended.
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataTable: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    '''   Gets sorted data from the SpecieFastGrade table as a <see cref="Data.DataTable"/>.
    ''' </summary>
    ''' <param name="strOrderBy">
    '''   The comma delimited list of columns defining how the results should be sorted.
    ''' </param>
    ''' <param name="scConnection"> A valid <see cref="SqlConnection"/> object. </param>
    ''' <param name="aspParams"> Parameters used to filter the result. </param>
    ''' <returns> A <see cref="clsDtSpecieFastGrade"/> typed <see cref="Data.DataTable"/>. </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtSpecieFastGrade

        ' This method builds the same filter as GetDataTable and adds a checked ORDER BY. Filter
        ' parameters and the sort list are independent of each other.
        Try
            Dim strSELECTCmd As String
            Dim aspParam As SqlParameter
            Dim aList As New List(Of String)

            strSELECTCmd = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            ' Add the WHERE clauses
            For Each aspParam In aspParams
                If Not (aspParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The column is named by the parameter, so "@fldSpecieCode" filters on
                ' [fldSpecieCode].
                aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            If (aList.Count > 0) Then strSELECTCmd &= " WHERE " & Join(aList.ToArray, " AND ")

            ' Add the ORDER BY statement.
            CheckOrderByClause(strOrderBy)
            ' The sort list cannot be sent as a parameter, so it is added to the SQL text and must
            ' pass CheckOrderByClause first. ORDER BY follows the WHERE clause, as SQL requires.
            strSELECTCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the Comand object.
            Using scCmd As New SqlCommand(strSELECTCmd, scConnection)
                scCmd.CommandTimeout = 30

                ' Add the Parameters
                scCmd.Parameters.AddRange(aspParams)

                ' Create the Data Adapter.
                Using sdaAdapter As New SqlDataAdapter(scCmd)

                    ' Create a DataTable object.
                    GetDataTableSort = New clsDtSpecieFastGrade

                    ' Fill the table
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataTable: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    '''   Gets data from the SpecieFastGrade table as a <see cref="Data.DataTable"/>.
    ''' </summary>
    ''' <param name="scConnection"> A valid <see cref="SqlConnection"/> object. </param>
    ''' <param name="aspParams"> Parameters used to filter the result. </param>
    ''' <returns> A <see cref="clsDtSpecieFastGrade"/> typed <see cref="Data.DataTable"/>. </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableLike( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtSpecieFastGrade

        ' This method works like GetDataTable, except that String values are matched with LIKE
        ' instead of "=".
        Try
            Dim strSELECTCmd As String
            Dim aspParam As SqlParameter
            Dim aList As New List(Of String)

            strSELECTCmd = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            ' Add the WHERE clauses
            For Each aspParam In aspParams
                If Not (aspParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    ' Only String values are compared with LIKE, so the caller puts any wildcard
                    ' into the value itself. For example, "A%" matches every value that begins
                    ' with A.
                    aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' Every non-String value, including Nothing and DBNull, gets an "="
                    ' comparison. Under standard NULL comparison, "= NULL" matches no row.
                    aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If (aList.Count > 0) Then strSELECTCmd &= " WHERE " & Join(aList.ToArray, " AND ")

            ' Create the Comand object.
            Using scCmd As New SqlCommand(strSELECTCmd, scConnection)
                scCmd.CommandTimeout = 30

                ' Add the Parameters
                scCmd.Parameters.AddRange(aspParams)

                ' Create the Data Adapter.
                Using sdaAdapter As New SqlDataAdapter(scCmd)

                    ' Create a DataTable object.
                    GetDataTableLike = New clsDtSpecieFastGrade

                    ' Fill the table
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataTable: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    '''   Gets sorted data from the SpecieFastGrade table as a <see cref="Data.DataTable"/>.
    ''' </summary>
    ''' <param name="strOrderBy">
    '''   The comma delimited list of columns defining how the results should be sorted.
    ''' </param>
    ''' <param name="scConnection"> A valid <see cref="SqlConnection"/> object. </param>
    ''' <param name="aspParams"> Parameters used to filter the result. </param>
    ''' <returns> A <see cref="clsDtSpecieFastGrade"/> typed <see cref="Data.DataTable"/>. </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtSpecieFastGrade

        ' This method combines the LIKE filter of GetDataTableLike with the checked ORDER BY of
        ' GetDataTableSort.
        Try
            Dim strSELECTCmd As String
            Dim aspParam As SqlParameter
            Dim aList As New List(Of String)

            strSELECTCmd = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            ' Add the WHERE clauses
            For Each aspParam In aspParams
                If Not (aspParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    ' Only String values use LIKE, and wildcards come from the value the caller
                    ' supplies.
                    aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If (aList.Count > 0) Then strSELECTCmd &= " WHERE " & Join(aList.ToArray, " AND ")

            ' Add the ORDER BY statement.
            CheckOrderByClause(strOrderBy)
            ' The sort list goes into the SQL text unparameterised, so it has been checked by the
            ' line above.
            strSELECTCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the Comand object.
            Using scCmd As New SqlCommand(strSELECTCmd, scConnection)
                scCmd.CommandTimeout = 30

                ' Add the Parameters
                scCmd.Parameters.AddRange(aspParams)

                ' Create the Data Adapter.
                Using sdaAdapter As New SqlDataAdapter(scCmd)

                    ' Create a DataTable object.
                    GetDataTableLikeSort = New clsDtSpecieFastGrade

                    ' Fill the table
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataTable: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    '''   Gets a single record from the SpecieFastGrade table as a <see cref="Data.DataTable"/>.
    ''' </summary>
    ''' <param name="scConnection"> A valid <see cref="SqlConnection"/> object. </param>
    ''' <param name="shtfldSpecieCode"> Specifies the record to retrieve. </param>
    ''' <param name="shtfldSpeciesFastGradeID"> Specifies the record to retrieve. </param>
    ''' <returns> A <see cref="clsDtSpecieFastGrade"/> typed <see cref="Data.DataTable"/>. </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
            ByVal shtfldSpecieCode As Int16, _
            ByVal shtfldSpeciesFastGradeID As Int16) As clsDtSpecieFastGrade

        ' The two keys select one record. If neither key matches, the method returns an empty
        ' table, not Nothing.
        Try
            Dim strSELECTCmd As String

            ' Both key columns must match. The values are always sent as parameters and never
            ' added to the text.
            strSELECTCmd = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade] WHERE [fldSpecieCode] = @fldSpecieCode AND [fldSpeciesFastGradeID] = @fldSpeciesFastGradeID"

            ' Create the Comand object.
            Using scCmd As New SqlCommand(strSELECTCmd, scConnection)
                scCmd.CommandTimeout = 30

                ' Add the Parameters
                scCmd.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                ' Both values are Int16, so AddWithValue types the parameters as smallint.
                scCmd.Parameters.AddWithValue("@fldSpeciesFastGradeID", shtfldSpeciesFastGradeID)


                ' Create the Data Adapter.
                Using sdaAdapter As New SqlDataAdapter(scCmd)

                    ' Create a DataTable object.
                    GetDataTable = New clsDtSpecieFastGrade

                    ' Fill the table
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataTable: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    '''   Gets a single record from the SpecieFastGrade table as a <see cref="Data.DataTable"/>.
    '''   The data is returned in a sorted order.
    ''' </summary>
    ''' <param name="strOrderBy">
    '''   The comma delimited list of columns defining how the results should be sorted.
    ''' </param>
    ''' <param name="scConnection"> A valid <see cref="SqlConnection"/> object. </param>
    ''' <param name="shtfldSpecieCode"> Specifies the record to retrieve. </param>
    ''' <param name="shtfldSpeciesFastGradeID"> Specifies the record to retrieve. </param>
    ''' <returns> A <see cref="clsDtSpecieFastGrade"/> typed <see cref="Data.DataTable"/>. </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal shtfldSpecieCode As Int16, _
            ByVal shtfldSpeciesFastGradeID As Int16) As clsDtSpecieFastGrade

        Try
            Dim strSELECTCmd As String

            ' The check runs before the command text is built, so a rejected list stops the call
            ' before any command is created.
            CheckOrderByClause(strOrderBy)
            ' At most the rows matching both keys are sorted here. The ORDER BY text has passed
            ' the check above.
            strSELECTCmd = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade] WHERE [fldSpecieCode] = @fldSpecieCode AND [fldSpeciesFastGradeID] = @fldSpeciesFastGradeID ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the Comand object.
            Using scCmd As New SqlCommand(strSELECTCmd, scConnection)
                scCmd.CommandTimeout = 30

                ' Add the Parameters
                scCmd.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                ' Both values are Int16, so AddWithValue types them as smallint.
                scCmd.Parameters.AddWithValue("@fldSpeciesFastGradeID", shtfldSpeciesFastGradeID)


                ' Create the Data Adapter.
                Using sdaAdapter As New SqlDataAdapter(scCmd)

                    ' Create a DataTable object.
                    GetDataTableSort = New clsDtSpecieFastGrade

                    ' Fill the table
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataTable: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "Get Data Set"

    ''' <summary>
    '''   Gets data from the SpecieFastGrade table as a <see cref="Data.DataSet"/>.
    ''' </summary>
    ''' <param name="scConnection"> A valid <see cref="SqlConnection"/> object. </param>
    ''' <returns> A <see cref="clsDsSpecieFastGrade"/> typed <see cref="Data.DataSet"/>. </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsSpecieFastGrade

        ' Rows are filled under the table name "SpecieFastGrade". Fill adds a table of that name
        ' to the set if it has none, so the name must match the typed set's table for the typed
        ' columns to receive the rows.
        Try
            Dim strSELECTCmd As String

            ' There is no WHERE clause, so every row in the table is loaded.
            strSELECTCmd = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            ' Create the Comand object.
            Using scCmd As New SqlCommand(strSELECTCmd, scConnection)
                scCmd.CommandTimeout = 30


                ' Create the Data Adapter.
                Using sdaAdapter As New SqlDataAdapter(scCmd)

                    ' Create a DataSet object.
                    GetDataSet = New clsDsSpecieFastGrade

                    ' Fill the table
                    sdaAdapter.Fill(GetDataSet, "SpecieFastGrade")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataSet: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    '''   Gets sorted data from the SpecieFastGrade table as a <see cref="Data.DataSet"/>.
    ''' </summary>
    ''' <param name="strOrderBy">
    '''   The comma delimited list of columns defining how the results should be sorted.
    ''' </param>
    ''' <param name="scConnection"> A valid <see cref="SqlConnection"/> object. </param>
    ''' <returns> A <see cref="clsDsSpecieFastGrade"/> typed <see cref="Data.DataSet"/>. </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection) As clsDsSpecieFastGrade

        ' This method works like the unfiltered GetDataSet, but the rows come back in the order
        ' given by strOrderBy.
        Try
            Dim strSELECTCmd As String

            CheckOrderByClause(strOrderBy)
            ' The sort list is added to the text only after CheckOrderByClause has accepted it.
            strSELECTCmd = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade] ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the Comand object.
            Using scCmd As New SqlCommand(strSELECTCmd, scConnection)
                scCmd.CommandTimeout = 30


                ' Create the Data Adapter.
                Using sdaAdapter As New SqlDataAdapter(scCmd)

                    ' Create a DataSet object.
                    GetDataSetSort = New clsDsSpecieFastGrade

                    ' Fill the table
                    sdaAdapter.Fill(GetDataSetSort, "SpecieFastGrade")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataSet: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    '''   Gets data from the SpecieFastGrade table as a <see cref="Data.DataSet"/>.
    ''' </summary>
    ''' <param name="scConnection"> A valid <see cref="SqlConnection"/> object. </param>
    ''' <param name="aspParams"> Parameters used to filter the result. </param>
    ''' <returns> A <see cref="clsDsSpecieFastGrade"/> typed <see cref="Data.DataSet"/>. </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsSpecieFastGrade

        ' This method uses the same WHERE rules as GetDataTable, where each parameter name gives
        ' its column, and fills the data set table "SpecieFastGrade".
        Try
            Dim strSELECTCmd As String
            Dim aspParam As SqlParameter
            Dim aList As New List(Of String)

            strSELECTCmd = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            ' Add the WHERE clauses
            For Each aspParam In aspParams
                If Not (aspParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' For example, "@fldGradeCode" becomes "[fldGradeCode] = @fldGradeCode".
                aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            ' With no parameters, this returns every row.
            If (aList.Count > 0) Then strSELECTCmd &= " WHERE " & Join(aList.ToArray, " AND ")

            ' Create the Comand object.
            Using scCmd As New SqlCommand(strSELECTCmd, scConnection)
                scCmd.CommandTimeout = 30

                ' Add the Parameters
                scCmd.Parameters.AddRange(aspParams)

                ' Create the Data Adapter.
                Using sdaAdapter As New SqlDataAdapter(scCmd)

                    ' Create a DataSet object.
                    GetDataSet = New clsDsSpecieFastGrade

                    ' Fill the table
                    sdaAdapter.Fill(GetDataSet, "SpecieFastGrade")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataSet: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    '''   Gets sorted data from the SpecieFastGrade table as a <see cref="Data.DataSet"/>.
    ''' </summary>
    ''' <param name="strOrderBy">
    '''   The comma delimited list of columns defining how the results should be sorted.
    ''' </param>
    ''' <param name="scConnection"> A valid <see cref="SqlConnection"/> object. </param>
    ''' <param name="aspParams"> Parameters used to filter the result. </param>
    ''' <returns> A <see cref="clsDsSpecieFastGrade"/> typed <see cref="Data.DataSet"/>. </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsSpecieFastGrade

        ' This method filters like GetDataSet and then sorts with the checked ORDER BY list.
        Try
            Dim strSELECTCmd As String
            Dim aspParam As SqlParameter
            Dim aList As New List(Of String)

            strSELECTCmd = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            ' Add the WHERE clauses
            For Each aspParam In aspParams
                If Not (aspParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            If (aList.Count > 0) Then strSELECTCmd &= " WHERE " & Join(aList.ToArray, " AND ")

            ' Add the ORDER BY statement.
            CheckOrderByClause(strOrderBy)
            ' The ORDER BY text cannot be parameterised, so it must pass the check on the line
            ' above.
            strSELECTCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the Comand object.
            Using scCmd As New SqlCommand(strSELECTCmd, scConnection)
                scCmd.CommandTimeout = 30

                ' Add the Parameters
                scCmd.Parameters.AddRange(aspParams)

                ' Create the Data Adapter.
                Using sdaAdapter As New SqlDataAdapter(scCmd)

                    ' Create a DataSet object.
                    GetDataSetSort = New clsDsSpecieFastGrade

                    ' Fill the table
                    sdaAdapter.Fill(GetDataSetSort, "SpecieFastGrade")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataSet: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    '''   Gets data from the SpecieFastGrade table as a <see cref="Data.DataSet"/>.
    ''' </summary>
    ''' <param name="scConnection"> A valid <see cref="SqlConnection"/> object. </param>
    ''' <param name="aspParams"> Parameters used to filter the result. </param>
    ''' <returns> A <see cref="clsDsSpecieFastGrade"/> typed <see cref="Data.DataSet"/>. </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLike( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsSpecieFastGrade

        ' This method fills the data set using LIKE for String values and "=" for every other
        ' value.
        Try
            Dim strSELECTCmd As String
            Dim aspParam As SqlParameter
            Dim aList As New List(Of String)

            strSELECTCmd = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            ' Add the WHERE clauses
            For Each aspParam In aspParams
                If Not (aspParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    ' Wildcards such as "%" and "_" take effect only when the caller includes them
                    ' in the value.
                    aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If (aList.Count > 0) Then strSELECTCmd &= " WHERE " & Join(aList.ToArray, " AND ")

            ' Create the Comand object.
            Using scCmd As New SqlCommand(strSELECTCmd, scConnection)
                scCmd.CommandTimeout = 30

                ' Add the Parameters
                scCmd.Parameters.AddRange(aspParams)

                ' Create the Data Adapter.
                Using sdaAdapter As New SqlDataAdapter(scCmd)

                    ' Create a DataSet object.
                    GetDataSetLike = New clsDsSpecieFastGrade

                    ' Fill the table
                    sdaAdapter.Fill(GetDataSetLike, "SpecieFastGrade")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataSet: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    '''   Gets sorted data from the SpecieFastGrade table as a <see cref="Data.DataSet"/>.
    ''' </summary>
    ''' <param name="strOrderBy">
    '''   The comma delimited list of columns defining how the results should be sorted.
    ''' </param>
    ''' <param name="scConnection"> A valid <see cref="SqlConnection"/> object. </param>
    ''' <param name="aspParams"> Parameters used to filter the result. </param>
    ''' <returns> A <see cref="clsDsSpecieFastGrade"/> typed <see cref="Data.DataSet"/>. </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsSpecieFastGrade

        ' This method combines the LIKE filter of GetDataSetLike with the checked ORDER BY.
        Try
            Dim strSELECTCmd As String
            Dim aspParam As SqlParameter
            Dim aList As New List(Of String)

            strSELECTCmd = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            ' Add the WHERE clauses
            For Each aspParam In aspParams
                If Not (aspParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If (aList.Count > 0) Then strSELECTCmd &= " WHERE " & Join(aList.ToArray, " AND ")

            ' Add the ORDER BY statement.
            CheckOrderByClause(strOrderBy)
            ' This is the same rule as the other sorted methods: the column list is added as text
            ' only after the check.
            strSELECTCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the Comand object.
            Using scCmd As New SqlCommand(strSELECTCmd, scConnection)
                scCmd.CommandTimeout = 30

                ' Add the Parameters
                scCmd.Parameters.AddRange(aspParams)

                ' Create the Data Adapter.
                Using sdaAdapter As New SqlDataAdapter(scCmd)

                    ' Create a DataSet object.
                    GetDataSetLikeSort = New clsDsSpecieFastGrade

                    ' Fill the table
                    sdaAdapter.Fill(GetDataSetLikeSort, "SpecieFastGrade")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataSet: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    '''   Gets a single record from the SpecieFastGrade table as a <see cref="Data.DataSet"/>. 
    ''' </summary>
    ''' <param name="scConnection"> A valid <see cref="SqlConnection"/> object.</param>
    ''' <param name="shtfldSpecieCode"> Specifies the record to retrieve. </param>
    ''' <param name="shtfldSpeciesFastGradeID"> Specifies the record to retrieve. </param>
    ''' <returns> A <see cref="clsDsSpecieFastGrade"/> typed <see cref="Data.DataSet"/>. </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
            ByVal shtfldSpecieCode As Int16, _
            ByVal shtfldSpeciesFastGradeID As Int16) As clsDsSpecieFastGrade

        ' This method fetches one record by both keys into the data set table "SpecieFastGrade".
        ' If nothing matches, it returns a data set whose table is empty.
        Try
            Dim strSELECTCmd As String

            strSELECTCmd = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade] WHERE [fldSpecieCode] = @fldSpecieCode AND [fldSpeciesFastGradeID] = @fldSpeciesFastGradeID"

            ' Create the Comand object.
            Using scCmd As New SqlCommand(strSELECTCmd, scConnection)
                scCmd.CommandTimeout = 30

                ' Add the Parameters
                scCmd.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                ' Both keys are Int16, so they are sent as smallint parameters.
                scCmd.Parameters.AddWithValue("@fldSpeciesFastGradeID", shtfldSpeciesFastGradeID)


                ' Create the Data Adapter.
                Using sdaAdapter As New SqlDataAdapter(scCmd)

                    ' Create a DataSet object.
                    GetDataSet = New clsDsSpecieFastGrade

                    ' Fill the table
                    sdaAdapter.Fill(GetDataSet, "SpecieFastGrade")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataSet: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    '''   Gets a single record from the SpecieFastGrade table as a <see cref="Data.DataSet"/>.
    '''   The data is returned in a sorted order.
    ''' </summary>
    ''' <param name="strOrderBy">
    '''   The comma delimited list of columns defining how the results should be sorted.
    ''' </param>
    ''' <param name="scConnection"> A valid <see cref="SqlConnection"/> object.</param>
    ''' <param name="shtfldSpecieCode"> Specifies the record to retrieve. </param>
    ''' <param name="shtfldSpeciesFastGradeID"> Specifies the record to retrieve. </param>
    ''' <returns> A <see cref="clsDsSpecieFastGrade"/> typed <see cref="Data.DataSet"/>. </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal shtfldSpecieCode As Int16, _
            ByVal shtfldSpeciesFastGradeID As Int16) As clsDsSpecieFastGrade

        ' This method is the two-key lookup with a checked sort list added at the end of the text.
        Try
            Dim strSELECTCmd As String

            ' The check runs before the text is built, so nothing reaches the server if the list
            ' is rejected.
            CheckOrderByClause(strOrderBy)
            strSELECTCmd = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade] WHERE [fldSpecieCode] = @fldSpecieCode AND [fldSpeciesFastGradeID] = @fldSpeciesFastGradeID ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the Comand object.
            Using scCmd As New SqlCommand(strSELECTCmd, scConnection)
                scCmd.CommandTimeout = 30

                ' Add the Parameters
                scCmd.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                scCmd.Parameters.AddWithValue("@fldSpeciesFastGradeID", shtfldSpeciesFastGradeID)

                ' Create the Data Adapter.
                Using sdaAdapter As New SqlDataAdapter(scCmd)

                    ' Create a DataSet object.
                    GetDataSetSort = New clsDsSpecieFastGrade

                    ' Fill the table
                    sdaAdapter.Fill(GetDataSetSort, "SpecieFastGrade")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataSet: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "Get Record"

    ''' <summary>
    '''   Gets a single record from the SpecieFastGrade table as a <see cref="Data.DataSet"/>. 
    ''' </summary>
    ''' <param name="scConnection"> A valid <see cref="SqlConnection"/> object.</param>
    ''' <param name="shtfldSpecieCode"> Specifies the record to retrieve. </param>
    ''' <param name="shtfldSpeciesFastGradeID"> Specifies the record to retrieve. </param>
    ''' <returns> A <see cref="clsDsSpecieFastGrade"/> typed <see cref="Data.DataSet"/>. </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
            ByVal shtfldSpecieCode As Int16, _
            ByVal shtfldSpeciesFastGradeID As Int16) As clsDsSpecieFastGrade

        ' This method runs the same query as the two-key GetDataSet and fills the same table name.
        ' Only the wrapped error message differs.
        Try
            Dim strSELECTCmd As String

            ' Both keys are required. No row leaves the "SpecieFastGrade" table empty rather than
            ' returning Nothing.
            strSELECTCmd = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade] WHERE [fldSpecieCode] = @fldSpecieCode AND [fldSpeciesFastGradeID] = @fldSpeciesFastGradeID"

            ' Create the Comand object.
            Using scCmd As New SqlCommand(strSELECTCmd, scConnection)
                scCmd.CommandTimeout = 30

                ' Add the Parameters
                scCmd.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                scCmd.Parameters.AddWithValue("@fldSpeciesFastGradeID", shtfldSpeciesFastGradeID)

                ' Create the Data Adapter.
                Using sdaAdapter As New SqlDataAdapter(scCmd)

                    ' Create a DataSet object.
                    GetRecord = New clsDsSpecieFastGrade

                    ' Fill the table
                    sdaAdapter.Fill(GetRecord, "SpecieFastGrade")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as it is instead of being wrapped.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is appended to
            ' this one.
            Throw New ApplicationException("clsDbSpecieFastGrade.GetRecord: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#End Region

End Class
