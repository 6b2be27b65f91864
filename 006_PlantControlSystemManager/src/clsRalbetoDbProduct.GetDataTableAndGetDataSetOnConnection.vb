Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbProduct

#Region "Public Functions"
	''' <summary>
	''' Retrieve data from table "Product" and load a typed Data Table containing all the data.
	''' </summary>
	''' <param name="strOrderBy">ORDER BY clause</param>
	''' <param name="scConnection">SQL connection</param>
	''' <returns>Table of data</returns>
	''' <remarks>Version 2.8.7.21</remarks>

	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
	  ByVal scConnection As SqlConnection) As clsRalbetoDtProduct

		' Refer to the ADO.NET 2.0 Data Access RECIPES by Mahesh Chand, pages 472-473

		Try

			' This SQL string can be easily generated using RGen or your Visual Studio IDE (select *)
			Dim strSql As String = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product] ORDER BY " & OrderByTerm(strOrderBy)

			' Create a new ad hoc SQL command based on the string contained in strSql, with the name scConnection as it's connection (the value of the function parameter)
			Using apdCommand As New SqlCommand(strSql, scConnection)

				' 15 seconds time out on the ad hoc SQL command (select *)
				apdCommand.CommandTimeout = 15

				' Specify the Select due to the fact, that this is a update... database con... process
				Using adpAdapter As New SqlDataAdapter(apdCommand)

					' Create new data table object, used to retrieve the data
					GetDataTableSort = New clsRalbetoDtProduct
					' Load the table
					adpAdapter.Fill(GetDataTableSort)

				End Using
			End Using

		Catch exThreadEx As Threading.ThreadAbortException
			' Do Nothing - This is a normal part of ASP.NET execution
			Throw
		Catch excError As System.Exception
			Throw New ApplicationException("clsRalbetoDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Retrieve data from table "Product" and load a typed Data Table containing all the data.
	''' </summary>
	''' <param name="scConnection">SQL connection</param>
	''' <param name="aspParams">SQL parameters</param>
	''' <returns>Data Table containing the retrieved records</returns>
	''' <remarks>Version 2.8.7.21</remarks>
	Friend Shared Function GetDataTable( _
	  ByVal scConnection As SqlConnection, _
	  ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtProduct

		' Refer to the ADO.NET 2.0 Data Access RECIPES by Mahesh Chand, pages 472-473

		Try

			' This SQL string can be easily generated using RGen or your Visual Studio IDE (select *)
			Dim strSql As String = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"

			' Make sure that the WHERE condition applies
			Dim astrConditions As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				astrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
			Next
			If astrConditions.Count > 0 Then
				strSql &= " WHERE " & Join(astrConditions.ToArray, " AND ")
			End If

			' Create a new ad hoc SQL command based on the string contained in strSql, with the name scConnection as it's connection (the value of the function parameter)
			Using apdCommand As New SqlCommand(strSql, scConnection)

				' 15 seconds time out on the ad hoc SQL command (select *)
				apdCommand.CommandTimeout = 15
				apdCommand.Parameters.AddRange(aspParams)

				' Specify the Select due to the fact, that this is a update, database con. process
				Using adpAdapter As New SqlDataAdapter(apdCommand)

					' Create new data table object, used to retrieve the data
					GetDataTable = New clsRalbetoDtProduct

					' Load the table
					adpAdapter.Fill(GetDataTable)

				End Using
			End Using

		Catch exThreadEx As Threading.ThreadAbortException
			' Do Nothing - This is a normal part of ASP.NET execution
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsRalbetoDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Retrieve data from table "Product" and load a typed Data Table containing all the data.
	''' </summary>
	''' <param name="strOrderBy">ORDER BY clause</param>
	''' <param name="scConnection">SQL connection</param>
	''' <param name="aspParams">SQL parameters</param>
	''' <returns>Table of data</returns>
	''' <remarks>Version 2.8.7.21</remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
	  ByVal scConnection As SqlConnection, _
	  ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtProduct

		' Refer to the ADO.NET 2.0 Data Access RECIPES by Mahesh Chand, pages 472-473

		Try

			' This SQL string can be easily generated using RGen or your Visual Studio IDE (select *)
			Dim strSql As String = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"

			' Make sure that the WHERE condition applies
			Dim astrConditions As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				astrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
			Next
			If astrConditions.Count > 0 Then
				strSql &= " WHERE " & Join(astrConditions.ToArray, " AND ")
			End If

			' Add the ORDER BY clause
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Create a new ad hoc SQL command based on the string contained in strSql, with the name scConnection as it's connection (the value of the function parameter)
			Using apdCommand As New SqlCommand(strSql, scConnection)

				' 15 seconds time out on the ad hoc SQL command (select *)
				apdCommand.CommandTimeout = 15
				apdCommand.Parameters.AddRange(aspParams)

				' Specify the Select due to the fact, that this is a update, database con. process
				Using adpAdapter As New SqlDataAdapter(apdCommand)

					' Create new data table object, used to retrieve the data
					GetDataTableSort = New clsRalbetoDtProduct

					' Load the table
					adpAdapter.Fill(GetDataTableSort)

				End Using
			End Using

		Catch exThreadEx As Threading.ThreadAbortException
			' Do Nothing - This is a normal part of ASP.NET execution
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsRalbetoDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Retrieve data from table "Product" and load a typed Data Table containing all the data.
	''' </summary>
	''' <param name="scConnection">SQL connection</param>
	''' <param name="aspParams">SQL parameters</param>
	''' <returns>Table of data</returns>
	''' <remarks>Version 2.8.7.21</remarks>

	Friend Shared Function GetDataTableLike( _
	  ByVal scConnection As SqlConnection, _
	  ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtProduct

		' Refer to the ADO.NET 2.0 Data Access RECIPES by Mahesh Chand, pages 472-473

		Try

			' This SQL string can be easily generated using RGen or your Visual Studio IDE (select *)
			Dim strSql As String = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"

			' Make sure that the WHERE condition applies
			Dim astrConditions As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf (spParam.Value) Is String Then
					astrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
				Else
					astrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
				End If
			Next
			If astrConditions.Count > 0 Then
				strSql &= " WHERE " & Join(astrConditions.ToArray, " AND ")
			End If

			' Create a new ad hoc SQL command based on the string contained in strSql, with the name scConnection as it's connection (the value of the function parameter)
			Using apdCommand As New SqlCommand(strSql, scConnection)

				' 15 seconds time out on the ad hoc SQL command (select *)
				apdCommand.CommandTimeout = 15
				apdCommand.Parameters.AddRange(aspParams)

				' Specify the Select due to the fact, that this is a update, database con. process
				Using adpAdapter As New SqlDataAdapter(apdCommand)

					' Create new data table object, used to retrieve the data
					GetDataTableLike = New clsRalbetoDtProduct

					' Load the table
					adpAdapter.Fill(GetDataTableLike)

				End Using
			End Using

		Catch exThreadEx As Threading.ThreadAbortException
			' Do Nothing - This is a normal part of ASP.NET execution
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsRalbetoDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Retrieve data from table "Product" and load a typed Data Table containing all the data.
	''' </summary>
	''' <param name="strOrderBy">ORDER BY clause</param>
	''' <param name="scConnection">SQL connection</param>
	''' <param name="aspParams">SQL parameters</param>
	''' <returns>Table of data</returns>
	''' <remarks>Version 2.8.7.21</remarks>

	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
	  ByVal scConnection As SqlConnection, _
	  ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtProduct

		' Refer to the ADO.NET 2.0 Data Access RECIPES by Mahesh Chand, pages 472-473

		Try

			' This SQL string can be easily generated using RGen or your Visual Studio IDE (select *)
			Dim strSql As String = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"

			' Make sure that the WHERE condition applies
			Dim astrConditions As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf (spParam.Value) Is String Then
					astrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
				Else
					astrConditions.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
				End If
			Next
			If astrConditions.Count > 0 Then
				strSql &= " WHERE " & Join(astrConditions.ToArray, " AND ")
			End If

			' Add the ORDER BY clause
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Create a new ad hoc SQL command based on the string contained in strSql, with the name scConnection as it's connection (the value of the function parameter)
			Using apdCommand As New SqlCommand(strSql, scConnection)

				' 15 seconds time out on the ad hoc SQL command (select *)
				apdCommand.CommandTimeout = 15
				apdCommand.Parameters.AddRange(aspParams)

				' Specify the Select due to the fact, that this is a update, database con. process
				Using adpAdapter As New SqlDataAdapter(apdCommand)

					' Create new data table object, used to retrieve the data
					GetDataTableLikeSort = New clsRalbetoDtProduct

					' Load the table
					adpAdapter.Fill(GetDataTableLikeSort)

				End Using
			End Using

		Catch exThreadEx As Threading.ThreadAbortException
			' Do Nothing - This is a normal part of ASP.NET execution
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsRalbetoDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Retrieve data from table "Product" and load a typed Data Table containing all the data.
	''' </summary>
	''' <param name="scConnection">SQL connection</param>
	''' <param name="intProductID">Product ID</param>
	''' <returns>Data Table containing the retrieved records</returns>
	''' <remarks>Version 2.8.7.21</remarks>

	Friend Shared Function GetDataTable( _
	  ByVal scConnection As	SqlConnection, _
	  ByVal intProductID As	Int32) As clsRalbetoDtProduct

		' Refer to the ADO.NET 2.0 Data Access RECIPES by Mahesh Chand, pages 472-473

		Try

			' This SQL string can be easily generated using RGen or your Visual Studio IDE (select *)
			Dim strSql As String = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product] WHERE [ProductID] = @ProductID"

			' Create a new ad hoc SQL command based on the string contained in strSql, with the name scConnection as it's connection (the value of the function parameter)
			Using apdCommand As New SqlCommand(strSql, scConnection)

				' 15 seconds time out on the ad hoc SQL command (select *)
				apdCommand.CommandTimeout = 15

				' Pass the parameter
				apdCommand.Parameters.AddWithValue("@ProductID", intProductID)

				' Specify the Select due to the fact, that this is a update, database con. process
				Using adpAdapter As New SqlDataAdapter(apdCommand)

					' Create new data table object, used to retrieve the data
					GetDataTable = New clsRalbetoDtProduct

					' Load the table
					adpAdapter.Fill(GetDataTable)

				End Using
			End Using

		Catch exThreadEx As Threading.ThreadAbortException
			' Do Nothing - This is a normal part of ASP.NET execution
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsRalbetoDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Retrieve data from table "Product" and load a typed Data Table containing all the data.
	''' </summary>
	''' <param name="strOrderBy">ORDER BY clause</param>
	''' <param name="scConnection">SQL connection</param>
	''' <param name="intProductID">Product ID</param>
	''' <returns>Data Table containing the retrieved records</returns>
	''' <remarks>Version 2.8.7.21</remarks>

	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
	  ByVal scConnection As	SqlConnection, _
	  ByVal intProductID As	Int32) As clsRalbetoDtProduct

		' Refer to the ADO.NET 2.0 Data Access RECIPES by Mahesh Chand, pages 472-473

		Try

			' This SQL string can be easily generated using RGen or your Visual Studio IDE (select *)
			Dim strSql As String = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product] WHERE [ProductID] = @ProductID ORDER BY " & OrderByTerm(strOrderBy)

			' Create a new ad hoc SQL command based on the string contained in strSql, with the name scConnection as it's connection (the value of the function parameter)
			Using apdCommand As New SqlCommand(strSql, scConnection)

				' 15 seconds time out on the ad hoc SQL command (select *)
				apdCommand.CommandTimeout = 15

				' Pass the parameter
				apdCommand.Parameters.AddWithValue("@ProductID", intProductID)

				' Specify the Select due to the fact, that this is a update, database con. process
				Using adpAdapter As New SqlDataAdapter(apdCommand)

					' Create new data table object, used to retrieve the data
					GetDataTableSort = New clsRalbetoDtProduct

					' Load the table
					adpAdapter.Fill(GetDataTableSort)

				End Using
			End Using

		Catch exThreadEx As Threading.ThreadAbortException
			' Do Nothing - This is a normal part of ASP.NET execution
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsRalbetoDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Retrieve data from table "Product" and load a typed Data Set containing all the data.
	''' </summary>
	''' <param name="scConnection">SQL connection</param>
	''' <returns>Data Set containing the retrieved records</returns>
	''' <remarks>Version 2.8.7.21</remarks>

	Friend Shared Function GetDataSet( _
	  ByVal scConnection As	SqlConnection) As clsRalbetoDsProduct

		' Refer to the ADO.NET 2.0 Data Access RECIPES by Mahesh Chand, pages 472-473

		Try

			' This SQL string can be easily generated using RGen or your Visual Studio IDE (select *)
			Dim strSql As String = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"

			' Create a new ad hoc SQL command based on the string contained in strSql, with the name scConnection as it's connection (the value of the function parameter)
			Using apdCommand As New SqlCommand(strSql, scConnection)

				' 15 seconds time out on the ad hoc SQL command (select *)
				apdCommand.CommandTimeout = 15

				' Specify the Select due to the fact, that this is a update, database con. process
				Using adpAdapter As New SqlDataAdapter(apdCommand)

					' Create new data set object, used to retrieve the data
					GetDataSet = New clsRalbetoDsProduct

					' Load the table
					adpAdapter.Fill(GetDataSet, "Product")

				End Using
			End Using

		Catch exThreadEx As Threading.ThreadAbortException
			' Do Nothing - This is a normal part of ASP.NET execution
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsRalbetoDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Retrieve data from table "Product" and load a typed Data Set containing all the data.
	''' </summary>
	''' <param name="strOrderBy">ORDER BY clause</param>
	''' <param name="scConnection">SQL connection</param>
	''' <returns>Data Set containing the retrieved records</returns>
	''' <remarks>Version 2.8.7.21</remarks>

	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
	  ByVal scConnection As	SqlConnection) As clsRalbetoDsProduct

		' Refer to the ADO.NET 2.0 Data Access RECIPES by Mahesh Chand, pages 472-473

		Try

			' This SQL string can be easily generated using RGen or your Visual Studio IDE (select *)
			Dim strSql As String = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product] ORDER BY " & OrderByTerm(strOrderBy)

			' Create a new ad hoc SQL command based on the string contained in strSql, with the name scConnection as it's connection (the value of the function parameter)
			Using apdCommand As New SqlCommand(strSql, scConnection)

				' 15 seconds time out on the ad hoc SQL command (select *)
				apdCommand.CommandTimeout = 15

				' Specify the Select due to the fact, that this is a update, database con. process
				Using adpAdapter As New SqlDataAdapter(apdCommand)

					' Create new data set object, used to retrieve the data
					GetDataSetSort = New clsRalbetoDsProduct

					' Load the table
					adpAdapter.Fill(GetDataSetSort, "Product")

				End Using
			End Using

		Catch exThreadEx As Threading.ThreadAbortException
			' Do Nothing - This is a normal part of ASP.NET execution
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsRalbetoDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & excError.Message, excError)
		End Try
	End Function

#End Region

End Class
