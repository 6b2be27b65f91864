Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbUnitOfMeasure

	''' <summary>
	''' Writes the description and active flag of the row whose ID is in drRow. The affected-row
	''' count is ignored, so an ID that does not exist updates nothing and raises no error. A DBNull
	''' column value is written as NULL.
	''' </summary>
	Friend Shared Sub Update( _
			ByVal scConnection As SqlConnection, _
			ByVal drRow As clsRalbetoDrUnitOfMeasure)

		'********************************************************************************
		'Description:  Update a record in table "UnitOfMeasure"
		'
		'Parameters: scConnection
		'            drRow
		'
		'Returns:    
		'
		'Modification history:
		'
		' Date      By      Reason
		'********************************************************************************

		Try

			' Update record
			Const strSql As String = _
			 "UPDATE [UnitOfMeasure] SET " & _
				"[UnitOfMeasureDescription] = @UnitOfMeasureDescription, " & _
				"[UnitOfMeasureActive] = @UnitOfMeasureActive " & _
			 "WHERE [UnitOfMeasureID] = @UnitOfMeasureID"
			' The caller must pass an open connection, and it is left open. This overload cannot
			' be used while the connection has a pending local transaction.
			Using cmdDb As New SqlClient.SqlCommand(strSql, scConnection)
				' The timeout is in seconds. When it expires SqlClient raises a SqlException,
				' which is wrapped below.
				cmdDb.CommandTimeout = 15

				' Add parameters and values
				' Where clause parameters should be added first, in case a text field is used in the
				' primary key with the ignore trailing spaces option set.
				cmdDb.Parameters.Add("@UnitOfMeasureID", SqlDbType.Int).Value = drRow(FieldNameUnitOfMeasureID)
				cmdDb.Parameters.Add("@UnitOfMeasureDescription", SqlDbType.NVarChar).Value = drRow(FieldNameUnitOfMeasureDescription)
				cmdDb.Parameters.Add("@UnitOfMeasureActive", SqlDbType.Bit).Value = drRow(FieldNameUnitOfMeasureActive)

				' Execute query
				cmdDb.ExecuteNonQuery()
			End Using

		Catch Exc As System.Threading.ThreadAbortException
			' ThreadAbortException is rethrown unchanged so an abort is not wrapped. Every other
			' failure becomes an ApplicationException that carries the original as InnerException.
			Throw
		Catch Exc As Exception
			Throw New System.ApplicationException("clsRalbetoDbUnitOfMeasure.Update: Error updating record in table ""UnitOfMeasure"": " & Exc.Message, Exc)
		End Try

	End Sub

	''' <summary>
	''' Sets only the columns named by the parameters on the row with the given ID. An unknown ID
	''' changes nothing and raises no error.
	''' </summary>
	Friend Shared Sub Update( _
			ByVal scConnection As SqlConnection, _
			ByVal intUnitOfMeasureID As Integer, _
			ParamArray ByVal aspParams() As SqlParameter)

		'********************************************************************************
		'Description:  Update a record in table "UnitOfMeasure".
		'
		'Parameters: scConnection
		'            intUnitOfMeasureID
		'            aspParams
		'
		'Returns:    
		'
		'Modification history:
		'
		' Date      By      Reason
		'********************************************************************************

		Dim lstSql As New List(Of String)

		Try

			' Build the list of columns to set
			For Each spParam As SqlParameter In aspParams
				' With no parameters the SET list stays empty. The statement then reads "SET
				' WHERE", the server rejects it, and the failure comes back as the
				' ApplicationException below.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The column name comes from the parameter name, so each parameter must be named
				' exactly "@" plus a column. For example "@UnitOfMeasureActive" becomes
				' "[UnitOfMeasureActive] = @UnitOfMeasureActive".
				lstSql.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
			Next

			' Update record
			Dim strSql = "UPDATE [UnitOfMeasure] SET " & String.Join(", ", lstSql.ToArray()) & " WHERE [UnitOfMeasureID] = @UnitOfMeasureID"
			Using cmdDb As New SqlClient.SqlCommand(strSql, scConnection)
				cmdDb.CommandTimeout = 15

				' Add parameters and values
				' Where clause parameters should be added first, in case a text field is used in the
				' primary key with the ignore trailing spaces option set.
				cmdDb.Parameters.Add("@UnitOfMeasureID", SqlDbType.Int).Value = intUnitOfMeasureID
				' The caller's SqlParameter objects are attached to this command. ADO.NET refuses
				' a parameter that another command's collection already holds, so callers must
				' build new parameters for each call.
				cmdDb.Parameters.AddRange(aspParams)

				' Execute query
				cmdDb.ExecuteNonQuery()
			End Using

		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.Update: Error updating record in table ""UnitOfMeasure"": " & Exc.Message, Exc)
		End Try

	End Sub

	''' <summary>
	''' Runs inside the caller's transaction. The affected-row count is ignored, so an unknown ID
	''' updates nothing.
	''' </summary>
	Friend Shared Sub Update( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal intUnitOfMeasureID As Integer, _
			ByVal strUnitOfMeasureDescription As String, _
			ByVal blnUnitOfMeasureActive As Boolean)

		'********************************************************************************
		'Description:  Update a record in table "UnitOfMeasure"
		'
		'Parameters: scConnection
		'            stTransaction
		'            intUnitOfMeasureID
		'            strUnitOfMeasureDescription
		'            blnUnitOfMeasureActive
		'
		'Returns:    
		'
		'Modification history:
		'
		' Date      By      Reason
		'********************************************************************************

		Try

			' Update record
			Const strSql As String = _
			 "UPDATE [UnitOfMeasure] SET " & _
				"[UnitOfMeasureDescription] = @UnitOfMeasureDescription, " & _
				"[UnitOfMeasureActive] = @UnitOfMeasureActive " & _
			 "WHERE [UnitOfMeasureID] = @UnitOfMeasureID"
			' The command must carry the transaction, because SqlClient rejects a command on a
			' connection that has a pending local transaction unless the command is enlisted in
			' it. The caller opens the connection and owns the transaction. Nothing here commits
			' or rolls back.
			Using cmdDb As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdDb.CommandTimeout = 15

				' Add parameters and values
				' Where clause parameters should be added first, in case a text field is used in the
				' primary key with the ignore trailing spaces option set.
				cmdDb.Parameters.Add("@UnitOfMeasureID", SqlDbType.Int).Value = intUnitOfMeasureID
				cmdDb.Parameters.Add("@UnitOfMeasureDescription", SqlDbType.NVarChar).Value = strUnitOfMeasureDescription
				cmdDb.Parameters.Add("@UnitOfMeasureActive", SqlDbType.Bit).Value = blnUnitOfMeasureActive

				' Execute query
				cmdDb.ExecuteNonQuery()
			End Using

		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			Throw New System.ApplicationException("clsRalbetoDbUnitOfMeasure.Update: Error updating record in table ""UnitOfMeasure"": " & Exc.Message, Exc)
		End Try

	End Sub

	Friend Shared Sub Update( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal drRow As clsRalbetoDrUnitOfMeasure)

		'********************************************************************************
		'Description:  Update a record in table "UnitOfMeasure"
		'
		'Parameters: scConnection
		'            stTransaction
		'            drRow
		'
		'Returns:    
		'
		'Modification history:
		'
		' Date      By      Reason
		'********************************************************************************

		Try

			' Update record
			Const strSql As String = _
			 "UPDATE [UnitOfMeasure] SET " & _
				"[UnitOfMeasureDescription] = @UnitOfMeasureDescription, " & _
				"[UnitOfMeasureActive] = @UnitOfMeasureActive " & _
			 "WHERE [UnitOfMeasureID] = @UnitOfMeasureID"
			' The caller's transaction must be the one pending on this connection.
			Using cmdDb As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdDb.CommandTimeout = 15

				' Add parameters and values
				' Where clause parameters should be added first, in case a text field is used in the
				' primary key with the ignore trailing spaces option set.
				cmdDb.Parameters.Add("@UnitOfMeasureID", SqlDbType.Int).Value = drRow(FieldNameUnitOfMeasureID)
				cmdDb.Parameters.Add("@UnitOfMeasureDescription", SqlDbType.NVarChar).Value = drRow(FieldNameUnitOfMeasureDescription)
				cmdDb.Parameters.Add("@UnitOfMeasureActive", SqlDbType.Bit).Value = drRow(FieldNameUnitOfMeasureActive)

				' Execute query
				cmdDb.ExecuteNonQuery()
			End Using

		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			Throw New System.ApplicationException("clsRalbetoDbUnitOfMeasure.Update: Error updating record in table ""UnitOfMeasure"": " & Exc.Message, Exc)
		End Try

	End Sub

	''' <summary>
	''' Same as the overload without a transaction, but the command runs inside the caller's
	''' transaction on the caller's open connection.
	''' </summary>
	Friend Shared Sub Update( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal intUnitOfMeasureID As Integer, _
			ParamArray ByVal aspParams() As SqlParameter)

		'********************************************************************************
		'Description:  Update a record in table "UnitOfMeasure".
		'
		'Parameters: scConnection
		'            stTransaction
		'            intUnitOfMeasureID
		'            aspParams
		'
		'Returns:    
		'
		'Modification history:
		'
		' Date      By      Reason
		'********************************************************************************

		Dim lstSql As New List(Of String)

		Try

			' Build the list of columns to set
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstSql.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
			Next

			' Update record
			Dim strSql = "UPDATE [UnitOfMeasure] SET " & String.Join(", ", lstSql.ToArray()) & " WHERE [UnitOfMeasureID] = @UnitOfMeasureID"
			Using cmdDb As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdDb.CommandTimeout = 15

				' Add parameters and values
				' Where clause parameters should be added first, in case a text field is used in the
				' primary key with the ignore trailing spaces option set.
				cmdDb.Parameters.Add("@UnitOfMeasureID", SqlDbType.Int).Value = intUnitOfMeasureID
				' The caller's parameter objects are attached to this command, so they cannot be
				' passed to another call afterwards.
				cmdDb.Parameters.AddRange(aspParams)

				' Execute query
				cmdDb.ExecuteNonQuery()
			End Using

		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.Update: Error updating record in table ""UnitOfMeasure"": " & Exc.Message, Exc)
		End Try

	End Sub

	''' <summary>
	''' Reads the whole table and returns only its first row, or Nothing when the table is empty.
	''' </summary>
	Friend Shared Function GetDataRow() As clsRalbetoDrUnitOfMeasure

		'********************************************************************************
		'Description:  Return a single row from table "UnitOfMeasure"
		'
		'Parameters: 
		'
		'Returns:    The UnitOfMeasure row
		'
		'Modification history:
		'
		' Date      By      Reason
		'********************************************************************************

		GetDataRow = Nothing

		Try

			' Create dataset
			Const strSql As String = _
			 "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] " & _
			 "FROM [UnitOfMeasure]"
			Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmdDb As New SqlClient.SqlCommand(strSql, scConnection)
					cmdDb.CommandTimeout = 15

					' Put results in a DataTable
					Using adpDb As New SqlClient.SqlDataAdapter(cmdDb)
						Using tblUnitOfMeasure As New clsRalbetoDtUnitOfMeasure
							adpDb.Fill(tblUnitOfMeasure)

							' Return the row
							If tblUnitOfMeasure.Rows.Count > 0 Then
								GetDataRow = CType(tblUnitOfMeasure.Rows(0), clsRalbetoDrUnitOfMeasure)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			Throw New System.ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataRow: Error retrieving data from table ""UnitOfMeasure"": " & Exc.Message, Exc)
		End Try

	End Function

	''' <summary>
	''' Each parameter adds an equality test on the column of the same name.
	''' </summary>
	Friend Shared Function GetDataRow(ParamArray ByVal aspParams() As SqlParameter) As clsRalbetoDrUnitOfMeasure

		'********************************************************************************
		'Description:  Return a single row from table "UnitOfMeasure" matching the
		'              passed parameters.
		'
		'Parameters: aspParams
		'
		'Returns:    The UnitOfMeasure row
		'
		'Modification history:
		'
		' Date      By      Reason
		'********************************************************************************

		GetDataRow = Nothing

		Try

			Dim strSql As String
			Dim asCriteria As New List(Of String)

			' Create dataset
			strSql = _
			 "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] " & _
			 "FROM [UnitOfMeasure]"

			' Add search criteria
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Trim removes "@" from both ends of the name. For example "@UnitOfMeasureID"
				' gives the column "UnitOfMeasureID".
				asCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			' Criteria are joined with AND, so a row must match every parameter. With no
			' parameters no WHERE clause is added and the whole table is read.
			If asCriteria.Count > 0 Then
				strSql = strSql & " WHERE " & Join(asCriteria.ToArray, " AND ")
			End If

			' The caller's parameter objects are attached to the command below, so they cannot be
			' reused in a later call.
			Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmdDb As New SqlClient.SqlCommand(strSql, scConnection)
					cmdDb.CommandTimeout = 15

					' Add parameters and values
					cmdDb.Parameters.AddRange(aspParams)

					' Put results in a DataTable
					Using adpDb As New SqlClient.SqlDataAdapter(cmdDb)
						Using tblUnitOfMeasure As New clsRalbetoDtUnitOfMeasure
							adpDb.Fill(tblUnitOfMeasure)

							' Return the row
							If tblUnitOfMeasure.Rows.Count > 0 Then
								GetDataRow = CType(tblUnitOfMeasure.Rows(0), clsRalbetoDrUnitOfMeasure)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			Throw New System.ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataRow: Error retrieving data from table ""UnitOfMeasure"": " & Exc.Message, Exc)
		End Try

	End Function

	''' <summary>
	''' Like the overload above, except that String values are matched with LIKE.
	''' </summary>
	Friend Shared Function GetDataRowLike(ParamArray ByVal aspParams() As SqlParameter) As clsRalbetoDrUnitOfMeasure

		'********************************************************************************
		'Description:  Return a single row from table "UnitOfMeasure" matching the
		'              passed parameters. String parameters will use LIKE criteria.
		'
		'Parameters: aspParams
		'
		'Returns:    The UnitOfMeasure row
		'
		'Modification history:
		'
		' Date      By      Reason
		'********************************************************************************

		GetDataRowLike = Nothing

		Try

			Dim strSql As String
			Dim asCriteria As New List(Of String)

			' Create dataset
			strSql = _
			 "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] " & _
			 "FROM [UnitOfMeasure]"

			' Add search criteria
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Only String values become LIKE criteria, so "%" and "_" in the value act as
				' wildcards and the caller supplies them. DBNull and every other type is compared
				' with "=".
				If TypeOf spParam.Value Is String Then
					asCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					asCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If asCriteria.Count > 0 Then
				strSql = strSql & " WHERE " & Join(asCriteria.ToArray, " AND ")
			End If

			Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmdDb As New SqlClient.SqlCommand(strSql, scConnection)
					cmdDb.CommandTimeout = 15

					' Add parameters and values
					cmdDb.Parameters.AddRange(aspParams)

					' Put results in a DataTable
					Using adpDb As New SqlClient.SqlDataAdapter(cmdDb)
						Using tblUnitOfMeasure As New clsRalbetoDtUnitOfMeasure
							adpDb.Fill(tblUnitOfMeasure)

							' Return the row
							If tblUnitOfMeasure.Rows.Count > 0 Then
								GetDataRowLike = CType(tblUnitOfMeasure.Rows(0), clsRalbetoDrUnitOfMeasure)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			Throw New System.ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataRow: Error retrieving data from table ""UnitOfMeasure"": " & Exc.Message, Exc)
		End Try

	End Function

	''' <summary>
	''' AddWithValue infers an Int parameter from the Integer argument. An ID with no row returns
	''' Nothing.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal intUnitOfMeasureID As Integer) As clsRalbetoDrUnitOfMeasure

		'********************************************************************************
		'Description:  Return a single row from table "UnitOfMeasure" for a specific ID
		'
		'Parameters: intUnitOfMeasureID
		'
		'Returns:    
		'
		'Modification history:
		'
		' Date      By      Reason
		'********************************************************************************

		GetDataRow = Nothing

		Try

			' Create dataset
			Const strSql As String = _
			 "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] " & _
			 "FROM [UnitOfMeasure] " & _
			 "WHERE [UnitOfMeasureID] = @UnitOfMeasureID"
			Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmdDb As New SqlClient.SqlCommand(strSql, scConnection)
					cmdDb.CommandTimeout = 15

					' Add parameters and values
					cmdDb.Parameters.AddWithValue("@UnitOfMeasureID", intUnitOfMeasureID)

					' Put results in a DataTable
					Using adpDb As New SqlClient.SqlDataAdapter(cmdDb)
						Using tblUnitOfMeasure As New clsRalbetoDtUnitOfMeasure
							adpDb.Fill(tblUnitOfMeasure)

							' Return the row
							If tblUnitOfMeasure.Rows.Count > 0 Then
								GetDataRow = CType(tblUnitOfMeasure.Rows(0), clsRalbetoDrUnitOfMeasure)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			Throw New System.ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataRow: Error retrieving data from table ""UnitOfMeasure"": " & Exc.Message, Exc)
		End Try

	End Function

	Friend Shared Function GetDataTable() As clsRalbetoDtUnitOfMeasure

		'********************************************************************************
		'Description:  Return the dataset of table "UnitOfMeasure"
		'
		'Parameters: 
		'
		'Returns:    
		'
		'Modification history:
		'
		' Date      By      Reason
		'********************************************************************************

		Try

			' Create dataset
			Const strSql As String = _
			 "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] " & _
			 "FROM [UnitOfMeasure]"
			Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmdDb As New SqlClient.SqlCommand(strSql, scConnection)
					cmdDb.CommandTimeout = 15

					' Put results in a DataTable
					Using adpDb As New SqlClient.SqlDataAdapter(cmdDb)
						' The table is created outside any Using, so the caller owns it and must
						' dispose it. With no rows it is returned empty, never Nothing.
						GetDataTable = New clsRalbetoDtUnitOfMeasure
						adpDb.Fill(GetDataTable)
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			Throw New System.ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataTable: Error retrieving data from table ""UnitOfMeasure"": " & Exc.Message, Exc)
		End Try

	End Function

	''' <summary>
	''' Returns every row in the order given by strOrderBy, which must pass
	''' IsValidUnitOfMeasureSort.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtUnitOfMeasure

		'********************************************************************************
		'Description:  Return the dataset of table "UnitOfMeasure"
		'
		'Parameters: strOrderBy      Sort method
		'
		'Returns:    
		'
		'Modification history:
		'
		' Date      By      Reason
		'********************************************************************************

		Try

			' Only known columns may be used for sorting
			If Not IsValidUnitOfMeasureSort(strOrderBy) Then
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If

			' Create dataset
			Dim strSql As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] " & _
			 "FROM [UnitOfMeasure] " & _
			 "ORDER BY " & strOrderBy
			Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmdDb As New SqlClient.SqlCommand(strSql, scConnection)
					cmdDb.CommandTimeout = 15

					' Put results in a DataTable
					Using adpDb As New SqlClient.SqlDataAdapter(cmdDb)
						GetDataTableSort = New clsRalbetoDtUnitOfMeasure
						adpDb.Fill(GetDataTableSort)
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			Throw New System.ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataTable: Error retrieving data from table ""UnitOfMeasure"": " & Exc.Message, Exc)
		End Try

	End Function

	Friend Shared Function GetDataTable(ParamArray ByVal aspParams() As SqlParameter) As clsRalbetoDtUnitOfMeasure

		'********************************************************************************
		'Description:  Return the dataset of table "UnitOfMeasure" matching the parameters
		'
		'Parameters: aspParams
		'
		'Returns:    
		'
		'Modification history:
		'
		' Date      By      Reason
		'********************************************************************************

		Try

			Dim strSql As String
			Dim asCriteria As New List(Of String)

			' Create dataset
			strSql = _
			 "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] " & _
			 "FROM [UnitOfMeasure]"

			' Add search criteria
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				asCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If asCriteria.Count > 0 Then
				strSql = strSql & " WHERE " & Join(asCriteria.ToArray, " AND ")
			End If

			Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmdDb As New SqlClient.SqlCommand(strSql, scConnection)
					cmdDb.CommandTimeout = 15

					' Add parameters and values
					cmdDb.Parameters.AddRange(aspParams)

					' Put results in a DataTable
					Using adpDb As New SqlClient.SqlDataAdapter(cmdDb)
						' The caller owns and disposes the returned table. When no row matches it
						' is empty rather than Nothing.
						GetDataTable = New clsRalbetoDtUnitOfMeasure
						adpDb.Fill(GetDataTable)
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			Throw New System.ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataTable: Error retrieving data from table ""UnitOfMeasure"": " & Exc.Message, Exc)
		End Try

	End Function

	''' <summary>
	''' Filters as in GetDataTable and then sorts. The sort text is validated before it is appended.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ParamArray ByVal aspParams() As SqlParameter) As clsRalbetoDtUnitOfMeasure

		'********************************************************************************
		'Description:  Return the dataset of table "UnitOfMeasure" matching the parameters,
		'              in the specified sort order.
		'
		'Parameters:   strOrderBy   Sort method
		'              aspParams
		'
		'Returns:    
		'
		'Modification history:
		'
		' Date      By      Reason
		'
		'********************************************************************************

		Try

			Dim strSql As String
			Dim asCriteria As New List(Of String)

			' Create dataset
			strSql = _
			 "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] " & _
			 "FROM [UnitOfMeasure]"

			' Add search criteria
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				asCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If asCriteria.Count > 0 Then
				strSql = strSql & " WHERE " & Join(asCriteria.ToArray, " AND ")
			End If

			' Only known columns may be used for sorting
			If Not IsValidUnitOfMeasureSort(strOrderBy) Then
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If

			' The sort text is checked above before it is appended here. The check must stay ahead
			' of this concatenation.
			strSql = strSql & " ORDER BY " & strOrderBy

			Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmdDb As New SqlClient.SqlCommand(strSql, scConnection)
					cmdDb.CommandTimeout = 15

					' Add parameters and values
					cmdDb.Parameters.AddRange(aspParams)

					' Put results in a DataTable
					Using adpDb As New SqlClient.SqlDataAdapter(cmdDb)
						GetDataTableSort = New clsRalbetoDtUnitOfMeasure
						adpDb.Fill(GetDataTableSort)
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			Throw New System.ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataTable: Error retrieving data from table ""UnitOfMeasure"": " & Exc.Message, Exc)
		End Try

	End Function

	''' <summary>
	''' Returns every matching row. String values use LIKE and other values use "=".
	''' </summary>
	Friend Shared Function GetDataTableLike(ParamArray ByVal aspParams() As SqlParameter) As clsRalbetoDtUnitOfMeasure

		'********************************************************************************
		'Description:  Return the dataset of table "UnitOfMeasure" matching the parameters,
		'              String parameters wil use a LIKE criteria.
		'
		'Parameters:   aspParams
		'
		'Returns:    
		'
		'Modification history:
		'
		' Date      By      Reason
		'********************************************************************************

		Try

			Dim strSql As String
			Dim asCriteria As New List(Of String)

			' Create dataset
			strSql = _
			 "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] " & _
			 "FROM [UnitOfMeasure]"

			' Add search criteria
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Only String values use LIKE, with wildcards taken from the value as given. All
				' other values, DBNull included, are compared with "=".
				If TypeOf spParam.Value Is String Then
					asCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					asCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If asCriteria.Count > 0 Then
				strSql = strSql & " WHERE " & Join(asCriteria.ToArray, " AND ")
			End If

			Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmdDb As New SqlClient.SqlCommand(strSql, scConnection)
					cmdDb.CommandTimeout = 15

					' Add parameters and values
					cmdDb.Parameters.AddRange(aspParams)

					' Put results in a DataTable
					Using adpDb As New SqlClient.SqlDataAdapter(cmdDb)
						GetDataTableLike = New clsRalbetoDtUnitOfMeasure
						adpDb.Fill(GetDataTableLike)
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			Throw New System.ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataTable: Error retrieving data from table ""UnitOfMeasure"": " & Exc.Message, Exc)
		End Try

	End Function

	''' <summary>
	''' The sort text is concatenated straight into the ORDER BY clause, so this check is the only
	''' gate on it. A column added to the table must also be added to the Case list before it can be
	''' sorted on. Nothing returns False.
	''' </summary>
	Private Shared Function IsValidUnitOfMeasureSort(ByVal strOrderBy As String) As Boolean

		' Allow only the table's columns, each optionally followed by ASC or DESC
		If strOrderBy Is Nothing Then Return False
		' Each comma-separated part must be one column name with an optional ASC or DESC, compared
		' case-insensitively, with brackets allowed. For example "UnitOfMeasureDescription DESC,
		' [UnitOfMeasureID]" passes, while "", "UnitOfMeasureID," or "UnitOfMeasureID DESC X" fail
		' because one part has zero or three words.
		For Each strPart As String In strOrderBy.Split(","c)
			Dim astrWords() As String = strPart.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
			If astrWords.Length < 1 OrElse astrWords.Length > 2 Then Return False
			Select Case astrWords(0).Trim("["c, "]"c).ToUpperInvariant()
				Case "UNITOFMEASUREID", "UNITOFMEASUREDESCRIPTION", "UNITOFMEASUREACTIVE"
				Case Else
					Return False
			End Select
			If astrWords.Length = 2 AndAlso astrWords(1).ToUpperInvariant() <> "ASC" AndAlso astrWords(1).ToUpperInvariant() <> "DESC" Then Return False
		Next
		Return True

	End Function

End Class
