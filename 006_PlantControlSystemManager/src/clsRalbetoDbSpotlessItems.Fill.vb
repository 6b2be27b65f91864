Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSpotlessItems

#Region " Fill Procedures "

	''' <summary>
	''' Fills the supplied pdsDataSet DataSet with values from database table SpotlessItems
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <remarks>dsDataSet is expected to be an instance of dsDbSpotlessItems</remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

		Try
			'	Define the SELECT SQL statement to get records		
			Dim aspColumns As New List(Of String)
			Dim strSQL_d As String = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], " & _
				"[UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], " & _
				"[PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"
			' With no parameters the loop adds nothing, no WHERE clause is written and every row
			' of the table is read.
			For Each aspParam As SqlParameter In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					' This is thrown inside the Try, so the caller receives it wrapped in the
					' outer ApplicationException.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' Trim strips '@' from both ends of the name, so "@Quantity" yields "[Quantity] =
				' @Quantity" while the parameter keeps its own name.
				aspColumns.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next
			If aspColumns.Count > 0 Then
				' Conditions are joined with AND, so each extra parameter narrows the result, e.g.
				' "[Domain] = @Domain AND [ItemCategory] = @ItemCategory".
				strSQL_d += " WHERE " & String.Join(" AND ", aspColumns.ToArray)
			End If

			Using conn_d As New SqlConnection(Connection.RalbetoConnectionString)
				conn_d.Open()

				'	Create the command object and set parameters
				Using cmd_d As New SqlCommand(strSQL_d, conn_d)
					' Fifteen seconds is half the 30-second SqlCommand default. A slower query
					' raises a timeout that reaches the caller wrapped as ApplicationException.
					cmd_d.CommandTimeout = 15
					' An SqlParameter can belong to only one command's collection, and disposing
					' the command does not release it. Passing the same parameter objects to a
					' second call therefore throws, so build new ones for each call.
					cmd_d.Parameters.AddRange(aspParams)

					'	Create the DataAdapter & DataTable
					Using da_d As New SqlDataAdapter(cmd_d)
						'	Fill the DataSet.
						da_d.Fill(dsDataSet, "SpotlessItems")
					End Using
				End Using

				conn_d.Close()

			End Using

		Catch ex_d As System.Threading.ThreadAbortException
			' ThreadAbortException is rethrown unwrapped so an aborting thread is not reported as
			' a data error. Every other failure, including the name and ORDER BY checks, is
			' wrapped, and the message names Fill whichever overload ran.
			Throw
		Catch ex As Exception

			'	Some other kind of error occurred
			Throw New ApplicationException("clsRalbetoDbSpotlessItems.Fill: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Fills the supplied pdsDataset DataSet with values from database table SpotlessItems
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <remarks>dsDataSet is expected to be an instance of dsDbSpotlessItems</remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

		Try
			'	Define the SELECT SQL statement to get records		
			Dim aspColumns As New List(Of String)
			Dim strSQL_d As String = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], " & _
				"[UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], " & _
				"[PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"
			For Each aspParam As SqlParameter In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' The WHERE clause is complete before ORDER BY is appended, because ORDER BY must
				' come last in the statement.
				aspColumns.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next
			If aspColumns.Count > 0 Then
				strSQL_d += " WHERE " & String.Join(" AND ", aspColumns.ToArray)
			End If
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			End If
			' strOrderBy must hold at least one sort expression, e.g. "DeliveryDate DESC,
			' Quantity". It is appended exactly as written.
			strSQL_d += " ORDER BY " & OrderByTerm(strOrderBy)

			Using conn_d As New SqlConnection(Connection.RalbetoConnectionString)
				conn_d.Open()

				'	Create the command object and set parameters
				Using cmd_d As New SqlCommand(strSQL_d, conn_d)
					cmd_d.CommandTimeout = 15
					cmd_d.Parameters.AddRange(aspParams)

					'	Create the DataAdapter & DataTable
					Using da_d As New SqlDataAdapter(cmd_d)
						'	Fill the DataSet.
						da_d.Fill(dsDataSet, "SpotlessItems")
					End Using
				End Using

				conn_d.Close()

			End Using

		Catch ex_d As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception

			'	Some other kind of error occurred
			Throw New ApplicationException("clsRalbetoDbSpotlessItems.Fill: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Fills the supplied pdsDataset DataSet with values from database table SpotlessItems
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <remarks>dsDataSet is expected to be an instance of dsDbSpotlessItems</remarks>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

		Try
			'	Define the SELECT SQL statement to get records		
			Dim aspColumns As New List(Of String)
			Dim strSQL_d As String = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], " & _
				"[UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], " & _
				"[PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"
			For Each aspParam As SqlParameter In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' Only a String value gets LIKE. The caller supplies the % and _ wildcards, so
				' "PUMP%" matches "PUMP-200", while a string without wildcards acts as an equality
				' test.
				If TypeOf aspParam.Value Is String Then
					aspColumns.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					' Numbers, dates, Guids and DBNull are compared with =. Under SQL Server's
					' default ANSI_NULLS setting, a DBNull value here matches no rows, so this
					' cannot select rows whose column is NULL.
					aspColumns.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next
			If aspColumns.Count > 0 Then
				strSQL_d += " WHERE " & String.Join(" AND ", aspColumns.ToArray)
			End If

			Using conn_d As New SqlConnection(Connection.RalbetoConnectionString)
				conn_d.Open()

				'	Create the command object and set parameters
				Using cmd_d As New SqlCommand(strSQL_d, conn_d)
					cmd_d.CommandTimeout = 15
					cmd_d.Parameters.AddRange(aspParams)

					'	Create the DataAdapter & DataTable
					Using da_d As New SqlDataAdapter(cmd_d)
						'	Fill the DataSet.
						da_d.Fill(dsDataSet, "SpotlessItems")
					End Using
				End Using

				conn_d.Close()

			End Using

		Catch ex_d As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception

			'	Some other kind of error occurred
			Throw New ApplicationException("clsRalbetoDbSpotlessItems.Fill: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Fills the supplied pdsDataset DataSet with values from database table SpotlessItems
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <remarks>dsDataSet is expected to be an instance of dsDbSpotlessItems</remarks>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

		Try
			'	Define the SELECT SQL statement to get records		
			Dim aspColumns As New List(Of String)
			Dim strSQL_d As String = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], " & _
				"[UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], " & _
				"[PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"
			For Each aspParam As SqlParameter In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' Same rule as FillLike: String values use LIKE with caller-supplied wildcards,
				' and all other values use =.
				If TypeOf aspParam.Value Is String Then
					aspColumns.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					aspColumns.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next
			If aspColumns.Count > 0 Then
				strSQL_d += " WHERE " & String.Join(" AND ", aspColumns.ToArray)
			End If
			' This is checked only after the WHERE clause is built, but it still runs before any
			' connection is opened.
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			End If
			strSQL_d += " ORDER BY " & OrderByTerm(strOrderBy)

			Using conn_d As New SqlConnection(Connection.RalbetoConnectionString)
				conn_d.Open()

				'	Create the command object and set parameters
				Using cmd_d As New SqlCommand(strSQL_d, conn_d)
					cmd_d.CommandTimeout = 15
					cmd_d.Parameters.AddRange(aspParams)

					'	Create the DataAdapter & DataTable
					Using da_d As New SqlDataAdapter(cmd_d)
						'	Fill the DataSet.
						da_d.Fill(dsDataSet, "SpotlessItems")
					End Using
				End Using

				conn_d.Close()

			End Using

		Catch ex_d As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception

			'	Some other kind of error occurred
			Throw New ApplicationException("clsRalbetoDbSpotlessItems.Fill: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Fills the supplied pdsDataset DataSet with values from database table SpotlessItems
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <remarks>dsDataSet is expected to be an instance of dsDbSpotlessItems</remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal guidSpotlessItemID As Guid)

		Try
			'	Define the SELECT SQL statement to get records		
			Dim strSQL_d As String = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], " & _
				"[UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], " & _
				"[PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems] " & _
				"WHERE [SpotlessItemID] = @SpotlessItemID"

			Using conn_d As New SqlConnection(Connection.RalbetoConnectionString)
				conn_d.Open()

				'	Create the command object and set parameters
				Using cmd_d As New SqlCommand(strSQL_d, conn_d)
					cmd_d.CommandTimeout = 15
					' The Guid is sent as a uniqueidentifier parameter, so the id is never spliced
					' into the SQL text.
					cmd_d.Parameters.AddWithValue("@SpotlessItemID", guidSpotlessItemID)

					'	Create the DataAdapter & DataTable
					Using da_d As New SqlDataAdapter(cmd_d)
						'	Fill the DataSet.
						da_d.Fill(dsDataSet, "SpotlessItems")
					End Using
				End Using

				conn_d.Close()

			End Using

		Catch ex_d As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception

			'	Some other kind of error occurred
			Throw New ApplicationException("clsRalbetoDbSpotlessItems.Fill: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Fills the supplied pdsDataset DataSet with values from database table SpotlessItems
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <remarks>dsDataSet is expected to be an instance of dsDbSpotlessItems</remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, strOrderBy As String, ByVal guidSpotlessItemID As Guid)

		Try
			' The clause is checked before the statement text is built, because strOrderBy is
			' concatenated straight into the string below.
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			End If
			'	Define the SELECT SQL statement to get records		
			Dim strSQL_d As String = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], " & _
				"[UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], " & _
				"[PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems] " & _
				"WHERE [SpotlessItemID] = @SpotlessItemID ORDER BY " & OrderByTerm(strOrderBy)

			Using conn_d As New SqlConnection(Connection.RalbetoConnectionString)
				conn_d.Open()

				'	Create the command object and set parameters
				Using cmd_d As New SqlCommand(strSQL_d, conn_d)
					cmd_d.CommandTimeout = 15
					cmd_d.Parameters.AddWithValue("@SpotlessItemID", guidSpotlessItemID)

					'	Create the DataAdapter & DataTable
					Using da_d As New SqlDataAdapter(cmd_d)
						'	Fill the DataSet.
						da_d.Fill(dsDataSet, "SpotlessItems")
					End Using
				End Using

				conn_d.Close()

			End Using

		Catch ex_d As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception

			'	Some other kind of error occurred
			Throw New ApplicationException("clsRalbetoDbSpotlessItems.Fill: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Fills the supplied dsDataSet DataSet with values from database table SpotlessItems
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <param name="scConnection">SqlConnection to use</param>
	''' <remarks>dsDataSet is expected to be an instance of dsRalbetoDb</remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
		' The caller owns scConnection, and it is not disposed here. If it is closed,
		' SqlDataAdapter.Fill opens it and closes it again afterwards; if it is open, it stays
		' open. If it has a pending local transaction, a command without its Transaction set
		' fails, so use the overload that takes stTransaction.
		Try
			'	Define the select SQL string.
			Dim strSQL_d As String = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], " & _
				"[UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], " & _
				"[PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"

			'	Create the command object and set parameters
			Using cmd_d As New SqlCommand(strSQL_d, scConnection)
				' Unlike the overloads that filter by parameters, this one has no filter and
				' always reads the whole table.
				cmd_d.CommandTimeout = 15

				'	Create the DataAdapter & DataTable
				Using da_d As New SqlDataAdapter(cmd_d)
					'	Fill the DataSet.
					da_d.Fill(dsDataSet, "SpotlessItems")
				End Using
			End Using

		Catch ex_d As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessItems.Fill: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Fills the supplied dsDataSet DataSet with values from database table SpotlessItems
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <param name="scConnection">SqlConnection to use</param>
	''' <remarks>dsDataSet is expected to be an instance of dsRalbetoDb</remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, strOrderBy As String, ByVal scConnection As SqlConnection)
		Try
			' With no WHERE clause, the ORDER BY directly follows the table name, so the whole
			' table is returned sorted.
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			End If
			'	Define the select SQL string.
			Dim strSQL_d As String = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], " & _
				"[UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], " & _
				"[PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems] " & _
				"ORDER BY " & OrderByTerm(strOrderBy)

			'	Create the command object and set parameters
			Using cmd_d As New SqlCommand(strSQL_d, scConnection)
				cmd_d.CommandTimeout = 15

				'	Create the DataAdapter & DataTable
				Using da_d As New SqlDataAdapter(cmd_d)
					'	Fill the DataSet.
					da_d.Fill(dsDataSet, "SpotlessItems")
				End Using
			End Using

		Catch ex_d As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessItems.Fill: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Fills the supplied pdsDataset DataSet with values from database table SpotlessItems
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <remarks>dsDataSet is expected to be an instance of dsDbSpotlessItems</remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		' This is the same filter rules as the parameter overload of Fill, but it runs on the
		' caller's scConnection, which is neither opened nor disposed here.
		Try
			'	Define the SELECT SQL statement to get records		
			Dim aspColumns As New List(Of String)
			Dim strSQL_d As String = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], " & _
				"[UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], " & _
				"[PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"
			For Each aspParam As SqlParameter In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				aspColumns.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next
			If aspColumns.Count > 0 Then
				strSQL_d += " WHERE " & String.Join(" AND ", aspColumns.ToArray)
			End If

			'	Create the command object and set parameters
			Using cmd_d As New SqlCommand(strSQL_d, scConnection)
				cmd_d.CommandTimeout = 15
				' Each call needs fresh SqlParameter objects, because a parameter already held by
				' another command's collection is rejected.
				cmd_d.Parameters.AddRange(aspParams)

				'	Create the DataAdapter & DataTable
				Using da_d As New SqlDataAdapter(cmd_d)
					'	Fill the DataSet.
					da_d.Fill(dsDataSet, "SpotlessItems")
				End Using
			End Using

		Catch ex_d As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception

			'	Some other kind of error occurred
			Throw New ApplicationException("clsRalbetoDbSpotlessItems.Fill: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Fills the supplied pdsDataset DataSet with values from database table SpotlessItems
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <remarks>dsDataSet is expected to be an instance of dsDbSpotlessItems</remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		' The WHERE clause is built first and the ORDER BY is appended after it. Both run on the
		' caller's scConnection.
		Try
			'	Define the SELECT SQL statement to get records		
			Dim aspColumns As New List(Of String)
			Dim strSQL_d As String = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], " & _
				"[UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], " & _
				"[PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"
			For Each aspParam As SqlParameter In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				aspColumns.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next
			If aspColumns.Count > 0 Then
				strSQL_d += " WHERE " & String.Join(" AND ", aspColumns.ToArray)
			End If
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			End If
			strSQL_d += " ORDER BY " & OrderByTerm(strOrderBy)

			'	Create the command object and set parameters
			Using cmd_d As New SqlCommand(strSQL_d, scConnection)
				cmd_d.CommandTimeout = 15
				cmd_d.Parameters.AddRange(aspParams)

				'	Create the DataAdapter & DataTable
				Using da_d As New SqlDataAdapter(cmd_d)
					'	Fill the DataSet.
					da_d.Fill(dsDataSet, "SpotlessItems")
				End Using
			End Using

		Catch ex_d As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception

			'	Some other kind of error occurred
			Throw New ApplicationException("clsRalbetoDbSpotlessItems.Fill: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Fills the supplied pdsDataset DataSet with values from database table SpotlessItems
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <remarks>dsDataSet is expected to be an instance of dsDbSpotlessItems</remarks>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		' String values use LIKE and all other values use =. The query runs on the caller's
		' scConnection.
		Try
			'	Define the SELECT SQL statement to get records		
			Dim aspColumns As New List(Of String)
			Dim strSQL_d As String = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], " & _
				"[UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], " & _
				"[PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"
			For Each aspParam As SqlParameter In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				If TypeOf aspParam.Value Is String Then
					aspColumns.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					aspColumns.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next
			If aspColumns.Count > 0 Then
				strSQL_d += " WHERE " & String.Join(" AND ", aspColumns.ToArray)
			End If

			'	Create the command object and set parameters
			Using cmd_d As New SqlCommand(strSQL_d, scConnection)
				cmd_d.CommandTimeout = 15
				cmd_d.Parameters.AddRange(aspParams)

				'	Create the DataAdapter & DataTable
				Using da_d As New SqlDataAdapter(cmd_d)
					'	Fill the DataSet.
					da_d.Fill(dsDataSet, "SpotlessItems")
				End Using
			End Using

		Catch ex_d As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception

			'	Some other kind of error occurred
			Throw New ApplicationException("clsRalbetoDbSpotlessItems.Fill: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Fills the supplied pdsDataset DataSet with values from database table SpotlessItems
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <remarks>dsDataSet is expected to be an instance of dsDbSpotlessItems</remarks>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		' This combines the LIKE rules of FillLike with the ORDER BY check of FillSort. The query
		' runs on the caller's scConnection.
		Try
			'	Define the SELECT SQL statement to get records		
			Dim aspColumns As New List(Of String)
			Dim strSQL_d As String = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], " & _
				"[UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], " & _
				"[PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"
			For Each aspParam As SqlParameter In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				If TypeOf aspParam.Value Is String Then
					aspColumns.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					aspColumns.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next
			If aspColumns.Count > 0 Then
				strSQL_d += " WHERE " & String.Join(" AND ", aspColumns.ToArray)
			End If
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			End If
			strSQL_d += " ORDER BY " & OrderByTerm(strOrderBy)

			'	Create the command object and set parameters
			Using cmd_d As New SqlCommand(strSQL_d, scConnection)
				cmd_d.CommandTimeout = 15
				cmd_d.Parameters.AddRange(aspParams)

				'	Create the DataAdapter & DataTable
				Using da_d As New SqlDataAdapter(cmd_d)
					'	Fill the DataSet.
					da_d.Fill(dsDataSet, "SpotlessItems")
				End Using
			End Using

		Catch ex_d As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception

			'	Some other kind of error occurred
			Throw New ApplicationException("clsRalbetoDbSpotlessItems.Fill: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Fills the supplied pdsDataset DataSet with values from database table SpotlessItems
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <remarks>dsDataSet is expected to be an instance of dsDbSpotlessItems</remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal guidSpotlessItemID As Guid)

		' Reads by id on the caller's scConnection. It fails if that connection has a pending
		' transaction, because no Transaction is set on the command.
		Try
			'	Define the SELECT SQL statement to get records		
			Dim strSQL_d As String = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], " & _
				"[UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], " & _
				"[PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems] " & _
				"WHERE [SpotlessItemID] = @SpotlessItemID"

			'	Create the command object and set parameters
			Using cmd_d As New SqlCommand(strSQL_d, scConnection)
				cmd_d.CommandTimeout = 15
				cmd_d.Parameters.AddWithValue("@SpotlessItemID", guidSpotlessItemID)

				'	Create the DataAdapter & DataTable
				Using da_d As New SqlDataAdapter(cmd_d)
					'	Fill the DataSet.
					da_d.Fill(dsDataSet, "SpotlessItems")
				End Using
			End Using

		Catch ex_d As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception

			'	Some other kind of error occurred
			Throw New ApplicationException("clsRalbetoDbSpotlessItems.Fill: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Fills the supplied pdsDataset DataSet with values from database table SpotlessItems
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <remarks>dsDataSet is expected to be an instance of dsDbSpotlessItems</remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal guidSpotlessItemID As Guid)

		Try
			' The clause is checked before the statement text is built, because strOrderBy is
			' concatenated straight into the string below.
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			End If
			'	Define the SELECT SQL statement to get records		
			Dim strSQL_d As String = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], " & _
				"[UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], " & _
				"[PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems] " & _
				"WHERE [SpotlessItemID] = @SpotlessItemID ORDER BY " & OrderByTerm(strOrderBy)

			'	Create the command object and set parameters
			Using cmd_d As New SqlCommand(strSQL_d, scConnection)
				cmd_d.CommandTimeout = 15
				cmd_d.Parameters.AddWithValue("@SpotlessItemID", guidSpotlessItemID)

				'	Create the DataAdapter & DataTable
				Using da_d As New SqlDataAdapter(cmd_d)
					'	Fill the DataSet.
					da_d.Fill(dsDataSet, "SpotlessItems")
				End Using
			End Using

		Catch ex_d As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception

			'	Some other kind of error occurred
			Throw New ApplicationException("clsRalbetoDbSpotlessItems.Fill: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Fills the supplied pdsDataset DataSet with values from database table SpotlessItems
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill</param>
	''' <remarks>dsDataSet is expected to be an instance of dsDbSpotlessItems</remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

		' stTransaction must belong to scConnection. The read then runs inside that transaction
		' and sees its uncommitted changes. The whole table is read, with no filter.
		Try
			'	Define the SELECT SQL statement to get records		
			Dim strSQL_d As String = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], " & _
				"[UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], " & _
				"[PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"

			'	Create the command object and set parameters
			Using cmd_d As New SqlCommand(strSQL_d, scConnection, stTransaction)
				' The timeout applies to this read only and does not end or roll back
				' stTransaction. That stays the caller's job, including after the wrapped
				' exception below.
				cmd_d.CommandTimeout = 15

				'	Create the DataAdapter & DataTable
				Using da_d As New SqlDataAdapter(cmd_d)
					'	Fill the DataSet.
					da_d.Fill(dsDataSet, "SpotlessItems")
				End Using
			End Using

		Catch ex_d As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception

			'	Some other kind of error occurred
			Throw New ApplicationException("clsRalbetoDbSpotlessItems.Fill: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)
		End Try

	End Sub

#End Region

End Class
