' Reads rows of the PosSpecials table (SpecialID, SpecialName, SpecialTotal, SpecialEnabled) using
' ADO.NET SqlCommand and SqlDataAdapter objects, through two groups of shared methods. The Get and
' GetRecord methods run on a connection and transaction the caller supplies and return a newly
' built result object, so within SQL Server they see work not yet committed in that transaction.
' The Fill methods open their own connection from modGlobals.Connection.PcsConnectionString and
' add rows to a DataSet the caller owns. Optional filters arrive as SqlParameter objects whose
' names serve as both column name and placeholder, and conditions are joined with AND. Every sort
' string passes through CheckPosSpecialsOrderBy before it is concatenated into SQL, and every
' failure other than a thread abort is rethrown as ApplicationException with the original as
' InnerException.
Option Explicit On
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsDbPosSpecials

#Region "GET Methods"

	' Select statement methods

	''' <summary>
	''' Returns data from the PosSpecials table.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidSpecialID As Guid) As clsDtPosSpecials
		Try

			' The SpecialID filter is fixed in the text, so no condition list is built here. The
			' trailing space lets ORDER BY be appended directly.
			Const strSQLGetStatement As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials] WHERE [SpecialID] = @SpecialID "

			' CheckPosSpecialsOrderBy throws for Nothing or for a string outside its pattern.
			' Because that call is inside this Try, the caller receives it wrapped in a second
			' ApplicationException. For "SpecialName DESC" the command ends "WHERE [SpecialID] =
			' @SpecialID ORDER BY SpecialName DESC".
			Dim strSqlCommand As String = strSQLGetStatement & "ORDER BY " & CheckPosSpecialsOrderBy(strOrderBy)

			' Passing stTransaction enlists the command in the caller's transaction. SqlClient
			' requires that transaction to belong to scConnection, and refuses to execute if the
			' connection has a pending transaction that the command does not carry.
			Using Command As New SqlCommand(strSqlCommand, scConnection, stTransaction)
				' CommandTimeout is in seconds. The value 30 is set explicitly on every command in
				' this class.
				Command.CommandTimeout = 30

				' Parameters
				Command.Parameters.AddWithValue("@SpecialID", guidSpecialID)
				Using Adapter As New SqlDataAdapter(Command)
					Dim dsData As New clsDtPosSpecials
					' Fill receives the result object itself with no source table name, unlike the
					' other methods here, which name "PosSpecials". A Guid with no matching row
					' leaves the result empty and raises no error.
					Adapter.Fill(dsData)
					Return dsData

				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			' ThreadAbortException is rethrown untouched so that an abort is not disguised as an
			' ApplicationException by the general handler below.
			Throw

		Catch ex As Exception
			' Any other failure, such as a rejected sort order, a closed connection or a SQL
			' error, is wrapped with the table name and the original message. The original
			' exception stays reachable through InnerException.
			Throw New ApplicationException("clsDbPosSpecials.GetDataTable: Error retrieving data from table ""PosSpecials"": " & ex.Message, ex)

		End Try
	End Function

	''' <summary>
	''' Returns data from the PosSpecials table.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsPosSpecials
		Try

			' There is no WHERE or ORDER BY, so every row is returned in whatever order the server
			' produces.
			Const strSqlCommand As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"

			Using Command As New SqlCommand(strSqlCommand, scConnection, stTransaction)
				Command.CommandTimeout = 30

				Using Adapter As New SqlDataAdapter(Command)
					Dim dsData As New clsDsPosSpecials
					' Filling under the name "PosSpecials" puts the rows into the dataset table of
					' that name, and the adapter creates the table if the dataset lacks it.
					Adapter.Fill(dsData, "PosSpecials")
					Return dsData

				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecials.GetDataSet: Error retrieving data from table ""PosSpecials"": " & ex.Message, ex)

		End Try
	End Function

	''' <summary>
	''' Returns data from the PosSpecials table.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsPosSpecials
		Try

			Const strSQLGetStatement As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials] "

			' Only a sort string accepted by CheckPosSpecialsOrderBy reaches the SQL text; any
			' other string ends in an exception before the command is built.
			Dim strSqlCommand As String = strSQLGetStatement & "ORDER BY " & CheckPosSpecialsOrderBy(strOrderBy)

			Using Command As New SqlCommand(strSqlCommand, scConnection, stTransaction)
				Command.CommandTimeout = 30

				Using Adapter As New SqlDataAdapter(Command)
					Dim dsData As New clsDsPosSpecials
					Adapter.Fill(dsData, "PosSpecials")
					Return dsData

				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecials.GetDataSet: Error retrieving data from table ""PosSpecials"": " & ex.Message, ex)

		End Try
	End Function

	''' <summary>
	''' Returns data from the PosSpecials table.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSpecials
		Try

			' One condition is collected per parameter. The parameter name without its '@' is used
			' as the column name, so each name has to be a PosSpecials column or the server
			' rejects the query.
			Dim astrWhere As New List(Of String)
			Dim strSqlCommand As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"
			For Each spParameter As SqlParameter In aspParams
				' The '@' is required because the same name is reused verbatim as the placeholder.
				' Without it, the name would be emitted as a bare identifier instead of a
				' parameter reference.
				If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				' Trim removes '@' from both ends of the name. For example, a parameter
				' "@SpecialEnabled" with value True yields "[SpecialEnabled] = @SpecialEnabled".
				astrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
			Next
			' With an empty ParamArray the WHERE clause is left out and all rows come back. Two
			' parameters, @SpecialName and @SpecialEnabled, give "WHERE [SpecialName] =
			' @SpecialName AND [SpecialEnabled] = @SpecialEnabled".
			If astrWhere.Count > 0 Then strSqlCommand &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			Using Command As New SqlCommand(strSqlCommand, scConnection, stTransaction)
				Command.CommandTimeout = 30
				' The caller's own SqlParameter objects are added, so their names and values are
				' exactly what the placeholders built above refer to.
				Command.Parameters.AddRange(aspParams)

				Using Adapter As New SqlDataAdapter(Command)
					Dim dsData As New clsDsPosSpecials
					Adapter.Fill(dsData, "PosSpecials")
					Return dsData

				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecials.GetDataSet: Error retrieving data from table ""PosSpecials"": " & ex.Message, ex)

		End Try
	End Function


	''' <summary>
	''' Returns data from the PosSpecials table.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSpecials
		Try

			Dim astrWhere As New List(Of String)
			Dim strSqlCommand As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"
			For Each spParameter As SqlParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				' This builds the same equality condition as GetDataSet with a ParamArray, one per
				' parameter, all joined with AND.
				astrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
			Next
			If astrWhere.Count > 0 Then strSqlCommand &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			' ORDER BY has to follow WHERE in SQL, so it is appended only after the filter clause
			' is complete.
			strSqlCommand &= " ORDER BY " & CheckPosSpecialsOrderBy(strOrderBy)

			Using Command As New SqlCommand(strSqlCommand, scConnection, stTransaction)
				Command.CommandTimeout = 30
				Command.Parameters.AddRange(aspParams)

				Using Adapter As New SqlDataAdapter(Command)
					Dim dsData As New clsDsPosSpecials
					Adapter.Fill(dsData, "PosSpecials")
					Return dsData

				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecials.GetDataSet: Error retrieving data from table ""PosSpecials"": " & ex.Message, ex)

		End Try
	End Function

	''' <summary>
	''' Returns data from the PosSpecials table.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSpecials
		Try

			Dim astrWhere As New List(Of String)
			Dim strSqlCommand As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"
			For Each spParameter As SqlParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				' Only String values switch to LIKE, so the caller supplies any wildcards. A value
				' of "Lunch%" matches every name beginning with Lunch, while a value without % or
				' _ behaves essentially as an exact match. Guid, numeric and Boolean values still
				' compare with "=".
				If TypeOf spParameter.Value Is String Then
					astrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
				Else
					astrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
				End If
			Next
			' Mixed conditions are joined with AND. For example, "@SpecialName" = "A%" with
			' "@SpecialEnabled" = True gives "[SpecialName] LIKE @SpecialName AND [SpecialEnabled]
			' = @SpecialEnabled".
			If astrWhere.Count > 0 Then strSqlCommand &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			Using Command As New SqlCommand(strSqlCommand, scConnection, stTransaction)
				Command.CommandTimeout = 30
				Command.Parameters.AddRange(aspParams)

				Using Adapter As New SqlDataAdapter(Command)
					Dim dsData As New clsDsPosSpecials
					Adapter.Fill(dsData, "PosSpecials")
					Return dsData

				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecials.GetDataSet: Error retrieving data from table ""PosSpecials"": " & ex.Message, ex)

		End Try
	End Function

	''' <summary>
	''' Returns data from the PosSpecials table.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSpecials
		Try

			Dim astrWhere As New List(Of String)
			Dim strSqlCommand As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"
			For Each spParameter As SqlParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				' This uses the same split between LIKE and "=" as GetDataSetLike, decided from
				' each parameter's Value type at call time.
				If TypeOf spParameter.Value Is String Then
					astrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
				Else
					astrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
				End If
			Next
			If astrWhere.Count > 0 Then strSqlCommand &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			' The checked sort is appended after the LIKE filters, which the SQL order of clauses
			' requires.
			strSqlCommand &= " ORDER BY " & CheckPosSpecialsOrderBy(strOrderBy)

			Using Command As New SqlCommand(strSqlCommand, scConnection, stTransaction)
				Command.CommandTimeout = 30
				Command.Parameters.AddRange(aspParams)

				Using Adapter As New SqlDataAdapter(Command)
					Dim dsData As New clsDsPosSpecials
					Adapter.Fill(dsData, "PosSpecials")
					Return dsData

				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecials.GetDataSet: Error retrieving data from table ""PosSpecials"": " & ex.Message, ex)

		End Try
	End Function

	' Table Fill and GetData Methods by SpecialID
	''' <summary>
	''' Returns data from the PosSpecials table.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidSpecialID As Guid) As clsDsPosSpecials
		Try

			' The query is identical to GetRecord(Guid). The result holds the rows with this
			' SpecialID and stays empty when the Guid is absent.
			Const strSqlCommand As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials] WHERE [SpecialID] = @SpecialID"

			Using Command As New SqlCommand(strSqlCommand, scConnection, stTransaction)
				Command.CommandTimeout = 30

				' Parameters
				Command.Parameters.AddWithValue("@SpecialID", guidSpecialID)

				Using Adapter As New SqlDataAdapter(Command)
					Dim dsData As New clsDsPosSpecials
					' The result is a new dataset each call, so nothing from an earlier call is
					' merged in.
					Adapter.Fill(dsData, "PosSpecials")
					Return dsData

				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecials.GetDataSet: Error retrieving data from table ""PosSpecials"": " & ex.Message, ex)

		End Try
	End Function

	''' <summary>
	''' Returns data from the PosSpecials table.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidSpecialID As Guid) As clsDsPosSpecials
		Try

			' The text and parameter handling match the Guid overload of GetDataSet. Only the
			' method named in the error message differs.
			Const strSqlCommand As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials] WHERE [SpecialID] = @SpecialID"

			Using Command As New SqlCommand(strSqlCommand, scConnection, stTransaction)
				Command.CommandTimeout = 30

				' Parameters
				Command.Parameters.AddWithValue("@SpecialID", guidSpecialID)

				Using Adapter As New SqlDataAdapter(Command)
					Dim dsData As New clsDsPosSpecials
					Adapter.Fill(dsData, "PosSpecials")
					Return dsData

				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecials.GetRecord: Error retrieving data from table ""PosSpecials"": " & ex.Message, ex)

		End Try
	End Function

	''' <summary>
	''' Returns data from the PosSpecials table.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSpecials
		Try

			' This builds the same AND-joined equality filter as GetDataSet with a ParamArray.
			' Nothing limits the result to one row, so a filter that matches several rows returns
			' all of them, and an empty ParamArray returns the whole table.
			Dim astrWhere As New List(Of String)
			Dim strSqlCommand As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"
			For Each spParameter As SqlParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				astrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
			Next
			If astrWhere.Count > 0 Then strSqlCommand &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			Using Command As New SqlCommand(strSqlCommand, scConnection, stTransaction)
				Command.CommandTimeout = 30
				Command.Parameters.AddRange(aspParams)

				Using Adapter As New SqlDataAdapter(Command)
					Dim dsData As New clsDsPosSpecials
					Adapter.Fill(dsData, "PosSpecials")
					Return dsData

				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecials.GetRecord: Error retrieving data from table ""PosSpecials"": " & ex.Message, ex)
		End Try
	End Function


	''' <summary>
	''' Returns data from the PosSpecials table.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSpecials
		Try

			Dim astrWhere As New List(Of String)
			Dim strSqlCommand As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"
			For Each spParameter As SqlParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				' String values use LIKE here too, so a pattern such as "%Combo%" can return many
				' rows despite the method's name.
				If TypeOf spParameter.Value Is String Then
					astrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
				Else
					astrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
				End If
			Next
			If astrWhere.Count > 0 Then strSqlCommand &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			Using Command As New SqlCommand(strSqlCommand, scConnection, stTransaction)
				Command.CommandTimeout = 30
				Command.Parameters.AddRange(aspParams)

				Using Adapter As New SqlDataAdapter(Command)
					Dim dsData As New clsDsPosSpecials
					Adapter.Fill(dsData, "PosSpecials")
					Return dsData

				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecials.GetRecord: Error retrieving data from table ""PosSpecials"": " & ex.Message, ex)
		End Try
	End Function

	' Populate Dataset table PosSpecials.
	''' <summary>
	''' Loads data from the PosSpecials table into the given DataSet.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
		Try

			' This is the same unfiltered SELECT as GetDataSet without parameters. The difference
			' lies in where the rows go and which connection is used.
			Const strSQLGetStatement As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"

			' The method uses its own connection with no transaction. Under the default isolation
			' level, it does not read changes that another connection's open transaction has not
			' committed.
			Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				' The connection is opened explicitly before the adapter runs, so the adapter
				' leaves it open, and the Close below ends it.
				cnConnection.Open()

				Using cmdCommand As New SqlCommand(strSQLGetStatement, cnConnection)
					cmdCommand.CommandTimeout = 30

					Using daAdapter As New SqlDataAdapter(cmdCommand)
						' Rows are added to the caller's DataSet under "PosSpecials". Calling Fill
						' twice on the same DataSet appends the rows again, unless that table has
						' a primary key; in that case rows with matching keys are updated.
						daAdapter.Fill(dsDataSet, "PosSpecials")
					End Using
				End Using

				' Close returns the connection to the pool. If an exception skips this line, the
				' Using block still disposes the connection.
				cnConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecials.Fill: Error retrieving data from table ""PosSpecials"": " & ex.Message, ex)

		End Try
	End Sub

	''' <summary>
	''' Loads data from the PosSpecials table into the given DataSet.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
		Try

			Const strSQLGetStatement As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials] "
			' The sort is validated before the connection opens, so a bad sort string fails
			' without touching the database.
			Dim strSqlCommand As String = strSQLGetStatement & "ORDER BY " & CheckPosSpecialsOrderBy(strOrderBy)

			Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()

				Using cmdCommand As New SqlCommand(strSqlCommand, cnConnection)
					cmdCommand.CommandTimeout = 30

					Using daAdapter As New SqlDataAdapter(cmdCommand)
						daAdapter.Fill(dsDataSet, "PosSpecials")
					End Using
				End Using

				cnConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecials.Fill: Error retrieving data from table ""PosSpecials"": " & ex.Message, ex)

		End Try
	End Sub

	''' <summary>
	''' Loads data from the PosSpecials table into the given DataSet.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
		Try

			' The filter is built exactly as in the transaction-bound GetDataSet overload, but it
			' runs on a fresh connection and fills the caller's DataSet.
			Dim astrWhere As New List(Of String)
			Dim strSqlCommand As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"
			For Each spParameter As SqlParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				astrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
			Next
			' With no parameters this reduces to the unfiltered Fill(DataSet).
			If astrWhere.Count > 0 Then strSqlCommand &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()

				Using cmdCommand As New SqlCommand(strSqlCommand, cnConnection)
					cmdCommand.CommandTimeout = 30
					' The placeholders built above depend on these same parameter objects being
					' attached, so names and values always line up.
					cmdCommand.Parameters.AddRange(aspParams)

					Using daAdapter As New SqlDataAdapter(cmdCommand)
						daAdapter.Fill(dsDataSet, "PosSpecials")
					End Using
				End Using

				cnConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecials.Fill: Error retrieving data from table ""PosSpecials"": " & ex.Message, ex)

		End Try
	End Sub

	''' <summary>
	''' Loads data from the PosSpecials table into the given DataSet.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
		Try

			Dim astrWhere As New List(Of String)
			Dim strSqlCommand As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"
			For Each spParameter As SqlParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				astrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
			Next
			If astrWhere.Count > 0 Then strSqlCommand &= " WHERE " & Join(astrWhere.ToArray, " AND ")
			' The WHERE clause, if any, comes before ORDER BY. The sort string is checked by
			' CheckPosSpecialsOrderBy before it is added.
			strSqlCommand &= " ORDER BY " & CheckPosSpecialsOrderBy(strOrderBy)

			Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()

				Using cmdCommand As New SqlCommand(strSqlCommand, cnConnection)
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddRange(aspParams)

					Using daAdapter As New SqlDataAdapter(cmdCommand)
						daAdapter.Fill(dsDataSet, "PosSpecials")
					End Using
				End Using

				cnConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecials.Fill: Error retrieving data from table ""PosSpecials"": " & ex.Message, ex)

		End Try
	End Sub

	''' <summary>
	''' Loads data from the PosSpecials table into the given DataSet.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
		Try

			Dim astrWhere As New List(Of String)
			Dim strSqlCommand As String = "SELECT [SpecialID], [SpecialName], [SpecialTotal], [SpecialEnabled] FROM [PosSpecials]"
			For Each spParameter As SqlParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				' As in GetDataSetLike, a String value becomes a LIKE pattern and any other value
				' an "=" comparison, into the caller's DataSet.
				If TypeOf spParameter.Value Is String Then
					astrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
				Else
					astrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
				End If
			Next
			If astrWhere.Count > 0 Then strSqlCommand &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()

				Using cmdCommand As New SqlCommand(strSqlCommand, cnConnection)
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddRange(aspParams)

					Using daAdapter As New SqlDataAdapter(cmdCommand)
						daAdapter.Fill(dsDataSet, "PosSpecials")
					End Using
				End Using

				cnConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecials.Fill: Error retrieving data from table ""PosSpecials"": " & ex.Message, ex)

		End Try
	End Sub

	''' <summary>
	''' Accepts only a sort order made of the PosSpecials columns, each optionally followed by ASC or DESC.
	''' </summary>
	Private Shared Function CheckPosSpecialsOrderBy(ByVal strOrderBy As String) As String
		' Each item may carry a "PosSpecials." prefix, and brackets around the table or column
		' name are optional, so "[PosSpecials].[SpecialTotal] desc" is accepted.
		Const strItem As String = "(\[?PosSpecials\]?\.)?\[?(SpecialID|SpecialName|SpecialTotal|SpecialEnabled)\]?(\s+(ASC|DESC))?"
		' The pattern is anchored with ^ and $ and allows only commas and whitespace between
		' items. So "SpecialName, SpecialTotal DESC" passes, while an empty string, "SpecialName;"
		' or "Price" fail. The IgnoreCase option lets "specialname asc" through as well.
		If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*" & strItem & "(\s*,\s*" & strItem & ")*\s*$", RegexOptions.IgnoreCase) Then
			Throw New ApplicationException("Invalid sort order: " & strOrderBy)
		End If
		' The accepted string is returned unchanged, keeping its spacing and case, and is
		' concatenated directly into the SQL text.
		Return strOrderBy
	End Function

#End Region

End Class
