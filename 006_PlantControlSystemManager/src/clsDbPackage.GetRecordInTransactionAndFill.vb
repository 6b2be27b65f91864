' Reads rows of the Package table (code, description, button set, active flag and tare) into data
' sets for the rest of the program. Each method builds one SELECT over those five columns. It may
' add a WHERE clause built from SqlParameter objects, whose names also serve as column names, and
' an ORDER BY term from OrderByTerm. It then runs the query through a SqlDataAdapter into a table
' named "Package". The Get functions run on the caller's connection and transaction and return a
' new clsDsPackage. The Fill subs load rows into a DataSet the caller supplies, over either a
' connection they open from modGlobals.Connection.PcsConnectionString or one the caller passes in.
' No state is kept between calls, and every failure other than a thread abort reaches the caller
' as an ApplicationException wrapping the original error.
Option Strict On
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPackage

	#Region "Public Module"
	#Region "Select Data Set Like And Sort"
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
	 							ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
								ParamArray aspParams() As SqlParameter) As clsDsPackage

		' The name check below throws inside this Try, so a missing '@' is caught by the general
		' handler and reaches the caller wrapped in a second ApplicationException, with the first
		' as InnerException.
		Try
			Dim aWhereParts As New List(Of String)
			Dim aspWhere As SqlParameter
			Dim strSQL As String = "SELECT [fldPackageCode], [fldPackageDescription], " & _
					"[fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
				"FROM [Package]"

			' An empty ParamArray skips the loop, no WHERE is added, and every row is returned.
			For Each aspWhere In aspParams
				' The name is used both as the SQL placeholder and, once stripped, as the column
				' name. The check runs before any command exists, so nothing is sent to the server
				' for a bad name.
				If Not aspWhere.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & aspWhere.ParameterName)

				' TypeOf is False for a Nothing or DBNull value, so such parameters get '=' rather
				' than LIKE.
				If TypeOf aspWhere.Value Is String Then
					' Trim("@"c) strips '@' from both ends, so "@fldPackageDescription" becomes
					' [fldPackageDescription] while the untrimmed name stays as the placeholder.
					aWhereParts.Add("[" & aspWhere.ParameterName.Trim("@"c) & "] LIKE " & _
						aspWhere.ParameterName)
				Else
					aWhereParts.Add("[" & aspWhere.ParameterName.Trim("@"c) & "] = " & _
						aspWhere.ParameterName)
				End If
			Next aspWhere

			' The WHERE clause has to be appended before ORDER BY, since SQL requires that order.
			If aWhereParts.Count > 0 Then _
				strSQL &= " WHERE " & Join(aWhereParts.ToArray, " AND ")

			' strOrderBy is appended as raw SQL, so it must be a valid ORDER BY list such as
			' "[fldPackageDescription] DESC".
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Passing stTransaction enlists the command in the caller's transaction. SqlClient
			' will not run a command on a connection with a pending local transaction unless the
			' command carries that transaction.
			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSelect.CommandTimeout = 30

				' AddRange gives the caller's SqlParameter objects to this command's collection. A
				' SqlParameter can belong to only one collection at a time, so each call needs its
				' own parameter instances.
				cmdSelect.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlDataAdapter(cmdSelect)
					' Assigning to the function name sets the return value. The new set is only
					' returned if Fill completes; any error leaves through the Catch instead.
					GetDataSetLikeSort = New clsDsPackage

					' Fill puts the rows in the "Package" table of the new set, creating that
					' table if it is missing. Zero matches give an empty table rather than
					' Nothing.
					daAdapter.Fill(GetDataSetLikeSort, _
									"Package")
				End Using
			End Using
		Catch exp As System.Threading.ThreadAbortException
			' Caught first and rethrown unchanged so the general handler below does not wrap a
			' thread abort in an ApplicationException.
			Throw
		Catch exp As Exception
			' The original exception is kept as InnerException and its message is appended, so
			' SqlException details stay visible to callers.
			Throw New ApplicationException("clsDbPackage.GetDataSet: Error retrieving data " & _
				"from table ""Package"": " & exp.Message, exp)
		End Try
	End Function
	#End Region

	#Region "Select Data Set"
	''' <summary>
	''' Returns a new clsDsPackage holding the Package rows whose code equals strfldPackageCode,
	''' read on the caller's connection within its transaction. A code with no row yields an empty
	''' Package table.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, ByVal strfldPackageCode As String) As clsDsPackage

		Try
			Dim strSQL As String = "SELECT [fldPackageCode], [fldPackageDescription], " & _
					"[fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
				"FROM [Package] " & _
				"WHERE [fldPackageCode] = @fldPackageCode"

			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSelect.CommandTimeout = 30

				' AddWithValue infers the SQL type from the String value, so the code is sent as
				' Unicode text.
				cmdSelect.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)

				Using daAdapter As New SqlDataAdapter(cmdSelect)
					GetDataSet = New clsDsPackage

					daAdapter.Fill(GetDataSet, _
									"Package")
				End Using
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbPackage.GetDataSet: Error retrieving data " & _
				"from table ""Package"": " & exp.Message, exp)
		End Try
	End Function
	#End Region

	#Region "Select Record"
	''' <summary>
	''' Same query and result as GetDataSet on the caller's connection and transaction; only the
	''' error text differs.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
		 ByVal stTransaction As SqlTransaction, ByVal strfldPackageCode As String) As clsDsPackage

		 Try
			 Dim strSQL As String = "SELECT [fldPackageCode], [fldPackageDescription], " & _
					 "[fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
				 "FROM [Package] " & _
				 "WHERE [fldPackageCode] = @fldPackageCode"

			 Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
				 cmdSelect.CommandTimeout = 30

				 cmdSelect.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)

				 Using daAdapter As New SqlDataAdapter(cmdSelect)
					 GetRecord = New clsDsPackage

					 daAdapter.Fill(GetRecord, _
									"Package")
				 End Using
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbPackage.GetRecord: Error retrieving data " & _
				"from table ""Package"": " & exp.Message, exp)
		End Try
	End Function
	#End Region

	#Region "Select Record Parameterised"
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
	ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPackage

		Try
			Dim aWhereParts As New List(Of String)
			Dim aspWhere As SqlParameter
			Dim strSQL As String = "SELECT [fldPackageCode], [fldPackageDescription], " & _
					"[fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
				"FROM [Package]"

			For Each aspWhere In aspParams
				If Not aspWhere.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & aspWhere.ParameterName)

				aWhereParts.Add("[" & aspWhere.ParameterName.Trim("@"c) & "] = " & _
					aspWhere.ParameterName)
			Next aspWhere

			If aWhereParts.Count > 0 Then _
				strSQL &= " WHERE " & Join(aWhereParts.ToArray, " AND ")

			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSelect.CommandTimeout = 30

				' The parameter objects become owned by this command's collection, as in the other
				' parameterised methods.
				cmdSelect.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlDataAdapter(cmdSelect)
					GetRecord = New clsDsPackage

					daAdapter.Fill(GetRecord, _
									"Package")
				End Using
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbPackage.GetRecord: Error retrieving data " & _
				"from table ""Package"": " & exp.Message, exp)
		End Try
	End Function
	#End Region

	#Region "Select Record Like"
	''' <summary>
	''' Builds conditions the same way as GetDataSetLikeSort but adds no ORDER BY, so rows come back
	''' in whatever order the server produces.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
	ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPackage

		Try
			Dim aWhereParts As New List(Of String)
			Dim aspWhere As SqlParameter
			Dim strSQL As String = "SELECT [fldPackageCode], [fldPackageDescription], " & _
					"[fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
				"FROM [Package]"

			For Each aspWhere In aspParams
				If Not aspWhere.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & aspWhere.ParameterName)

				If TypeOf aspWhere.Value Is String Then
					aWhereParts.Add("[" & aspWhere.ParameterName.Trim("@"c) & "] LIKE " & _
						aspWhere.ParameterName)
				Else
					aWhereParts.Add("[" & aspWhere.ParameterName.Trim("@"c) & "] = " & _
						aspWhere.ParameterName)
				End If
			Next aspWhere

			If aWhereParts.Count > 0 Then _
				strSQL &= " WHERE " & Join(aWhereParts.ToArray, " AND ")

			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSelect.CommandTimeout = 30

				cmdSelect.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlDataAdapter(cmdSelect)
					GetRecordLike = New clsDsPackage

					daAdapter.Fill(GetRecordLike, _
									"Package")
				End Using
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbPackage.GetRecord: Error retrieving data " & _
				"from table ""Package"": " & exp.Message, exp)
		End Try
	End Function
	#End Region

	#Region "Fill Data Set"
	#Region "Fill All Data"
	''' <summary>
	''' Loads the whole Package table into the caller's data set over a connection this call opens
	''' and disposes. Rows go into any existing "Package" table. If that table has a primary key,
	''' rows with matching keys are refreshed; otherwise each call appends another copy of the rows.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
			Try
				Dim strSQL As String = "SELECT [fldPackageCode], [fldPackageDescription], " & _
						"[fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
					"FROM [Package]"
				' This call owns the connection. The Using block closes it even when Fill throws,
				' and the explicit Close covers the normal path.
				Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
					' Because the connection is already open, the adapter leaves it open after
					' filling, and closing stays with this method.
					cnConnection.Open()

					Using cmdSelect As New SqlCommand(strSQL, cnConnection)
						cmdSelect.CommandTimeout = 30


						Using daAdapter As New SqlDataAdapter(cmdSelect)
							daAdapter.Fill(dsDataSet, _
								"Package")
						End Using
					End Using

					cnConnection.Close()
				End Using
			Catch exp As System.Threading.ThreadAbortException
				Throw
			Catch exp As Exception
				Throw New ApplicationException("clsDbPackage.Fill: Error retrieving data " & _
				"from table ""Package"": " & exp.Message, exp)
			End Try
		End Sub
	#End Region
	#Region "Fill All Data Sort"
	''' <summary>
	''' strOrderBy goes in as raw SQL; empty text leaves the rows unsorted.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
		Try
			' The result of OrderByTerm follows ORDER BY directly, so it has to form a complete
			' SQL sort list.
			Dim strSQL As String = "SELECT [fldPackageCode], [fldPackageDescription], " & _
					"[fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
				"FROM [Package] ORDER BY " & OrderByTerm(strOrderBy)
			Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()

				Using cmdSelect As New SqlCommand(strSQL, cnConnection)
					cmdSelect.CommandTimeout = 30


					Using daAdapter As New SqlDataAdapter(cmdSelect)
						daAdapter.Fill(dsDataSet, _
							"Package")
					End Using
				End Using

				cnConnection.Close()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbPackage.Fill: Error retrieving data " & _
			"from table ""Package"": " & exp.Message, exp)
		End Try
	End Sub
	#End Region
	#Region "Fill Parameterised"
	''' <summary>
	''' Opens its own connection and adds to the caller's data set the rows where each parameter's
	''' column equals its value, with conditions joined by AND. String values compare exactly
	''' because no LIKE is used in this overload.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim aWhereParts As New List(Of String)
			Dim aspWhere As SqlParameter
			Dim strSQL As String = "SELECT [fldPackageCode], [fldPackageDescription], " & _
					"[fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
				"FROM [Package]"

			' A name without '@' stops the call before the connection is opened.
			For Each aspWhere In aspParams
				If Not aspWhere.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & aspWhere.ParameterName)

				aWhereParts.Add("[" & aspWhere.ParameterName.Trim("@"c) & "] = " & _
					aspWhere.ParameterName)
			Next aspWhere

			If aWhereParts.Count > 0 Then _
				strSQL &= " WHERE " & Join(aWhereParts.ToArray, " AND ")

			Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()

				Using cmdSelect As New SqlCommand(strSQL, cnConnection)
					cmdSelect.CommandTimeout = 30

					' Attaching the caller's parameters here ties them to this command's
					' collection, so they cannot be added to another command in a later call.
					cmdSelect.Parameters.AddRange(aspParams)

					Using daAdapter As New SqlDataAdapter(cmdSelect)
						daAdapter.Fill(dsDataSet, _
										"Package")
					End Using
				End Using

				cnConnection.Close()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbPackage.Fill: Error retrieving data " & _
				"from table ""Package"": " & exp.Message, exp)
		End Try
	End Sub
	#End Region
	#Region "Fill Parameterised Sort"
	''' <summary>
	''' Combines the equality filter of the parameterised Fill with a sort over its own connection.
	''' Conditions are joined by AND, and an empty parameter list sorts the whole table.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim aWhereParts As New List(Of String)
			Dim aspWhere As SqlParameter
			Dim strSQL As String = "SELECT [fldPackageCode], [fldPackageDescription], " & _
					"[fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
				"FROM [Package]"

			For Each aspWhere In aspParams
				If Not aspWhere.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & aspWhere.ParameterName)

				aWhereParts.Add("[" & aspWhere.ParameterName.Trim("@"c) & "] = " & _
					aspWhere.ParameterName)
			Next aspWhere

			If aWhereParts.Count > 0 Then _
				strSQL &= " WHERE " & Join(aWhereParts.ToArray, " AND ")

			' ORDER BY is appended only after any WHERE clause has been added, keeping the
			' statement in SQL order.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()

				Using cmdSelect As New SqlCommand(strSQL, cnConnection)
					cmdSelect.CommandTimeout = 30

					cmdSelect.Parameters.AddRange(aspParams)

					Using daAdapter As New SqlDataAdapter(cmdSelect)
						daAdapter.Fill(dsDataSet, _
										"Package")
					End Using
				End Using

				cnConnection.Close()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbPackage.Fill: Error retrieving data " & _
				"from table ""Package"": " & exp.Message, exp)
		End Try
	End Sub
	#End Region
	#Region "Fill Parameterised Like"
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim aWhereParts As New List(Of String)
			Dim aspWhere As SqlParameter
			Dim strSQL As String = "SELECT [fldPackageCode], [fldPackageDescription], " & _
					"[fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
				"FROM [Package]"

			For Each aspWhere In aspParams
				If Not aspWhere.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & aspWhere.ParameterName)

				' A String value chooses LIKE; any other value, including Nothing, chooses '='.
				If TypeOf aspWhere.Value Is String Then
					aWhereParts.Add("[" & aspWhere.ParameterName.Trim("@"c) & "] LIKE " & _
						aspWhere.ParameterName)
				Else
					aWhereParts.Add("[" & aspWhere.ParameterName.Trim("@"c) & "] = " & _
						aspWhere.ParameterName)
				End If
			Next aspWhere

			If aWhereParts.Count > 0 Then _
				strSQL &= " WHERE " & Join(aWhereParts.ToArray, " AND ")

			Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()

				Using cmdSelect As New SqlCommand(strSQL, cnConnection)
					cmdSelect.CommandTimeout = 30

					cmdSelect.Parameters.AddRange(aspParams)

					Using daAdapter As New SqlDataAdapter(cmdSelect)
						daAdapter.Fill(dsDataSet, _
										"Package")
					End Using
				End Using

				cnConnection.Close()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbPackage.Fill: Error retrieving data " & _
				"from table ""Package"": " & exp.Message, exp)
		End Try
	End Sub

		''' <summary>Retrieves rows which match the search criteria</summary>
		''' <param name="dsDataSet">The data set into which the rows are retrieved</param>
		''' <param name="strOrderBy">A text string containing the (ordered) fields by which to sort the results.</param>
		''' <param name="aspParams">The search criteria to use to select the rows to be returned.</param>
		''' <exception cref="ApplicationException">Thrown if a value in aspParams does not have a '@' prepended to the parameter name, or if the database returns an exception.</exception>
		''' <remarks>This routine will use "=" for all searches on values other than strings. String-based searches will be conducted using the "LIKE" operator</remarks>
		''' <seealso cref="System.Data.SqlClient.SqlParameter">SqlParameter</seealso>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim aWhereParts As New List(Of String)
			Dim aspWhere As SqlParameter
			Dim strSQL As String = "SELECT [fldPackageCode], [fldPackageDescription], " & _
					"[fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
				"FROM [Package]"

			For Each aspWhere In aspParams
				If Not aspWhere.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & aspWhere.ParameterName)

				If TypeOf aspWhere.Value Is String Then
					aWhereParts.Add("[" & aspWhere.ParameterName.Trim("@"c) & "] LIKE " & _
						aspWhere.ParameterName)
				Else
					aWhereParts.Add("[" & aspWhere.ParameterName.Trim("@"c) & "] = " & _
						aspWhere.ParameterName)
				End If
			Next aspWhere

			If aWhereParts.Count > 0 Then _
				strSQL &= " WHERE " & Join(aWhereParts.ToArray, " AND ")

			' The sort is added after the LIKE and '=' conditions so the statement reads SELECT,
			' WHERE, ORDER BY in that order.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()

				Using cmdSelect As New SqlCommand(strSQL, cnConnection)
					cmdSelect.CommandTimeout = 30

					cmdSelect.Parameters.AddRange(aspParams)

					Using daAdapter As New SqlDataAdapter(cmdSelect)
						daAdapter.Fill(dsDataSet, _
										"Package")
					End Using
				End Using

				cnConnection.Close()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbPackage.Fill: Error retrieving data " & _
				"from table ""Package"": " & exp.Message, exp)
		End Try
	End Sub
	#End Region
	#Region "Fill By Primary Key - Overload"
	''' <summary>
	''' Adds the rows whose code equals strfldPackageCode to the caller's data set over its own
	''' connection. Passing a String selects this overload instead of the ParamArray one, and an
	''' unknown code adds nothing.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal strfldPackageCode As String)
		Try
			Dim strSQL As String = "SELECT [fldPackageCode], [fldPackageDescription], " & _
					"[fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
				"FROM [Package] " & _
				"WHERE [fldPackageCode] = @fldPackageCode"
			Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()

				Using cmdSelect As New SqlCommand(strSQL, cnConnection)
					cmdSelect.CommandTimeout = 30

					cmdSelect.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)

					Using daAdapter As New SqlDataAdapter(cmdSelect)
						daAdapter.Fill(dsDataSet, _
							"Package")
					End Using
				End Using

				cnConnection.Close()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbPackage.Fill: Error retrieving data " & _
			"from table ""Package"": " & exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Same code lookup with ORDER BY after the WHERE; the sort only affects output when several
	''' rows share the code.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal strfldPackageCode As String)
		Try
			Dim strSQL As String = "SELECT [fldPackageCode], [fldPackageDescription], " & _
					"[fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
				"FROM [Package] " & _
				"WHERE [fldPackageCode] = @fldPackageCode ORDER BY " & OrderByTerm(strOrderBy)
			Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()

				Using cmdSelect As New SqlCommand(strSQL, cnConnection)
					cmdSelect.CommandTimeout = 30

					cmdSelect.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)

					Using daAdapter As New SqlDataAdapter(cmdSelect)
						daAdapter.Fill(dsDataSet, _
							"Package")
					End Using
				End Using

				cnConnection.Close()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbPackage.Fill: Error retrieving data " & _
			"from table ""Package"": " & exp.Message, exp)
		End Try
	End Sub
	#End Region

	''' <summary>
	''' Uses the caller's connection and does not dispose it. A closed connection is opened by the
	''' adapter for the fill and closed again, while an open one stays open. No transaction is set,
	''' so the connection must not have a pending local transaction.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
		Try
			Dim strSQL As String = "SELECT [fldPackageCode], [fldPackageDescription], " & _
					"[fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
				"FROM [Package]"

			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30


				Using daAdapter As New SqlDataAdapter(cmdSelect)
					daAdapter.Fill(dsDataSet, _
						"Package")
				End Using
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbPackage.Fill: Error retrieving data " & _
			"from table ""Package"": " & exp.Message, exp)
		End Try
	End Sub
	''' <summary>
	''' Sorted whole-table read on the caller's connection. The adapter opens and closes that
	''' connection only if it starts closed, and no transaction is attached.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
		Try
			Dim strSQL As String = "SELECT [fldPackageCode], [fldPackageDescription], " & _
					"[fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
				"FROM [Package] ORDER BY " & OrderByTerm(strOrderBy)
			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30


				Using daAdapter As New SqlDataAdapter(cmdSelect)
					daAdapter.Fill(dsDataSet, _
						"Package")
				End Using
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbPackage.Fill: Error retrieving data " & _
			"from table ""Package"": " & exp.Message, exp)
		End Try
	End Sub
	''' <summary>
	''' Equality filter run on the caller's connection without a transaction. The parameters join
	''' this command's collection, and an empty list returns the whole table.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim aWhereParts As New List(Of String)
			Dim aspWhere As SqlParameter
			Dim strSQL As String = "SELECT [fldPackageCode], [fldPackageDescription], " & _
					"[fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
				"FROM [Package]"

			For Each aspWhere In aspParams
				If Not aspWhere.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & aspWhere.ParameterName)

				aWhereParts.Add("[" & aspWhere.ParameterName.Trim("@"c) & "] = " & _
					aspWhere.ParameterName)
			Next aspWhere

			If aWhereParts.Count > 0 Then _
				strSQL &= " WHERE " & Join(aWhereParts.ToArray, " AND ")

			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30

				cmdSelect.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlDataAdapter(cmdSelect)
					daAdapter.Fill(dsDataSet, _
									"Package")
				End Using
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbPackage.Fill: Error retrieving data " & _
				"from table ""Package"": " & exp.Message, exp)
		End Try
	End Sub
	''' <summary>
	''' Equality filter plus sort on the caller's connection. The WHERE clause is built first and
	''' ORDER BY appended last, and no transaction is attached, so the connection must not be inside
	''' a pending local transaction.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim aWhereParts As New List(Of String)
			Dim aspWhere As SqlParameter
			Dim strSQL As String = "SELECT [fldPackageCode], [fldPackageDescription], " & _
					"[fldPackageButtonSet], [fldPackageActive], [fldPackageTare] " & _
				"FROM [Package]"

			For Each aspWhere In aspParams
				If Not aspWhere.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & aspWhere.ParameterName)

				aWhereParts.Add("[" & aspWhere.ParameterName.Trim("@"c) & "] = " & _
					aspWhere.ParameterName)
			Next aspWhere

			If aWhereParts.Count > 0 Then _
				strSQL &= " WHERE " & Join(aWhereParts.ToArray, " AND ")

			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30

				cmdSelect.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlDataAdapter(cmdSelect)
					daAdapter.Fill(dsDataSet, _
									"Package")
				End Using
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbPackage.Fill: Error retrieving data " & _
				"from table ""Package"": " & exp.Message, exp)
		End Try
	End Sub
	#End Region
	#End Region

End Class
