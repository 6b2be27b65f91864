Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbGrade

#Region "Data Retrieval Methods"

#Region "Overload for GetDataTableLikeSort: strOrderBy As String, scConnection As SqlConnection, ParamArray aspParams() As SqlParameter"
    ''' <summary>
    ''' This function gets data from the Grade table based on 
    ''' the specified criteria, sorts it according to the 
    ''' specified order by criteria, and returns a clsDtGrade
    ''' object containing the requested data.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' This string specifies the sort order for the retrieved data. It must 
    ''' be formatted as a normal SQL Server ORDER BY clause using the 
    ''' appropriate database field names.
    ''' </param>
    ''' <param name="scConnection">
    ''' This specifies the database connection to use to retrieve the data.
    ''' </param>
    ''' <param name="aspParams">
    ''' This is an array of SqlParameter objects specifying the criteria used to filter the records.
    ''' Each must specify a parameter name (with leading @ symbol) in the ParameterName property, a 
    ''' database value (or DBNull.Value for a database null) in the Value property. 
    ''' String values are matched with LIKE; all other values with "=". The
    ''' function automatically generates the parameterized query and fills in the parameter placeholders.
    ''' </param>
    ''' <returns>
    ''' A clsDtGrade containing the data requested.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableLikeSort(
            ByVal strOrderBy As String,
            ByVal scConnection As SqlConnection,
            ByVal ParamArray aspParams() As SqlParameter
        ) As clsDtGrade

        ' Any failure in this Try, including the checks below that throw, reaches the caller as an
        ' ApplicationException whose InnerException holds the original error.
        Try
            Dim strSelect As String

            ' Conditions are gathered first and joined once, so the WHERE keyword appears only
            ' when at least one parameter was given.
            Dim lstWhereClause As New List(Of String)

            ' Build the SELECT statement.
            strSelect = 
                "SELECT " & _
                    "[fldGradeCode]," & _
                    " [fldGradeDescription]," & _
                    " [fldGradeActive]," & _
                    " [fldSexCode]," & _
                    " [fldDentition]," & _
                    " [fldMinWeight]," & _
                    " [fldMaxWeight]," & _
                    " [fldSpecieCode]," & _
                    " [fldGradeTare]," & _
                    " [fldGRADEBarcode] " & _
                "FROM " & _
                    "[Grade]" 

            ' Add parameters to the WHERE clause.

            For Each spParam As SqlParameter In aspParams

                ' The parameter name is used twice: as the SQL placeholder and, with the '@'
                ' removed, as the column name. Without the leading '@' the placeholder would not
                ' be a SQL variable.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This is thrown inside the Try and no SQL has been sent yet. The outer Catch
                    ' wraps it again, so callers see this message as the InnerException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' If the value is a string, we need to use LIKE. 
                If TypeOf spParam.Value Is String Then
                    ' Trim strips every leading and trailing '@', so "@fldSexCode" becomes
                    ' "[fldSexCode] LIKE @fldSexCode". The name must therefore match a Grade
                    ' column exactly. LIKE gives wildcards in the value their pattern meaning:
                    ' "A%" matches every code starting with A, while a value with no wildcard
                    ' matches only the same text.
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim("@".ToCharArray()) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Otherwise we use "=" (we don't know about other data types, but they shouldn't need LIKE)
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim("@".ToCharArray()) & "] = " & spParam.ParameterName)
                End If

            Next

            ' An empty parameter array leaves out the WHERE clause, so every row of Grade is
            ' returned.
            If lstWhereClause.Count > 0 Then
                ' Two parameters give, for example, " WHERE [fldSexCode] = @fldSexCode AND
                ' [fldGradeCode] LIKE @fldGradeCode". All criteria must hold at once, and there is
                ' no OR form.
                strSelect &= " WHERE " & Join(lstWhereClause.ToArray(), " AND ")
            End If

            ' Add the ORDER BY clause, which is passed in the strOrderBy parameter and specifies the
            ' column name to sort by, followed by ASC or DESC to indicate ascending or descending sort.
            strSelect &= " ORDER BY " & CheckedOrderBy(strOrderBy)

            ' Create the SqlCommand object and connect it to the SELECT statement.
            Using cmdSelect As New SqlCommand(strSelect, scConnection)

                ' Set the command timeout.
                cmdSelect.CommandTimeout = 30

                ' Add parameters to the command.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create the SqlDataAdapter object and connect it to the SELECT command.
                Using daAdapter As New SqlDataAdapter(cmdSelect)

                    ' Fill the data table with a new data table
                    ' containing the requested data.
                    ' Create an instance of the clsDtGrade data table.
                    GetDataTableLikeSort = New clsDtGrade

                    ' Filling the typed table directly gives clsDtGrade's columns and row type.
                    ' Fill opens the connection if it is closed and closes it again afterwards. A
                    ' connection that is already open is left open.
                    daAdapter.Fill(GetDataTableLikeSort)

                End Using

            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            ' This Catch must stay ahead of the general one, or the abort would be wrapped in an
            ' ApplicationException like any other error.
            Throw ' Let a ThreadAbortException pass on unchanged.
        Catch ex As Exception
            ' The original exception is kept as InnerException. Only its message is copied into
            ' the new text.
            Throw New ApplicationException("clsDbGrade.GetDataTable: Error retrieving data from table ""Grade"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "Overload for GetDataTable: scConnection As SqlConnection, strfldGradeCode As String"
    ''' <summary>
    ''' This function gets data from the Grade table based on the 
    ''' specified criteria and returns a clsDtGrade object
    ''' containing the requested data.
    ''' </summary>
    ''' <param name="scConnection">
    ''' This specifies the database connection to use to retrieve the data.
    ''' </param>
    ''' <param name="strfldGradeCode">
    ''' Field Name: [fldGradeCode].[Grade]
    ''' Field Description: Grade
    ''' Field DataType: System.String
    ''' Max string length: 150
    ''' </param>
    ''' <returns>
    ''' A clsDtGrade containing the data requested.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection, _
            ByVal strfldGradeCode As String) As clsDtGrade

        ' This is an exact match on a single grade code. Wildcards in strfldGradeCode are compared
        ' literally because "=" is used rather than LIKE.
        Try
            Dim strSelect As String

            ' Build the SELECT statement.
            strSelect = _
                "SELECT " & _
                    "[fldGradeCode]," & _
                    " [fldGradeDescription]," & _
                    " [fldGradeActive]," & _
                    " [fldSexCode]," & _
                    " [fldDentition]," & _
                    " [fldMinWeight]," & _
                    " [fldMaxWeight]," & _
                    " [fldSpecieCode]," & _
                    " [fldGradeTare]," & _
                    " [fldGRADEBarcode] " & _
                "FROM " & _
                    "[Grade] " & _
                "WHERE " & _
                    "[fldGradeCode] = @fldGradeCode" 
            ' Create the SqlCommand object and connect it to the SELECT statement.
            Using cmdSelect As New SqlCommand(strSelect, scConnection)

                ' Set the command timeout.
                cmdSelect.CommandTimeout = 30

                ' Add parameters to the command.
                cmdSelect.Parameters.AddWithValue("@fldGradeCode", strfldGradeCode)

                ' Create the SqlDataAdapter object and connect it to the SELECT command.
                Using daAdapter As New SqlDataAdapter(cmdSelect)

                    ' Fill the data table with a new data table
                    ' containing the requested data.
                    ' Create an instance of the clsDtGrade data table.
                    GetDataTable = New clsDtGrade

                    ' A Nothing grade code leaves @fldGradeCode without a value, so this Fill
                    ' fails and the error comes back wrapped below.
                    daAdapter.Fill(GetDataTable)

                End Using

            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw ' Let a ThreadAbortException pass on unchanged.
        Catch ex As Exception
            ' Errors from the SELECT, the connection or the parameter all arrive here and are
            ' rethrown with the table name in the message.
            Throw New ApplicationException("clsDbGrade.GetDataTable: Error retrieving data from table ""Grade"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region "Overload for GetDataTableSort: strOrderBy As String, scConnection As SqlConnection, strfldGradeCode As String"
    ''' <summary>
    ''' This function gets data from the Grade table based on 
    ''' the specified criteria, sorts it according to the 
    ''' specified order by criteria, and returns a clsDtGrade
    ''' object containing the requested data.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' This string specifies the sort order for the retrieved data. It must 
    ''' be formatted as a normal SQL Server ORDER BY clause using the 
    ''' appropriate database field names.
    ''' </param>
    ''' <param name="scConnection">
    ''' This specifies the database connection to use to retrieve the data.
    ''' </param>
    ''' <param name="strfldGradeCode">
    ''' Field Name: [fldGradeCode].[Grade]
    ''' Field Description: Grade
    ''' Field DataType: System.String
    ''' Max string length: 150
    ''' </param>
    ''' <returns>
    ''' A clsDtGrade containing the data requested.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal strfldGradeCode As String) As clsDtGrade

        ' Same exact-code lookup as GetDataTable, with a sort order added. The order is checked
        ' while the SQL text is built, so a bad order throws before any database work.
        Try
            Dim strSelect As String

            ' Build the SELECT statement.
            strSelect = _
                "SELECT " & _
                    "[fldGradeCode]," & _
                    " [fldGradeDescription]," & _
                    " [fldGradeActive]," & _
                    " [fldSexCode]," & _
                    " [fldDentition]," & _
                    " [fldMinWeight]," & _
                    " [fldMaxWeight]," & _
                    " [fldSpecieCode]," & _
                    " [fldGradeTare]," & _
                    " [fldGRADEBarcode] " & _
                "FROM " & _
                    "[Grade] " & _
                "WHERE " & _
                    "[fldGradeCode] = @fldGradeCode " & _
                "ORDER BY " & _
                    CheckedOrderBy(strOrderBy) 
            ' Create the SqlCommand object and connect it to the SELECT statement.
            Using cmdSelect As New SqlCommand(strSelect, scConnection)

                ' Set the command timeout.
                cmdSelect.CommandTimeout = 30

                ' Add parameters to the command.
                cmdSelect.Parameters.AddWithValue("@fldGradeCode", strfldGradeCode)

                ' Create the SqlDataAdapter object and connect it to the SELECT command.
                Using daAdapter As New SqlDataAdapter(cmdSelect)

                    ' Fill the data table with a new data table
                    ' containing the requested data.
                    ' Create an instance of the clsDtGrade data table.
                    GetDataTableSort = New clsDtGrade

                    ' All rows with this code are filled in the checked order. The order only
                    ' matters if the code is not unique.
                    daAdapter.Fill(GetDataTableSort)

                End Using

            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw ' Let a ThreadAbortException pass on unchanged.
        Catch ex As Exception
            Throw New ApplicationException("clsDbGrade.GetDataTable: Error retrieving data from table ""Grade"": " & ex.Message, ex)

        End Try
    End Function
#End Region

#End Region

#Region "Public Utility Methods"

#Region "GetDataSet Methods"

#Region "Overload for GetDataSet: scConnection As SqlConnection"
    ''' <summary>
    ''' This function gets data from the Grade table and returns a clsDsGrade.
    ''' </summary>
    ''' <param name="scConnection">
    ''' This specifies the database connection to use to retrieve the data.
    ''' </param>
    ''' <returns>
    ''' A clsDsGrade containing the data requested.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsGrade

        ' No criteria and no sort are applied here. The whole Grade table comes back in whatever
        ' order the server returns.
        Try
            Dim strSelect As String

            ' Build the SELECT statement.
            strSelect = _
                "SELECT " & _
                    "[fldGradeCode]," & _
                    " [fldGradeDescription]," & _
                    " [fldGradeActive]," & _
                    " [fldSexCode]," & _
                    " [fldDentition]," & _
                    " [fldMinWeight]," & _
                    " [fldMaxWeight]," & _
                    " [fldSpecieCode]," & _
                    " [fldGradeTare]," & _
                    " [fldGRADEBarcode] " & _
                "FROM " & _
                    "[Grade]" 

            ' Create the SqlCommand object and connect it to the SELECT statement.
            Using cmdSelect As New SqlCommand(strSelect, scConnection)

                ' Set the command timeout.
                cmdSelect.CommandTimeout = 30

                ' Create the SqlDataAdapter object and connect it to the SELECT command.
                Using daAdapter As New SqlDataAdapter(cmdSelect)

                    ' Fill the DataSet with a new DataSet containing the requested data.
                    ' Set the TableName property of the DataTable within the returned
                    ' DataSet to "Grade".
                    GetDataSet = New clsDsGrade

                    ' The rows are filled under the table name "Grade". If clsDsGrade's typed
                    ' table carries a different name, Fill adds a separate untyped table instead
                    ' of filling the typed one.
                    daAdapter.Fill(GetDataSet, "Grade")

                End Using

            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw ' Let a ThreadAbortException pass on unchanged.
        Catch ex As Exception
            Throw New ApplicationException("clsDbGrade.GetDataSet: Error retrieving data from table ""Grade"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#Region "Overload for GetDataSetSort: strOrderBy As String, scConnection As SqlConnection"

    ''' <summary>
    ''' This function gets data from the Grade table, sorts it, and
    ''' returns a clsDsGrade.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' This string specifies the sort order for the retrieved data. It must 
    ''' be formatted as a normal SQL Server ORDER BY clause using the 
    ''' appropriate database field names.
    ''' </param>
    ''' <param name="scConnection">
    ''' This specifies the database connection to use to retrieve the data.
    ''' </param>
    ''' <returns>
    ''' A clsDsGrade containing the data requested.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection) As clsDsGrade

        ' An empty or Nothing order string fails CheckedOrderBy, so this overload always needs at
        ' least one valid sort column.
        Try
            Dim strSelect As String

            ' Build the SELECT statement.
            strSelect = _
                "SELECT " & _
                    "[fldGradeCode]," & _
                    " [fldGradeDescription]," & _
                    " [fldGradeActive]," & _
                    " [fldSexCode]," & _
                    " [fldDentition]," & _
                    " [fldMinWeight]," & _
                    " [fldMaxWeight]," & _
                    " [fldSpecieCode]," & _
                    " [fldGradeTare]," & _
                    " [fldGRADEBarcode] " & _
                "FROM " & _
                    "[Grade] " & _
                "ORDER BY " & _
                    CheckedOrderBy(strOrderBy) 
            ' Create the SqlCommand object and connect it to the SELECT statement.
            Using cmdSelect As New SqlCommand(strSelect, scConnection)

                ' Set the command timeout.
                cmdSelect.CommandTimeout = 30

                ' Create the SqlDataAdapter object and connect it to the SELECT command.
                Using daAdapter As New SqlDataAdapter(cmdSelect)

                    ' Fill the DataSet with a new DataSet containing the requested data.
                    ' Set the TableName property of the DataTable within the returned
                    ' DataSet to "Grade".
                    GetDataSetSort = New clsDsGrade

                    ' The table name must match the typed table in clsDsGrade, as in GetDataSet.
                    daAdapter.Fill(GetDataSetSort, "Grade")

                End Using

            End Using


        Catch threadEx As System.Threading.ThreadAbortException
            Throw ' Let a ThreadAbortException pass on unchanged.
        Catch ex As Exception
            Throw New ApplicationException("clsDbGrade.GetDataSet: Error retrieving data from table ""Grade"": " & ex.Message, ex)

        End Try

    End Function
#End Region

#Region "Overload for GetDataSet: scConnection As SqlConnection, ParamArray aspParams() As SqlParameter"
    ''' <summary>
    ''' This function gets data from the Grade table based on the 
    ''' specified criteria and returns a clsDsGrade.
    ''' </summary>
    ''' <param name="scConnection">
    ''' This specifies the database connection to use to retrieve the data.
    ''' </param>
    ''' <param name="aspParams">
    ''' This is an array of SqlParameter objects specifying the criteria used to filter the records.
    ''' Each must specify a parameter name (with leading @ symbol) in the ParameterName property, a 
    ''' database value (or DBNull.Value for a database null) in the Value property. Any string values 
    ''' should NOT contain wildcards; wildcard string searches are not supported by this function. The
    ''' function automatically generates the parameterized query and fills in the parameter placeholders.
    ''' </param>
    ''' <returns>
    ''' A clsDsGrade containing the data requested.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsGrade

        ' Every criterion here uses "=", whatever the value type. String values are compared as
        ' whole values, so '%' and '_' have no wildcard meaning.
        Try
            Dim strSelect As String

            Dim lstWhereClause As New List(Of String)

            ' Build the SELECT statement.
            strSelect = _
                "SELECT " & _
                    "[fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] " & _
                "FROM " & _
                    "[Grade]" 
            ' Add parameters to the WHERE clause.

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The column name is taken from the parameter name with its '@' characters
                ' trimmed, so "@fldSpecieCode" gives "[fldSpecieCode] = @fldSpecieCode".
                lstWhereClause.Add("[" & spParam.ParameterName.Trim("@".ToCharArray()) & "] = " & spParam.ParameterName)

            Next

            ' With no parameters there is no WHERE clause and the whole table is returned.
            If lstWhereClause.Count > 0 Then
                strSelect &= " WHERE " & Join(lstWhereClause.ToArray(), " AND ")
            End If

            ' Create the SqlCommand object and connect it to the SELECT statement.
            Using cmdSelect As New SqlCommand(strSelect, scConnection)

                ' Set the command timeout.
                cmdSelect.CommandTimeout = 30

                ' Add parameters to the command.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create the SqlDataAdapter object and connect it to the SELECT command.
                Using daAdapter As New SqlDataAdapter(cmdSelect)

                    ' Fill the DataSet with a new DataSet containing the requested data.
                    ' Set the TableName property of the DataTable within the returned
                    ' DataSet to "Grade".
                    GetDataSet = New clsDsGrade

                    ' The rows are filled under the table name "Grade" so they land in the typed
                    ' table of clsDsGrade.
                    daAdapter.Fill(GetDataSet, "Grade")

                End Using

            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw ' Let a ThreadAbortException pass on unchanged.
        Catch ex As Exception
            Throw New ApplicationException("clsDbGrade.GetDataSet: Error retrieving data from table ""Grade"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#Region "Overload for GetDataSetSort: strOrderBy As String, scConnection As SqlConnection, ParamArray aspParams() As SqlParameter"

    ''' <summary>
    ''' This function gets data from the Grade table based on the 
    ''' specified criteria, sorts it according to the specified order by criteria,
    ''' and returns a clsDsGrade.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' This string specifies the sort order for the retrieved data. It must 
    ''' be formatted as a normal SQL Server ORDER BY clause using the 
    ''' appropriate database field names.
    ''' </param>
    ''' <param name="scConnection">
    ''' This specifies the database connection to use to retrieve the data.
    ''' </param>
    ''' <param name="aspParams">
    ''' This is an array of SqlParameter objects specifying the criteria used to filter the records.
    ''' Each must specify a parameter name (with leading @ symbol) in the ParameterName property, a 
    ''' database value (or DBNull.Value for a database null) in the Value property. Any string values 
    ''' should NOT contain wildcards; wildcard string searches are not supported by this function. The
    ''' function automatically generates the parameterized query and fills in the parameter placeholders.
    ''' </param>
    ''' <returns>
    ''' A clsDsGrade containing the data requested.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsGrade

        ' This is the exact-match filter of the parameter GetDataSet overload, followed by a
        ' checked ORDER BY. WHERE has to be appended before ORDER BY for the statement to be
        ' valid.
        Try
            Dim strSelect As String

            Dim lstWhereClause As New List(Of String)

            ' Build the SELECT statement.
            strSelect = _
                "SELECT " & _
                    "[fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] " & _
                "FROM " & _
                    "[Grade]" 
            ' Add parameters to the WHERE clause.

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Every value, strings included, is compared with "=". Use GetDataSetLikeSort for
                ' pattern matching.
                lstWhereClause.Add("[" & spParam.ParameterName.Trim("@".ToCharArray()) & "] = " & spParam.ParameterName)

            Next

            If lstWhereClause.Count > 0 Then
                strSelect &= " WHERE " & Join(lstWhereClause.ToArray(), " AND ")
            End If

            ' Add the ORDER BY clause, which is passed in the strOrderBy parameter and specifies the
            ' column name to sort by, followed by ASC or DESC to indicate ascending or descending sort.
            strSelect &= " ORDER BY " & CheckedOrderBy(strOrderBy)

            ' Create the SqlCommand object and connect it to the SELECT statement.
            Using cmdSelect As New SqlCommand(strSelect, scConnection)

                ' Set the command timeout.
                cmdSelect.CommandTimeout = 30

                ' Add parameters to the command.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create the SqlDataAdapter object and connect it to the SELECT command.
                Using daAdapter As New SqlDataAdapter(cmdSelect)

                    ' Fill the DataSet with a new DataSet containing the requested data.
                    ' Set the TableName property of the DataTable within the returned
                    ' DataSet to "Grade".
                    GetDataSetSort = New clsDsGrade

                    daAdapter.Fill(GetDataSetSort, "Grade")

                End Using

            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw ' Let a ThreadAbortException pass on unchanged.
        Catch ex As Exception
            Throw New ApplicationException("clsDbGrade.GetDataSet: Error retrieving data from table ""Grade"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#Region "Overload for GetDataSetLike: scConnection As SqlConnection, ParamArray aspParams() As SqlParameter"
    ''' <summary>
    ''' This function gets data from the Grade table based on the 
    ''' specified criteria and returns a clsDsGrade.
    ''' </summary>
    ''' <param name="scConnection">
    ''' This specifies the database connection to use to retrieve the data.
    ''' </param>
    ''' <param name="aspParams">
    ''' This is an array of SqlParameter objects specifying the criteria used to filter the records.
    ''' Each must specify a parameter name (with leading @ symbol) in the ParameterName property, a 
    ''' database value (or DBNull.Value for a database null) in the Value property. 
    ''' String values are matched with LIKE; all other values with "=". The
    ''' function automatically generates the parameterized query and fills in the parameter placeholders.
    ''' </param>
    ''' <returns>
    ''' A clsDsGrade containing the data requested.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLike( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsGrade

        ' String values become LIKE patterns and all other values use "=". The choice rests on the
        ' runtime type of Value, not on SqlDbType.
        Try
            Dim strSelect As String

            Dim lstWhereClause As New List(Of String)

            ' Build the SELECT statement.
            strSelect = _
                "SELECT " & _
                    "[fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] " & _
                "FROM " & _
                    "[Grade]" 
            ' Add parameters to the WHERE clause.

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' If the value is a string, we need to use LIKE.
                If TypeOf spParam.Value Is String Then
                    ' The caller supplies any '%' or '_' in the value. None are added here.
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim("@".ToCharArray()) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Otherwise we use "=" (we don't know about other data types, but they shouldn't need LIKE)
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim("@".ToCharArray()) & "] = " & spParam.ParameterName)
                End If

            Next

            If lstWhereClause.Count > 0 Then
                strSelect &= " WHERE " & Join(lstWhereClause.ToArray(), " AND ")
            End If

            ' Create the SqlCommand object and connect it to the SELECT statement.
            Using cmdSelect As New SqlCommand(strSelect, scConnection)

                ' Set the command timeout.
                cmdSelect.CommandTimeout = 30

                ' Add parameters to the command.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create the SqlDataAdapter object and connect it to the SELECT command.
                Using daAdapter As New SqlDataAdapter(cmdSelect)

                    ' Fill the DataSet with a new DataSet containing the requested data.
                    ' Set the TableName property of the DataTable within the returned
                    ' DataSet to "Grade".
                    GetDataSetLike = New clsDsGrade

                    daAdapter.Fill(GetDataSetLike, "Grade")

                End Using

            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw ' Let a ThreadAbortException pass on unchanged.
        Catch ex As Exception
            Throw New ApplicationException("clsDbGrade.GetDataSet: Error retrieving data from table ""Grade"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#Region "Overload for GetDataSetLikeSort: strOrderBy As String, scConnection As SqlConnection, ParamArray aspParams() As SqlParameter"

    ''' <summary>
    ''' This function gets data from the Grade table based on the 
    ''' specified criteria, sorts it according to the specified order by criteria,
    ''' and returns a clsDsGrade.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' This string specifies the sort order for the retrieved data. It must 
    ''' be formatted as a normal SQL Server ORDER BY clause using the 
    ''' appropriate database field names.
    ''' </param>
    ''' <param name="scConnection">
    ''' This specifies the database connection to use to retrieve the data.
    ''' </param>
    ''' <param name="aspParams">
    ''' This is an array of SqlParameter objects specifying the criteria used to filter the records.
    ''' Each must specify a parameter name (with leading @ symbol) in the ParameterName property, a 
    ''' database value (or DBNull.Value for a database null) in the Value property. 
    ''' String values are matched with LIKE; all other values with "=". The
    ''' function automatically generates the parameterized query and fills in the parameter placeholders.
    ''' </param>
    ''' <returns>
    ''' A clsDsGrade containing the data requested.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsGrade

        ' This combines the LIKE filtering of GetDataSetLike with a checked sort order. An empty
        ' order string is rejected even when parameters are given.
        Try
            Dim strSelect As String

            Dim lstWhereClause As New List(Of String)

            ' Build the SELECT statement.
            strSelect = _
                "SELECT " & _
                    "[fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] " & _
                "FROM " & _
                    "[Grade]" 
            ' Add parameters to the WHERE clause.

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' If the value is a string, we need to use LIKE.
                If TypeOf spParam.Value Is String Then
                    ' A value of Nothing or DBNull.Value is not a String, so it takes the "="
                    ' branch below.
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim("@".ToCharArray()) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Otherwise we use "=" (we don't know about other data types, but they shouldn't need LIKE)
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim("@".ToCharArray()) & "] = " & spParam.ParameterName)
                End If

            Next

            If lstWhereClause.Count > 0 Then
                ' The WHERE clause has to be in place before ORDER BY is appended, because SQL
                ' Server requires that order.
                strSelect &= " WHERE " & Join(lstWhereClause.ToArray(), " AND ")
            End If

            ' Add the ORDER BY clause, which is passed in the strOrderBy parameter and specifies the
            ' column name to sort by, followed by ASC or DESC to indicate ascending or descending sort.
            strSelect &= " ORDER BY " & CheckedOrderBy(strOrderBy)

            ' Create the SqlCommand object and connect it to the SELECT statement.
            Using cmdSelect As New SqlCommand(strSelect, scConnection)

                ' Set the command timeout.
                cmdSelect.CommandTimeout = 30

                ' Add parameters to the command.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create the SqlDataAdapter object and connect it to the SELECT command.
                Using daAdapter As New SqlDataAdapter(cmdSelect)

                    ' Fill the DataSet with a new DataSet containing the requested data.
                    ' Set the TableName property of the DataTable within the returned
                    ' DataSet to "Grade".
                    GetDataSetLikeSort = New clsDsGrade

                    daAdapter.Fill(GetDataSetLikeSort, "Grade")

                End Using

            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw ' Let a ThreadAbortException pass on unchanged.
        Catch ex As Exception
            Throw New ApplicationException("clsDbGrade.GetDataSet: Error retrieving data from table ""Grade"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#Region "Overload for GetDataSet: scConnection As SqlConnection, strfldGradeCode As String"
    ''' <summary>
    ''' This function gets data from the Grade table based on the 
    ''' specified criteria and returns a clsDsGrade.
    ''' </summary>
    ''' <param name="scConnection">
    ''' This specifies the database connection to use to retrieve the data.
    ''' </param>
    ''' <param name="strfldGradeCode">
    ''' Field Name: [fldGradeCode].[Grade]
    ''' Field Description: Grade
    ''' Field DataType: System.String
    ''' Max string length: 150
    ''' </param>
    ''' <returns>
    ''' A clsDsGrade containing the data requested.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection, _
            ByVal strfldGradeCode As String) As clsDsGrade

        ' This is an exact match on fldGradeCode. The result set can only hold rows with that
        ' code.
        Try
            Dim strSelect As String

            ' Build the SELECT statement.
            strSelect = _
                "SELECT " & _
                    "[fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] " & _
                "FROM " & _
                    "[Grade] " & _
                "WHERE " & _
                    "[fldGradeCode] = @fldGradeCode" 
            ' Create the SqlCommand object and connect it to the SELECT statement.
            Using cmdSelect As New SqlCommand(strSelect, scConnection)

                ' Set the command timeout.
                cmdSelect.CommandTimeout = 30

                ' Add parameters to the command.
                cmdSelect.Parameters.AddWithValue("@fldGradeCode", strfldGradeCode)

                ' Create the SqlDataAdapter object and connect it to the SELECT command.
                Using daAdapter As New SqlDataAdapter(cmdSelect)

                    ' Fill the DataSet with a new DataSet containing the requested data.
                    ' Set the TableName property of the DataTable within the returned
                    ' DataSet to "Grade".
                    GetDataSet = New clsDsGrade

                    ' The rows are filled under the table name "Grade" so they reach the typed
                    ' table in clsDsGrade.
                    daAdapter.Fill(GetDataSet, "Grade")

                End Using

            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw ' Let a ThreadAbortException pass on unchanged.
        Catch ex As Exception
            Throw New ApplicationException("clsDbGrade.GetDataSet: Error retrieving data from table ""Grade"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#Region "Overload for GetDataSetSort: strOrderBy As String, scConnection As SqlConnection, strfldGradeCode As String"

    ''' <summary>
    ''' This function gets data from the Grade table based on the 
    ''' specified criteria, sorts it according to the specified order by criteria,
    ''' and returns a clsDsGrade.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' This string specifies the sort order for the retrieved data. It must 
    ''' be formatted as a normal SQL Server ORDER BY clause using the 
    ''' appropriate database field names.
    ''' </param>
    ''' <param name="scConnection">
    ''' This specifies the database connection to use to retrieve the data.
    ''' </param>
    ''' <param name="strfldGradeCode">
    ''' Field Name: [fldGradeCode].[Grade]
    ''' Field Description: Grade
    ''' Field DataType: System.String
    ''' Max string length: 150
    ''' </param>
    ''' <returns>
    ''' A clsDsGrade containing the data requested.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal strfldGradeCode As String) As clsDsGrade

        ' The order string is checked while the statement text is assembled, so an invalid order
        ' throws before the command is created.
        Try
            Dim strSelect As String

            ' Build the SELECT statement.
            strSelect = _
                "SELECT " & _
                    "[fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] " & _
                "FROM " & _
                    "[Grade] " & _
                "WHERE " & _
                    "[fldGradeCode] = @fldGradeCode " & _
                "ORDER BY " & _
                    CheckedOrderBy(strOrderBy) 
            ' Create the SqlCommand object and connect it to the SELECT statement.
            Using cmdSelect As New SqlCommand(strSelect, scConnection)

                ' Set the command timeout.
                cmdSelect.CommandTimeout = 30

                ' Add parameters to the command.
                cmdSelect.Parameters.AddWithValue("@fldGradeCode", strfldGradeCode)

                ' Create the SqlDataAdapter object and connect it to the SELECT command.
                Using daAdapter As New SqlDataAdapter(cmdSelect)

                    ' Fill the DataSet with a new DataSet containing the requested data.
                    ' Set the TableName property of the DataTable within the returned
                    ' DataSet to "Grade".
                    GetDataSetSort = New clsDsGrade

                    daAdapter.Fill(GetDataSetSort, "Grade")

                End Using

            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw ' Let a ThreadAbortException pass on unchanged.
        Catch ex As Exception
            Throw New ApplicationException("clsDbGrade.GetDataSet: Error retrieving data from table ""Grade"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#End Region


#Region "GetRecord Methods"
#Region "Overload for GetRecord: scConnection As SqlConnection, strfldGradeCode As String"
    ''' <summary>
    ''' This function gets a single record from the Grade table and 
    ''' returns a clsDsGrade.
    ''' </summary>
    ''' <param name="scConnection">
    ''' This specifies the database connection to use to retrieve the data.
    ''' </param>
    ''' <param name="strfldGradeCode">
    ''' Field Name: [fldGradeCode].[Grade]
    ''' Field Description: Grade
    ''' Field DataType: System.String
    ''' Max string length: 150
    ''' </param>
    ''' <returns>
    ''' A clsDsGrade containing the data requested.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecord( _
            ByVal scConnection As SqlConnection, _
            ByVal strfldGradeCode As String) As clsDsGrade

        ' Nothing in the query limits the row count. A single record follows only when
        ' fldGradeCode identifies one row.
        Try
            Dim strSelect As String

            ' Build the SELECT statement.
            strSelect = _
                "SELECT " & _
                    "[fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] " & _
                "FROM " & _
                    "[Grade] " & _
                "WHERE " & _
                    "[fldGradeCode] = @fldGradeCode" 
            ' Create the SqlCommand object and connect it to the SELECT statement.
            Using cmdSelect As New SqlCommand(strSelect, scConnection)

                ' Set the command timeout.
                cmdSelect.CommandTimeout = 30

                ' Add parameters to the command.
                cmdSelect.Parameters.AddWithValue("@fldGradeCode", strfldGradeCode)

                ' Create the SqlDataAdapter object and connect it to the SELECT command.
                Using daAdapter As New SqlDataAdapter(cmdSelect)

                    ' Fill the DataSet with a new DataSet containing the requested data.
                    ' Set the TableName property of the DataTable 
                    ' within the returned DataSet to "Grade".
                    GetRecord = New clsDsGrade

                    ' An unmatched code gives a data set whose Grade table has no rows, not an
                    ' error.
                    daAdapter.Fill(GetRecord, "Grade")

                End Using

            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw ' Let a ThreadAbortException pass on unchanged.
        Catch ex As Exception
            Throw New ApplicationException("clsDbGrade.GetRecord: Error retrieving data from table ""Grade"": " & ex.Message, ex)

        End Try

    End Function
#End Region

#Region  "Overload for GetRecord: scConnection As SqlConnection, ParamArray aspParams() As SqlParameter"
    ''' <summary>
    ''' This function gets a single record from the Grade table based 
    ''' on the specified criteria and returns a clsDsGrade.
    ''' </summary>
    ''' <param name="scConnection">
    ''' This specifies the database connection to use to retrieve the data.
    ''' </param>
    ''' <param name="aspParams">
    ''' This is an array of SqlParameter objects specifying the criteria used to filter the records.
    ''' Each must specify a parameter name (with leading @ symbol) in the ParameterName property, a 
    ''' database value (or DBNull.Value for a database null) in the Value property. Any string values 
    ''' should NOT contain wildcards; wildcard string searches are not supported by this function. The
    ''' function automatically generates the parameterized query and fills in the parameter placeholders.
    ''' </param>
    ''' <returns>
    ''' A clsDsGrade containing the data requested.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecord( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsGrade

        ' All criteria use "=" and are combined with AND. Every matching row is filled, because no
        ' TOP or other limit is applied.
        Try
            Dim strSelect As String

            Dim lstWhereClause As New List(Of String)

            ' Build the SELECT statement.
            strSelect = _
                "SELECT " & _
                    "[fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] " & _
                "FROM " & _
                    "[Grade]" 
            ' Add parameters to the WHERE clause.

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The column name is derived from the parameter name, so the ParameterName must
                ' equal a Grade column name prefixed with '@'.
                lstWhereClause.Add("[" & spParam.ParameterName.Trim("@".ToCharArray()) & "] = " & spParam.ParameterName)

            Next

            If lstWhereClause.Count > 0 Then
                strSelect &= " WHERE " & Join(lstWhereClause.ToArray(), " AND ")
            End If

            ' Create the SqlCommand object and connect it to the SELECT statement.
            Using cmdSelect As New SqlCommand(strSelect, scConnection)

                ' Set the command timeout.
                cmdSelect.CommandTimeout = 30

                ' Add parameters to the command.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create the SqlDataAdapter object and connect it to the SELECT command.
                Using daAdapter As New SqlDataAdapter(cmdSelect)

                    ' Fill the DataSet with a new DataSet containing the requested data.
                    ' Set the TableName property of the DataTable 
                    ' within the returned DataSet to "Grade".
                    GetRecord = New clsDsGrade

                    ' With no parameters there is no WHERE clause, and this fills every row of
                    ' Grade.
                    daAdapter.Fill(GetRecord, "Grade")

                End Using

            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw ' Let a ThreadAbortException pass on unchanged.
        Catch ex As Exception
            Throw New ApplicationException("clsDbGrade.GetRecord: Error retrieving data from table ""Grade"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#Region  "Overload for GetRecordLike: scConnection As SqlConnection, ParamArray aspParams() As SqlParameter"
    ''' <summary>
    ''' This function gets a single record from the Grade table based 
    ''' on the specified criteria and returns a clsDsGrade.
    ''' </summary>
    ''' <param name="scConnection">
    ''' This specifies the database connection to use to retrieve the data.
    ''' </param>
    ''' <param name="aspParams">
    ''' This is an array of SqlParameter objects specifying the criteria used to filter the records.
    ''' Each must specify a parameter name (with leading @ symbol) in the ParameterName property, a 
    ''' database value (or DBNull.Value for a database null) in the Value property. 
    ''' String values are matched with LIKE; all other values with "=". The
    ''' function automatically generates the parameterized query and fills in the parameter placeholders.
    ''' </param>
    ''' <returns>
    ''' A clsDsGrade containing the data requested.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecordLike( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsGrade

        ' String values are matched with LIKE, so a pattern such as "A%" can fill several rows
        ' despite the single-record name.
        Try
            Dim strSelect As String

            Dim lstWhereClause As New List(Of String)

            ' Build the SELECT statement.
            strSelect = _
                "SELECT " & _
                    "[fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] " & _
                "FROM " & _
                    "[Grade]" 
            ' Add parameters to the WHERE clause.

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' If the value is a string, we need to use LIKE.
                If TypeOf spParam.Value Is String Then
                    ' LIKE is chosen only when Value is a String at runtime. Numeric and boolean
                    ' criteria stay exact.
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim("@".ToCharArray()) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Otherwise we use "=" (we don't know about other data types, but they shouldn't need LIKE)
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim("@".ToCharArray()) & "] = " & spParam.ParameterName)
                End If

            Next

            If lstWhereClause.Count > 0 Then
                strSelect &= " WHERE " & Join(lstWhereClause.ToArray(), " AND ")
            End If

            ' Create the SqlCommand object and connect it to the SELECT statement.
            Using cmdSelect As New SqlCommand(strSelect, scConnection)

                ' Set the command timeout.
                cmdSelect.CommandTimeout = 30

                ' Add parameters to the command.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create the SqlDataAdapter object and connect it to the SELECT command.
                Using daAdapter As New SqlDataAdapter(cmdSelect)

                    ' Fill the DataSet with a new DataSet containing the requested data.
                    ' Set the TableName property of the DataTable 
                    ' within the returned DataSet to "Grade".
                    GetRecordLike = New clsDsGrade

                    ' No limit is applied. Every row that matches the patterns is filled.
                    daAdapter.Fill(GetRecordLike, "Grade")

                End Using

            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw ' Let a ThreadAbortException pass on unchanged.
        Catch ex As Exception
            Throw New ApplicationException("clsDbGrade.GetRecord: Error retrieving data from table ""Grade"": " & ex.Message, ex)
        End Try

    End Function
#End Region
#End Region


#Region "GetDataRow Methods"
#Region "Overload for GetDataRow: scConnection As SqlConnection, stTransaction As SqlTransaction"
    ''' <summary>
    ''' This function gets the first row (if any) from the Grade table 
    ''' and returns a clsDrGrade object containing the requested row.
    ''' Typically, it is used with increment key values to determine the
    ''' next available key and is designed to be called as part of a
    ''' larger transaction.
    ''' </summary>
    ''' <param name="scConnection">
    ''' This specifies the database connection to use to retrieve the data.
    ''' </param>
    ''' <param name="stTransaction">
    ''' This specifies the database transaction to which this command should be attached.
    ''' </param>
    ''' <returns>
    ''' A clsDrGrade containing the data requested.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction) As clsDrGrade

        ' The result stays Nothing when the query returns no rows, and that is what the caller
        ' receives in that case.
        Dim drReturn As clsDrGrade = Nothing

        Try
            ' Build the SELECT statement.
            Dim strSelect As String
            ' There is no WHERE and no ORDER BY, so the row chosen as "first" is whichever one the
            ' server returns first.
            strSelect = _
                "SELECT " & _
                    "[fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] " & _
                "FROM " & _
                    "[Grade]" 
            ' Create the SqlCommand object and connect it to the SELECT statement.
            Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)

                ' Set the command timeout.
                cmdSelect.CommandTimeout = 30

                ' Create the SqlDataAdapter object and connect it to the SELECT command.
                Using daAdapter As New SqlDataAdapter(cmdSelect)

                    ' Fill the data table with a new data table
                    ' containing the requested data.
                    ' Create an instance of the clsDtGrade data table.
                    Using dtTemp As New clsDtGrade
                        ' The command is enlisted in stTransaction, so the read sees that
                        ' transaction's uncommitted changes. The connection must already be open
                        ' and own the transaction.
                        daAdapter.Fill(dtTemp)

                        ' When the table is empty there is nothing to cast, and Nothing is
                        ' returned.
                        If dtTemp.Rows.Count > 0 Then
                            ' Only the first row is kept, and any further rows are ignored. The
                            ' returned row's Table is dtTemp.
                            drReturn = CType(dtTemp.Rows(0), clsDrGrade)
                        End If

                    End Using

                End Using

            End Using

            ' The caller must check for Nothing before using the row.
            Return drReturn

        Catch threadEx As System.Threading.ThreadAbortException
            Throw ' Let a ThreadAbortException pass on unchanged.
        Catch ex As Exception
            Throw New ApplicationException("clsDbGrade.GetDataRow: Error retrieving data from table ""Grade"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#Region "Overload for GetDataRow: scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter"
    ''' <summary>
    ''' This function gets the first row (if any) from the Grade table 
    ''' based on the specified criteria and returns a clsDrGrade object
    ''' containing the requested row. Typically, it is used with increment 
    ''' key values to determine the next available key and is designed to 
    ''' be called as part of a larger transaction.
    ''' </summary>
    ''' <param name="scConnection">
    ''' This specifies the database connection to use to retrieve the data.
    ''' </param>
    ''' <param name="stTransaction">
    ''' This specifies the database transaction to which this command should be attached.
    ''' </param>
    ''' <param name="aspParams">
    ''' This is an array of SqlParameter objects specifying the criteria used to filter the records.
    ''' Each must specify a parameter name (with leading @ symbol) in the ParameterName property, a 
    ''' database value (or DBNull.Value for a database null) in the Value property. Any string values 
    ''' should NOT contain wildcards; wildcard string searches are not supported by this function. The
    ''' function automatically generates the parameterized query and fills in the parameter placeholders.
    ''' </param>
    ''' <returns>
    ''' A clsDrGrade containing the data requested.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDrGrade

        ' The result stays Nothing if no row matches the criteria.
        Dim drReturn As clsDrGrade = Nothing

        Try
            Dim strSelect As String

            Dim lstWhereClause As New List(Of String)

            ' Build the SELECT statement.
            strSelect = _
                "SELECT " & _
                    "[fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] " & _
                "FROM " & _
                    "[Grade]" 
            ' Add parameters to the WHERE clause.

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' All criteria are exact matches combined with AND. String wildcards are compared
                ' literally.
                lstWhereClause.Add("[" & spParam.ParameterName.Trim("@".ToCharArray()) & "] = " & spParam.ParameterName)

            Next

            If lstWhereClause.Count > 0 Then
                strSelect &= " WHERE " & Join(lstWhereClause.ToArray(), " AND ")
            End If

            ' Create the SqlCommand object and connect it to the SELECT statement.
            Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)

                ' Set the command timeout.
                cmdSelect.CommandTimeout = 30

                ' Add parameters to the command.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create the SqlDataAdapter object and connect it to the SELECT command.
                Using daAdapter As New SqlDataAdapter(cmdSelect)

                    ' Fill the data table with a new data table
                    ' containing the requested data.
                    ' Create an instance of the clsDtGrade data table.
                    Using dtTemp As New clsDtGrade

                        daAdapter.Fill(dtTemp)

                        ' Only the first matching row is returned. With no ORDER BY, which row
                        ' comes first among several matches is up to the server.
                        If dtTemp.Rows.Count > 0 Then
                            drReturn = CType(dtTemp.Rows(0), clsDrGrade)
                        End If

                    End Using

                End Using

            End Using

            Return drReturn

        Catch threadEx As System.Threading.ThreadAbortException
            Throw ' Let a ThreadAbortException pass on unchanged.
        Catch ex As Exception
            Throw New ApplicationException("clsDbGrade.GetDataRow: Error retrieving data from table ""Grade"": " & ex.Message, ex)
        End Try

    End Function
#End Region
#End Region

#End Region

#Region "Sort Order Check"
    ''' <summary>
    ''' Returns the ORDER BY list unchanged after checking that each item holds
    ''' only a column name, optionally qualified and followed by ASC or DESC.
    ''' </summary>
    Private Shared Function CheckedOrderBy(ByVal strOrderBy As String) As String
        ' Nothing is treated as an empty string so that it fails the check below with the same
        ' message. Splitting on commas checks each sort item separately. A trailing comma yields
        ' an empty item, and that item is rejected.
        For Each strItem As String In If(strOrderBy, "").Split(","c)
            ' Each item must be one column name, optionally bracketed and optionally qualified by
            ' a single prefix, followed by an optional ASC or DESC in any case.
            ' "[Grade].[fldMinWeight] DESC, fldGradeCode" passes. "ISNULL(fldMinWeight, 0)" and
            ' "fldMinWeight + 1" fail. A bare number such as "2" also passes, because \w matches
            ' digits.
            If Not Regex.IsMatch(strItem, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
                ' The exception quotes the whole order string, not just the item that failed. It
                ' is thrown inside the caller's Try, so it reaches callers wrapped.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next
        ' The input is returned unchanged, with no trimming or normalising, once every item has
        ' passed.
        Return strOrderBy
    End Function
#End Region

End Class
