' Reads rows of the Employee table into ADO.NET data sets, and every query selects the same
' fourteen columns. GetDataSet and the GetRecord overloads run on a connection and transaction
' that the caller supplies, and each returns a new clsRalbetoDsEmployee. The Fill family loads a
' caller's DataSet under the table name "Employee", either on a connection it opens itself or on
' one the caller passes in. The parameter-array overloads build a WHERE clause from the parameter
' names. Their Like variants compare string values with LIKE, and the Sort variants append an
' ORDER BY term that first passes SafeEmployeeOrderBy.
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Imports PlantControlSystemManager.modGlobals
Imports PlantControlSystemManager.modEnums
Imports PlantControlSystemManager.modUtilities

Partial Friend NotInheritable Class clsRalbetoDbEmployee

#Region "Retrieve Code"

#Region "GetDataSet Functions"

	''' <summary>
	''' Runs on the caller's connection and transaction, so it sees rows that the transaction has
	''' not yet committed. The command's transaction must belong to scConnection, or ADO.NET refuses
	''' to run it. If the connection is closed, SqlDataAdapter.Fill opens it and closes it again
	''' afterwards.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal intEmployeeID As System.Int32) As clsRalbetoDsEmployee
		Try

			' An id with no matching row leaves the Employee table empty. The method still returns
			' the data set rather than Nothing.
			Const cstrSql As String = "SELECT [EmployeeID], " _
				& "[EmployeeFirstName], [EmployeeLastName], [EmployeePhone], " _
				& "[EmployeePositionID], [EmployeeNote], [EmployeeInactive], " _
				& "[EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], " _
				& "[EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], " _
				& "[EmployeePassword] FROM [Employee] " _
				& "WHERE [EmployeeID] = @EmployeeID"

			Using scmdGet As New SqlCommand(cstrSql, scConnection, stTransaction)
				' The timeout is in seconds. A query that runs past it raises a SqlException,
				' which the general catch below wraps.
				scmdGet.CommandTimeout = 15

				' AddWithValue infers the SQL type from the Int32 argument, so the id is sent as
				' an int parameter.
				scmdGet.Parameters.AddWithValue("@EmployeeID", intEmployeeID)

				Using sdaGet As New SqlDataAdapter(scmdGet)
					' The data set is created just before the Fill. If Fill throws, the catch
					' raises an exception instead, so callers never receive a half-loaded result.
					GetDataSet = New clsRalbetoDsEmployee

					' Naming the source table "Employee" sends the rows into the data set's table
					' of that name and creates it if it is missing.
					sdaGet.Fill(GetDataSet, "Employee")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			' A bare Throw keeps the thread abort unwrapped. Without this clause the general
			' handler below would turn it into an ApplicationException.
			Throw

		Catch ex As Exception
			' The original exception travels as InnerException, so callers can still read
			' SqlException details such as error numbers.
			Throw New ApplicationException("clsRalbetoDbEmployee.GetDataSet: Error retrieving data from table " _
					& """Employee"": " & ex.Message, ex)

		End Try
	End Function

#End Region

#Region "GetRecord Functions"

	''' <summary>
	''' Runs the same single-id query as GetDataSet and follows the same rules on transaction, empty
	''' result and error wrapping.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal intEmployeeID As System.Int32) As clsRalbetoDsEmployee
		Try

			Const cstrSql As String = "SELECT [EmployeeID], " _
				& "[EmployeeFirstName], [EmployeeLastName], [EmployeePhone], " _
				& "[EmployeePositionID], [EmployeeNote], [EmployeeInactive], " _
				& "[EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], " _
				& "[EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], " _
				& "[EmployeePassword] FROM [Employee] " _
				& "WHERE [EmployeeID] = @EmployeeID"


			Using scmdGet As New SqlCommand(cstrSql, scConnection, stTransaction)
				scmdGet.CommandTimeout = 15

				scmdGet.Parameters.AddWithValue("@EmployeeID", intEmployeeID)

				Using sdaGet As New SqlDataAdapter(scmdGet)
					GetRecord = New clsRalbetoDsEmployee

					sdaGet.Fill(GetRecord, "Employee")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployee.GetRecord: Error retrieving data from table " _
					& """Employee"": " & ex.Message, ex)

		End Try
	End Function

	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsEmployee
		Try
			Dim aList As New List(Of String)

			Dim strSql As String = "SELECT [EmployeeID], " _
				& "[EmployeeFirstName], [EmployeeLastName], [EmployeePhone], " _
				& "[EmployeePositionID], [EmployeeNote], [EmployeeInactive], " _
				& "[EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], " _
				& "[EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], " _
				& "[EmployeePassword] FROM [Employee]"

			For Each parameter In aspParams
				' Each parameter name doubles as its column name. A name without '@' would not
				' match the placeholder written into the SQL, so it is rejected before any SQL is
				' sent.
				If Not parameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException(("Parameter name missing leading '@'. Parameter: " + parameter.ParameterName))
				End If

				' Trim strips every leading and trailing '@', so "@EmployeeCode" becomes the
				' column [EmployeeCode]. The name must therefore be a real Employee column, or the
				' server rejects the statement and the error is wrapped.
				aList.Add(("[" _
								+ (parameter.ParameterName.Trim(New Char() {"@"c}) + "] = " + parameter.ParameterName)))
			Next

			' With an empty parameter array the list stays empty, so no WHERE is added and the
			' whole table is read.
			If (aList.Count > 0) Then
				strSql += (" WHERE " + Join(aList.ToArray, " AND "))
			End If


			Using scmdGet As New SqlCommand(strSql, scConnection, stTransaction)
				scmdGet.CommandTimeout = 15

				' The caller's own SqlParameter objects join this command's collection. ADO.NET
				' refuses to add a parameter that another collection still holds, so keep this in
				' mind before reusing instances.
				scmdGet.Parameters.AddRange(aspParams)

				Using sdaGet As New SqlDataAdapter(scmdGet)
					GetRecord = New clsRalbetoDsEmployee

					sdaGet.Fill(GetRecord, "Employee")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployee.GetRecord: Error retrieving data from table " _
					& """Employee"": " & ex.Message, ex)

		End Try
	End Function

	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsEmployee
		Try
			Dim aList As New List(Of String)

			Dim strSql As String = "SELECT [EmployeeID], " _
				& "[EmployeeFirstName], [EmployeeLastName], [EmployeePhone], " _
				& "[EmployeePositionID], [EmployeeNote], [EmployeeInactive], " _
				& "[EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], " _
				& "[EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], " _
				& "[EmployeePassword] FROM [Employee]"

			For Each parameter In aspParams
				If Not parameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException(("Parameter name missing leading '@'. Parameter: " + parameter.ParameterName))
				End If

				' The choice depends on the runtime type of Value, not on the parameter's declared
				' SqlDbType. A DBNull or numeric value always takes the "=" branch.
				If (TypeOf (parameter.Value) Is String) Then
					aList.Add(("[" _
									+ (parameter.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + parameter.ParameterName)))
				Else
					aList.Add(("[" _
									+ (parameter.ParameterName.Trim(New Char() {"@"c}) + "] = " + parameter.ParameterName)))
				End If

			Next

			If (aList.Count > 0) Then
				strSql += (" WHERE " + Join(aList.ToArray, " AND "))
			End If


			Using scmdGet As New SqlCommand(strSql, scConnection, stTransaction)
				scmdGet.CommandTimeout = 15

				scmdGet.Parameters.AddRange(aspParams)

				Using sdaGet As New SqlDataAdapter(scmdGet)
					GetRecordLike = New clsRalbetoDsEmployee

					sdaGet.Fill(GetRecordLike, "Employee")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployee.GetRecord: Error retrieving data from table " _
					& """Employee"": " & ex.Message, ex)

		End Try
	End Function

#End Region

#Region "Fill Functions"

	''' <summary>
	''' Accepts a comma-separated list of identifiers, each optionally in brackets, optionally
	''' qualified by one dot, and optionally followed by ASC or DESC in any case.
	''' "[EmployeeLastName] DESC, EmployeeFirstName" passes. An empty string, parentheses,
	''' semicolons, quotes or any other punctuation fail.
	''' </summary>
	Private Shared Function SafeEmployeeOrderBy(ByVal strOrderBy As String) As String
		' Nothing skips the pattern test and leaves the rows unsorted.
		If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, _
				"^\s*\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?)*\s*$", _
				RegexOptions.IgnoreCase) Then
			' Every caller builds its SQL inside its own Try, so this ArgumentException reaches
			' the outside wrapped in an ApplicationException. It is raised before any connection
			' is opened.
			Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
		End If

		' OrderByTerm's result is what each Sort method places directly after "ORDER BY".
		Return OrderByTerm(strOrderBy)
	End Function

	''' <summary>
	''' The Fill overloads without a connection argument open their own connection from
	''' Connection.RalbetoConnectionString, so they never take part in a caller's transaction.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
		' Fill adds rows to any Employee table already in dsDataSet. If that table has a primary
		' key, incoming rows with a matching key update the existing rows instead of being added
		' again.
		Try

			Const cstrSql As String = "SELECT [EmployeeID], " _
				& "[EmployeeFirstName], [EmployeeLastName], [EmployeePhone], " _
				& "[EmployeePositionID], [EmployeeNote], [EmployeeInactive], " _
				& "[EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], " _
				& "[EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], " _
				& "[EmployeePassword] FROM [Employee]"

			Using scnConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scnConnection.Open()

				Using scmdGet As New SqlCommand(cstrSql, scnConnection)
					scmdGet.CommandTimeout = 15

					Using sdaGet As New SqlDataAdapter(scmdGet)
						sdaGet.Fill(dsDataSet, "Employee")
					End Using
				End Using

				' On the normal path the connection is closed here explicitly. On an exception,
				' End Using disposes it, which also closes it.
				scnConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployee.Fill: Error retrieving data from table " _
					& """Employee"": " & ex.Message, ex)

		End Try
	End Sub

	''' <summary>
	''' Reads every row in the order that strOrderBy gives. The sort text is checked while the SQL
	''' string is being built, so an invalid expression fails before a connection is opened.
	''' </summary>
	Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
		Try

			' A variable rather than a Const, because the statement includes the runtime result of
			' SafeEmployeeOrderBy.
			Dim cstrSql As String = "SELECT [EmployeeID], " _
				& "[EmployeeFirstName], [EmployeeLastName], [EmployeePhone], " _
				& "[EmployeePositionID], [EmployeeNote], [EmployeeInactive], " _
				& "[EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], " _
				& "[EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], " _
				& "[EmployeePassword] FROM [Employee] " _
				& "ORDER BY " & SafeEmployeeOrderBy(strOrderBy)

			Using scnConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scnConnection.Open()

				Using scmdGet As New SqlCommand(cstrSql, scnConnection)
					scmdGet.CommandTimeout = 15

					Using sdaGet As New SqlDataAdapter(scmdGet)
						sdaGet.Fill(dsDataSet, "Employee")
					End Using
				End Using

				scnConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployee.Fill: Error retrieving data from table " _
					& """Employee"": " & ex.Message, ex)

		End Try
	End Sub

	''' <summary>
	''' Applies the same '@'-to-column equality filter as the parameter-array GetRecord, but loads
	''' the caller's DataSet over a fresh connection with no transaction.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
		Try

			Dim aList As New List(Of String)

			Dim strSql As String = "SELECT [EmployeeID], " _
				& "[EmployeeFirstName], [EmployeeLastName], [EmployeePhone], " _
				& "[EmployeePositionID], [EmployeeNote], [EmployeeInactive], " _
				& "[EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], " _
				& "[EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], " _
				& "[EmployeePassword] FROM [Employee]"


			For Each parameter In aspParams
				If Not parameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException(("Parameter name missing leading '@'. Parameter: " + parameter.ParameterName))
				End If

				aList.Add(("[" _
									+ (parameter.ParameterName.Trim(New Char() {"@"c}) + "] = " + parameter.ParameterName)))
			Next

			If (aList.Count > 0) Then
				strSql += (" WHERE " + Join(aList.ToArray, " AND "))
			End If


			Using scnConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scnConnection.Open()

				Using scmdGet As New SqlCommand(strSql, scnConnection)
					scmdGet.CommandTimeout = 15

					scmdGet.Parameters.AddRange(aspParams)

					Using sdaGet As New SqlDataAdapter(scmdGet)
						sdaGet.Fill(dsDataSet, "Employee")
					End Using
				End Using

				scnConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployee.Fill: Error retrieving data from table " _
					& """Employee"": " & ex.Message, ex)

		End Try
	End Sub

	Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
		Try

			Dim aList As New List(Of String)

			Dim strSql As String = "SELECT [EmployeeID], " _
				& "[EmployeeFirstName], [EmployeeLastName], [EmployeePhone], " _
				& "[EmployeePositionID], [EmployeeNote], [EmployeeInactive], " _
				& "[EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], " _
				& "[EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], " _
				& "[EmployeePassword] FROM [Employee]"


			For Each parameter In aspParams
				If Not parameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException(("Parameter name missing leading '@'. Parameter: " + parameter.ParameterName))
				End If

				aList.Add(("[" _
									+ (parameter.ParameterName.Trim(New Char() {"@"c}) + "] = " + parameter.ParameterName)))
			Next

			If (aList.Count > 0) Then
				strSql += (" WHERE " + Join(aList.ToArray, " AND "))
			End If

			' The ORDER BY must come after the optional WHERE clause, which is why it is appended
			' only once the filter list has been joined.
			strSql += (" ORDER BY " + SafeEmployeeOrderBy(strOrderBy))

			Using scnConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scnConnection.Open()

				Using scmdGet As New SqlCommand(strSql, scnConnection)
					scmdGet.CommandTimeout = 15

					scmdGet.Parameters.AddRange(aspParams)

					Using sdaGet As New SqlDataAdapter(scmdGet)
						sdaGet.Fill(dsDataSet, "Employee")
					End Using
				End Using

				scnConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployee.Fill: Error retrieving data from table " _
					& """Employee"": " & ex.Message, ex)

		End Try
	End Sub

	''' <summary>
	''' The same LIKE-for-strings filter as GetRecordLike, loaded into the caller's DataSet on a
	''' connection the method opens and disposes itself.
	''' </summary>
	Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
		Try

			Dim aList As New List(Of String)

			Dim strSql As String = "SELECT [EmployeeID], " _
				& "[EmployeeFirstName], [EmployeeLastName], [EmployeePhone], " _
				& "[EmployeePositionID], [EmployeeNote], [EmployeeInactive], " _
				& "[EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], " _
				& "[EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], " _
				& "[EmployeePassword] FROM [Employee]"


			For Each parameter In aspParams
				If Not parameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException(("Parameter name missing leading '@'. Parameter: " + parameter.ParameterName))
				End If

				' An unquoted string value without wildcard characters still goes through LIKE, so
				' it only matches values LIKE treats as equal to it.
				If (TypeOf (parameter.Value) Is String) Then
					aList.Add(("[" _
										+ (parameter.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " _
										+ parameter.ParameterName)))
				Else
					aList.Add(("[" _
										+ (parameter.ParameterName.Trim(New Char() {"@"c}) + "] = " _
										+ parameter.ParameterName)))
				End If

			Next

			If (aList.Count > 0) Then
				strSql += (" WHERE " + Join(aList.ToArray, " AND "))
			End If


			Using scnConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scnConnection.Open()

				Using scmdGet As New SqlCommand(strSql, scnConnection)
					scmdGet.CommandTimeout = 15

					scmdGet.Parameters.AddRange(aspParams)

					Using sdaGet As New SqlDataAdapter(scmdGet)
						sdaGet.Fill(dsDataSet, "Employee")
					End Using
				End Using

				scnConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployee.Fill: Error retrieving data from table " _
					& """Employee"": " & ex.Message, ex)

		End Try
	End Sub

	''' <summary>
	''' Applies the LIKE-for-strings filter first and then the validated sort. With no parameters it
	''' returns all rows in the requested order.
	''' </summary>
	Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
		Try

			Dim aList As New List(Of String)

			Dim strSql As String = "SELECT [EmployeeID], " _
				& "[EmployeeFirstName], [EmployeeLastName], [EmployeePhone], " _
				& "[EmployeePositionID], [EmployeeNote], [EmployeeInactive], " _
				& "[EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], " _
				& "[EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], " _
				& "[EmployeePassword] FROM [Employee]"


			For Each parameter In aspParams
				If Not parameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException(("Parameter name missing leading '@'. Parameter: " + parameter.ParameterName))
				End If

				If (TypeOf (parameter.Value) Is String) Then
					aList.Add(("[" _
										+ (parameter.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " _
										+ parameter.ParameterName)))
				Else
					aList.Add(("[" _
										+ (parameter.ParameterName.Trim(New Char() {"@"c}) + "] = " _
										+ parameter.ParameterName)))
				End If

			Next

			If (aList.Count > 0) Then
				strSql += (" WHERE " + Join(aList.ToArray, " AND "))
			End If

			' An invalid sort expression fails here, after the filter has been built but before
			' the connection is opened.
			strSql += (" ORDER BY " + SafeEmployeeOrderBy(strOrderBy))

			Using scnConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scnConnection.Open()

				Using scmdGet As New SqlCommand(strSql, scnConnection)
					scmdGet.CommandTimeout = 15

					scmdGet.Parameters.AddRange(aspParams)

					Using sdaGet As New SqlDataAdapter(scmdGet)
						sdaGet.Fill(dsDataSet, "Employee")
					End Using
				End Using

				scnConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployee.Fill: Error retrieving data from table " _
					& """Employee"": " & ex.Message, ex)

		End Try
	End Sub

	''' <summary>
	''' Loads at most the rows whose EmployeeID equals the argument, on its own connection. An id
	''' with no match adds nothing to the DataSet.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intEmployeeID As System.Int32)
		Try

			Const cstrSql As String = "SELECT [EmployeeID], " _
				& "[EmployeeFirstName], [EmployeeLastName], [EmployeePhone], " _
				& "[EmployeePositionID], [EmployeeNote], [EmployeeInactive], " _
				& "[EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], " _
				& "[EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], " _
				& "[EmployeePassword] FROM [Employee] " _
				& "WHERE [EmployeeID] = @EmployeeID"

			Using scnConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scnConnection.Open()

				Using scmdGet As New SqlCommand(cstrSql, scnConnection)
					scmdGet.CommandTimeout = 15

					scmdGet.Parameters.AddWithValue("@EmployeeID", intEmployeeID)

					Using sdaGet As New SqlDataAdapter(scmdGet)
						sdaGet.Fill(dsDataSet, "Employee")
					End Using
				End Using

				scnConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployee.Fill: Error retrieving data from table " _
					& """Employee"": " & ex.Message, ex)

		End Try
	End Sub

	''' <summary>
	''' The id filter narrows the rows to that one EmployeeID, and the sort then orders whatever
	''' rows match.
	''' </summary>
	Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intEmployeeID As System.Int32)
		Try

			Dim cstrSql As String = "SELECT [EmployeeID], " _
				& "[EmployeeFirstName], [EmployeeLastName], [EmployeePhone], " _
				& "[EmployeePositionID], [EmployeeNote], [EmployeeInactive], " _
				& "[EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], " _
				& "[EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], " _
				& "[EmployeePassword] FROM [Employee] " _
				& "WHERE [EmployeeID] = @EmployeeID ORDER BY " & SafeEmployeeOrderBy(strOrderBy)


			Using scnConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scnConnection.Open()

				Using scmdGet As New SqlCommand(cstrSql, scnConnection)
					scmdGet.CommandTimeout = 15

					scmdGet.Parameters.AddWithValue("@EmployeeID", intEmployeeID)

					Using sdaGet As New SqlDataAdapter(scmdGet)
						sdaGet.Fill(dsDataSet, "Employee")
					End Using
				End Using

				scnConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployee.Fill: Error retrieving data from table " _
					& """Employee"": " & ex.Message, ex)

		End Try
	End Sub

	''' <summary>
	''' Uses the caller's connection but sets no transaction on the command. If that connection has
	''' an open SqlTransaction, ADO.NET rejects the command, and the error surfaces wrapped. The
	''' caller keeps ownership, and the connection's open or closed state is left as Fill found it.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
		Try

			Const cstrSql As String = "SELECT [EmployeeID], " _
				& "[EmployeeFirstName], [EmployeeLastName], [EmployeePhone], " _
				& "[EmployeePositionID], [EmployeeNote], [EmployeeInactive], " _
				& "[EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], " _
				& "[EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], " _
				& "[EmployeePassword] FROM [Employee]"

			Using scmdGet As New SqlCommand(cstrSql, scConnection)
				scmdGet.CommandTimeout = 15

				Using sdaGet As New SqlDataAdapter(scmdGet)
					sdaGet.Fill(dsDataSet, "Employee")
				End Using
			End Using


		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployee.Fill: Error retrieving data from table " _
					& """Employee"": " & ex.Message, ex)

		End Try
	End Sub

	''' <summary>
	''' Sorted full-table read on the caller's connection. The same transaction restriction and the
	''' same sort validation apply.
	''' </summary>
	Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
		Try

			Dim cstrSql As String = "SELECT [EmployeeID], " _
				& "[EmployeeFirstName], [EmployeeLastName], [EmployeePhone], " _
				& "[EmployeePositionID], [EmployeeNote], [EmployeeInactive], " _
				& "[EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], " _
				& "[EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], " _
				& "[EmployeePassword] FROM [Employee] " _
				& "ORDER BY " & SafeEmployeeOrderBy(strOrderBy)

			Using scmdGet As New SqlCommand(cstrSql, scConnection)
				scmdGet.CommandTimeout = 15

				Using sdaGet As New SqlDataAdapter(scmdGet)
					sdaGet.Fill(dsDataSet, "Employee")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployee.Fill: Error retrieving data from table " _
					& """Employee"": " & ex.Message, ex)

		End Try
	End Sub


	''' <summary>
	''' Equality-filtered read on the caller's connection, with no transaction. An empty parameter
	''' array again reads every row.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		Try

			Dim aList As New List(Of String)

			Dim strSql As String = "SELECT [EmployeeID], " _
				& "[EmployeeFirstName], [EmployeeLastName], [EmployeePhone], " _
				& "[EmployeePositionID], [EmployeeNote], [EmployeeInactive], " _
				& "[EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], " _
				& "[EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], " _
				& "[EmployeePassword] FROM [Employee]"


			For Each parameter In aspParams
				If Not parameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException(("Parameter name missing leading '@'. Parameter: " + parameter.ParameterName))
				End If

				aList.Add(("[" _
									+ (parameter.ParameterName.Trim(New Char() {"@"c}) + "] = " + parameter.ParameterName)))
			Next

			If (aList.Count > 0) Then
				strSql += (" WHERE " + Join(aList.ToArray, " AND "))
			End If


			Using scmdGet As New SqlCommand(strSql, scConnection)
				scmdGet.CommandTimeout = 15

				' After the Using block ends, the caller's parameters may still be registered with
				' the disposed command's collection, so build new SqlParameter objects for any
				' later query.
				scmdGet.Parameters.AddRange(aspParams)

				Using sdaGet As New SqlDataAdapter(scmdGet)
					sdaGet.Fill(dsDataSet, "Employee")
				End Using
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployee.Fill: Error retrieving data from table " _
					& """Employee"": " & ex.Message, ex)

		End Try
	End Sub

#End Region

#End Region

End Class
