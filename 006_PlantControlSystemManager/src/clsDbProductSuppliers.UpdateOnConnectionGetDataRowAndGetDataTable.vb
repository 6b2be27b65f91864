Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductSuppliers

#Region "CRUD PROCEDURES"

#Region "UPDATE"

	''' <summary>
	''' Updates a record in the ProductSuppliers table
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrProductSuppliers)

		Try

			'Creates the update command
			Dim strSQL As String = "UPDATE [ProductSuppliers] " & _
				"SET [fldProductCode] = @fldProductCode, [fldSupplierCode] = @fldSupplierCode, [ProductSuppliersOrder] = @ProductSuppliersOrder, " & _
					"[ProductSuppliersCode] = @ProductSuppliersCode, [ProductSuppliersIsActive] = @ProductSuppliersIsActive " & _
				"WHERE [ProductSuppliersID] = @ProductSuppliersID"

			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

				'Sets the command time out to 30 seconds
				cmdToExecute.CommandTimeout = 30

				'Adds the parameters
				cmdToExecute.Parameters.Add("@ProductSuppliersID", SqlDbType.UniqueIdentifier).Value = drRow(clsDbProductSuppliers.FieldNameProductSuppliersID)
				' Row values are passed as they are, so a DBNull in the row is written as NULL. No
				' size is given for NVarChar, so SqlClient takes the size from the value.
				cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.NVarChar).Value = drRow(clsDbProductSuppliers.FieldNamefldProductCode)
				cmdToExecute.Parameters.Add("@fldSupplierCode", SqlDbType.NVarChar).Value = drRow(clsDbProductSuppliers.FieldNamefldSupplierCode)
				cmdToExecute.Parameters.Add("@ProductSuppliersOrder", SqlDbType.Int).Value = drRow(clsDbProductSuppliers.FieldNameProductSuppliersOrder)
				cmdToExecute.Parameters.Add("@ProductSuppliersCode", SqlDbType.NVarChar).Value = drRow(clsDbProductSuppliers.FieldNameProductSuppliersCode)
				cmdToExecute.Parameters.Add("@ProductSuppliersIsActive", SqlDbType.Bit).Value = drRow(clsDbProductSuppliers.FieldNameProductSuppliersIsActive)

				'Runs the command
				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			' This clause comes before the general handler so that a thread abort is never wrapped
			' in ApplicationException. The runtime re-raises it at the end of the catch anyway, so
			' the order of the two Catch clauses matters.
			Throw

		Catch ex As Exception

			' The original exception stays as InnerException. The message adds the method and
			' table name in front of its text.
			Throw New ApplicationException("clsDbProductSuppliers.Update: Error updating record in table ""ProductSuppliers"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Updates a record in the ProductSuppliers table
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal guidProductSuppliersID As System.Guid, ByVal ParamArray aspParams() As SqlParameter)

		Dim strSQL As String
		Dim lstProductSuppliers As New List(Of String)

		Try

			'Prepares the prepared statement
			For Each paramCurrent As SqlParameter In aspParams
				' The leading "@" is required because the column name is taken from the parameter
				' name with the "@" stripped.
				If Not paramCurrent.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramCurrent.ParameterName)
				' Each parameter name becomes one SET item, so it must match a column name
				' exactly: "@ProductSuppliersOrder" gives "[ProductSuppliersOrder] =
				' @ProductSuppliersOrder". With no parameters the SET list is empty and the server
				' rejects the statement. Do not pass @ProductSuppliersID here, since it is added
				' below for the WHERE clause.
				lstProductSuppliers.Add("[" & paramCurrent.ParameterName.TrimStart(CType("@", Char)) & "] = " & paramCurrent.ParameterName)
			Next

			'Creates the update command
			strSQL = "UPDATE [ProductSuppliers] SET " & String.Join(", ", lstProductSuppliers.ToArray) & " WHERE [ProductSuppliersID] = @ProductSuppliersID"

			Using cmdToUpdate As New SqlCommand(strSQL, scConnection)

				'Sets the command time out to 30 seconds
				cmdToUpdate.CommandTimeout = 30

				'Adds the parameters
				cmdToUpdate.Parameters.Add("@ProductSuppliersID", SqlDbType.UniqueIdentifier).Value = guidProductSuppliersID
				' The caller's SqlParameter objects are added as they are. A parameter can belong
				' to only one command's collection, so each call needs fresh parameter objects
				' rather than ones already added to another command.
				cmdToUpdate.Parameters.AddRange(aspParams)

				'Runs the command
				cmdToUpdate.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbProductSuppliers.Update: Error updating record in table ""ProductSuppliers"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Updates a record in the ProductSuppliers table
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidProductSuppliersID As System.Guid, ByVal strfldProductCode As String, ByVal strfldSupplierCode As String, ByVal intProductSuppliersOrder As System.Nullable(Of Int32), ByVal strProductSuppliersCode As String, ByVal blnProductSuppliersIsActive As System.Nullable(Of Boolean))

		Try

			'Creates the update command
			Dim strSQL As String = "UPDATE [ProductSuppliers] " & _
				"SET [fldProductCode] = @fldProductCode, [fldSupplierCode] = @fldSupplierCode, [ProductSuppliersOrder] = @ProductSuppliersOrder, " & _
					"[ProductSuppliersCode] = @ProductSuppliersCode, [ProductSuppliersIsActive] = @ProductSuppliersIsActive " & _
				"WHERE [ProductSuppliersID] = @ProductSuppliersID"

			' While a local transaction is open on scConnection, SqlClient refuses commands that
			' are not enlisted in it. The transaction must belong to this same connection.
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				'Sets the command time out to 30 seconds
				cmdToExecute.CommandTimeout = 30

				'Adds the parameters
				cmdToExecute.Parameters.Add("@ProductSuppliersID", SqlDbType.UniqueIdentifier).Value = guidProductSuppliersID
				' SqlClient treats a parameter whose Value is Nothing as not supplied, and the
				' command fails. Nothing is therefore turned into DBNull so that SQL NULL is
				' stored.
				If strfldProductCode Is Nothing Then
					cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.NVarChar).Value = strfldProductCode
				End If
				If strfldSupplierCode Is Nothing Then
					cmdToExecute.Parameters.Add("@fldSupplierCode", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldSupplierCode", SqlDbType.NVarChar).Value = strfldSupplierCode
				End If
				' A Nullable with no value compares equal to Nothing here, so a missing order is
				' written as NULL rather than 0.
				If intProductSuppliersOrder Is Nothing Then
					cmdToExecute.Parameters.Add("@ProductSuppliersOrder", SqlDbType.Int).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@ProductSuppliersOrder", SqlDbType.Int).Value = intProductSuppliersOrder
				End If
				If strProductSuppliersCode Is Nothing Then
					cmdToExecute.Parameters.Add("@ProductSuppliersCode", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@ProductSuppliersCode", SqlDbType.NVarChar).Value = strProductSuppliersCode
				End If
				' A missing active flag is likewise written as NULL, not as False.
				If blnProductSuppliersIsActive Is Nothing Then
					cmdToExecute.Parameters.Add("@ProductSuppliersIsActive", SqlDbType.Bit).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@ProductSuppliersIsActive", SqlDbType.Bit).Value = blnProductSuppliersIsActive
				End If

				'Runs the command
				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbProductSuppliers.Update: Error updating record in table ""ProductSuppliers"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Updates a record in the ProductSuppliers table
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrProductSuppliers)

		Try

			'Creates the update command
			Dim strSQL As String = "UPDATE [ProductSuppliers] " & _
				"SET [fldProductCode] = @fldProductCode, [fldSupplierCode] = @fldSupplierCode, [ProductSuppliersOrder] = @ProductSuppliersOrder, " & _
					"[ProductSuppliersCode] = @ProductSuppliersCode, [ProductSuppliersIsActive] = @ProductSuppliersIsActive " & _
				"WHERE [ProductSuppliersID] = @ProductSuppliersID"

			' The transaction must belong to scConnection, as in the overload that takes separate
			' values.
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				'Sets the command time out to 30 seconds
				cmdToExecute.CommandTimeout = 30

				'Adds the parameters
				cmdToExecute.Parameters.Add("@ProductSuppliersID", SqlDbType.UniqueIdentifier).Value = drRow(clsDbProductSuppliers.FieldNameProductSuppliersID)
				' Row values go in unchanged, as in the overload without a transaction, so DBNull
				' in the row is written as NULL.
				cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.NVarChar).Value = drRow(clsDbProductSuppliers.FieldNamefldProductCode)
				cmdToExecute.Parameters.Add("@fldSupplierCode", SqlDbType.NVarChar).Value = drRow(clsDbProductSuppliers.FieldNamefldSupplierCode)
				cmdToExecute.Parameters.Add("@ProductSuppliersOrder", SqlDbType.Int).Value = drRow(clsDbProductSuppliers.FieldNameProductSuppliersOrder)
				cmdToExecute.Parameters.Add("@ProductSuppliersCode", SqlDbType.NVarChar).Value = drRow(clsDbProductSuppliers.FieldNameProductSuppliersCode)
				cmdToExecute.Parameters.Add("@ProductSuppliersIsActive", SqlDbType.Bit).Value = drRow(clsDbProductSuppliers.FieldNameProductSuppliersIsActive)

				'Runs the command
				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbProductSuppliers.Update: Error updating record in table ""ProductSuppliers"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Updates a record in the ProductSuppliers table
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidProductSuppliersID As System.Guid, ByVal ParamArray aspParams() As SqlParameter)

		Dim strSQL As String
		Dim lstProductSuppliers As New List(Of String)

		Try

			'Prepares the prepared statement
			For Each paramCurrent As SqlParameter In aspParams
				If Not paramCurrent.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramCurrent.ParameterName)
				' Same mapping as the overload without a transaction: "@fldSupplierCode" yields
				' "[fldSupplierCode] = @fldSupplierCode". Names must be real column names, at
				' least one is needed, and @ProductSuppliersID is kept for the WHERE clause.
				lstProductSuppliers.Add("[" & paramCurrent.ParameterName.TrimStart(CType("@", Char)) & "] = " & paramCurrent.ParameterName)
			Next

			'Creates the update command
			strSQL = "UPDATE [ProductSuppliers] SET " & String.Join(", ", lstProductSuppliers.ToArray) & " WHERE [ProductSuppliersID] = @ProductSuppliersID"

			Using cmdToUpdate As New SqlCommand(strSQL, scConnection, stTransaction)

				'Sets the command time out to 30 seconds
				cmdToUpdate.CommandTimeout = 30

				'Adds the parameters
				cmdToUpdate.Parameters.Add("@ProductSuppliersID", SqlDbType.UniqueIdentifier).Value = guidProductSuppliersID
				' As in the overload without a transaction, these parameter objects become part of
				' this command's collection, so they cannot be passed on to another command.
				cmdToUpdate.Parameters.AddRange(aspParams)

				'Runs the command
				cmdToUpdate.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbProductSuppliers.Update: Error updating record in table ""ProductSuppliers"": " & ex.Message, ex)

		End Try

	End Sub

#End Region

#Region "READ"

	''' <summary>
	''' Retrieves a row of data for a record in the ProductSuppliers table
	''' </summary>
	Friend Shared Function GetDataRow() As clsDrProductSuppliers

		'Defines the data row to return
		Dim drReturn As clsDrProductSuppliers = Nothing

		' With no filter, the whole table is read just to return one row.
		Try

			'Prepares the SELECT statement
			Dim strSelect As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"

			'Creates the connection
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				'Opens the connection
				scConnection.Open()

				'Creates the command
				Using cmdToExecute As SqlCommand = New SqlCommand(strSelect, scConnection)

					'Sets the command time out to 30 seconds
					cmdToExecute.CommandTimeout = 30

					'Creates a new data adapter
					Using adapter As New SqlDataAdapter(cmdToExecute)

						Using dtToReturn As New clsDtProductSuppliers()

							'Fills the datatable
							adapter.Fill(dtToReturn)

							'Picks up the first row
							If dtToReturn.Rows.Count > 0 Then
								' Only the first row is kept. Without an ORDER BY, SQL Server does
								' not define which row comes first. An empty table returns
								' Nothing.
								drReturn = dtToReturn.Rows(0)
							End If

						End Using

					End Using

				End Using

				'Closes the connection
				scConnection.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbProductSuppliers.GetDataRow: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)

		End Try

		'Returns the datarow
		Return drReturn

	End Function

	''' <summary>
	''' Retrieves a row of data for a record in the ProductSuppliers table
	''' </summary>
	Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrProductSuppliers

		'Defines the data row to return
		Dim drReturn As clsDrProductSuppliers = Nothing

		Try

			'Prepares variables
			Dim strSQL As String
			Dim lstWheres As New List(Of String)

			'Prepares the SELECT statement
			strSQL = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"

			'Prepares the WHERE clause
			For Each paramCurrent As SqlParameter In aspParams
				' The column name is taken from the parameter name with the "@" removed, so a name
				' without it is refused before any SQL is built.
				If Not paramCurrent.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramCurrent.ParameterName)
				' Each parameter becomes an equality test, and the tests are joined with AND.
				' "@fldSupplierCode" gives "[fldSupplierCode] = @fldSupplierCode", so the name
				' must be a column name. A DBNull value gives "= NULL", which matches no row under
				' the default ANSI_NULLS setting.
				lstWheres.Add("[" & paramCurrent.ParameterName.Trim(CType("@", Char)) & "] = " & paramCurrent.ParameterName)
			Next

			' With no parameters no WHERE is added, so the whole table is read and its first row
			' is returned.
			If lstWheres.Count > 0 Then _
				strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")

			'Creates the connection
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				'Opens the connection
				scConnection.Open()

				'Creates the command
				Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

					'Sets the command time out to 30 seconds
					cmdToExecute.CommandTimeout = 30

					'Adds the parameters
					cmdToExecute.Parameters.AddRange(aspParams)

					'Creates a new data adapter
					Using adapter As New SqlDataAdapter(cmdToExecute)

						Using dtToReturn As New clsDtProductSuppliers()

							'Fills the datatable
							adapter.Fill(dtToReturn)

							'Picks up the first row
							If dtToReturn.Rows.Count > 0 Then
								' When several rows match, which one comes first is not defined,
								' since there is no ORDER BY. No match returns Nothing.
								drReturn = dtToReturn.Rows(0)
							End If

						End Using

					End Using

				End Using

				'Closes the connection
				scConnection.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbProductSuppliers.GetDataRow: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)

		End Try

		'Returns the datarow
		Return drReturn

	End Function

	''' <summary>
	''' Retrieves a row of data for a record in the ProductSuppliers table
	''' </summary>
	Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrProductSuppliers

		'Defines the data row to return
		Dim drReturn As clsDrProductSuppliers = Nothing

		Try

			'Prepares variables
			Dim strSQL As String
			Dim lstWheres As New List(Of String)

			'Prepares the SELECT statement
			strSQL = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"

			'Prepares the WHERE clause
			For Each paramCurrent As SqlParameter In aspParams
				If Not paramCurrent.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramCurrent.ParameterName)
				' Only parameters whose Value is a String are compared with LIKE, so the caller
				' supplies any wildcards. A value of "AB%" for "@fldProductCode" matches every
				' code starting with AB. Integer, Boolean, Guid and DBNull values fall through to
				' an exact match.
				If TypeOf paramCurrent.Value Is String Then
					lstWheres.Add("[" & paramCurrent.ParameterName.Trim(CType("@", Char)) & "] LIKE " & paramCurrent.ParameterName)
				Else
					lstWheres.Add("[" & paramCurrent.ParameterName.Trim(CType("@", Char)) & "] = " & paramCurrent.ParameterName)
				End If
			Next

			' With no parameters no WHERE is added, so any row of the table may be returned.
			If lstWheres.Count > 0 Then _
				strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")

			'Creates the connection
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				'Opens the connection
				scConnection.Open()

				'Creates the command
				Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

					'Sets the command time out to 30 seconds
					cmdToExecute.CommandTimeout = 30

					'Adds the parameters
					cmdToExecute.Parameters.AddRange(aspParams)

					'Creates a new data adapter
					Using adapter As New SqlDataAdapter(cmdToExecute)

						Using dtToReturn As New clsDtProductSuppliers()

							'Fills the datatable
							adapter.Fill(dtToReturn)

							'Picks up the first row
							If dtToReturn.Rows.Count > 0 Then
								' With LIKE patterns several rows can match easily, and which one
								' comes first is not defined. No match returns Nothing.
								drReturn = dtToReturn.Rows(0)
							End If

						End Using

					End Using

				End Using

				'Closes the connection
				scConnection.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbProductSuppliers.GetDataRow: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)

		End Try

		'Returns the datarow
		Return drReturn

	End Function

	''' <summary>
	''' Retrieves a row of data for a record in the ProductSuppliers table
	''' </summary>
	Friend Shared Function GetDataRow(ByVal guidProductSuppliersID As System.Guid) As clsDrProductSuppliers

		'Defines the data row to return
		Dim drReturn As clsDrProductSuppliers = Nothing

		' AddWithValue infers uniqueidentifier from the Guid. When no row has this ID, Nothing is
		' returned.
		Try

			'Prepares the SELECT statement
			Dim strSelect As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers] WHERE [ProductSuppliersID] = @ProductSuppliersID"

			'Creates the connection
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				'Opens the connection
				scConnection.Open()

				'Creates the command
				Using cmdToExecute As SqlCommand = New SqlCommand(strSelect, scConnection)

					'Sets the command time out to 30 seconds
					cmdToExecute.CommandTimeout = 30

					'Creates the parameter with a value so its datatype can be determined
					cmdToExecute.Parameters.AddWithValue("@ProductSuppliersID", guidProductSuppliersID)

					'Creates a new data adapter
					Using adapter As New SqlDataAdapter(cmdToExecute)

						'Creates the datatable to return
						Using dt As New clsDtProductSuppliers()

							'Fills the datatable
							adapter.Fill(dt)

							'Picks up the first row
							If dt.Rows.Count > 0 Then
								drReturn = dt.Rows(0)
							End If

						End Using

					End Using

				End Using

				'Closes the connection
				scConnection.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbProductSuppliers.GetDataRow: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)

		End Try

		'Returns the datarow
		Return drReturn

	End Function

	''' <summary>
	''' Retrieves a datatable of all the data in the ProductSuppliers table
	''' </summary>
	Friend Shared Function GetDataTable() As clsDtProductSuppliers

		'Defines the datatable to return
		Dim dtToReturn As clsDtProductSuppliers

		' The table is created here and handed to the caller without being disposed. An empty
		' table gives zero rows, not Nothing.
		Try

			'Prepares the SELECT statement
			Dim strSQL As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"


			'Creates the connection
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				'Opens the connection
				scConnection.Open()

				'Creates the command
				Using cmToExecute As New SqlCommand(strSQL, scConnection)

					'Sets the command time out to 30 seconds
					cmToExecute.CommandTimeout = 30

					'Creates a new data adapter
					Using adapter As New SqlDataAdapter(cmToExecute)

						'Creates the datatable
						dtToReturn = New clsDtProductSuppliers()

						'Fills the datatable
						adapter.Fill(dtToReturn)

					End Using

				End Using

				'Closes the connection
				scConnection.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbProductSuppliers.GetDataTable: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)

		End Try

		'Returns the datatable
		Return dtToReturn

	End Function

	''' <summary>
	''' Retrieves a sorted datatable of all the data in the ProductSuppliers table
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtProductSuppliers

		'Defines the datatable to return
		Dim dtToReturn As clsDtProductSuppliers

		' The pattern allows column names, each with an optional ASC or DESC.
		' "[ProductSuppliersOrder] DESC, [fldSupplierCode]" passes, while quotes,
		' semicolons, parentheses and dashes are refused.
		Try

			'Only allows column names, brackets, commas and sort directions in the ORDER BY clause
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then _
				Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

			'Prepares the SELECT statement
			Dim strSQL As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers] ORDER BY " & OrderByTerm(strOrderBy)

			'Creates the connection
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				'Opens the connection
				scConnection.Open()

				'Creates the command
				Using cmdToExecute As New SqlCommand(strSQL, scConnection)

					'Sets the command time out to 30 seconds
					cmdToExecute.CommandTimeout = 30

					'Creates a new data adapter
					Using adapter As New SqlDataAdapter(cmdToExecute)

						'Creates the datatable
						dtToReturn = New clsDtProductSuppliers()

						'Fills the datatable
						adapter.Fill(dtToReturn)

					End Using

				End Using

				'Closes the connection
				scConnection.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbProductSuppliers.GetDataTable: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)

		End Try

		'Returns the datatable
		Return dtToReturn

	End Function

	''' <summary>
	''' Retrieves a datatable of all the data in the ProductSuppliers table
	''' </summary>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtProductSuppliers

		'Defines the datatable to return
		Dim dtToReturn As clsDtProductSuppliers

		Try

			'Prepares variables
			Dim strSQL As String
			Dim lstWheres As New List(Of String)

			'Prepares the SELECT statement
			strSQL = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"

			'Prepares the WHERE clause
			For Each paramCurrent As SqlParameter In aspParams
				If Not paramCurrent.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramCurrent.ParameterName)
				' Parameter names must be column names. "@ProductSuppliersIsActive" gives
				' "[ProductSuppliersIsActive] = @ProductSuppliersIsActive", and several tests are
				' joined with AND.
				lstWheres.Add("[" & paramCurrent.ParameterName.Trim(CType("@", Char)) & "] = " & paramCurrent.ParameterName)
			Next

			' With no parameters no WHERE is added, so every row is returned.
			If lstWheres.Count > 0 Then _
				strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")

			'Creates the connection
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				'Opens the connection
				scConnection.Open()

				'Creates the command
				Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

					'Sets the command time out to 30 seconds
					cmdToExecute.CommandTimeout = 30

					'Adds the parameters
					cmdToExecute.Parameters.AddRange(aspParams)

					'Creates a new data adapter
					Using adapter As New SqlDataAdapter(cmdToExecute)

						'Creates the datatable
						dtToReturn = New clsDtProductSuppliers()

						'Fills the datatable
						adapter.Fill(dtToReturn)

					End Using

				End Using

				'Closes the connection
				scConnection.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbProductSuppliers.GetDataTable: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)

		End Try

		'Returns the datatable
		Return dtToReturn

	End Function

	''' <summary>
	''' Retrieves a sorted datatable of all the data in the ProductSuppliers table
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductSuppliers

		'Defines the datatable to return
		Dim dtToReturn As clsDtProductSuppliers

		Try

			'Prepares variables
			Dim strSQL As String
			Dim lstWheres As New List(Of String)

			'Prepares the SELECT statement
			strSQL = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"

			'Prepares the WHERE clause
			For Each paramCurrent As SqlParameter In aspParams
				If Not paramCurrent.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramCurrent.ParameterName)
				' Names map to columns as in GetDataTable, and DBNull values match no row.
				lstWheres.Add("[" & paramCurrent.ParameterName.Trim(CType("@", Char)) & "] = " & paramCurrent.ParameterName)
			Next

			' The WHERE clause goes in before the ORDER BY, as SQL requires.
			If lstWheres.Count > 0 Then _
				strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")

			'Only allows column names, brackets, commas and sort directions in the ORDER BY clause
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then _
				Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

			'Adds the order by
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			'Creates the connection
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				'Opens the connection
				scConnection.Open()

				'Creates the command
				Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

					'Sets the command time out to 30 seconds
					cmdToExecute.CommandTimeout = 30

					'Adds the parameters
					cmdToExecute.Parameters.AddRange(aspParams)

					'Creates a new data adapter
					Using adapter As New SqlDataAdapter(cmdToExecute)

						'Creates the datatable
						dtToReturn = New clsDtProductSuppliers()

						'Fills the datatable
						adapter.Fill(dtToReturn)

					End Using

				End Using

				'Closes the connection
				scConnection.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbProductSuppliers.GetDataTable: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)

		End Try

		'Returns the datatable
		Return dtToReturn

	End Function

#End Region

#End Region

End Class
