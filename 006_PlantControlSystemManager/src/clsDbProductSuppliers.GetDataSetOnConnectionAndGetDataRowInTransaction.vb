Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsDbProductSuppliers

#Region "  Get a Dataset"

	' This function will return a dataset for the required records.
	' The records will be retrieved on the basis of the parameters that are passed in
	' For the SqlParameter objects, they should have their ParameterName
	' property set to a value that matches a column in the table.  Set their value
	' property to the value of the column to search for.
	' The Where clause generated will be a series of ANDs.
	' This function is most useful to retrieve records on the basis of certain
	' non-unique values.  For example, datasets of customers in the same region,
	' or orders for the same customer could be retrieved with this function.
	' NOTES: If no records are found, an empty dataset is returned.
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDsProductSuppliers

		Try

			' The SqlParameter objects passed in are added to this command's Parameters
			' collection. A SqlParameter can belong to only one collection at a time, so callers
			' should build new parameter objects for each call rather than reuse them.
			Dim astrWhere As New List(Of String)
			Dim strSelect As String
			strSelect = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"

      ' Build the Where clause
      For Each spParam As SqlParameter In aspParams
        ' The '@' is required because one name serves two purposes: it is the placeholder in the
        ' SQL text, and without the '@' it is the column name. A name without it would not be a
        ' placeholder, so the call stops here before any SQL is sent.
        If Not spParam.ParameterName.StartsWith("@") Then _
            Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & _
            spParam.ParameterName)
        ' Trim strips '@' from both ends of the name, so "@fldProductCode" becomes
        ' "[fldProductCode] = @fldProductCode". Each parameter name must therefore match a column
        ' of ProductSuppliers, or SQL Server reports an invalid column name.
        astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
            "] = " & spParam.ParameterName)
      Next
      ' With no parameters there is no WHERE, and every row of the table is returned. Two
      ' parameters give "WHERE [fldProductCode] = @fldProductCode AND [fldSupplierCode] =
      ' @fldSupplierCode".
      If astrWhere.Count > 0 Then strSelect &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			' Setup the command
      Using scCommand As New SqlCommand(strSelect, scConnection)

        ' The timeout is in seconds. A query that runs longer raises a SqlException, which the
        ' catch below wraps.
        scCommand.CommandTimeout = 30

        ' Add the where parameters
        scCommand.Parameters.AddRange(aspParams)

        ' Make a new dataadapter
        Using sdaAdapter As New SqlDataAdapter(scCommand)

          ' Make a new strongly typed dataset
          Dim dsDataset As New clsDsProductSuppliers
          ' Fill opens the connection if it is closed and closes it again afterwards; an already
          ' open connection is left open. Rows go into the dataset's table named
          ' "ProductSuppliers". If the typed dataset had no table of that name, Fill would add a
          ' new untyped one instead.
          sdaAdapter.Fill(dsDataset, "ProductSuppliers")

          ' Return the strongly typed table.
          GetDataSet = dsDataset

        End Using ' sdaAdapter
      End Using ' scCommand

		Catch exp As System.Threading.ThreadAbortException
			' ThreadAbortException is rethrown unchanged so it is not wrapped. Every other
			' failure, including a timeout or a bad column name, reaches callers as an
			' ApplicationException with the original kept as InnerException.
			Throw
		Catch exp As Exception

			' Hide the exception and instead throw an application exception
			Throw New ApplicationException( _
			"clsDbProductSuppliers.GetDataSet: Error retrieving data from table ""ProductSuppliers"": " & _
			exp.Message, exp)

		End Try
	End Function

	''' <summary>
	''' Same filter as GetDataSet with an ORDER BY added. strOrderBy is inserted into the SQL text
	''' unchanged, so it must be a valid ORDER BY list for this table, for example
	''' "[ProductSuppliersOrder], [fldSupplierCode] DESC".
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDsProductSuppliers

		Try

			Dim astrWhere As New List(Of String)
			Dim strSelect As String
			strSelect = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"
			' Build the Where clause
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then _
            Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & _
            spParam.ParameterName)
        astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
            "] = " & spParam.ParameterName)
      Next
      If astrWhere.Count > 0 Then strSelect &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			' ORDER BY must follow the WHERE clause, so it is appended only once the filter is
			' complete.
			strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Setup the command
      Using scCommand As New SqlCommand(strSelect, scConnection)

        scCommand.CommandTimeout = 30

        ' Add the where parameters
        scCommand.Parameters.AddRange(aspParams)

        ' Make a new dataadapter
        Using sdaAdapter As New SqlDataAdapter(scCommand)

          ' Make a new strongly typed dataset
          Dim dsDataset As New clsDsProductSuppliers
          sdaAdapter.Fill(dsDataset, "ProductSuppliers")

          ' Return the strongly typed table.
          GetDataSetSort = dsDataset

        End Using ' sdaAdapter
      End Using ' scCommand
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception

			' Hide the exception and instead throw an application exception
			Throw New ApplicationException( _
			"clsDbProductSuppliers.GetDataSet: Error retrieving data from table ""ProductSuppliers"": " & _
			exp.Message, exp)

		End Try
	End Function

	''' <summary>
	''' Like GetDataSet, but string values are matched with LIKE. Callers supply the wildcards
	''' themselves: a value of "AB%" finds codes starting with AB, while "AB" without a wildcard
	''' finds only AB.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDsProductSuppliers

		Try

			Dim astrWhere As New List(Of String)
			Dim strSelect As String
			strSelect = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"
			' Build the Where clause
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then _
            Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & _
            spParam.ParameterName)
        ' Use LIKE for string fields
        If TypeOf spParam.Value Is String Then
          ' The test is on the runtime type of Value, not on the column type or SqlDbType. A
          ' string value compared against a numeric column therefore still gets LIKE.
          astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
              "] LIKE " & spParam.ParameterName)
        Else ' Use = for all other field types.
          ' DBNull.Value also takes this branch. Under SQL Server's default ANSI_NULLS setting, "=
          ' NULL" matches no rows.
          astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
              "] = " & spParam.ParameterName)
        End If
      Next
      If astrWhere.Count > 0 Then strSelect &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			' Setup the command
      Using scCommand As New SqlCommand(strSelect, scConnection)

        scCommand.CommandTimeout = 30

        ' Add the where parameters
        scCommand.Parameters.AddRange(aspParams)

        ' Make a new dataadapter
        Using sdaAdapter As New SqlDataAdapter(scCommand)

          ' Make a new strongly typed dataset
          Dim dsDataset As New clsDsProductSuppliers
          sdaAdapter.Fill(dsDataset, "ProductSuppliers")

          ' Return the strongly typed table.
          GetDataSetLike = dsDataset

        End Using ' sdaAdapter
      End Using ' scCommand
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception

			' Hide the exception and instead throw an application exception
			Throw New ApplicationException( _
			"clsDbProductSuppliers.GetDataSet: Error retrieving data from table ""ProductSuppliers"": " & _
			exp.Message, exp)

		End Try
	End Function

	''' <summary>
	''' Combines the LIKE filter of GetDataSetLike with the caller's ORDER BY text, which is
	''' inserted unchanged.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDsProductSuppliers

		Try

			Dim astrWhere As New List(Of String)
			Dim strSelect As String
			strSelect = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"
			' Build the Where clause
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then _
            Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & _
            spParam.ParameterName)
        ' Use LIKE for string fields
        If TypeOf spParam.Value Is String Then
          astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
              "] LIKE " & spParam.ParameterName)
        Else ' Use = for all other field types.
          astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
              "] = " & spParam.ParameterName)
        End If
      Next
      If astrWhere.Count > 0 Then strSelect &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

      ' Setup the command
      Using scCommand As New SqlCommand(strSelect, scConnection)

        scCommand.CommandTimeout = 30

        ' Add the where parameters
        scCommand.Parameters.AddRange(aspParams)

        ' Make a new dataadapter
        Using sdaAdapter As New SqlDataAdapter(scCommand)

          ' Make a new strongly typed dataset
          Dim dsDataset As New clsDsProductSuppliers
          sdaAdapter.Fill(dsDataset, "ProductSuppliers")

          ' Return the strongly typed table.
          GetDataSetLikeSort = dsDataset

        End Using ' sdaAdapter
      End Using ' scCommand
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception

			' Hide the exception and instead throw an application exception
			Throw New ApplicationException( _
			"clsDbProductSuppliers.GetDataSet: Error retrieving data from table ""ProductSuppliers"": " & _
			exp.Message, exp)

		End Try
	End Function

	''' <summary>
	''' Looks up rows by ProductSuppliersID. The result is an empty dataset when no row has that id.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
	 	ByVal guidProductSuppliersID As Guid) As clsDsProductSuppliers

		Try

			Dim strSelect As String
			strSelect = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]" _
			  & " WHERE [ProductSuppliersID] = @ProductSuppliersID"

      ' Setup the command
      Using scCommand As New SqlCommand(strSelect, scConnection)

        scCommand.CommandTimeout = 30
        ' AddWithValue infers the UniqueIdentifier SQL type from the Guid value.
        scCommand.Parameters.AddWithValue("@ProductSuppliersID", guidProductSuppliersID)

        ' Make a new dataadapter
        Using sdaAdapter As New SqlDataAdapter(scCommand)

          ' Make a new strongly typed dataset
          Dim dsDataset As New clsDsProductSuppliers
          sdaAdapter.Fill(dsDataset, "ProductSuppliers")

          ' Return the strongly typed table.
          GetDataSet = dsDataset

        End Using ' sdaAdapter
      End Using ' scCommand
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception

			' Hide the exception and instead throw an application exception
			Throw New ApplicationException( _
			"clsDbProductSuppliers.GetDataSet: Error retrieving data from table ""ProductSuppliers"": " & _
			exp.Message, exp)

		End Try
	End Function

	''' <summary>
	''' Same lookup by id as the overload above, with strOrderBy appended after the WHERE clause.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
	 	ByVal guidProductSuppliersID As Guid) As clsDsProductSuppliers

		Try

			Dim strSelect As String
			strSelect = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]" _
			  & " WHERE [ProductSuppliersID] = @ProductSuppliersID"
			strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

      ' Setup the command
      Using scCommand As New SqlCommand(strSelect, scConnection)

        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddWithValue("@ProductSuppliersID", guidProductSuppliersID)

        ' Make a new dataadapter
        Using sdaAdapter As New SqlDataAdapter(scCommand)

          ' Make a new strongly typed dataset
          Dim dsDataset As New clsDsProductSuppliers
          sdaAdapter.Fill(dsDataset, "ProductSuppliers")

          ' Return the strongly typed table.
          GetDataSetSort = dsDataset

        End Using ' sdaAdapter
      End Using ' scCommand
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception

			' Hide the exception and instead throw an application exception
			Throw New ApplicationException( _
			"clsDbProductSuppliers.GetDataSet: Error retrieving data from table ""ProductSuppliers"": " & _
			exp.Message, exp)

		End Try
	End Function

#End Region

#Region "  Get a Record"

	' This function will return a dataset for the required record.
	' The records will be retrieved on the basis of the parameters that are passed in
	' For the SqlParameter objects, they should have their ParameterName
	' property set to a value that matches a column in the table.  Set their value
	' property to the value of the column to search for.
	' The Where clause generated will be a series of ANDs.
	' When it is useful to search for records based on a non-key value, then
	' call this function to retrieve the records found.
	' NOTES: If no record is found, an empty dataset is returned.
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
	 	ByVal guidProductSuppliersID As Guid) As clsDsProductSuppliers

		' Runs the same query as GetDataSet with a Guid; only the error message text differs.
		Try

			Dim strSelect As String
			strSelect = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]" _
			  & " WHERE [ProductSuppliersID] = @ProductSuppliersID"

      ' Setup the command
      Using scCommand As New SqlCommand(strSelect, scConnection)

        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddWithValue("@ProductSuppliersID", guidProductSuppliersID)

        ' Make a new dataadapter
        Using sdaAdapter As New SqlDataAdapter(scCommand)

          ' Make a new strongly typed dataset
          Dim dsDataset As New clsDsProductSuppliers
          sdaAdapter.Fill(dsDataset, "ProductSuppliers")

          ' Return the strongly typed table.
          GetRecord = dsDataset

        End Using
      End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception

			' Hide the exception and instead throw an application exception
			Throw New ApplicationException( _
			"clsDbProductSuppliers.GetRecord: Error retrieving data from table ""ProductSuppliers"": " & _
			exp.Message, exp)

		End Try
	End Function

	''' <summary>
	''' Equality filter, the same SQL as the ParamArray GetDataSet. Every matching row is returned,
	''' not just one.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDsProductSuppliers

		Try

			Dim astrWhere As New List(Of String)
			Dim strSelect As String
			strSelect = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"

      ' Build the Where clause
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then _
            Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & _
            spParam.ParameterName)
        astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
            "] = " & spParam.ParameterName)
      Next
      If astrWhere.Count > 0 Then strSelect &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			' Setup the command
      Using scCommand As New SqlCommand(strSelect, scConnection)

        scCommand.CommandTimeout = 30

        ' Add the where parameters
        scCommand.Parameters.AddRange(aspParams)

        ' Make a new dataadapter
        Using sdaAdapter As New SqlDataAdapter(scCommand)

          ' Make a new strongly typed dataset
          Dim dsDataset As New clsDsProductSuppliers
          sdaAdapter.Fill(dsDataset, "ProductSuppliers")

          ' Return the strongly typed table.
          GetRecord = dsDataset

        End Using ' sdaAdapter
      End Using ' scCommand
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception

			' Hide the exception and instead throw an application exception
			Throw New ApplicationException( _
			"clsDbProductSuppliers.GetRecord: Error retrieving data from table ""ProductSuppliers"": " & _
			exp.Message, exp)

		End Try
	End Function

	''' <summary>
	''' LIKE variant of GetRecord. Several rows can match a pattern, and all of them are returned.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDsProductSuppliers

		Try

      Dim astrWhere As New List(Of String)
			Dim strSelect As String
			strSelect = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"

      ' Build the Where clause
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then _
            Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & _
            spParam.ParameterName)
        ' Use LIKE for string fields
        If TypeOf spParam.Value Is String Then
          astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
              "] LIKE " & spParam.ParameterName)
        Else ' Use = for all other field types.
          astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
              "] = " & spParam.ParameterName)
        End If
      Next
      If astrWhere.Count > 0 Then strSelect &= " WHERE " & Join(astrWhere.ToArray, " AND ")

      ' Setup the command
      Using scCommand As New SqlCommand(strSelect, scConnection)

        scCommand.CommandTimeout = 30

        ' Add the where parameters
        scCommand.Parameters.AddRange(aspParams)

        ' Make a new dataadapter
        Using sdaAdapter As New SqlDataAdapter(scCommand)

          ' Make a new strongly typed dataset
          Dim dsDataset As New clsDsProductSuppliers
          sdaAdapter.Fill(dsDataset, "ProductSuppliers")

          ' Return the strongly typed table.
          GetRecordLike = dsDataset

        End Using ' sdaAdapter
      End Using ' scCommand
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception

			' Hide the exception and instead throw an application exception
			Throw New ApplicationException( _
			"clsDbProductSuppliers.GetRecord: Error retrieving data from table ""ProductSuppliers"": " & _
			exp.Message, exp)

		End Try
	End Function

#End Region

#Region "  Get a Datarow"

	' This function will return a single clsDbProductSuppliers.clsDrProductSuppliers
	' from the ProductSuppliers table.  The columns returned will depend on
	' which columns are mentioned in the select statement.
	' The records will be retrieved on the basis of the parameters that are passed in
	' For the SqlParameter objects, they should have their ParameterName
	' property set to a value that matches a column in the table.  Set their value
	' property to the value of the column to search for.
	' The Where clause generated will be a series of ANDs.
	' This function is most useful to retrieve records on the basis of a key value.
	' The primary reason to return the record as a datarow is that handling the
	' datarow is a little more straightforward than traversing a dataset.
	' Note that no ORDER BY clause can be passed with this type of function, and
	' this kind of function therefore cannot be customised at runtime to have
	' a user defined Sort Order.
	' NOTES: If no record is found, then Nothing is returned.
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbProductSuppliers.clsDrProductSuppliers

		' Set first so that Nothing is returned when no row is found.
		GetDataRow = Nothing

		Try

      ' stTransaction may be Nothing when no transaction is open. When the connection has a
      ' pending local transaction, SqlClient requires the command to be enlisted in it, so the
      ' caller must pass that transaction here.
      Dim strSelect As String
      ' With no WHERE and no ORDER BY, the row returned is whichever row the server sends first,
      ' so the same call can return a different row next time.
      strSelect = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"

      ' Setup the command
      Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)

        scCommand.CommandTimeout = 30

        ' Make a new dataadapter
        Using sdaAdapter As New SqlDataAdapter(scCommand)

          ' Make a new strongly typed datatable
          Using dtDatatable As New clsDbProductSuppliers.clsDtProductSuppliers

            ' Fill the datatable
            sdaAdapter.Fill(dtDatatable)

            ' Return the first row.
            If dtDatatable.Rows.Count > 0 Then GetDataRow = dtDatatable.Rows(0)

          End Using ' dtDatatable
        End Using ' sdaAdapter
      End Using ' scCommand
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception

			' Hide the exception and instead throw an application exception
			Throw New ApplicationException( _
			"clsDbProductSuppliers.GetDataRow: Error retrieving data from table ""ProductSuppliers"": " & _
			exp.Message, exp)

		End Try
	End Function

	''' <summary>
	''' When several rows match, only the first one the server sends is returned, and without an
	''' ORDER BY which row that is is not fixed.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDbProductSuppliers.clsDrProductSuppliers

		GetDataRow = Nothing

		Try

			Dim astrWhere As New List(Of String)
			Dim strSelect As String
			strSelect = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"

      ' Build the Where clause
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then _
            Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & _
            spParam.ParameterName)
        astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
            "] = " & spParam.ParameterName)
      Next
      If astrWhere.Count > 0 Then strSelect &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			' Setup the command
      Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)

        scCommand.CommandTimeout = 30

        ' Add the where parameters
        scCommand.Parameters.AddRange(aspParams)

        ' Make a new dataadapter
        Using sdaAdapter As New SqlDataAdapter(scCommand)

          ' Make a new strongly typed datatable
          Using dtDatatable As New clsDbProductSuppliers.clsDtProductSuppliers

            ' Fill the datatable
            sdaAdapter.Fill(dtDatatable)

            ' Return the first row.
            If dtDatatable.Rows.Count > 0 Then GetDataRow = dtDatatable.Rows(0)

          End Using ' dtDatatable
        End Using ' sdaAdapter
      End Using ' scCommand
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception

			' Hide the exception and instead throw an application exception
			Throw New ApplicationException( _
			"clsDbProductSuppliers.GetDataRow: Error retrieving data from table ""ProductSuppliers"": " & _
			exp.Message, exp)

		End Try
	End Function

	''' <summary>
	''' LIKE variant of GetDataRow. A pattern that matches many rows still returns just one.
	''' </summary>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDbProductSuppliers.clsDrProductSuppliers

		GetDataRowLike = Nothing

		Try

			Dim astrWhere As New List(Of String)
			Dim strSelect As String
			strSelect = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"

      ' Build the Where clause
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then _
            Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & _
            spParam.ParameterName)
        ' Use LIKE for string fields
        If TypeOf spParam.Value Is String Then
          astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
              "] LIKE " & spParam.ParameterName)
        Else ' Use = for all other field types.
          astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
              "] = " & spParam.ParameterName)
        End If
      Next
      If astrWhere.Count > 0 Then strSelect &= " WHERE " & Join(astrWhere.ToArray, " AND ")

      ' Setup the command
      Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)

        scCommand.CommandTimeout = 30

        ' Add the where parameters
        scCommand.Parameters.AddRange(aspParams)

        ' Make a new dataadapter
        Using sdaAdapter As New SqlDataAdapter(scCommand)

          ' Make a new strongly typed datatable
          Using dtDatatable As New clsDbProductSuppliers.clsDtProductSuppliers

            ' Fill the datatable
            sdaAdapter.Fill(dtDatatable)

            ' Return the first row.
            If dtDatatable.Rows.Count > 0 Then GetDataRowLike = dtDatatable.Rows(0)

          End Using ' dtDatatable
        End Using ' sdaAdapter
      End Using ' scCommand
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception

			' Hide the exception and instead throw an application exception
			Throw New ApplicationException( _
			"clsDbProductSuppliers.GetDataRow: Error retrieving data from table ""ProductSuppliers"": " & _
			exp.Message, exp)

		End Try
	End Function

	''' <summary>
	''' Looks up one row by id inside the caller's transaction, so rows written but not yet
	''' committed in that same transaction are visible.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
	 	ByVal guidProductSuppliersID As Guid) As clsDbProductSuppliers.clsDrProductSuppliers

		GetDataRow = Nothing

		Try

			Dim strSelect As String
			strSelect = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]" _
			  & " WHERE [ProductSuppliersID] = @ProductSuppliersID"

      ' Setup the command
      Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)

        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddWithValue("@ProductSuppliersID", guidProductSuppliersID)

        ' Make a new dataadapter
        Using sdaAdapter As New SqlDataAdapter(scCommand)

          ' Make a new strongly typed datatable
          Using dtDatatable As New clsDbProductSuppliers.clsDtProductSuppliers

            ' Fill the datatable
            sdaAdapter.Fill(dtDatatable)

            ' Return the first row.
            If dtDatatable.Rows.Count > 0 Then GetDataRow = dtDatatable.Rows(0)

          End Using ' dtDatatable
        End Using ' sdaAdapter
      End Using ' scCommand
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception

			' Hide the exception and instead throw an application exception
			Throw New ApplicationException( _
			"clsDbProductSuppliers.GetDataRow: Error retrieving data from table ""ProductSuppliers"": " & _
			exp.Message, exp)

		End Try
	End Function

#End Region

#Region "  Get a Datatable"

	' This function will return a specifically typed DataTable filled with
	' records from the Product Suppliers table.
	' The columns retrieved will be named according to the select statement
	' used to retrieve the records.
	' NOTES: If no records are found, an empty datatable is returned.
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbProductSuppliers.clsDtProductSuppliers

		Try

      ' Returns every row of the table, with no filter. The return value is assigned before Fill,
      ' but if Fill fails the catch throws, so a partly filled table never reaches the caller.
      Dim strSelect As String
      strSelect = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"

      ' Setup the command
      Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)

        ' A timeout here also surfaces as an ApplicationException from the catch below.
        scCommand.CommandTimeout = 30

        ' Make a new dataadapter
        Using sdaAdapter As New SqlDataAdapter(scCommand)

          ' Make a new strongly typed datatable
          GetDataTable = New clsDbProductSuppliers.clsDtProductSuppliers

          ' Fill the datatable
          sdaAdapter.Fill(GetDataTable)

        End Using ' sdaAdapter
      End Using ' scCommand
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception

			' Hide the exception and instead throw an application exception
			Throw New ApplicationException( _
			"clsDbProductSuppliers.GetDataTable: Error retrieving data from table ""ProductSuppliers"": " & _
			exp.Message, exp)

		End Try
	End Function

	''' <summary>
	''' strOrderBy is placed in the SQL as given, as in GetDataSetSort, and it sorts the whole table
	''' since there is no filter.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbProductSuppliers.clsDtProductSuppliers

		Try

      Dim strSelect As String
      strSelect = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"
      strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

      ' Setup the command
      Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)

        scCommand.CommandTimeout = 30

        ' Make a new dataadapter
        Using sdaAdapter As New SqlDataAdapter(scCommand)

          ' Make a new strongly typed datatable
          GetDataTableSort = New clsDbProductSuppliers.clsDtProductSuppliers

          ' Fill the datatable
          sdaAdapter.Fill(GetDataTableSort)

        End Using ' sdaAdapter
      End Using ' scCommand
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception

			' Hide the exception and instead throw an application exception
			Throw New ApplicationException( _
			"clsDbProductSuppliers.GetDataTable: Error retrieving data from table ""ProductSuppliers"": " & _
			exp.Message, exp)

		End Try
	End Function

#End Region

End Class
