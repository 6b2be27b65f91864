Option Explicit On

Imports System.Collections.Generic
Imports System.Data.SqlClient

' *************************************************************************************************
' * Class clsRalbetoDbCaterCareProcessedFile
' *
' *		Database class for database table "CaterCareProcessedFile".
' *
' *************************************************************************************************
Partial Friend NotInheritable Class clsRalbetoDbCaterCareProcessedFile
	
	#Region "Constants"
	#End Region

	#Region "Public Shared Methods - Update"

	' These methods update record(s) in the database. The Update method to use depends on
	' what is the primary key in the table. This method provides the ability to:
	'
	' - Update a particular record (when the primary key is a simple data type).
	'
	'		Update(intValue)
	'
	' - Update a particular record (when the primary key is user defined).
	'
	'		Update(udtParam)
	'
	' - Update a particular record (when the primary key consists of multiple fields).
	'
	'		Update(field_id_1, field_id_2)
	'
	' - Update a series of records based on the calling parameters.
	'
	'		Update(value_1, value_2, ...)
	'

	''' <summary>
	''' Update a particular record on table "CaterCareProcessedFile".
	''' </summary>
	''' <param name="intProcessedFileID"></param>
	''' <param name="aspParams">List of params for setting values. Each name-value pair must resemble:
	''' New SqlParameter("@[field_name]", [field_value].</param>
	''' <remarks></remarks>
	Friend Shared Sub Update( _
		ByVal intProcessedFileID As Integer, _
		ByVal ParamArray aspParams As SqlParameter())

		' This overload opens and closes its own connection, so it never takes part in a
		' caller's transaction.
		Const SQL As String = "UPDATE [CaterCareProcessedFile] SET " & _
			"%SET%" & _
			" WHERE [ProcessedFileID] = @ProcessedFileID"
		Dim strSetFields As List(Of String) = New List(Of String)
		
		Try
			' split the params into the pieces we need.
			For Each spParam As SqlParameter In aspParams
				' Names are checked before any connection is opened. The exception is thrown
				' inside the Try, so it reaches the caller wrapped a second time by the
				' general handler below.
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New System.ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & spParam.ParameterName)

				' append to ValueFields list.
				strSetFields.Add( _
					"[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & _
					spParam.ParameterName)
			Next spParam

			' Parameters @FileType and @Supplier give "SET [FileType] = @FileType, [Supplier]
			' = @Supplier". With no parameters the SET list is empty and the server rejects
			' the statement, and that error comes back as an ApplicationException.
			Dim strSQL As String = SQL.Replace( _
				"%SET%", String.Join(", ", strSetFields.ToArray))

			' open the connection.
			Using scConnection As New SqlConnection( _
				modGlobals.Connection.RalbetoConnectionString)

				scConnection.Open()

				' create the command.
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					' initialize the command.
					scCommand.CommandTimeout = 15
					' This method adds @ProcessedFileID itself, and it picks the single record
					' to change. aspParams names only the columns to set.
					scCommand.Parameters.Add( _
						"@ProcessedFileID", SqlDbType.Int).Value = intProcessedFileID
					' Each SqlParameter can be in only one parameter collection, and disposing
					' the command does not release it. The same SqlParameter objects therefore
					' cannot be passed to a second call.
					scCommand.Parameters.AddRange(aspParams)

					' Execute the command.
					scCommand.ExecuteNonQuery()

				End Using

				' close the connection.
				scConnection.Close()

			End Using

		Catch Exp As Threading.ThreadAbortException
			' Rethrown unchanged so that a thread abort is not wrapped as an
			' ApplicationException by the general handler below.
			Throw
		Catch Exp As Exception
			' Any other failure is wrapped with the method and table name, and the original
			' exception stays as InnerException.
			Throw New System.ApplicationException( _
				"clsRalbetoDbCaterCareProcessedFile.Update: " & _
				"Error updating record in table ""CaterCareProcessedFile"": " & Exp.Message, Exp)
		End Try

	End Sub

	''' <summary>
	''' Updates a particular record on table "CaterCareProcessedFile".
	''' </summary>
	''' <param name="scConnection">The connection to use for the update.</param>
	''' <param name="intProcessedFileID">Primary key of the record to update.</param>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
	    ByVal intProcessedFileID As Integer, ByVal intFileType As Integer, _
	    ByVal intSupplier As Integer, ByVal strIdentifier As String, _
	    ByVal strDisposition As String)

		Const SQL As String = "UPDATE [CaterCareProcessedFile] SET " & _
			"[FileType] = @FileType, " & _
			"[Supplier] = @Supplier, " & _
			"[Identifier] = @Identifier, " & _
			"[Disposition] = @Disposition" & _
			" WHERE [ProcessedFileID] = @ProcessedFileID"

		' The caller owns scConnection. It must already be open, and it is neither opened nor
		' closed here. If the connection has a pending transaction, use the overload that
		' takes it, because SqlClient refuses a command on that connection unless the
		' transaction is set on the command.
		Try
			' create the command.
			Using cmdDB As New SqlClient.SqlCommand(SQL, scConnection)
				' initialize the command.
				cmdDB.CommandTimeout = 15
				cmdDB.Parameters.Add("@ProcessedFileID", SqlDbType.Int).Value = intProcessedFileID
				cmdDB.Parameters.Add("@FileType", SqlDbType.Int).Value = intFileType
				cmdDB.Parameters.Add("@Supplier", SqlDbType.Int).Value = intSupplier
				' SqlClient does not send Nothing as NULL. A parameter whose Value is Nothing
				' counts as not supplied and the statement fails, so pass DBNull.Value to
				' store NULL.
				cmdDB.Parameters.Add("@Identifier", SqlDbType.NVarChar).Value = strIdentifier
				cmdDB.Parameters.Add("@Disposition", SqlDbType.VarChar).Value = strDisposition

				' Execute the command.
				cmdDB.ExecuteNonQuery()

			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New System.ApplicationException( _
				"clsRalbetoDbCaterCareProcessedFile.Update: " & _
				"Error updating record in table ""CaterCareProcessedFile"": " & Exp.Message, Exp)
		End Try

	End Sub

	''' <summary>
	''' Update a particular record on table "CaterCareProcessedFile".
	''' </summary>
	''' <param name="scConnection">The connection to use for the update.</param>
	''' <param name="drRow">Data row containing details to update.</param>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
		ByVal drRow As clsRalbetoDrCaterCareProcessedFile)

		Const SQL As String = "UPDATE [CaterCareProcessedFile] SET " & _
			"[FileType] = @FileType, " & _
			"[Supplier] = @Supplier, " & _
			"[Identifier] = @Identifier, " & _
			"[Disposition] = @Disposition" & _
			" WHERE [ProcessedFileID] = @ProcessedFileID"

		' The caller owns scConnection. It must be open, and it stays open afterwards. A
		' connection with a pending transaction needs the overload that takes stTransaction.
		Try
			' create the command.
			Using cmdDB As New SqlClient.SqlCommand(SQL, scConnection)
				' initialize the command.
				cmdDB.CommandTimeout = 15
				' Values are read from the row by column name, so a DBNull in the row is
				' written as NULL. The row's own ProcessedFileID selects the record that
				' changes.
				cmdDB.Parameters.Add("@ProcessedFileID", SqlDbType.Int).Value = _
					drRow(FieldNameProcessedFileID)
				cmdDB.Parameters.Add("@FileType", SqlDbType.Int).Value = _
					drRow(FieldNameFileType)
				cmdDB.Parameters.Add("@Supplier", SqlDbType.Int).Value = _
					drRow(FieldNameSupplier)
				cmdDB.Parameters.Add("@Identifier", SqlDbType.NVarChar).Value = _
					drRow(FieldNameIdentifier)
				cmdDB.Parameters.Add("@Disposition", SqlDbType.VarChar).Value = _
					drRow(FieldNameDisposition)

				' Execute the command.
				cmdDB.ExecuteNonQuery

			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New System.ApplicationException( _
				"clsRalbetoDbCaterCareProcessedFile.Update: " & _
				"Error updating record in table ""CaterCareProcessedFile"": " & Exp.Message, Exp)
		End Try

	End Sub

	''' <summary>
	''' Update a set of records on table "CaterCareProcessedFile".
	''' </summary>
	''' <param name="scConnection"></param>
	''' <param name="intProcessedFileID"></param>
	''' <param name="aspParams">List of params for setting values. Each name-value pair must resemble:
	''' New SqlParameter("@[field_name]", [field_value].</param>
	Friend Shared Sub Update( _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal intProcessedFileID As Integer, _
	  ByVal ParamArray aspParams As SqlParameter())

		Const SQL As String = "UPDATE [CaterCareProcessedFile] SET " & _
			"%SET%" & _
			" WHERE [ProcessedFileID] = @ProcessedFileID"
		Dim strSetFields As List(Of String) = New List(Of String)
		
		' scConnection must be open and stays open. If it has a pending transaction, use the
		' transaction overload instead.
		Try
			' split the params into the pieces we need.
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New System.ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & spParam.ParameterName)

				' append to ValueFields list.
				strSetFields.Add( _
					"[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & _
					spParam.ParameterName)
			Next spParam

			' Each parameter name, minus its leading '@', is the column it sets. An empty
			' aspParams leaves no SET list, and the server rejects the statement.
			Dim strSQL As String = SQL.Replace( _
				"%SET%", String.Join(", ", strSetFields.ToArray))

			' create the command.
			Using cmdDB As New SqlClient.SqlCommand(strSQL, scConnection)
				' initialize the command.
				cmdDB.CommandTimeout = 15
				cmdDB.Parameters.Add("@ProcessedFileID", SqlDbType.Int).Value = intProcessedFileID
				' These parameters now belong to this command's collection. Build new
				' SqlParameter objects for any later call.
				cmdDB.Parameters.AddRange(aspParams)

				' Execute the command.
				cmdDB.ExecuteNonQuery()

			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New System.ApplicationException( _
				"clsRalbetoDbCaterCareProcessedFile.Update: " & _
				"Error updating record in table ""CaterCareProcessedFile"": " & Exp.Message, Exp)
		End Try

	End Sub

	''' <summary>
	''' Updates a particular record on table "CaterCareProcessedFile".
	''' </summary>
	''' <param name="scConnection">The connection to use for the update.</param>
	''' <param name="stTransaction">The transaction this update belongs to.</param>
	''' <param name="intProcessedFileID">Primary key of the record to update.</param>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
	    ByVal intProcessedFileID As Integer, ByVal intFileType As Integer, _
	    ByVal intSupplier As Integer, ByVal strIdentifier As String, _
	    ByVal strDisposition As String)

		Const SQL As String = "UPDATE [CaterCareProcessedFile] SET " & _
			"[FileType] = @FileType, " & _
			"[Supplier] = @Supplier, " & _
			"[Identifier] = @Identifier, " & _
			"[Disposition] = @Disposition" & _
			" WHERE [ProcessedFileID] = @ProcessedFileID"

		' stTransaction must be the pending transaction of scConnection. The caller commits or
		' rolls it back, since nothing here does either.
		Try
			' create the command.
			Using cmdDB As New SqlClient.SqlCommand(SQL, scConnection, stTransaction)
				' initialize the command.
				cmdDB.CommandTimeout = 15
				cmdDB.Parameters.Add("@ProcessedFileID", SqlDbType.Int).Value = intProcessedFileID
				cmdDB.Parameters.Add("@FileType", SqlDbType.Int).Value = intFileType
				cmdDB.Parameters.Add("@Supplier", SqlDbType.Int).Value = intSupplier
				' Nothing in strIdentifier or strDisposition makes the statement fail as a
				' missing parameter. DBNull.Value stores NULL.
				cmdDB.Parameters.Add("@Identifier", SqlDbType.NVarChar).Value = strIdentifier
				cmdDB.Parameters.Add("@Disposition", SqlDbType.VarChar).Value = strDisposition

				' Execute the command.
				cmdDB.ExecuteNonQuery()

			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New System.ApplicationException( _
				"clsRalbetoDbCaterCareProcessedFile.Update: " & _
				"Error updating record in table ""CaterCareProcessedFile"": " & Exp.Message, Exp)
		End Try

	End Sub

	''' <summary>
	''' Update a particular record on table "CaterCareProcessedFile".
	''' </summary>
	''' <param name="scConnection">The connection to use for the update.</param>
	''' <param name="stTransaction">The transaction this update belongs to.</param>
	''' <param name="drRow">Data row containing details to update.</param>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
		ByVal drRow As clsRalbetoDrCaterCareProcessedFile)

		Const SQL As String = "UPDATE [CaterCareProcessedFile] SET " & _
			"[FileType] = @FileType, " & _
			"[Supplier] = @Supplier, " & _
			"[Identifier] = @Identifier, " & _
			"[Disposition] = @Disposition" & _
			" WHERE [ProcessedFileID] = @ProcessedFileID"

		' stTransaction must belong to scConnection. The update becomes permanent only when
		' the caller commits it.
		Try
			' create the command.
			Using cmdDB As New SqlClient.SqlCommand(SQL, scConnection, stTransaction)
				' initialize the command.
				cmdDB.CommandTimeout = 15
				' The row supplies both the key and the new values, and DBNull fields are
				' written as NULL.
				cmdDB.Parameters.Add("@ProcessedFileID", SqlDbType.Int).Value = _
					drRow(FieldNameProcessedFileID)
				cmdDB.Parameters.Add("@FileType", SqlDbType.Int).Value = _
					drRow(FieldNameFileType)
				cmdDB.Parameters.Add("@Supplier", SqlDbType.Int).Value = _
					drRow(FieldNameSupplier)
				cmdDB.Parameters.Add("@Identifier", SqlDbType.NVarChar).Value = _
					drRow(FieldNameIdentifier)
				cmdDB.Parameters.Add("@Disposition", SqlDbType.VarChar).Value = _
					drRow(FieldNameDisposition)

				' Execute the command.
				cmdDB.ExecuteNonQuery

			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New System.ApplicationException( _
				"clsRalbetoDbCaterCareProcessedFile.Update: " & _
				"Error updating record in table ""CaterCareProcessedFile"": " & Exp.Message, Exp)
		End Try

	End Sub

	''' <summary>
	''' Update a set of records on table "CaterCareProcessedFile".
	''' </summary>
	''' <param name="scConnection"></param>
	''' <param name="stTransaction"></param>
	''' <param name="intProcessedFileID"></param>
	''' <param name="aspParams">List of params for setting values. Each name-value pair must resemble:
	''' New SqlParameter("@[field_name]", [field_value].</param>
	Friend Shared Sub Update( _
	  ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
	  ByVal intProcessedFileID As Integer, _
	  ByVal ParamArray aspParams As SqlParameter())

		Const SQL As String = "UPDATE [CaterCareProcessedFile] SET " & _
			"%SET%" & _
			" WHERE [ProcessedFileID] = @ProcessedFileID"
		Dim strSetFields As List(Of String) = New List(Of String)
		
		' stTransaction must belong to scConnection. Commit and rollback stay with the caller.
		Try
			' split the params into the pieces we need.
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New System.ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & spParam.ParameterName)

				' append to ValueFields list.
				strSetFields.Add( _
					"[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & _
					spParam.ParameterName)
			Next spParam

			' Same building as above: "@Disposition" becomes "[Disposition] = @Disposition",
			' and entries are joined with commas.
			Dim strSQL As String = SQL.Replace( _
				"%SET%", String.Join(", ", strSetFields.ToArray))

			' create the command.
			Using cmdDB As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				' initialize the command.
				cmdDB.CommandTimeout = 15
				cmdDB.Parameters.Add("@ProcessedFileID", SqlDbType.Int).Value = intProcessedFileID
				' The caller's parameters join this command and cannot be reused on another
				' one.
				cmdDB.Parameters.AddRange(aspParams)

				' Execute the command.
				cmdDB.ExecuteNonQuery()

			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New System.ApplicationException( _
				"clsRalbetoDbCaterCareProcessedFile.Update: " & _
				"Error updating record in table ""CaterCareProcessedFile"": " & Exp.Message, Exp)
		End Try

	End Sub


	#End Region

	#Region "Public Shared Methods - GetDataRow"

	' These methods return a single DataRow object for a record on the database, 
	' or nothing if no record found with the passed criteria. The Get* method to use 
	' depends on what is/are the primary key(s) in the table. This class provides 
	' the ability to:
	'
	' - Retrieve a record (when the primary key is a simple data type).
	'
	'		drRow = GetDataRow(intValue)
	'
	' - Retrieve a record (when the primary key is a user defined data type).
	'
	'		drRow = GetDataRow(udtParam)
	'
	' - Retrieve a record (when the primary key consists of multiple fields).
	'
	'		drRow = GetDataRow(field_id_1, field_id_2)
	'
	' - Retrieve a record using custom logic. The 'WHERE' clause of the SQL statement
	'   must start with 'WHERE'. For example:
	'
	'		drRow = GetDataRow( _
	'			" WHERE [Field_1] LIKE 'abc%' AND [Field_2] = 123 " & _
	'			" ORDER BY [_Field_1] ASC, [Field_2] DESC")
	'

	''' <summary>
	''' Retrieves a single datarow.
	''' </summary>
	''' <returns>A clsRalbetoDrCaterCareProcessedFile.</returns>
	Friend Shared Function GetDataRow() As clsRalbetoDbCaterCareProcessedFile.clsRalbetoDrCaterCareProcessedFile
		Dim drDR As clsRalbetoDbCaterCareProcessedFile.clsRalbetoDrCaterCareProcessedFile = Nothing

		' There is no WHERE, so this returns the first row of the whole table, or Nothing when
		' the table is empty. Without ORDER BY, which row that is is up to the server.
		Const SQL As String = "SELECT [ProcessedFileID], [FileType], " & _
			"[Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"

		Try
			' open the connection.
			Using scConnection As New SqlConnection( _
				modGlobals.Connection.RalbetoConnectionString)

				scConnection.Open()

				' create the command.
				Using scCommand As New SqlClient.SqlCommand(SQL, scConnection)
					' initialize the command.
					scCommand.CommandTimeout = 15

					Using sdaAdapter As New SqlDataAdapter(scCommand)
						Using dtTbl As New clsRalbetoDtCaterCareProcessedFile
							sdaAdapter.Fill(dtTbl)

							If dtTbl.Rows.Count > 0 Then _
								drDR = dtTbl.Rows(0)

						End Using
					End Using
				End Using

				' close the connection.
				scConnection.Close()
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New System.ApplicationException( _
				"clsRalbetoDbCaterCareProcessedFile.GetDataRow: " & _
				"Error retrieving data from table ""CaterCareProcessedFile"": " & Exp.Message, Exp)
		End Try

		Return drDR
	End Function


	''' <summary>
	''' Retrieves a single datarow.
	''' </summary>
	''' <param name="aspParams">List of params for selecting record(s) to return. Each 
	''' name-value pair must resemble: New SqlParameter("@[field_name]", [field_value].</param>
	''' <returns>A clsRalbetoDrCaterCareProcessedFile.</returns>
	Friend Shared Function GetDataRow( _
		ByVal ParamArray aspParams As SqlParameter()) _
		As clsRalbetoDbCaterCareProcessedFile.clsRalbetoDrCaterCareProcessedFile

		Dim drDR As clsRalbetoDbCaterCareProcessedFile.clsRalbetoDrCaterCareProcessedFile = Nothing

		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lsWhere As New List(Of String)

			' Each parameter adds "[name] = @name", joined with AND. With no parameters there
			' is no WHERE, and the first row of the whole table is returned.
			strSQL = "SELECT [ProcessedFileID], [FileType], [Supplier], " & _
				"[Identifier], [Disposition] FROM [CaterCareProcessedFile]"

			' split the params into the pieces we need.
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New System.ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & spParam.ParameterName)

				' append to WHERE list.
				lsWhere.Add( _
					"[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
					spParam.ParameterName)
			Next spParam

			' build the WHERE statement.
			If lsWhere.Count > 0 Then _
				strSQL &= " WHERE " & Join(lsWhere.ToArray, " AND ")

			' open the connection.
			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()

				' create the command.
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					' initialize the command.
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddRange(aspParams)

					Using sdaAdapter As New SqlDataAdapter(scCommand)
						Using dtTbl As New clsRalbetoDbCaterCareProcessedFile.clsRalbetoDtCaterCareProcessedFile
							sdaAdapter.Fill(dtTbl)

							' Only the first row is kept. The query has no ORDER BY, so when
							' several rows match, the server decides which comes first.
							' Nothing is returned when none match.
							If dtTbl.Rows.Count > 0 Then _
								drDR = dtTbl.Rows(0)

						End Using
					End Using
				End Using

				' close the connection.
				scConnection.Close()
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New System.ApplicationException( _
				"clsRalbetoDbCaterCareProcessedFile.GetDataRow: " & _
				"Error retrieving data from table ""CaterCareProcessedFile"": " & Exp.Message, Exp)
		End Try

		Return drDR
	End Function


	''' <summary>
	''' Retrieves a single datarow.
	''' </summary>
	''' <param name="aspParams">List of params for selecting record(s) to return. Each 
	''' name-value pair must resemble: New SqlParameter("@[field_name]", [field_value].</param>
	''' <returns>A clsRalbetoDrCaterCareProcessedFile.</returns>
	Friend Shared Function GetDataRowLike( _
		ByVal ParamArray aspParams As SqlParameter()) _
		As clsRalbetoDbCaterCareProcessedFile.clsRalbetoDrCaterCareProcessedFile

		Dim drDR As clsRalbetoDbCaterCareProcessedFile.clsRalbetoDrCaterCareProcessedFile = Nothing

		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lsWhere As New List(Of String)

			strSQL = "SELECT [ProcessedFileID], [FileType], [Supplier], " & _
				"[Identifier], [Disposition] FROM [CaterCareProcessedFile]"

			' split the params into the pieces we need.
			For Each spParam In aspParams
				' Trim strips '@' from both ends of the name, so "@Supplier" becomes the
				' column [Supplier]. Conditions are joined with AND, and with no parameters
				' the whole table is searched.
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New System.ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & spParam.ParameterName)

				' append to WHERE list.
				If TypeOf spParam.Value Is String Then
					' String values are compared with LIKE, so the caller supplies any
					' wildcards. For example, "ABC%" matches values starting with ABC. The
					' characters %, _ and [ keep their LIKE meaning even when meant literally.
					' Values of any other type are compared with '='.
					lsWhere.Add( _
						"[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
						spParam.ParameterName)
				Else
					lsWhere.Add( _
						"[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
						spParam.ParameterName)
				End If
			Next spParam

			' build the WHERE statement.
			If lsWhere.Count > 0 Then _
				strSQL &= " WHERE " & Join(lsWhere.ToArray, " AND ")

			' open the connection.
			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()

				' create the command.
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					' initialize the command.
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddRange(aspParams)

					Using sdaAdapter As New SqlDataAdapter(scCommand)
						Using dtTbl As New clsRalbetoDbCaterCareProcessedFile.clsRalbetoDtCaterCareProcessedFile
							sdaAdapter.Fill(dtTbl)

							' Only the first match is returned, in whatever order the server
							' yields rows. Nothing is returned when no row matches.
							If dtTbl.Rows.Count > 0 Then _
								drDR = dtTbl.Rows(0)

						End Using
					End Using
				End Using

				' close the connection.
				scConnection.Close()
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New System.ApplicationException( _
				"clsRalbetoDbCaterCareProcessedFile.GetDataRow: " & _
				"Error retrieving data from table ""CaterCareProcessedFile"": " & Exp.Message, Exp)
		End Try

		Return drDR
	End Function


	''' <summary>
	''' Retrieves a single datarow.
	''' </summary>
	''' <param name="intProcessedFileID"></param>
	''' <returns>A clsRalbetoDrCaterCareProcessedFile.</returns>
	Friend Shared Function GetDataRow( _
	    ByVal intProcessedFileID As Integer) _
	  As clsRalbetoDbCaterCareProcessedFile.clsRalbetoDrCaterCareProcessedFile

           Dim drDR As clsRalbetoDbCaterCareProcessedFile.clsRalbetoDrCaterCareProcessedFile = Nothing

		Const SQL As String = "SELECT [ProcessedFileID], [FileType], " & _
			"[Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile] WHERE" & _
			" [ProcessedFileID] = @ProcessedFileID"

		Try
			' open the connection.
			Using scConnection As New SqlConnection( _
				modGlobals.Connection.RalbetoConnectionString)

				scConnection.Open()

				' create the command.
				Using scCommand As New SqlClient.SqlCommand(SQL, scConnection)
					' initialize the command.
					scCommand.CommandTimeout = 15
					' AddWithValue infers Int from the Integer argument, which matches the Int
					' type Update uses for this key.
					scCommand.Parameters.AddWithValue( _
						"@ProcessedFileID", intProcessedFileID)

					Using sdaAdapter As New SqlDataAdapter(scCommand)
                           Using dtTbl As New clsRalbetoDbCaterCareProcessedFile.clsRalbetoDtCaterCareProcessedFile
                               sdaAdapter.Fill(dtTbl)

                               ' The key selects at most one record. Nothing means no record has
                               ' this ID.
                               If dtTbl.Rows.Count > 0 Then _
                                   drDR = dtTbl.Rows(0)

                           End Using
					End Using
				End Using

				' close the connection.
				scConnection.Close()
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New System.ApplicationException( _
				"clsRalbetoDbCaterCareProcessedFile.GetDataRow: " & _
				"Error retrieving data from table ""CaterCareProcessedFile"": " & Exp.Message, Exp)
		End Try

		Return drDR
	End Function

	#End Region

	#Region "Public Shared Methods - GetDataTable"

	' These methods fill a DataTable with record(s) from the database that correspond
	' to the parameters. The GetDataTable method should be called with a DataTable object 
	' created from the clsRalbetoDbCaterCareProcessedFile.clsRalbetoDtCaterCareProcessedFile class in
	' order to take full advantage of the class (not explicitly required).

	''' <summary>
	''' Retrieves all record(s) from table CaterCareProcessedFile ordered by the specified criteria.
	''' </summary>
	''' <returns>A clsRalbetoDtCaterCareProcessedFile.</returns>
	''' <remarks>Sql Injection could occur, please clear the parameter before calling.</remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDbCaterCareProcessedFile.clsRalbetoDtCaterCareProcessedFile
		Dim dtTbl As clsRalbetoDbCaterCareProcessedFile.clsRalbetoDtCaterCareProcessedFile

		' strOrderBy is placed after ORDER BY exactly as given; an empty one leaves the rows
		' unsorted. Example value: "[Supplier], [Identifier] DESC".
		Dim strSQL As String = "SELECT [ProcessedFileID], [FileType], " & _
		"[Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile] ORDER BY " & OrderByTerm(strOrderBy)

		Try
			' open the connection.
			Using scConnection As New SqlConnection( _
				modGlobals.Connection.RalbetoConnectionString)

				scConnection.Open()

				' create the command.
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					' initialize the command.
					scCommand.CommandTimeout = 15

					Using sdaAdapter As New SqlDataAdapter(scCommand)
                           dtTbl = New clsRalbetoDbCaterCareProcessedFile.clsRalbetoDtCaterCareProcessedFile
						sdaAdapter.Fill(dtTbl)

					End Using
				End Using

				' close the connection.
				scConnection.Close()
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New System.ApplicationException( _
				"clsRalbetoDbCaterCareProcessedFile.GetDataTable: " & _
				"Error retrieving data from table ""CaterCareProcessedFile"": " & Exp.Message, Exp)
		End Try

		' dtTbl is always assigned when this line is reached, because any failure before Fill
		' throws out of the method. An empty table means no records.
		Return dtTbl
	End Function

	''' <summary>
	''' Retrieves all record(s) from table CaterCareProcessedFile.
	''' </summary>
	''' <returns>A clsRalbetoDtCaterCareProcessedFile.</returns>
	Friend Shared Function GetDataTable() As clsRalbetoDbCaterCareProcessedFile.clsRalbetoDtCaterCareProcessedFile
		Dim dtTbl As clsRalbetoDbCaterCareProcessedFile.clsRalbetoDtCaterCareProcessedFile

           Const SQL As String = "SELECT [ProcessedFileID], [FileType], " & _
             "[Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"

		Try
			' open the connection.
			Using scConnection As New SqlConnection( _
				modGlobals.Connection.RalbetoConnectionString)

				scConnection.Open()

				' create the command.
				Using scCommand As New SqlClient.SqlCommand(SQL, scConnection)
					' initialize the command.
					scCommand.CommandTimeout = 15

					Using sdaAdapter As New SqlDataAdapter(scCommand)
                           dtTbl = New clsRalbetoDbCaterCareProcessedFile.clsRalbetoDtCaterCareProcessedFile
						sdaAdapter.Fill(dtTbl)

					End Using
				End Using

				' close the connection.
				scConnection.Close()
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New System.ApplicationException( _
				"clsRalbetoDbCaterCareProcessedFile.GetDataTable: " & _
				"Error retrieving data from table ""CaterCareProcessedFile"": " & Exp.Message, Exp)
		End Try

		' No rows gives an empty table, never Nothing.
		Return dtTbl
	End Function


	''' <summary>
	''' Retrieves all record(s) from table CaterCareProcessedFile.
	''' </summary>
	''' <param name="aspParams">List of params for selecting record(s) to return. Each 
	''' name-value pair must resemble: New SqlParameter("@[field_name]", [field_value].</param>
	''' <returns>A clsRalbetoDtCaterCareProcessedFile.</returns>
	Friend Shared Function GetDataTable( _
		ByVal ParamArray aspParams As SqlParameter()) _
		As clsRalbetoDbCaterCareProcessedFile.clsRalbetoDtCaterCareProcessedFile

		' Every parameter becomes an equality test, joined with AND. With none, this reads the
		' whole table like GetDataTable().
		Dim dtTbl As clsRalbetoDbCaterCareProcessedFile.clsRalbetoDtCaterCareProcessedFile

		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lsWhere As New List(Of String)

			strSQL = "SELECT [ProcessedFileID], [FileType], [Supplier], " & _
				"[Identifier], [Disposition] FROM [CaterCareProcessedFile]"

			' split the params into the pieces we need.
			For Each spParam In aspParams
				' Names must start with '@'. Trim then removes '@' from both ends to form the
				' column name.
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New System.ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & spParam.ParameterName)

				' append to WHERE list.
				lsWhere.Add( _
					"[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
					spParam.ParameterName)
			Next spParam

			' build the WHERE statement.
			If lsWhere.Count > 0 Then _
				strSQL &= " WHERE " & Join(lsWhere.ToArray, " AND ")

			' open the connection.
			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()

				' create the command.
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					' initialize the command.
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddRange(aspParams)

					Using sdaAdapter As New SqlDataAdapter(scCommand)
                           dtTbl = New clsRalbetoDbCaterCareProcessedFile.clsRalbetoDtCaterCareProcessedFile
						sdaAdapter.Fill(dtTbl)

					End Using
				End Using

				' close the connection.
				scConnection.Close()
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New System.ApplicationException( _
				"clsRalbetoDbCaterCareProcessedFile.GetDataTable: " & _
				"Error retrieving data from table ""CaterCareProcessedFile"": " & Exp.Message, Exp)
		End Try

		' Returns all matching rows, or an empty table when nothing matches.
		Return dtTbl
	End Function


	#End Region

End Class
