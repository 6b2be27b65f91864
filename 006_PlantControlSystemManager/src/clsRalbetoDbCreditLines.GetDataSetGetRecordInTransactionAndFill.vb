' Reads rows of the CreditLines table into data sets through SqlDataAdapter, in two families. The
' Get functions run on the caller's connection and transaction and return a new
' clsRalbetoDsCreditLines each call. The Fill subs open their own connection and load into a
' DataSet the caller already holds. Filters come from SqlParameter names, each turned into a
' column test and joined with AND; the Like variants use LIKE for string values, and the Sort
' variants pass the caller's sort text through OrderByExpression, which accepts only names from
' astrOrderColumns. Any failure except a thread abort is rethrown as an ApplicationException with
' the original as inner exception.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports PlantControlSystemManager.modGlobals

Partial Friend NotInheritable Class clsRalbetoDbCreditLines

	''' <summary>
	''' Whitelist for OrderByExpression, kept in the same order and spelling as the SELECT list
	''' below; a column added to the queries but not here cannot be sorted on and makes the sort
	''' variants throw.
	''' </summary>
	Private Shared ReadOnly astrOrderColumns() As String = {"CreditLineID", "CreditID", "ProductID", "RequestedQuantity", "RequestedLineTotalExTax", "AcceptedQuantity", "AcceptedLineTotalExTax"}

	''' <summary>
	''' Build an order by expression from table columns, each optionally followed by ASC or DESC.
	''' </summary>
	Private Shared Function OrderByExpression(strOrderBy As String) As String
		' Rebuilds the expression from whitelist names rather than passing caller text through, so
		' only bracketed known columns and the words ASC or DESC can reach the ORDER BY clause.
		Dim lsTerms As New List(Of String)
		' An empty string, or a trailing or doubled comma, yields an empty term that has no parts
		' and so fails the length check, so a sorted call always needs at least one column.
		For Each strTerm As String In strOrderBy.Split(","c)
			' Runs of spaces, tabs or line breaks count as one separator because empty entries are
			' dropped, so "CreditID   DESC" gives two parts.
			Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
			' A term must be a column alone or a column plus one direction; something like
			' "CreditID DESC X" has three parts and is rejected.
			If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
				Throw New ApplicationException("Invalid order by expression: " & strOrderBy)
			End If
			Dim strColumn As String = astrParts(0)
			' Accepts a table-qualified name; the prefix "[CreditLines]." is 14 characters and
			' "CreditLines." is 12, which are the substring offsets used.
			If strColumn.StartsWith("[CreditLines].", StringComparison.OrdinalIgnoreCase) Then
				strColumn = strColumn.Substring(14)
			ElseIf strColumn.StartsWith("CreditLines.", StringComparison.OrdinalIgnoreCase) Then
				strColumn = strColumn.Substring(12)
			End If
			' TrimStart and TrimEnd remove every leading '[' and trailing ']', so "[CreditID]" and
			' "CreditID]" both reduce to "CreditID" before matching.
			strColumn = strColumn.TrimStart("["c).TrimEnd("]"c)
			Dim strMatch As String = Nothing
			' The loop does not stop on a hit; since the whitelist holds no duplicates, at most
			' one name can match.
			For Each strName As String In astrOrderColumns
				If String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase) Then strMatch = strName
			Next
			If strMatch Is Nothing Then
				Throw New ApplicationException("Invalid order by column: " & astrParts(0))
			End If
			' The whitelist spelling is emitted, not the caller's, so "creditid" becomes
			' "[CreditID]".
			Dim strTermText As String = "[" & strMatch & "]"
			If astrParts.Length = 2 Then
				' The direction is matched without regard to case and written in upper case; a
				' term with no direction keeps SQL Server's default ascending order.
				If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
					strTermText &= " " & astrParts(1).ToUpperInvariant()
				Else
					Throw New ApplicationException("Invalid order by direction: " & astrParts(1))
				End If
			End If
			lsTerms.Add(strTermText)
		Next
		' Example: "creditid desc, [CreditLines].[ProductID]" gives terms "[CreditID] DESC" and
		' "[ProductID]", returned as "[CreditID] DESC, [ProductID]".
		Return Join(lsTerms.ToArray(), ", ")
	End Function

	''' <summary>
	''' Get a basic data set of all match records.
	''' </summary>
	Friend Shared Function GetDataSet(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsRalbetoDsCreditLines
		' Both the parameter-name check below and any database error are raised inside this Try,
		' so callers see them wrapped in an ApplicationException.
		Try
			Dim strCmd As String
			Dim lsWhereClause As New List(Of String)
			strCmd = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
			'Add parameters
			For Each spParam As SqlParameter In aspParams
				' The name must start with '@' because the same name serves as both the column to
				' test and the placeholder for the value.
				If Not( spParam.ParameterName.StartsWith("@") ) Then
					Throw New ApplicationException( "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName )
				Else
					' Trim removes '@' from both ends, so "@CreditID" gives "[CreditID] =
					' @CreditID"; the column part is not checked against astrOrderColumns, so a
					' name that is no column fails only when SQL Server runs the query.
					lsWhereClause.Add( "[" & spParam.ParameterName.Trim( "@"c ) & "] = " & spParam.ParameterName )
				End If
			Next
			'Add extra parameters to command
			If lsWhereClause.Count > 0 Then
				' With no parameters no WHERE is added and every row of the table is returned.
				strCmd &= " WHERE " & Join( lsWhereClause.ToArray(), " AND " )
			End If

			' Runs on the caller's connection inside the caller's transaction, so it sees that
			' transaction's uncommitted writes; the connection is neither opened nor disposed
			' here, so its lifetime stays with the caller.
			Using scCommand As New SqlCommand( strCmd, scConnection, stTransaction )

				' Fifteen seconds; a query that runs longer raises a SqlException, which the Catch
				' below wraps.
				scCommand.CommandTimeout = 15
				' These are the same objects that produced the WHERE text, so each placeholder has
				' exactly one value.
				scCommand.Parameters.AddRange( aspParams )

				Using daAdapter As New SqlDataAdapter( scCommand )
					' The result is assigned through the function name; Fill creates the
					' "CreditLines" table in the new set and loads it, and if Fill throws, the
					' Catch rethrows, so a partly filled set is never returned.
					GetDataSet = New clsRalbetoDsCreditLines
					daAdapter.Fill( GetDataSet, "CreditLines" )
				End Using
			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			' A thread abort is rethrown as is, so it is not hidden inside the
			' ApplicationException wrapper below.
			Throw
		Catch ex As Exception
			' The message names the table and keeps the original exception as InnerException for
			' diagnosis.
			Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataSet: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Get a basic data set of all match records.
	''' </summary>
	Friend Overloads Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsRalbetoDsCreditLines
		Try
			Dim strCmd As String
			Dim lsWhereClause As New List(Of String)
			strCmd = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
			'Add parameters
			For Each spParam As SqlParameter In aspParams
				If Not( spParam.ParameterName.StartsWith("@") ) Then
					Throw New ApplicationException( "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName )
				Else
					lsWhereClause.Add( "[" & spParam.ParameterName.Trim( "@"c ) & "] = " & spParam.ParameterName )
				End If
			Next
			'Add extra parameters to command
			If lsWhereClause.Count > 0 Then
				strCmd &= " WHERE " & Join( lsWhereClause.ToArray(), " AND " )
			End If

			' The sort text is validated after the WHERE is built; a bad column or direction
			' throws from OrderByExpression and is wrapped by the Catch below, so no query is
			' sent.
			strCmd &= " ORDER BY " & OrderByExpression(strOrderBy)

			Using scCommand As New SqlCommand( strCmd, scConnection, stTransaction )

				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange( aspParams )

				Using daAdapter As New SqlDataAdapter( scCommand )
					GetDataSetSort = New clsRalbetoDsCreditLines
					daAdapter.Fill( GetDataSetSort, "CreditLines" )
				End Using
			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataSet: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Get a basic data set of all match records.
	''' </summary>
	Friend Overloads Shared Function GetDataSetLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsRalbetoDsCreditLines
		Try
			Dim strCmd As String
			Dim lsWhereClause As New List(Of String)
			strCmd = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
			'Add parameters
			For Each spParam As SqlParameter In aspParams
				If Not( spParam.ParameterName.StartsWith("@") ) Then
					Throw New ApplicationException( "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName )
				Else
					' Only a String value switches to LIKE, so wildcards such as "%" in the value
					' apply; a Nothing or DBNull value is not a String and falls to "=", which
					' under SQL Server's default null handling matches no rows.
					If TypeOf( spParam.Value) Is String Then
						lsWhereClause.Add( "[" & spParam.ParameterName.Trim( "@"c ) & "] LIKE " & spParam.ParameterName )
					Else
						' Numbers, dates and other non-string values keep exact equality even in
						' the Like variants.
						lsWhereClause.Add( "[" & spParam.ParameterName.Trim( "@"c ) & "] = " & spParam.ParameterName )
					End If
				End If
			Next
			'Add extra parameters to command
			If lsWhereClause.Count > 0 Then
				strCmd &= " WHERE " & Join( lsWhereClause.ToArray(), " AND " )
			End If

			Using scCommand As New SqlCommand( strCmd, scConnection, stTransaction )

				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange( aspParams )

				Using daAdapter As New SqlDataAdapter( scCommand )
					GetDataSetLike = New clsRalbetoDsCreditLines
					daAdapter.Fill( GetDataSetLike, "CreditLines" )
				End Using
			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataSet: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Get a basic data set of all match records.
	''' </summary>
	Friend Overloads Shared Function GetDataSetLikeSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsRalbetoDsCreditLines
		Try
			Dim strCmd As String
			Dim lsWhereClause As New List(Of String)
			strCmd = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
			'Add parameters
			For Each spParam As SqlParameter In aspParams
				If Not( spParam.ParameterName.StartsWith("@") ) Then
					Throw New ApplicationException( "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName )
				Else
					' Same LIKE or "=" choice as GetDataSetLike, decided per parameter, so string
					' and non-string filters can be mixed in one call.
					If TypeOf( spParam.Value) Is String Then
						lsWhereClause.Add( "[" & spParam.ParameterName.Trim( "@"c ) & "] LIKE " & spParam.ParameterName )
					Else
						lsWhereClause.Add( "[" & spParam.ParameterName.Trim( "@"c ) & "] = " & spParam.ParameterName )
					End If
				End If
			Next
			'Add extra parameters to command
			If lsWhereClause.Count > 0 Then
				strCmd &= " WHERE " & Join( lsWhereClause.ToArray(), " AND " )
			End If

			' The ORDER BY follows the WHERE, so the text passed as strOrderBy must satisfy
			' OrderByExpression or the whole call fails.
			strCmd &= " ORDER BY " & OrderByExpression(strOrderBy)

			Using scCommand As New SqlCommand( strCmd, scConnection, stTransaction )

				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange( aspParams )

				Using daAdapter As New SqlDataAdapter( scCommand )
					GetDataSetLikeSort = New clsRalbetoDsCreditLines
					daAdapter.Fill( GetDataSetLikeSort, "CreditLines" )
				End Using
			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataSet: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Get a basic data set of all match records.
	''' </summary>
	Friend Shared Function GetDataSet(scConnection As SqlConnection, stTransaction As SqlTransaction, intCreditLineID As Int32) As clsRalbetoDsCreditLines
		Try
			Dim strCmd As String
			' The key lookup uses a fixed statement with one placeholder, so no parameter-name
			' rules apply here.
			strCmd = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines] WHERE [CreditLineID] = @CreditLineID"
			Using scCommand As New SqlCommand( strCmd, scConnection, stTransaction )

				scCommand.CommandTimeout = 15
				' AddWithValue infers the SQL type from the Int32 argument, giving an int
				' parameter.
				scCommand.Parameters.AddWithValue("@CreditLineID", intCreditLineID)

				Using daAdapter As New SqlDataAdapter( scCommand )
					' The set is created even when no row has this key, in which case the
					' "CreditLines" table comes back with zero rows.
					GetDataSet = New clsRalbetoDsCreditLines
					daAdapter.Fill( GetDataSet, "CreditLines" )
				End Using

			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataSet: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Select a single record by primary key.
	''' </summary>
	Friend Overloads Shared Function GetRecord(scConnection As SqlConnection, stTransaction As SqlTransaction, intCreditLineID As Int32) As clsRalbetoDsCreditLines
		Try
			Dim strCmd As String
			' Same statement and parameter as the keyed GetDataSet overload, so the two return the
			' same rows; only the wrapper message differs.
			strCmd = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines] WHERE [CreditLineID] = @CreditLineID"
			Using scCommand As New SqlCommand( strCmd, scConnection, stTransaction )

				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddWithValue("@CreditLineID", intCreditLineID)

				Using daAdapter As New SqlDataAdapter( scCommand )
					GetRecord = New clsRalbetoDsCreditLines
					daAdapter.Fill( GetRecord, "CreditLines" )
				End Using

			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCreditLines.GetRecord: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Get a basic data set of all match records.
	''' </summary>
	Friend Overloads Shared Function GetRecord(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsRalbetoDsCreditLines
		Try
			Dim strCmd As String
			Dim lsWhereClause As New List(Of String)
			strCmd = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
			'Add parameters
			For Each spParam As SqlParameter In aspParams
				If Not( spParam.ParameterName.StartsWith("@") ) Then
					Throw New ApplicationException( "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName )
				Else
					' Same "[column] = @name" rule as GetDataSet, so this overload returns however
					' many rows match, not necessarily one.
					lsWhereClause.Add( "[" & spParam.ParameterName.Trim( "@"c ) & "] = " & spParam.ParameterName )
				End If
			Next
			'Add extra parameters to command
			If lsWhereClause.Count > 0 Then
				strCmd &= " WHERE " & Join( lsWhereClause.ToArray(), " AND " )
			End If

			Using scCommand As New SqlCommand( strCmd, scConnection, stTransaction )

				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange( aspParams )

				Using daAdapter As New SqlDataAdapter( scCommand )
					GetRecord = New clsRalbetoDsCreditLines
					' As with the other Get functions, the caller's open connection and
					' transaction are used, and a new set is returned each call.
					daAdapter.Fill( GetRecord, "CreditLines" )
				End Using
			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCreditLines.GetRecord: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Get a basic data set of all match records.
	''' </summary>
	Friend Shared Function GetRecordLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsRalbetoDsCreditLines
		Try
			Dim strCmd As String
			Dim lsWhereClause As New List(Of String)
			strCmd = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
			'Add parameters
			For Each spParam As SqlParameter In aspParams
				If Not( spParam.ParameterName.StartsWith("@") ) Then
					Throw New ApplicationException( "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName )
				Else
					' As in GetDataSetLike, string values use LIKE and all other values use
					' equality.
					If TypeOf( spParam.Value) Is String Then
						lsWhereClause.Add( "[" & spParam.ParameterName.Trim( "@"c ) & "] LIKE " & spParam.ParameterName )
					Else
						lsWhereClause.Add( "[" & spParam.ParameterName.Trim( "@"c ) & "] = " & spParam.ParameterName )
					End If
				End If
			Next
			'Add extra parameters to command
			If lsWhereClause.Count > 0 Then
				strCmd &= " WHERE " & Join( lsWhereClause.ToArray(), " AND " )
			End If

			Using scCommand As New SqlCommand( strCmd, scConnection, stTransaction )

				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange( aspParams )

				Using daAdapter As New SqlDataAdapter( scCommand )
					GetRecordLike = New clsRalbetoDsCreditLines
					' The returned set holds every row that matches all the conditions; it can be
					' empty or hold several rows.
					daAdapter.Fill( GetRecordLike, "CreditLines" )
				End Using
			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCreditLines.GetRecord: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
		End Try
	End Function

#Region "Autogenerated code: Do not modify"
	''' <summary>
	''' Pre-fill an existing data set with basic match table data.
	''' </summary>
	Friend Shared Sub Fill(dsDataSet As DataSet)
		' Opens and closes its own connection from Connection.RalbetoConnectionString, so it never
		' joins a caller's transaction.
		Try
			Dim strCmd As String
			strCmd = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand( strCmd, scConnection )

					scCommand.CommandTimeout = 15

					Using daAdapter As New SqlDataAdapter( scCommand )
						' Loads into the caller's existing set; the "CreditLines" table is created
						' if absent, otherwise rows are appended, and if that table has a primary
						' key, rows with a matching key are refreshed instead of duplicated.
						daAdapter.Fill( dsDataSet, "CreditLines" )
					End Using
				End Using

				' The Using block would also close the connection if an exception skips this line.
				scConnection.Close()
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCreditLines.Fill: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Pre-fill an existing data set with records, sorted by an order by expression.
	''' </summary>
	Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String)
		Try
			Dim strCmd As String
			' The sort is validated while the text is built, before any connection is opened, so a
			' bad expression fails without a round trip.
			strCmd = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines] ORDER BY " & OrderByExpression(strOrderBy)

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand( strCmd, scConnection )

					scCommand.CommandTimeout = 15

					Using daAdapter As New SqlDataAdapter( scCommand )
						daAdapter.Fill( dsDataSet, "CreditLines" )
					End Using
				End Using

				scConnection.Close()
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Sort and data errors alike are wrapped with the table name and keep the original as
			' inner exception.
			Throw New ApplicationException("clsRalbetoDbCreditLines.Fill: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Pre-fill with a safe parameterized query.
	''' </summary>
	Friend Shared Sub Fill(dsDataSet As DataSet, ParamArray aspParams() As SqlParameter)
		Try
			Dim strCmd As String
			Dim lsWhereClause As New List(Of String)
			strCmd = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
			'Add parameters
			For Each spParam As SqlParameter In aspParams
				If Not( spParam.ParameterName.StartsWith("@") ) Then
					Throw New ApplicationException( "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName )
				Else
					' Same naming rule as GetDataSet: each parameter name minus its '@' is the
					' column compared for equality.
					lsWhereClause.Add( "[" & spParam.ParameterName.Trim( "@"c ) & "] = " & spParam.ParameterName )
				End If
			Next
			'Add extra parameters to command
			If lsWhereClause.Count > 0 Then
				strCmd &= " WHERE " & Join( lsWhereClause.ToArray(), " AND " )
			End If

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand( strCmd, scConnection )

					scCommand.CommandTimeout = 15
					' The parameters run on a fresh connection with no transaction, so rows
					' written but not yet committed by another open transaction are not part of
					' this command's work.
					scCommand.Parameters.AddRange( aspParams )

					Using daAdapter As New SqlDataAdapter( scCommand )
						daAdapter.Fill( dsDataSet, "CreditLines" )
					End Using

				End Using

				scConnection.Close()
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCreditLines.Fill: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Pre-fill an existing data set with a safe parameterized query and sort using an order by expression.
	''' </summary>
	Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, ParamArray aspParams() As SqlParameter)
		Try
			Dim strCmd As String
			Dim lsWhereClause As New List(Of String)
			strCmd = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
			'Add parameters
			For Each spParam As SqlParameter In aspParams
				If Not( spParam.ParameterName.StartsWith("@") ) Then
					Throw New ApplicationException( "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName )
				Else
					lsWhereClause.Add( "[" & spParam.ParameterName.Trim( "@"c ) & "] = " & spParam.ParameterName )
				End If
			Next
			'Add extra parameters to command
			If lsWhereClause.Count > 0 Then
				strCmd &= " WHERE " & Join( lsWhereClause.ToArray(), " AND " )
			End If

			strCmd &= " ORDER BY " & OrderByExpression(strOrderBy)

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand( strCmd, scConnection )

					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddRange( aspParams )

					Using daAdapter As New SqlDataAdapter( scCommand )
						daAdapter.Fill( dsDataSet, "CreditLines" )
					End Using

				End Using

				scConnection.Close()
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCreditLines.Fill: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Pre-fill with a safe parameterized query.
	''' </summary>
	Friend Shared Sub FillLike(dsDataSet As DataSet, ParamArray aspParams() As SqlParameter)
		Try
			Dim strCmd As String
			Dim lsWhereClause As New List(Of String)
			strCmd = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
			'Add parameters
			For Each spParam As SqlParameter In aspParams
				If Not( spParam.ParameterName.StartsWith("@") ) Then
					Throw New ApplicationException( "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName )
				Else
					' Per parameter, a String value gives LIKE and any other value gives "=", as
					' in GetDataSetLike.
					If TypeOf( spParam.Value) Is String Then
						lsWhereClause.Add( "[" & spParam.ParameterName.Trim( "@"c ) & "] LIKE " & spParam.ParameterName )
					Else
						lsWhereClause.Add( "[" & spParam.ParameterName.Trim( "@"c ) & "] = " & spParam.ParameterName )
					End If
				End If
			Next
			'Add extra parameters to command
			If lsWhereClause.Count > 0 Then
				strCmd &= " WHERE " & Join( lsWhereClause.ToArray(), " AND " )
			End If

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand( strCmd, scConnection )

					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddRange( aspParams )

					Using daAdapter As New SqlDataAdapter( scCommand )
						' Rows go into the caller's set under the same "CreditLines" table name as
						' every other method here, so repeated calls accumulate into one table.
						daAdapter.Fill( dsDataSet, "CreditLines" )
					End Using

				End Using

				scConnection.Close()
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCreditLines.Fill: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Pre-fill an existing data set with a safe parameterized query and sort using an order by expression.
	''' </summary>
	Friend Shared Sub FillLikeSort(dsDataSet As DataSet, strOrderBy As String, ParamArray aspParams() As SqlParameter)
		Try
			Dim strCmd As String
			Dim lsWhereClause As New List(Of String)
			strCmd = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
			'Add parameters
			For Each spParam As SqlParameter In aspParams
				If Not( spParam.ParameterName.StartsWith("@") ) Then
					Throw New ApplicationException( "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName )
				Else
					If TypeOf( spParam.Value) Is String Then
						lsWhereClause.Add( "[" & spParam.ParameterName.Trim( "@"c ) & "] LIKE " & spParam.ParameterName )
					Else
						lsWhereClause.Add( "[" & spParam.ParameterName.Trim( "@"c ) & "] = " & spParam.ParameterName )
					End If
				End If
			Next
			'Add extra parameters to command
			If lsWhereClause.Count > 0 Then
				strCmd &= " WHERE " & Join( lsWhereClause.ToArray(), " AND " )
			End If

			' The validated ORDER BY is appended after the LIKE/equality WHERE, before any
			' connection is opened.
			strCmd &= " ORDER BY " & OrderByExpression(strOrderBy)

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand( strCmd, scConnection )

					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddRange( aspParams )

					Using daAdapter As New SqlDataAdapter( scCommand )
						' Row order in the DataTable follows the ORDER BY only for newly added
						' rows; rows refreshed in place by primary key keep their existing
						' position.
						daAdapter.Fill( dsDataSet, "CreditLines" )
					End Using

				End Using

				scConnection.Close()
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCreditLines.Fill: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Pre-fill an existing data set with records matching a primary key.
	''' </summary>
	Friend Shared Sub Fill(dsDataSet As DataSet, intCreditLineID As Int32)
		Try
			Dim strCmd As String
			' Keyed variant: a fixed single-placeholder statement, loaded into the caller's set on
			' a private connection.
			strCmd = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines] WHERE [CreditLineID] = @CreditLineID"

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand( strCmd, scConnection )

					scCommand.CommandTimeout = 15
					' The value is passed as an int parameter, never concatenated into the SQL
					' text.
					scCommand.Parameters.AddWithValue("@CreditLineID", intCreditLineID)

					Using daAdapter As New SqlDataAdapter( scCommand )
						' A key with no row adds nothing, and if the table did not exist Fill
						' still creates it from the result schema.
						daAdapter.Fill( dsDataSet, "CreditLines" )
					End Using
				End Using

				scConnection.Close()
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCreditLines.Fill: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
		End Try
	End Sub

#End Region

End Class
