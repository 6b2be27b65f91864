' Writes and reads rows of the PCSList table through six Update overloads and one GetDataRow
' function. The Update overloads come in three shapes, each with a plain form and a
' transaction-bound form. One shape binds all 16 columns from separate arguments, one copies them
' from a clsDrPCSList row, and one builds its SET list from whatever SqlParameter objects it is
' handed. Every Update runs on a connection the caller owns and has already opened, while
' GetDataRow opens and closes its own connection from modGlobals.Connection.PcsConnectionString.
' Every method turns any failure into an ApplicationException carrying the method name and the
' inner exception, except a ThreadAbortException, which passes through unchanged.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection

Partial Friend NotInheritable Class clsDbPCSList
	
	''' <summary>
	''' Overwrites all 16 columns of the producer's row through the caller's connection, which must already
	''' be open and is neither opened nor closed here. A string that is Nothing, or a Double? with
	''' no value, stores NULL. An empty string stores an empty string, not NULL. This cannot run on
	''' a connection with a pending transaction; use the overload that takes a SqlTransaction.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal dblfldProducerID As Double?, ByVal strfldProducerCode As String, ByVal strfldProducerName As String, ByVal strfldProducerAddress As String, ByVal strfldProducerCity As String, ByVal strfldProducerState As String, ByVal strfldProcucerPostcode As String, ByVal strfldProducerTel As String, ByVal strfldProducerFax As String, ByVal strfldPRoducerEmail As String, ByVal strfldProducerWeb As String, ByVal strfldProducerContact1 As String, ByVal strfldProducerContact2 As String, ByVal blnfldProducerActive As Boolean, ByVal strfldProducerABN As String, ByVal strfldProducerAttacheCode As String)
		
		' Building the command and executing it both sit inside one Try, so a closed connection, a
		' timeout or a constraint violation all reach the caller as the ApplicationException
		' below.
		Try 
			' The SET list writes fldProducerID back to the same value the WHERE clause matches,
			' so this statement never changes the key. The match is exact equality on a float
			' column: 1234 passed as a Double finds a row stored as 1234, but a value carrying
			' rounding error finds nothing.
			Const strSql As String = "UPDATE [PCSList] SET [fldProducerID] = @fldProducerID, [fldProducerCode] = @fldProducerCode, " & "[fldProducerName] = @fldProducerName, [fldProducerAddress] = @fldProducerAddress, " & "[fldProducerCity] = @fldProducerCity, [fldProducerState] = @fldProducerState, " & "[fldProcucerPostcode] = @fldProcucerPostcode, [fldProducerTel] = @fldProducerTel, " & "[fldProducerFax] = @fldProducerFax, [fldPRoducerEmail] = @fldPRoducerEmail, " & "[fldProducerWeb] = @fldProducerWeb, [fldProducerContact1] = @fldProducerContact1, " & "[fldProducerContact2] = @fldProducerContact2, [fldProducerActive] = @fldProducerActive, " & "[fldProducerABN] = @fldProducerABN, [fldProducerAttacheCode] = @fldProducerAttacheCode WHERE [fldProducerID] = @fldProducerID"
			
			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
				
				' The timeout is in seconds; a statement still running after 30 seconds ends in a
				' SqlException, which the Catch wraps.
				cmdToExecute.CommandTimeout = 30
				
				' A missing ID binds NULL to both the SET and the WHERE. Under SQL Server's
				' default ANSI_NULLS setting, [fldProducerID] = NULL matches no row, so the call
				' finishes without updating anything and without an error.
				If(dblfldProducerID.HasValue = False) Then
					cmdToExecute.Parameters.Add("@fldProducerID", SqlDbType.Float).Value = System.DBNull.Value
				Else
					' Assigning the Double? boxes the underlying Double, so the parameter carries
					' a plain number, e.g. 17.0 for an ID of 17.
					cmdToExecute.Parameters.Add("@fldProducerID", SqlDbType.Float).Value = dblfldProducerID
				End If
				
				' Each string column follows the same rule: Nothing becomes DBNull.Value, and any
				' other string, including an empty one, is sent as is. No Size is set on the
				' NVarChar parameters, so SqlClient sizes each one from the value sent.
				If(strfldProducerCode Is Nothing) Then
					cmdToExecute.Parameters.Add("@fldProducerCode", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldProducerCode", SqlDbType.NVarChar).Value = strfldProducerCode
				End If
				
				If(strfldProducerName Is Nothing) Then
					cmdToExecute.Parameters.Add("@fldProducerName", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldProducerName", SqlDbType.NVarChar).Value = strfldProducerName
				End If
				
				If(strfldProducerAddress Is Nothing) Then
					cmdToExecute.Parameters.Add("@fldProducerAddress", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldProducerAddress", SqlDbType.NVarChar).Value = strfldProducerAddress
				End If
				
				If(strfldProducerCity Is Nothing) Then
					cmdToExecute.Parameters.Add("@fldProducerCity", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldProducerCity", SqlDbType.NVarChar).Value = strfldProducerCity
				End If
				
				If(strfldProducerState Is Nothing) Then
					cmdToExecute.Parameters.Add("@fldProducerState", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldProducerState", SqlDbType.NVarChar).Value = strfldProducerState
				End If
				
				' The parameter and column name fldProcucerPostcode must match the table's column
				' name character for character.
				If(strfldProcucerPostcode Is Nothing) Then
					cmdToExecute.Parameters.Add("@fldProcucerPostcode", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldProcucerPostcode", SqlDbType.NVarChar).Value = strfldProcucerPostcode
				End If
				
				If(strfldProducerTel Is Nothing) Then
					cmdToExecute.Parameters.Add("@fldProducerTel", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldProducerTel", SqlDbType.NVarChar).Value = strfldProducerTel
				End If
				
				If(strfldProducerFax Is Nothing) Then
					cmdToExecute.Parameters.Add("@fldProducerFax", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldProducerFax", SqlDbType.NVarChar).Value = strfldProducerFax
				End If
				
				If(strfldPRoducerEmail Is Nothing) Then
					cmdToExecute.Parameters.Add("@fldPRoducerEmail", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldPRoducerEmail", SqlDbType.NVarChar).Value = strfldPRoducerEmail
				End If
				
				If(strfldProducerWeb Is Nothing) Then
					cmdToExecute.Parameters.Add("@fldProducerWeb", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldProducerWeb", SqlDbType.NVarChar).Value = strfldProducerWeb
				End If
				
				If(strfldProducerContact1 Is Nothing) Then
					cmdToExecute.Parameters.Add("@fldProducerContact1", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldProducerContact1", SqlDbType.NVarChar).Value = strfldProducerContact1
				End If
				
				If(strfldProducerContact2 Is Nothing) Then
					cmdToExecute.Parameters.Add("@fldProducerContact2", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldProducerContact2", SqlDbType.NVarChar).Value = strfldProducerContact2
				End If
				
				' A Boolean always has a value, so this overload never stores NULL in this column;
				' True is stored as bit 1 and False as 0.
				cmdToExecute.Parameters.Add("@fldProducerActive", SqlDbType.Bit).Value = blnfldProducerActive
				
				If(strfldProducerABN Is Nothing) Then
					cmdToExecute.Parameters.Add("@fldProducerABN", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldProducerABN", SqlDbType.NVarChar).Value = strfldProducerABN
				End If
				
				If(strfldProducerAttacheCode Is Nothing) Then
					cmdToExecute.Parameters.Add("@fldProducerAttacheCode", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldProducerAttacheCode", SqlDbType.NVarChar).Value = strfldProducerAttacheCode
				End If
				
				' The affected-row count returned by ExecuteNonQuery is discarded, so an ID that
				' matches no row is not reported to the caller.
				cmdToExecute.ExecuteNonQuery
				
			End Using
			
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' All six Update overloads use this same message text, so the stack trace, not the
			' message, shows which overload failed.
			Throw New System.ApplicationException("clsDbPCSList.Update: Error updating record in table ""PCSList"": " & ex.Message, ex)
		
		End Try
		
	End Sub
	
	''' <summary>
	''' Copies all 16 columns from drRow into that producer's row. Values pass through as the row holds them,
	''' so DBNull in the row stores NULL. drRow must expose every column named by the constants
	''' above. A drRow of Nothing fails here and is rethrown as an ApplicationException.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrPCSList)
		
		' Every value here comes straight from the row's indexer, which already yields
		' DBNull.Value for a null column, so no per-column Nothing check is needed.
		Try 
			Const strSql As String = "UPDATE [PCSList] SET [fldProducerID] = @fldProducerID, [fldProducerCode] = @fldProducerCode, " & "[fldProducerName] = @fldProducerName, [fldProducerAddress] = @fldProducerAddress, " & "[fldProducerCity] = @fldProducerCity, [fldProducerState] = @fldProducerState, " & "[fldProcucerPostcode] = @fldProcucerPostcode, [fldProducerTel] = @fldProducerTel, " & "[fldProducerFax] = @fldProducerFax, [fldPRoducerEmail] = @fldPRoducerEmail, " & "[fldProducerWeb] = @fldProducerWeb, [fldProducerContact1] = @fldProducerContact1, " & "[fldProducerContact2] = @fldProducerContact2, [fldProducerActive] = @fldProducerActive, " & "[fldProducerABN] = @fldProducerABN, [fldProducerAttacheCode] = @fldProducerAttacheCode WHERE [fldProducerID] = @fldProducerID"
			
			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
				
				cmdToExecute.CommandTimeout = 30
				
				' The row's current ID feeds both the SET and the WHERE. If that column was edited
				' in memory, the statement targets the row with the new ID rather than the one
				' originally loaded. A row in the Deleted state cannot be read this way and
				' throws, and the Catch wraps that exception.
				cmdToExecute.Parameters.Add("@fldProducerID", SqlDbType.Float).Value = drRow(FieldNamefldProducerID)
				
				cmdToExecute.Parameters.Add("@fldProducerCode", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerCode)
				
				cmdToExecute.Parameters.Add("@fldProducerName", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerName)
				
				cmdToExecute.Parameters.Add("@fldProducerAddress", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerAddress)
				
				cmdToExecute.Parameters.Add("@fldProducerCity", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerCity)
				
				cmdToExecute.Parameters.Add("@fldProducerState", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerState)
				
				cmdToExecute.Parameters.Add("@fldProcucerPostcode", SqlDbType.NVarChar).Value = drRow(FieldNamefldProcucerPostcode)
				
				cmdToExecute.Parameters.Add("@fldProducerTel", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerTel)
				
				cmdToExecute.Parameters.Add("@fldProducerFax", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerFax)
				
				cmdToExecute.Parameters.Add("@fldPRoducerEmail", SqlDbType.NVarChar).Value = drRow(FieldNamefldPRoducerEmail)
				
				cmdToExecute.Parameters.Add("@fldProducerWeb", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerWeb)
				
				cmdToExecute.Parameters.Add("@fldProducerContact1", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerContact1)
				
				cmdToExecute.Parameters.Add("@fldProducerContact2", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerContact2)
				
				' The bit parameter takes whatever the row holds for the active flag, so DBNull
				' stores NULL here, unlike the argument overload, where the Boolean type rules
				' NULL out.
				cmdToExecute.Parameters.Add("@fldProducerActive", SqlDbType.Bit).Value = drRow(FieldNamefldProducerActive)
				
				cmdToExecute.Parameters.Add("@fldProducerABN", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerABN)
				
				cmdToExecute.Parameters.Add("@fldProducerAttacheCode", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerAttacheCode)
				
				' As in the argument overload, a row count of zero passes unnoticed.
				cmdToExecute.ExecuteNonQuery
				
			End Using
			
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbPCSList.Update: Error updating record in table ""PCSList"": " & ex.Message, ex)
		
		End Try
		
	End Sub
	
	''' <summary>
	''' Builds one SET assignment per parameter, naming the column after the parameter without its
	''' '@'. The statement has no WHERE clause, so the assignments apply to every row of PCSList.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		
		Const strSqlUpdate As String = "UPDATE [PCSList] SET "
		Dim strSql As String
		Dim colSetStatements As New List(Of String)
		
		Try 
			' With an empty array the list stays empty and the text becomes UPDATE [PCSList] SET
			' with nothing after it, which SQL Server rejects. A Nothing element throws a
			' NullReferenceException. The Catch wraps both.
			For Each spParam As SqlParameter In aspParams
				
				' This ApplicationException is thrown inside the Try, so the generic Catch wraps
				' it again, and the caller sees it as the InnerException of a second
				' ApplicationException.
				If(spParam.ParameterName.StartsWith("@") = False) Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' For example, @fldProducerActive yields [fldProducerActive] =
					' @fldProducerActive. TrimStart removes every leading '@', so @@X would name
					' column X while still referring to parameter @@X. The name is placed in the
					' SQL text between brackets, so it must be an existing column of PCSList.
					colSetStatements.Add("[" & spParam.ParameterName.TrimStart(New Char(){"@"c}) & "] = " & spParam.ParameterName)
				End If
				
			Next
			
			' With @fldProducerActive and @fldProducerName passed, strSql becomes UPDATE [PCSList]
			' SET [fldProducerActive] = @fldProducerActive, [fldProducerName] = @fldProducerName.
			strSql = strSqlUpdate & String.Join(", ", colSetStatements.ToArray) & ""
			
			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
				
				cmdToExecute.CommandTimeout = 30
				
				' The caller's own SqlParameter objects are added. ADO.NET lets a parameter belong
				' to only one collection, so objects already attached to another command make
				' AddRange throw.
				cmdToExecute.Parameters.AddRange(aspParams)
				
				cmdToExecute.ExecuteNonQuery
				
			End Using
			
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbPCSList.Update: Error updating record in table ""PCSList"": " & ex.Message, ex)
		
		End Try
		
	End Sub
	
	''' <summary>
	''' Binds values the same way as the first overload, but the command is enlisted in
	''' stTransaction, so the change commits or rolls back with it.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal dblfldProducerID As Double?, ByVal strfldProducerCode As String, ByVal strfldProducerName As String, ByVal strfldProducerAddress As String, ByVal strfldProducerCity As String, ByVal strfldProducerState As String, ByVal strfldProcucerPostcode As String, ByVal strfldProducerTel As String, ByVal strfldProducerFax As String, ByVal strfldPRoducerEmail As String, ByVal strfldProducerWeb As String, ByVal strfldProducerContact1 As String, ByVal strfldProducerContact2 As String, ByVal blnfldProducerActive As Boolean, ByVal strfldProducerABN As String, ByVal strfldProducerAttacheCode As String)
		
		Try 
			Const strSql As String = "UPDATE [PCSList] SET [fldProducerID] = @fldProducerID, [fldProducerCode] = @fldProducerCode, " & "[fldProducerName] = @fldProducerName, [fldProducerAddress] = @fldProducerAddress, " & "[fldProducerCity] = @fldProducerCity, [fldProducerState] = @fldProducerState, " & "[fldProcucerPostcode] = @fldProcucerPostcode, [fldProducerTel] = @fldProducerTel, " & "[fldProducerFax] = @fldProducerFax, [fldPRoducerEmail] = @fldPRoducerEmail, " & "[fldProducerWeb] = @fldProducerWeb, [fldProducerContact1] = @fldProducerContact1, " & "[fldProducerContact2] = @fldProducerContact2, [fldProducerActive] = @fldProducerActive, " & "[fldProducerABN] = @fldProducerABN, [fldProducerAttacheCode] = @fldProducerAttacheCode WHERE [fldProducerID] = @fldProducerID"
			
			' SqlClient requires the command's transaction to be the connection's pending one. A
			' transaction from another connection makes ExecuteNonQuery throw, and so does passing
			' Nothing while one is pending; the Catch wraps either error.
			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
				
				cmdToExecute.CommandTimeout = 30
				
				' A missing ID again binds NULL to both the SET and the WHERE, so no row matches
				' and the transaction records no change.
				If(dblfldProducerID.HasValue = False) Then
					cmdToExecute.Parameters.Add("@fldProducerID", SqlDbType.Float).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldProducerID", SqlDbType.Float).Value = dblfldProducerID
				End If
				
				If(strfldProducerCode Is Nothing) Then
					cmdToExecute.Parameters.Add("@fldProducerCode", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldProducerCode", SqlDbType.NVarChar).Value = strfldProducerCode
				End If
				
				If(strfldProducerName Is Nothing) Then
					cmdToExecute.Parameters.Add("@fldProducerName", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldProducerName", SqlDbType.NVarChar).Value = strfldProducerName
				End If
				
				If(strfldProducerAddress Is Nothing) Then
					cmdToExecute.Parameters.Add("@fldProducerAddress", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldProducerAddress", SqlDbType.NVarChar).Value = strfldProducerAddress
				End If
				
				If(strfldProducerCity Is Nothing) Then
					cmdToExecute.Parameters.Add("@fldProducerCity", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldProducerCity", SqlDbType.NVarChar).Value = strfldProducerCity
				End If
				
				If(strfldProducerState Is Nothing) Then
					cmdToExecute.Parameters.Add("@fldProducerState", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldProducerState", SqlDbType.NVarChar).Value = strfldProducerState
				End If
				
				If(strfldProcucerPostcode Is Nothing) Then
					cmdToExecute.Parameters.Add("@fldProcucerPostcode", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldProcucerPostcode", SqlDbType.NVarChar).Value = strfldProcucerPostcode
				End If
				
				If(strfldProducerTel Is Nothing) Then
					cmdToExecute.Parameters.Add("@fldProducerTel", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldProducerTel", SqlDbType.NVarChar).Value = strfldProducerTel
				End If
				
				If(strfldProducerFax Is Nothing) Then
					cmdToExecute.Parameters.Add("@fldProducerFax", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldProducerFax", SqlDbType.NVarChar).Value = strfldProducerFax
				End If
				
				If(strfldPRoducerEmail Is Nothing) Then
					cmdToExecute.Parameters.Add("@fldPRoducerEmail", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldPRoducerEmail", SqlDbType.NVarChar).Value = strfldPRoducerEmail
				End If
				
				If(strfldProducerWeb Is Nothing) Then
					cmdToExecute.Parameters.Add("@fldProducerWeb", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldProducerWeb", SqlDbType.NVarChar).Value = strfldProducerWeb
				End If
				
				If(strfldProducerContact1 Is Nothing) Then
					cmdToExecute.Parameters.Add("@fldProducerContact1", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldProducerContact1", SqlDbType.NVarChar).Value = strfldProducerContact1
				End If
				
				If(strfldProducerContact2 Is Nothing) Then
					cmdToExecute.Parameters.Add("@fldProducerContact2", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldProducerContact2", SqlDbType.NVarChar).Value = strfldProducerContact2
				End If
				
				' The active flag cannot be NULL here either; False is stored as 0.
				cmdToExecute.Parameters.Add("@fldProducerActive", SqlDbType.Bit).Value = blnfldProducerActive
				
				If(strfldProducerABN Is Nothing) Then
					cmdToExecute.Parameters.Add("@fldProducerABN", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldProducerABN", SqlDbType.NVarChar).Value = strfldProducerABN
				End If
				
				If(strfldProducerAttacheCode Is Nothing) Then
					cmdToExecute.Parameters.Add("@fldProducerAttacheCode", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldProducerAttacheCode", SqlDbType.NVarChar).Value = strfldProducerAttacheCode
				End If
				
				' Nothing is committed here. The change becomes permanent only when the caller
				' commits stTransaction, and a rollback undoes it.
				cmdToExecute.ExecuteNonQuery
				
			End Using
			
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbPCSList.Update: Error updating record in table ""PCSList"": " & ex.Message, ex)
		
		End Try
		
	End Sub
	
	''' <summary>
	''' Copies a row inside the caller's transaction. Column values, including DBNull, pass through
	''' exactly as in the non-transaction row overload.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrPCSList)
		
		Try 
			Const strSql As String = "UPDATE [PCSList] SET [fldProducerID] = @fldProducerID, [fldProducerCode] = @fldProducerCode, " & "[fldProducerName] = @fldProducerName, [fldProducerAddress] = @fldProducerAddress, " & "[fldProducerCity] = @fldProducerCity, [fldProducerState] = @fldProducerState, " & "[fldProcucerPostcode] = @fldProcucerPostcode, [fldProducerTel] = @fldProducerTel, " & "[fldProducerFax] = @fldProducerFax, [fldPRoducerEmail] = @fldPRoducerEmail, " & "[fldProducerWeb] = @fldProducerWeb, [fldProducerContact1] = @fldProducerContact1, " & "[fldProducerContact2] = @fldProducerContact2, [fldProducerActive] = @fldProducerActive, " & "[fldProducerABN] = @fldProducerABN, [fldProducerAttacheCode] = @fldProducerAttacheCode WHERE [fldProducerID] = @fldProducerID"
			
			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
				
				cmdToExecute.CommandTimeout = 30
				
				' As in the other row overload, the row's current ID, not its original one,
				' selects the target row.
				cmdToExecute.Parameters.Add("@fldProducerID", SqlDbType.Float).Value = drRow(FieldNamefldProducerID)
				
				cmdToExecute.Parameters.Add("@fldProducerCode", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerCode)
				
				cmdToExecute.Parameters.Add("@fldProducerName", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerName)
				
				cmdToExecute.Parameters.Add("@fldProducerAddress", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerAddress)
				
				cmdToExecute.Parameters.Add("@fldProducerCity", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerCity)
				
				cmdToExecute.Parameters.Add("@fldProducerState", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerState)
				
				cmdToExecute.Parameters.Add("@fldProcucerPostcode", SqlDbType.NVarChar).Value = drRow(FieldNamefldProcucerPostcode)
				
				cmdToExecute.Parameters.Add("@fldProducerTel", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerTel)
				
				cmdToExecute.Parameters.Add("@fldProducerFax", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerFax)
				
				cmdToExecute.Parameters.Add("@fldPRoducerEmail", SqlDbType.NVarChar).Value = drRow(FieldNamefldPRoducerEmail)
				
				cmdToExecute.Parameters.Add("@fldProducerWeb", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerWeb)
				
				cmdToExecute.Parameters.Add("@fldProducerContact1", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerContact1)
				
				cmdToExecute.Parameters.Add("@fldProducerContact2", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerContact2)
				
				cmdToExecute.Parameters.Add("@fldProducerActive", SqlDbType.Bit).Value = drRow(FieldNamefldProducerActive)
				
				cmdToExecute.Parameters.Add("@fldProducerABN", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerABN)
				
				cmdToExecute.Parameters.Add("@fldProducerAttacheCode", SqlDbType.NVarChar).Value = drRow(FieldNamefldProducerAttacheCode)
				
				cmdToExecute.ExecuteNonQuery
				
			End Using
			
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbPCSList.Update: Error updating record in table ""PCSList"": " & ex.Message, ex)
		
		End Try
		
	End Sub
	
	''' <summary>
	''' Transaction-bound form of the parameter-array update. It also has no WHERE clause, so every
	''' row of PCSList receives the values, and stTransaction holds that change until the caller
	''' ends it.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		
		Const strSqlUpdate As String = "UPDATE [PCSList] SET "
		Dim strSql As String
		Dim colSetStatements As New List(Of String)
		
		Try 
			For Each spParam As SqlParameter In aspParams
				
				' A name without '@' raises an ApplicationException, which the Catch below wraps a
				' second time.
				If(spParam.ParameterName.StartsWith("@") = False) Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					colSetStatements.Add("[" & spParam.ParameterName.TrimStart(New Char(){"@"c}) & "] = " & spParam.ParameterName)
				End If
				
			Next
			
			' For example, a single @fldProducerCode parameter gives UPDATE [PCSList] SET
			' [fldProducerCode] = @fldProducerCode.
			strSql = strSqlUpdate & String.Join(", ", colSetStatements.ToArray) & ""
			
			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
				
				cmdToExecute.CommandTimeout = 30
				
				' AddRange uses the caller's objects, so their values, types and sizes are sent
				' exactly as the caller set them.
				cmdToExecute.Parameters.AddRange(aspParams)
				
				cmdToExecute.ExecuteNonQuery
				
			End Using
			
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbPCSList.Update: Error updating record in table ""PCSList"": " & ex.Message, ex)
		
		End Try
		
	End Sub
	
	''' <summary>
	''' Reads the whole PCSList table and returns its first row as a clsDrPCSList, or Nothing when
	''' the table is empty. The query has no WHERE or ORDER BY, so when there is more than one row,
	''' SQL Server does not promise which one comes first.
	''' </summary>
	Friend Shared Function GetDataRow() As clsDrPCSList
		
		Dim drData As clsDrPCSList
		
		Try 
			' Selects the same 16 columns the Update overloads write, so a returned row can be
			' passed straight back to a row-based Update.
			Const strSql As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], " & "[fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], " & "[fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], " & "[fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"
			
			' Set up front so that an empty table yields Nothing as the result.
			drData = Nothing
			
			' This connection belongs to the method alone: it is opened here and disposed at End
			' Using, so it cannot take part in a caller's transaction.
			Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
				
				scConnection.Open
				
				Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
					
					cmdToExecute.CommandTimeout = 30
					
					Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
						
						Using dtData As clsDtPCSList = New clsDtPCSList()
							
							' Fill loads every row of the table into clsDtPCSList, even though
							' only the first is kept.
							sdaAdapter.Fill(dtData)
							
							If (dtData.Rows.Count > 0) Then
								' DirectCast throws unless clsDtPCSList creates its rows as
								' clsDrPCSList, so this line depends on that table type.
								drData = DirectCast(dtData.Rows(0), clsDrPCSList)
							End If
							
						End Using
						
					End Using
					
				End Using
				
				scConnection.Close
				
			End Using
			
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' The wrapped message names GetDataRow, which tells read failures apart from the
			' Update messages.
			Throw New System.ApplicationException("clsDbPCSList.GetDataRow: Error retrieving data from table ""PCSList"": " & ex.Message, ex)
		
		End Try
		
		' Reached only on success, since any failure leaves through the Throw above. The caller
		' therefore receives a row, Nothing for an empty table, or an exception.
		Return drData
		
	End Function
	
End Class
