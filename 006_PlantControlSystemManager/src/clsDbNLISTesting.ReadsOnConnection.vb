Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbNLISTesting

#Region "Public Methods"
#Region "Read"
	''' <summary>
	''' Returns a single Row from the database as a clsDrNLISTesting object.
	''' </summary>
	''' <returns>A clsDrNLISTesting object containing the first matching row of data</returns>
	''' <param name="scConnection">Open SQL connection</param>
	''' <param name="aspParams">Variable-length array of SqlParameter objects, used to formulate a WHERE clause</param>
	''' <remarks>
	''' The WHERE clause is build by iterating over the array in order. For string parameters, the 
	''' SQL "LIKE" operator is used, while for all other parameter types the "=" operator is used.
	''' Multiple parameters are concatenated with "AND".
	''' </remarks>
	Friend Shared Function GetDataRowLike( _
		ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams() As SqlParameter _
	) As clsDrNLISTesting
		Dim odrReturn As clsDrNLISTesting = Nothing
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter

            strSQL = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting]"

            'Formulate the WHERE clause
			Dim aWhere As New Generic.List(Of String)
			' Passing Nothing for the array itself, rather than no arguments at all, fails on this
			' loop and is reported through the ApplicationException below.
			For Each aspParam In aspParams
				' The name without its "@" becomes the bracketed column name. Every parameter must
				' therefore be named after a column of NLISTesting. For example,
				' "@fldNLISTestingType" with value "A%" gives "[fldNLISTestingType] LIKE
				' @fldNLISTestingType". Trim removes "@" from both ends of the name.
				If (aspParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				' The operator is chosen from the runtime type of Value, not from SqlDbType, so a
				' numeric column given a string value is still compared with LIKE. A Nothing or
				' DBNull value takes the "=" branch, and "= NULL" matches no rows under the
				' default ANSI_NULLS setting.
				If TypeOf aspParam.Value Is String Then
					'For strings use LIKE
					aWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & aspParam.ParameterName)
				Else
					'non-strings use "="
					aWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
				End If
			Next
			' With an empty array no WHERE is added and the whole table is read. Here that means
			' the first row of the whole table is returned.
			If (aWhere.Count > 0) Then strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")

            ' The caller's parameter objects are attached to this command below. A SqlParameter
            ' can belong to only one parameter collection, so callers pass new parameter objects
            ' on each call rather than ones already added elsewhere. Two parameters with the same
            ' name make the server reject the batch.
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                ' Thirty seconds is also the SqlCommand default. A query still running after that
                ' raises a SqlException, which is wrapped below.
                cmdSelect.CommandTimeout = 30

				'Pass the parameter to the DataAdapter object
				cmdSelect.Parameters.AddRange(aspParams)

				'Execute the query
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    Using dtSelect As New clsDtNLISTesting
                        daSelect.Fill(dtSelect)
                        ' No ORDER BY is added, so when several rows match, the server decides
                        ' which one comes first. The cast relies on the typed table producing
                        ' clsDrNLISTesting rows.
                        If (dtSelect.Rows.Count > 0) Then odrReturn = CType(dtSelect.Rows(0), clsDrNLISTesting)
                    End Using
                End Using
            End Using
		Catch ex As System.Threading.ThreadAbortException
			' Rethrown unchanged so a thread abort keeps its own type instead of being wrapped by
			' the handler below.
			Throw
		Catch ex As Exception
			' The original exception is kept as InnerException. A timeout, a parameter name that
			' is not a column, or a SQL syntax error all arrive here.
			Throw New ApplicationException("clsDbNLISTesting.GetDataRow: Error retrieving data from table ""NLISTesting"": " & ex.Message, ex)
		End Try
		' Nothing when no row matched.
		Return (odrReturn)
	End Function

	''' <summary>Returns a single Row from the database as a clsDrNLISTesting object.</summary>
	''' <returns>A clsDrNLISTesting object containing the requested row of data</returns>
	''' <param name="scConnection">Open SQL connection</param>
'''<param name="lngfldNLISTestingID"></param>
	Friend Shared Function GetDataRow( _
		ByVal scConnection As SqlConnection, _
		ByVal lngfldNLISTestingID As Int64 _
	) As clsDrNLISTesting
		Dim odrReturn As clsDrNLISTesting = Nothing
		Try
			Dim strSQL As String

            ' The parameter name in this text must match the one added below, or the server
            ' reports an undeclared variable.
            strSQL = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting] WHERE [fldNLISTestingID] = @fldNLISTestingID"

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30

                'Pass the parameter to the DataAdapter object
                cmdSelect.Parameters.AddWithValue("@fldNLISTestingID", lngfldNLISTestingID)

                'Execute the query
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    Using dtSelect As New clsDtNLISTesting
                        daSelect.Fill(dtSelect)
                        ' An ID that is not present gives Nothing, not an exception.
                        If (dtSelect.Rows.Count > 0) Then odrReturn = CType(dtSelect.Rows(0), clsDrNLISTesting)
                    End Using
                End Using
            End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbNLISTesting.GetDataRow: Error retrieving data from table ""NLISTesting"": " & ex.Message, ex)
		End Try
		Return (odrReturn)
	End Function

	''' <summary>Returns the Recordset from the database as a strongly-typed DataTable</summary>
	''' <returns>A clsDtNLISTesting object containing the requested rows of data</returns>
	''' <param name="scConnection">Open SQL connection</param>
	Friend Shared Function GetDataTable( _
		ByVal scConnection As SqlConnection _
	) As clsDtNLISTesting
		' Left unassigned until Fill succeeds. The Return is only reached on success, because both
		' handlers throw.
		Dim odtReturn As clsDtNLISTesting
		Try
			Dim strSQL As String

            strSQL = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting]"

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30

                'Execute the query
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    ' An empty result gives an empty table, not Nothing.
                    odtReturn = New clsDtNLISTesting
                    daSelect.Fill(odtReturn)
                End Using
            End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbNLISTesting.GetDataTable: Error retrieving data from table ""NLISTesting"": " & ex.Message, ex)
		End Try
		Return (odtReturn)
	End Function
	''' <summary>Returns the Recordset from the database as a strongly-typed DataTable</summary>
	''' <returns>A clsDtNLISTesting object containing the requested rows of data</returns>
	''' <param name="strOrderBy">The order in which the rows are to be arranged</param>
	''' <param name="scConnection">Open SQL connection</param>
	Friend Shared Function GetDataTableSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection _
	) As clsDtNLISTesting
		Dim odtReturn As clsDtNLISTesting
		Try
			Dim strSQL As String

            ' strOrderBy is inserted into the SQL as written, so it must be a valid ORDER BY list
            ' for this table, e.g. "[fldNLISTestingType], [fldNLISTestingID] DESC".
            strSQL = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting] ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30

                'Execute the query
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    odtReturn = New clsDtNLISTesting
                    daSelect.Fill(odtReturn)
                End Using
            End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbNLISTesting.GetDataTable: Error retrieving data from table ""NLISTesting"": " & ex.Message, ex)
		End Try
		Return (odtReturn)
	End Function

	''' <summary>Returns the Recordset from the database as a strongly-typed DataTable</summary>
	''' <returns>A clsDtNLISTesting object containing the requested rows of data</returns>
	''' <param name="scConnection">Open SQL connection</param>
	''' <param name="aspParams">Variable-length array of SqlParameter objects, used to formulate a WHERE clause</param>
	''' <remarks>
	''' The WHERE clause is built by iterating over the array in order. Strong equality is applied,
	''' using the SQL "=" operator for all parameters.
	''' Multiple parameters are concatenated with "AND".
	''' </remarks>
	Friend Shared Function GetDataTable( _
		ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams() As SqlParameter _
	) As clsDtNLISTesting
		Dim odtReturn As clsDtNLISTesting
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter

            strSQL = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting]"

            'Formulate the WHERE clause
			Dim aWhere As New Generic.List(Of String)
			For Each aspParam In aspParams
				If (aspParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				' Every value is compared with "=", so "%" and "_" in a string value are matched
				' literally rather than as wildcards.
				aWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
			Next
			If (aWhere.Count > 0) Then strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30

				'Pass the parameter to the DataAdapter object
				cmdSelect.Parameters.AddRange(aspParams)

				'Execute the query
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    odtReturn = New clsDtNLISTesting
                    daSelect.Fill(odtReturn)
                End Using
            End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbNLISTesting.GetDataTable: Error retrieving data from table ""NLISTesting"": " & ex.Message, ex)
		End Try
		Return (odtReturn)
	End Function
	''' <summary>Returns the Recordset from the database as a strongly-typed DataTable</summary>
	''' <returns>A clsDtNLISTesting object containing the requested rows of data</returns>
	''' <param name="strOrderBy">The order in which the rows are to be arranged</param>
	''' <param name="scConnection">Open SQL connection</param>
	''' <param name="aspParams">Variable-length array of SqlParameter objects, used to formulate a WHERE clause</param>
	''' <remarks>
	''' The WHERE clause is built by iterating over the array in order. Strong equality is applied,
	''' using the SQL "=" operator for all parameters.
	''' Multiple parameters are concatenated with "AND".
	''' </remarks>
	Friend Shared Function GetDataTableSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams() As SqlParameter _
	) As clsDtNLISTesting
		Dim odtReturn As clsDtNLISTesting
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter

            strSQL = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting]"

            'Formulate the WHERE clause
			Dim aWhere As New Generic.List(Of String)
			For Each aspParam In aspParams
				If (aspParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				aWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
			Next
			If (aWhere.Count > 0) Then strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
			' ORDER BY must come after the WHERE clause, so it is appended only once the filter is
			' complete.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30

				'Pass the parameter to the DataAdapter object
				cmdSelect.Parameters.AddRange(aspParams)

				'Execute the query
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    odtReturn = New clsDtNLISTesting
                    daSelect.Fill(odtReturn)
                End Using
            End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbNLISTesting.GetDataTable: Error retrieving data from table ""NLISTesting"": " & ex.Message, ex)
		End Try
		Return (odtReturn)
	End Function

	''' <summary>Returns the Recordset from the database as a strongly-typed DataTable</summary>
	''' <returns>A clsDtNLISTesting object containing the requested rows of data</returns>
	''' <param name="scConnection">Open SQL connection</param>
	''' <param name="aspParams">Variable-length array of SqlParameter objects, used to formulate a WHERE clause</param>
	''' <remarks>
	''' The WHERE clause is built by iterating over the array in order. For string parameters, the 
	''' SQL "LIKE" operator is used, while for all other parameter types the "=" operator is used.
	''' Multiple parameters are concatenated with "AND".
	''' </remarks>
	Friend Shared Function GetDataTableLike( _
		ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams() As SqlParameter _
	) As clsDtNLISTesting
		Dim odtReturn As clsDtNLISTesting
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter

            strSQL = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting]"

            'Formulate the WHERE clause
			Dim aWhere As New Generic.List(Of String)
			For Each aspParam In aspParams
				If (aspParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				' A string value with no "%" or "_" matches much as "=" would. A contains-search
				' must supply the wildcards itself, e.g. "%ABC%".
				If TypeOf aspParam.Value Is String Then
					'For strings use LIKE
					aWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & aspParam.ParameterName)
				Else
					'non-strings use "="
					aWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
				End If
			Next
			If (aWhere.Count > 0) Then strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30

				'Pass the parameter to the DataAdapter object
				cmdSelect.Parameters.AddRange(aspParams)

				'Execute the query
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    odtReturn = New clsDtNLISTesting
                    daSelect.Fill(odtReturn)
                End Using
            End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbNLISTesting.GetDataTable: Error retrieving data from table ""NLISTesting"": " & ex.Message, ex)
		End Try
		Return (odtReturn)
	End Function
	''' <summary>Returns the Recordset from the database as a strongly-typed DataTable</summary>
	''' <returns>A clsDtNLISTesting object containing the requested rows of data</returns>
	''' <param name="strOrderBy">The order in which the rows are to be arranged</param>
	''' <param name="scConnection">Open SQL connection</param>
	''' <param name="aspParams">Variable-length array of SqlParameter objects, used to formulate a WHERE clause</param>
	''' <remarks>
	''' The WHERE clause is built by iterating over the array in order. For string parameters, the 
	''' SQL "LIKE" operator is used, while for all other parameter types the "=" operator is used.
	''' Multiple parameters are concatenated with "AND".
	''' </remarks>
	Friend Shared Function GetDataTableLikeSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams() As SqlParameter _
	) As clsDtNLISTesting
		Dim odtReturn As clsDtNLISTesting
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter

            strSQL = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting]"

            'Formulate the WHERE clause
			Dim aWhere As New Generic.List(Of String)
			For Each aspParam In aspParams
				If (aspParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				If TypeOf aspParam.Value Is String Then
					'For strings use LIKE
					aWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & aspParam.ParameterName)
				Else
					'non-strings use "="
					aWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
				End If
			Next
			If (aWhere.Count > 0) Then strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
			' The sort is applied after the LIKE filter, and strOrderBy must be valid ORDER BY
			' text for this table.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30

				'Pass the parameter to the DataAdapter object
				cmdSelect.Parameters.AddRange(aspParams)

				'Execute the query
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    odtReturn = New clsDtNLISTesting
                    daSelect.Fill(odtReturn)
                End Using
            End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbNLISTesting.GetDataTable: Error retrieving data from table ""NLISTesting"": " & ex.Message, ex)
		End Try
		Return (odtReturn)
	End Function

	''' <summary>Returns the Recordset from the database as a strongly-typed DataTable</summary>
	''' <returns>A clsDtNLISTesting object containing the requested rows of data</returns>
	''' <param name="scConnection">Open SQL connection</param>
'''<param name="lngfldNLISTestingID"></param>
	Friend Shared Function GetDataTable( _
		ByVal scConnection As SqlConnection, _
		ByVal lngfldNLISTestingID As Int64 _
	) As clsDtNLISTesting
		Dim odtReturn As clsDtNLISTesting
		Try
			Dim strSQL As String

            ' Returns a table of the rows with this ID, empty when there are none. The ID is bound
            ' as a parameter, so it needs no quoting.
            strSQL = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting] WHERE [fldNLISTestingID] = @fldNLISTestingID"

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30

                'Pass the parameter to the DataAdapter object
                cmdSelect.Parameters.AddWithValue("@fldNLISTestingID", lngfldNLISTestingID)

                'Execute the query
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    odtReturn = New clsDtNLISTesting
                    daSelect.Fill(odtReturn)
                End Using
            End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbNLISTesting.GetDataTable: Error retrieving data from table ""NLISTesting"": " & ex.Message, ex)
		End Try
		Return (odtReturn)
	End Function
	''' <summary>Returns the Recordset from the database as a strongly-typed DataTable</summary>
	''' <returns>A clsDtNLISTesting object containing the requested rows of data</returns>
	''' <param name="strOrderBy">The order in which the rows are to be arranged</param>
	''' <param name="scConnection">Open SQL connection</param>
'''<param name="lngfldNLISTestingID"></param>
	Friend Shared Function GetDataTableSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal lngfldNLISTestingID As Int64 _
	) As clsDtNLISTesting
		Dim odtReturn As clsDtNLISTesting
		Try
			Dim strSQL As String

            ' The sort only decides the order among rows that share the given ID.
            strSQL = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting] WHERE [fldNLISTestingID] = @fldNLISTestingID ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30

                'Pass the parameter to the DataAdapter object
                cmdSelect.Parameters.AddWithValue("@fldNLISTestingID", lngfldNLISTestingID)

                'Execute the query
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    odtReturn = New clsDtNLISTesting
                    daSelect.Fill(odtReturn)
                End Using
            End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbNLISTesting.GetDataTable: Error retrieving data from table ""NLISTesting"": " & ex.Message, ex)
		End Try
		Return (odtReturn)
	End Function


	''' <summary>Returns the Recordset from the database as a strongly-typed DataSet</summary>
	''' <returns>A clsDsNLISTesting object containing the requested rows of data</returns>
	''' <param name="scConnection">Open SQL connection</param>
	Friend Shared Function GetDataSet( _
		ByVal scConnection As SqlConnection _
	) As clsDsNLISTesting
		Dim odsReturn As clsDsNLISTesting
		Try
			Dim strSQL As String

            strSQL = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting]"

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30

                'Execute the query
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    odsReturn = New clsDsNLISTesting
                    ' The table name tells Fill which table of the dataset to load. If it did not
                    ' match the typed table, the rows would go into a new untyped table instead.
                    daSelect.Fill(odsReturn, "NLISTesting")
                End Using
            End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbNLISTesting.GetDataSet: Error retrieving data from table ""NLISTesting"": " & ex.Message, ex)
		End Try
		Return (odsReturn)
	End Function
	''' <summary>Returns the Recordset from the database as a strongly-typed DataSet</summary>
	''' <returns>A clsDsNLISTesting object containing the requested rows of data</returns>
	''' <param name="strOrderBy">The column to order the Recrodset</param>
	''' <param name="scConnection">Open SQL connection</param>
	Friend Shared Function GetDataSetSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection _
	) As clsDsNLISTesting
		Dim odsReturn As clsDsNLISTesting
		Try
			Dim strSQL As String

            strSQL = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting] ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30

                'Execute the query
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    odsReturn = New clsDsNLISTesting
                    daSelect.Fill(odsReturn, "NLISTesting")
                End Using
            End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbNLISTesting.GetDataSet: Error retrieving data from table ""NLISTesting"": " & ex.Message, ex)
		End Try
		Return (odsReturn)
	End Function

	''' <summary>Returns the Recordset from the database as a strongly-typed DataSet</summary>
	''' <returns>A clsDsNLISTesting object containing the requested rows of data</returns>
	''' <param name="scConnection">Open SQL connection</param>
	''' <param name="aspParams">Variable-length array of SqlParameter objects, used to formulate a WHERE clause</param>
	''' <remarks>
	''' The WHERE clause is built by iterating over the array in order. Strong equality is applied,
	''' using the SQL "=" operator for all parameters.
	''' Multiple parameters are concatenated with "AND".
	''' </remarks>
	Friend Shared Function GetDataSet( _
		ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams() As SqlParameter _
	) As clsDsNLISTesting
		Dim odsReturn As clsDsNLISTesting
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter

            strSQL = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting]"

            'Formulate the WHERE clause
			Dim aWhere As New Generic.List(Of String)
			For Each aspParam In aspParams
				If (aspParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				aWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
			Next
			' With no parameters the dataset receives every row of the table.
			If (aWhere.Count > 0) Then strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30

				'Pass the parameter to the DataAdapter object
				cmdSelect.Parameters.AddRange(aspParams)

				'Execute the query
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    odsReturn = New clsDsNLISTesting
                    daSelect.Fill(odsReturn, "NLISTesting")
                End Using
            End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbNLISTesting.GetDataSet: Error retrieving data from table ""NLISTesting"": " & ex.Message, ex)
		End Try
		Return (odsReturn)
	End Function
	''' <summary>Returns the Recordset from the database as a strongly-typed DataSet</summary>
	''' <returns>A clsDsNLISTesting object containing the requested rows of data</returns>
	''' <param name="strOrderBy">The column to order the Recrodset</param>
	''' <param name="scConnection">Open SQL connection</param>
	''' <param name="aspParams">Variable-length array of SqlParameter objects, used to formulate a WHERE clause</param>
	''' <remarks>
	''' The WHERE clause is built by iterating over the array in order. Strong equality is applied,
	''' using the SQL "=" operator for all parameters.
	''' Multiple parameters are concatenated with "AND".
	''' </remarks>
	Friend Shared Function GetDataSetSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams() As SqlParameter _
	) As clsDsNLISTesting
		Dim odsReturn As clsDsNLISTesting
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter

            strSQL = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting]"

            'Formulate the WHERE clause
			Dim aWhere As New Generic.List(Of String)
			For Each aspParam In aspParams
				If (aspParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				aWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & aspParam.ParameterName)
			Next
			If (aWhere.Count > 0) Then strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
			' Appended after the filter for the same reason as in the DataTable version, and
			' strOrderBy follows the same rule.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30

				'Pass the parameter to the DataAdapter object
				cmdSelect.Parameters.AddRange(aspParams)

				'Execute the query
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    odsReturn = New clsDsNLISTesting
                    daSelect.Fill(odsReturn, "NLISTesting")
                End Using
            End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbNLISTesting.GetDataSet: Error retrieving data from table ""NLISTesting"": " & ex.Message, ex)
		End Try
		Return (odsReturn)
	End Function

#End Region
#End Region

End Class
