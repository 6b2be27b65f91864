' Reads rows of the Access table (fldAccessID, fldAccessDescription, fldAccessActive) over a
' SqlConnection supplied by the caller. The rows come back either as a clsDtAccess filled directly
' or as a clsDsAccess filled under the table name "Access". Each method builds one SELECT
' statement. In the parameter variants, every SqlParameter becomes a WHERE term named after the
' parameter, and the Like variants use LIKE for string values. The Sort variants check the ORDER
' BY text against SortListOrBlankPattern before appending OrderByTerm of it. The methods share no
' state: each creates and disposes its own command and adapter, leaves the connection to the
' caller, and wraps every failure except a thread abort in an ApplicationException that keeps the
' inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Partial Friend NotInheritable Class clsDbAccess
#Region "Read From Database"
#Region "Get DataTable"
	''' <summary>
	''' Returns the Access rows whose columns equal the given parameter values, with all terms
	''' joined by AND; with no parameters it returns every row. Any column of Access can be matched,
	''' as long as a parameter is named after it.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
	 ParamArray ByVal aspParams() As SqlParameter) As clsDtAccess
		Try
			Dim strSQL As String
			strSQL = "SELECT " & _
			 "[fldAccessID], " & _
			 "[fldAccessDescription], " & _
			 "[fldAccessActive] " & _
			 "FROM [Access]"


			' Build the WHERE clause arguments and
			' confirm all parameters are correctly formed
			Dim aryWhere As New List(Of String)
			' Each parameter becomes one equality term whose column name comes from the parameter
			' name, so callers choose the filter column by naming the parameter. For example, New
			' SqlParameter("@fldAccessActive", True) filters on fldAccessActive.
			For Each par As SqlParameter In aspParams
				' A name without '@' is rejected here, before any SQL runs, because the same name
				' serves both as the placeholder in the WHERE text and, once the '@' is stripped,
				' as the column name.
				If (Not par.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
					 par.ParameterName)
				End If
				' Trim removes every '@' at either end, so "@fldAccessID" yields "[fldAccessID] =
				' @fldAccessID".
				aryWhere.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] = " & par.ParameterName)
			Next

			' An empty ParamArray leaves the list empty, so no WHERE is added and the whole table
			' is returned. Passing Nothing instead of an empty array fails in the For Each above
			' and surfaces as the wrapped ApplicationException.
			If aryWhere.Count > 0 Then
				strSQL &= " WHERE "
			' With two parameters this gives "[fldAccessID] = @fldAccessID AND [fldAccessActive] =
			' @fldAccessActive"; the SELECT text ends without a space, which is why " WHERE "
			' starts with one.
			strSQL &= Join(aryWhere.ToArray, " AND ")
			End If
			' The connection belongs to the caller and is not disposed here. SqlDataAdapter.Fill
			' opens it if it is closed and closes it again afterwards, but leaves an already open
			' connection open.
			Using objCommand As New SqlCommand(strSQL, scConnection)
				' Thirty seconds, the same limit every read in this file uses; a slower query
				' makes Fill throw, and that error is wrapped below.
				objCommand.CommandTimeout = 30
				' The caller's parameter objects are attached as given, so their values and types,
				' and the '@' names checked above, are what reach the server.
				objCommand.Parameters.AddRange(aspParams)

				Using adpt As New SqlDataAdapter(objCommand)
					GetDataTable = New clsDtAccess

					' Zero matching rows still return a clsDtAccess, just with no rows.
					adpt.Fill(GetDataTable)
				End Using
			End Using
		Catch excpt As Threading.ThreadAbortException
			' A thread abort is rethrown unchanged so the handler below does not turn it into an
			' ApplicationException.
			Throw
		Catch excpt As Exception
			' Every other error, including a failed '@' check, is rethrown with the method name
			' and table in the message and the original exception kept as InnerException.
			Throw New ApplicationException("clsDbAccess.GetDataTable: " & _
			 "Error retrieving data from table ""Access"": " & _
			 excpt.Message, excpt)
		End Try
	End Function

	''' <summary>
	''' Applies the same filter as the parameter overload of GetDataTable, with the rows ordered by
	''' the validated strOrderBy text.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
	 ParamArray ByVal aspParams() As SqlParameter) As clsDtAccess
		Try
			' The ORDER BY text is appended to the SQL as written, so only column names, each with
			' an optional ASC or DESC, are allowed. "[fldAccessDescription] DESC, fldAccessID"
			' passes. Any quote, semicolon, parenthesis or '-' is rejected before the SQL is
			' built.
			If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			Dim strSQL As String
			strSQL = "SELECT " & _
			 "[fldAccessID], " & _
			 "[fldAccessDescription], " & _
			 "[fldAccessActive] " & _
			 "FROM [Access]"


			' Build the WHERE clause arguments and
			' confirm all parameters are correctly formed
			Dim aryWhere As New List(Of String)
			For Each par As SqlParameter In aspParams
				If (Not par.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
					 par.ParameterName)
				End If
				aryWhere.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] = " & par.ParameterName)
			Next

			If aryWhere.Count > 0 Then
				strSQL &= " WHERE " & _
				 Join(aryWhere.ToArray, " AND ")
			End If
			' ORDER BY must come after the WHERE clause, so it is appended only after all terms
			' are joined; with no parameters the SQL is just the SELECT followed by the ORDER BY.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using objCommand As New SqlCommand(strSQL, scConnection)
				objCommand.CommandTimeout = 30
				objCommand.Parameters.AddRange(aspParams)

				Using adpt As New SqlDataAdapter(objCommand)
					GetDataTableSort = New clsDtAccess

					adpt.Fill(GetDataTableSort)
				End Using
			End Using
		Catch excpt As Threading.ThreadAbortException
			Throw
		Catch excpt As Exception
			' The message prefix is the same one GetDataTable uses, so log text with this prefix
			' may come from either method.
			Throw New ApplicationException("clsDbAccess.GetDataTable: " & _
			 "Error retrieving data from table ""Access"": " & _
			 excpt.Message, excpt)
		End Try
	End Function

	''' <summary>
	''' Works like the parameter overload of GetDataTable, except that string values are matched
	''' with LIKE, so the caller puts any '%' or '_' wildcards inside the value; other values still
	''' need an exact match.
	''' </summary>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
	 ParamArray ByVal aspParams() As SqlParameter) As clsDtAccess
		Try
			Dim strSQL As String
			strSQL = "SELECT " & _
			 "[fldAccessID], " & _
			 "[fldAccessDescription], " & _
			 "[fldAccessActive] " & _
			 "FROM [Access]"


			' Build the WHERE clause arguments and
			' confirm all parameters are correctly formed
			Dim aryWhere As New List(Of String)
			For Each par As SqlParameter In aspParams
				If (Not par.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
					 par.ParameterName)
				End If
				' The test is on the value's runtime type, not its SqlDbType: a Value of Nothing
				' or DBNull.Value is not a String and so gets '='. For example,
				' "@fldAccessDescription" with "Pump%" gives "[fldAccessDescription] LIKE
				' @fldAccessDescription", which matches descriptions starting with Pump.
				If (TypeOf par.Value Is String) Then
					aryWhere.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & par.ParameterName)
				Else
					aryWhere.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] = " & par.ParameterName)
				End If
			Next

			If aryWhere.Count > 0 Then
				strSQL &= " WHERE "
			strSQL &= Join(aryWhere.ToArray, " AND ")
			End If
			Using objCommand As New SqlCommand(strSQL, scConnection)
				objCommand.CommandTimeout = 30
				objCommand.Parameters.AddRange(aspParams)

				Using adpt As New SqlDataAdapter(objCommand)
					GetDataTableLike = New clsDtAccess

					adpt.Fill(GetDataTableLike)
				End Using
			End Using
		Catch excpt As Threading.ThreadAbortException
			Throw
		Catch excpt As Exception
			Throw New ApplicationException("clsDbAccess.GetDataTable: " & _
			 "Error retrieving data from table ""Access"": " & _
			 excpt.Message, excpt)
		End Try
	End Function

	''' <summary>
	''' Combines the LIKE filter of GetDataTableLike with the ORDER BY handling of GetDataTableSort.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
	 ParamArray ByVal aspParams() As SqlParameter) As clsDtAccess
		Try
			' The ORDER BY text is checked first, so an invalid sort fails before any parameter is
			' inspected or any SQL runs; that failure is wrapped like any other error.
			If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			Dim strSQL As String
			strSQL = "SELECT " & _
			 "[fldAccessID], " & _
			 "[fldAccessDescription], " & _
			 "[fldAccessActive] " & _
			 "FROM [Access]"


			' Build the WHERE clause arguments and
			' confirm all parameters are correctly formed
			Dim aryWhere As New List(Of String)
			For Each par As SqlParameter In aspParams
				If (Not par.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
					 par.ParameterName)
				End If
				If (TypeOf par.Value Is String) Then
					aryWhere.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & par.ParameterName)
				Else
					aryWhere.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] = " & par.ParameterName)
				End If
			Next

			If aryWhere.Count > 0 Then
				strSQL &= " WHERE " & _
				 Join(aryWhere.ToArray, " AND ")
			End If
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using objCommand As New SqlCommand(strSQL, scConnection)
				objCommand.CommandTimeout = 30
				objCommand.Parameters.AddRange(aspParams)

				Using adpt As New SqlDataAdapter(objCommand)
					GetDataTableLikeSort = New clsDtAccess

					adpt.Fill(GetDataTableLikeSort)
				End Using
			End Using
		Catch excpt As Threading.ThreadAbortException
			Throw
		Catch excpt As Exception
			Throw New ApplicationException("clsDbAccess.GetDataTable: " & _
			 "Error retrieving data from table ""Access"": " & _
			 excpt.Message, excpt)
		End Try
	End Function

	''' <summary>
	''' Returns the rows whose fldAccessID equals the given ID; the WHERE clause is fixed text, so
	''' only the bound value varies between calls.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
	 ByVal lngfldAccessID As Int64) As clsDtAccess
		Try
			Dim strSQL As String
			strSQL = "SELECT " & _
			 "[fldAccessID], " & _
			 "[fldAccessDescription], " & _
			 "[fldAccessActive] " & _
			 "FROM [Access] " & _
			 "WHERE [fldAccessID] = @fldAccessID"

			Using objCommand As New SqlCommand(strSQL, scConnection)
				objCommand.CommandTimeout = 30
				' AddWithValue infers the SQL type from the Int64 value, which maps to bigint.
				objCommand.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)

				Using adpt As New SqlDataAdapter(objCommand)
					GetDataTable = New clsDtAccess

					adpt.Fill(GetDataTable)
				End Using
			End Using
		Catch excpt As Threading.ThreadAbortException
			Throw
		Catch excpt As Exception
			Throw New ApplicationException("clsDbAccess.GetDataTable: " & _
			 "Error retrieving data from table ""Access"": " & _
			 excpt.Message, excpt)
		End Try
	End Function

	''' <summary>
	''' Runs the ID lookup of the overload above with the validated sort appended.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
	 ByVal lngfldAccessID As Int64) As clsDtAccess
		Try
			If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			Dim strSQL As String
			' The SQL is built only after validation, so OrderByTerm only ever receives text that
			' matched SortListOrBlankPattern; the same order holds in every Sort method.
			strSQL = "SELECT " & _
			 "[fldAccessID], " & _
			 "[fldAccessDescription], " & _
			 "[fldAccessActive] " & _
			 "FROM [Access] " & _
			 "WHERE [fldAccessID] = @fldAccessID " & _
			 "ORDER BY " & OrderByTerm(strOrderBy)

			Using objCommand As New SqlCommand(strSQL, scConnection)
				objCommand.CommandTimeout = 30
				objCommand.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)

				Using adpt As New SqlDataAdapter(objCommand)
					GetDataTableSort = New clsDtAccess

					adpt.Fill(GetDataTableSort)
				End Using
			End Using
		Catch excpt As Threading.ThreadAbortException
			Throw
		Catch excpt As Exception
			Throw New ApplicationException("clsDbAccess.GetDataTable: " & _
			 "Error retrieving data from table ""Access"": " & _
			 excpt.Message, excpt)
		End Try
	End Function
#End Region
#Region "Get DataSet"
	''' <summary>
	''' Returns every Access row as a clsDsAccess, the same rows the parameter overload of
	''' GetDataTable gives when called with no parameters.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsAccess
		Try
			Dim strSQL As String
			strSQL = "SELECT " & _
			 "[fldAccessID], " & _
			 "[fldAccessDescription], " & _
			 "[fldAccessActive] " & _
			 "FROM [Access]"

			Using objCommand As New SqlCommand(strSQL, scConnection)
				objCommand.CommandTimeout = 30
				Using adpt As New SqlDataAdapter(objCommand)
					GetDataSet = New clsDsAccess

					' The rows land in a table named "Access" inside the data set, and callers
					' reach them by that name; every GetDataSet and GetRecord method fills under
					' the same name.
					adpt.Fill(GetDataSet, "Access")
				End Using
			End Using
		Catch excpt As Threading.ThreadAbortException
			Throw
		Catch excpt As Exception
			Throw New ApplicationException("clsDbAccess.GetDataSet: " & _
			 "Error retrieving data from table ""Access"": " & _
			 excpt.Message, excpt)
		End Try
	End Function

	''' <summary>
	''' Returns all rows, ordered by strOrderBy after the same pattern check the other Sort methods
	''' use.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsAccess
		Try
			If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			Dim strSQL As String
			strSQL = "SELECT " & _
			 "[fldAccessID], " & _
			 "[fldAccessDescription], " & _
			 "[fldAccessActive] " & _
			 "FROM [Access] " & _
			 "ORDER BY " & OrderByTerm(strOrderBy)

			Using objCommand As New SqlCommand(strSQL, scConnection)
				objCommand.CommandTimeout = 30
				Using adpt As New SqlDataAdapter(objCommand)
					GetDataSetSort = New clsDsAccess

					adpt.Fill(GetDataSetSort, "Access")
				End Using
			End Using
		Catch excpt As Threading.ThreadAbortException
			Throw
		Catch excpt As Exception
			Throw New ApplicationException("clsDbAccess.GetDataSet: " & _
			 "Error retrieving data from table ""Access"": " & _
			 excpt.Message, excpt)
		End Try
	End Function

	''' <summary>
	''' Data-set form of the parameter overload of GetDataTable, with the same WHERE building, '@'
	''' check and empty-array behaviour.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
	 ParamArray ByVal aspParams() As SqlParameter) As clsDsAccess
		Try
			Dim strSQL As String
			strSQL = "SELECT " & _
			 "[fldAccessID], " & _
			 "[fldAccessDescription], " & _
			 "[fldAccessActive] " & _
			 "FROM [Access]"


			' Build the WHERE clause arguments and
			' confirm all parameters are correctly formed
			Dim aryWhere As New List(Of String)
			' A missing '@' on any parameter aborts the whole read before a command is created,
			' even if earlier parameters were valid.
			For Each par As SqlParameter In aspParams
				If (Not par.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
					 par.ParameterName)
				End If
				aryWhere.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] = " & par.ParameterName)
			Next

			If aryWhere.Count > 0 Then
				strSQL &= " WHERE "
			strSQL &= Join(aryWhere.ToArray, " AND ")
			End If
			Using objCommand As New SqlCommand(strSQL, scConnection)
				objCommand.CommandTimeout = 30
				objCommand.Parameters.AddRange(aspParams)

				Using adpt As New SqlDataAdapter(objCommand)
					GetDataSet = New clsDsAccess

					adpt.Fill(GetDataSet, "Access")
				End Using
			End Using
		Catch excpt As Threading.ThreadAbortException
			Throw
		Catch excpt As Exception
			Throw New ApplicationException("clsDbAccess.GetDataSet: " & _
			 "Error retrieving data from table ""Access"": " & _
			 excpt.Message, excpt)
		End Try
	End Function

	''' <summary>
	''' Data-set form of the parameter overload of GetDataTableSort; the pattern check runs before
	''' the parameters are examined.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
	 ParamArray ByVal aspParams() As SqlParameter) As clsDsAccess
		Try
			If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			Dim strSQL As String
			strSQL = "SELECT " & _
			 "[fldAccessID], " & _
			 "[fldAccessDescription], " & _
			 "[fldAccessActive] " & _
			 "FROM [Access]"


			' Build the WHERE clause arguments and
			' confirm all parameters are correctly formed
			Dim aryWhere As New List(Of String)
			For Each par As SqlParameter In aspParams
				If (Not par.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
					 par.ParameterName)
				End If
				aryWhere.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] = " & par.ParameterName)
			Next

			If aryWhere.Count > 0 Then
				strSQL &= " WHERE " & _
				 Join(aryWhere.ToArray, " AND ")
			End If
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using objCommand As New SqlCommand(strSQL, scConnection)
				objCommand.CommandTimeout = 30
				objCommand.Parameters.AddRange(aspParams)

				Using adpt As New SqlDataAdapter(objCommand)
					GetDataSetSort = New clsDsAccess

					adpt.Fill(GetDataSetSort, "Access")
				End Using
			End Using
		Catch excpt As Threading.ThreadAbortException
			Throw
		Catch excpt As Exception
			Throw New ApplicationException("clsDbAccess.GetDataSet: " & _
			 "Error retrieving data from table ""Access"": " & _
			 excpt.Message, excpt)
		End Try
	End Function

	''' <summary>
	''' Data-set form of GetDataTableLike: string parameter values are LIKE patterns, and all others
	''' are exact matches.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
	 ParamArray ByVal aspParams() As SqlParameter) As clsDsAccess
		Try
			Dim strSQL As String
			strSQL = "SELECT " & _
			 "[fldAccessID], " & _
			 "[fldAccessDescription], " & _
			 "[fldAccessActive] " & _
			 "FROM [Access]"


			' Build the WHERE clause arguments and
			' confirm all parameters are correctly formed
			Dim aryWhere As New List(Of String)
			For Each par As SqlParameter In aspParams
				If (Not par.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
					 par.ParameterName)
				End If
				' A numeric ID passed as a String, such as "5", would be compared with LIKE rather
				' than '=', because only the value's type decides.
				If (TypeOf par.Value Is String) Then
					aryWhere.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & par.ParameterName)
				Else
					aryWhere.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] = " & par.ParameterName)
				End If
			Next

			If aryWhere.Count > 0 Then
				strSQL &= " WHERE "
			strSQL &= Join(aryWhere.ToArray, " AND ")
			End If
			Using objCommand As New SqlCommand(strSQL, scConnection)
				objCommand.CommandTimeout = 30
				objCommand.Parameters.AddRange(aspParams)

				Using adpt As New SqlDataAdapter(objCommand)
					GetDataSetLike = New clsDsAccess

					adpt.Fill(GetDataSetLike, "Access")
				End Using
			End Using
		Catch excpt As Threading.ThreadAbortException
			Throw
		Catch excpt As Exception
			Throw New ApplicationException("clsDbAccess.GetDataSet: " & _
			 "Error retrieving data from table ""Access"": " & _
			 excpt.Message, excpt)
		End Try
	End Function

	''' <summary>
	''' Data-set form of GetDataTableLikeSort: LIKE for strings and '=' for other values, followed
	''' by the validated ORDER BY.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
	 ParamArray ByVal aspParams() As SqlParameter) As clsDsAccess
		Try
			If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			Dim strSQL As String
			strSQL = "SELECT " & _
			 "[fldAccessID], " & _
			 "[fldAccessDescription], " & _
			 "[fldAccessActive] " & _
			 "FROM [Access]"


			' Build the WHERE clause arguments and
			' confirm all parameters are correctly formed
			Dim aryWhere As New List(Of String)
			For Each par As SqlParameter In aspParams
				If (Not par.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
					 par.ParameterName)
				End If
				If (TypeOf par.Value Is String) Then
					aryWhere.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & par.ParameterName)
				Else
					aryWhere.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] = " & par.ParameterName)
				End If
			Next

			If aryWhere.Count > 0 Then
				strSQL &= " WHERE " & _
				 Join(aryWhere.ToArray, " AND ")
			End If
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using objCommand As New SqlCommand(strSQL, scConnection)
				objCommand.CommandTimeout = 30
				objCommand.Parameters.AddRange(aspParams)

				Using adpt As New SqlDataAdapter(objCommand)
					GetDataSetLikeSort = New clsDsAccess

					adpt.Fill(GetDataSetLikeSort, "Access")
				End Using
			End Using
		Catch excpt As Threading.ThreadAbortException
			Throw
		Catch excpt As Exception
			Throw New ApplicationException("clsDbAccess.GetDataSet: " & _
			 "Error retrieving data from table ""Access"": " & _
			 excpt.Message, excpt)
		End Try
	End Function

	''' <summary>
	''' Data-set form of the ID lookup; the "Access" table is left empty when no row has that ID.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
	 ByVal lngfldAccessID As Int64) As clsDsAccess
		Try
			Dim strSQL As String
			strSQL = "SELECT " & _
			 "[fldAccessID], " & _
			 "[fldAccessDescription], " & _
			 "[fldAccessActive] " & _
			 "FROM [Access] " & _
			 "WHERE [fldAccessID] = @fldAccessID"

			Using objCommand As New SqlCommand(strSQL, scConnection)
			objCommand.CommandTimeout = 30
			' The placeholder name here must match "@fldAccessID" in the SQL text above, since the
			' command binds by name.
			objCommand.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)

			Using adpt As New SqlDataAdapter(objCommand)
				GetDataSet = New clsDsAccess

				adpt.Fill(GetDataSet, "Access")
			End Using
		End Using
		Catch excpt As Threading.ThreadAbortException
			Throw
		Catch excpt As Exception
			Throw New ApplicationException("clsDbAccess.GetDataSet: " & _
			 "Error retrieving data from table ""Access"": " & _
			 excpt.Message, excpt)
		End Try
	End Function

	''' <summary>
	''' Runs the sorted ID lookup and fills the result into a data set under "Access".
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
	 ByVal lngfldAccessID As Int64) As clsDsAccess
		Try
			If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			Dim strSQL As String
			strSQL = "SELECT " & _
			 "[fldAccessID], " & _
			 "[fldAccessDescription], " & _
			 "[fldAccessActive] " & _
			 "FROM [Access] " & _
			 "WHERE [fldAccessID] = @fldAccessID " & _
			 "ORDER BY " & OrderByTerm(strOrderBy)

			Using objCommand As New SqlCommand(strSQL, scConnection)
				objCommand.CommandTimeout = 30
				objCommand.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)

				Using adpt As New SqlDataAdapter(objCommand)
					GetDataSetSort = New clsDsAccess

					adpt.Fill(GetDataSetSort, "Access")
				End Using
			End Using
		Catch excpt As Threading.ThreadAbortException
			Throw
		Catch excpt As Exception
			Throw New ApplicationException("clsDbAccess.GetDataSet: " & _
			 "Error retrieving data from table ""Access"": " & _
			 excpt.Message, excpt)
		End Try
	End Function
#End Region
	' This method is similar to the GetDataset() method, 
	' except that it only returns a single row, and always 
	' returns a DataSet.  GetDataSet() returns a DataSet with 
	' a single row, or might have multiple rows.
	' 
	' This method will return a DataSet containing zero to 
	' one rows.
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
	 ByVal lngfldAccessID As Int64) As clsDsAccess
		' The query and fill are the same as in GetDataSet by ID. The single-row result depends on
		' fldAccessID matching at most one row, because the SQL itself sets no row limit.
		Try
			Dim strSQL As String
			strSQL = "SELECT " & _
			 "[fldAccessID], " & _
			 "[fldAccessDescription], " & _
			 "[fldAccessActive] " & _
			 "FROM [Access] " & _
			 "WHERE [fldAccessID] = @fldAccessID"

			Using objCommand As New SqlCommand(strSQL, scConnection)
			objCommand.CommandTimeout = 30
			objCommand.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)

			Using adpt As New SqlDataAdapter(objCommand)
				GetRecord = New clsDsAccess

				adpt.Fill(GetRecord, "Access")
			End Using
		End Using
		Catch excpt As Threading.ThreadAbortException
			Throw
		Catch excpt As Exception
			Throw New ApplicationException("clsDbAccess.GetRecord: " & _
			 "Error retrieving data from table ""Access"": " & _
			 excpt.Message, excpt)
		End Try
	End Function

	''' <summary>
	''' Builds the same equality filter as the parameter overload of GetDataSet and returns every
	''' matching row, so one row is only guaranteed when the parameters pick out a single record.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
	 ParamArray ByVal aspParams() As SqlParameter) As clsDsAccess
		Try
			Dim strSQL As String
			strSQL = "SELECT " & _
			 "[fldAccessID], " & _
			 "[fldAccessDescription], " & _
			 "[fldAccessActive] " & _
			 "FROM [Access]"


			' Build the WHERE clause arguments and
			' confirm all parameters are correctly formed
			Dim aryWhere As New List(Of String)
			For Each par As SqlParameter In aspParams
				If (Not par.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
					 par.ParameterName)
				End If
				aryWhere.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] = " & par.ParameterName)
			Next

			If aryWhere.Count > 0 Then
				strSQL &= " WHERE "
			strSQL &= Join(aryWhere.ToArray, " AND ")
			End If
			Using objCommand As New SqlCommand(strSQL, scConnection)
				objCommand.CommandTimeout = 30
				objCommand.Parameters.AddRange(aspParams)

				Using adpt As New SqlDataAdapter(objCommand)
					GetRecord = New clsDsAccess

					adpt.Fill(GetRecord, "Access")
				End Using
			End Using
		Catch excpt As Threading.ThreadAbortException
			Throw
		Catch excpt As Exception
			Throw New ApplicationException("clsDbAccess.GetRecord: " & _
			 "Error retrieving data from table ""Access"": " & _
			 excpt.Message, excpt)
		End Try
	End Function

	''' <summary>
	''' LIKE form of GetRecord: a string pattern such as "%Valve%" can match many rows, and all of
	''' them are returned.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
	 ParamArray ByVal aspParams() As SqlParameter) As clsDsAccess
		Try
			Dim strSQL As String
			strSQL = "SELECT " & _
			 "[fldAccessID], " & _
			 "[fldAccessDescription], " & _
			 "[fldAccessActive] " & _
			 "FROM [Access]"


			' Build the WHERE clause arguments and
			' confirm all parameters are correctly formed
			Dim aryWhere As New List(Of String)
			For Each par As SqlParameter In aspParams
				If (Not par.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
					 par.ParameterName)
				End If
				If (TypeOf par.Value Is String) Then
					aryWhere.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & par.ParameterName)
				Else
					aryWhere.Add("[" & par.ParameterName.Trim(New Char() {"@"c}) & "] = " & par.ParameterName)
				End If
			Next

			If aryWhere.Count > 0 Then
				strSQL &= " WHERE "
			strSQL &= Join(aryWhere.ToArray, " AND ")
			End If
			Using objCommand As New SqlCommand(strSQL, scConnection)
				objCommand.CommandTimeout = 30
				objCommand.Parameters.AddRange(aspParams)

				Using adpt As New SqlDataAdapter(objCommand)
					GetRecordLike = New clsDsAccess

					adpt.Fill(GetRecordLike, "Access")
				End Using
			End Using
		Catch excpt As Threading.ThreadAbortException
			Throw
		Catch excpt As Exception
			' Errors here carry the GetRecord prefix, the same as the other GetRecord overloads.
			Throw New ApplicationException("clsDbAccess.GetRecord: " & _
			 "Error retrieving data from table ""Access"": " & _
			 excpt.Message, excpt)
		End Try
	End Function
#End Region

End Class
