' Writes rows of the SQL Server table BatchLocation through ADO.NET. Each Shared method builds a
' parameterized INSERT or UPDATE for the columns named by the constants and runs it with a
' 30-second timeout. The overloads form three families that differ only in who owns the
' connection: some open and dispose their own connection from Connection.PcsConnectionString, some
' run on an open connection the caller supplies, and some also enlist a caller's SqlTransaction.
' Inserts either let the server assign the key and read it back with SELECT @@Identity on the same
' connection, or write an explicit key. Every failure except a thread abort is rethrown as an
' ApplicationException naming the method, with the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBatchLocation

	''' <summary>
	''' The row-based methods use these name constants to index drRow. The SQL text in each method
	''' spells the column names out separately, so renaming a column means changing both the
	''' constant and every statement.
	''' </summary>
	Public Const FieldNamefldBatchLocationID As String = "fldBatchLocationID"
	''' <summary>
	''' The methods below pass SqlDbType values directly rather than these type constants, so the
	''' two must be kept in step by hand.
	''' </summary>
	Public Const FieldTypefldBatchLocationID As SqlDbType = SqlDbType.BigInt
	Public Const FieldNamefldBatchLocationDescription As String = "fldBatchLocationDescription"
	Public Const FieldTypefldBatchLocationDescription As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamefldBatchLocationActive As String = "fldBatchLocationActive"
	Public Const FieldTypefldBatchLocationActive As SqlDbType = SqlDbType.Bit
	
	''' <summary>
	''' Every other member is Shared, so callers never need an instance; the constructor only runs
	''' the base constructor.
	''' </summary>
	Public Sub New()
		
		MyBase.New
		
	End Sub
	
    Friend Shared Function Insert(ByVal strfldBatchLocationDescription As String, ByVal blnfldBatchLocationActive As Boolean) As Long
		
		Try
			Dim strSQL As String = "INSERT INTO [BatchLocation] ([fldBatchLocationDescription], [fldBatchLocationActive]) VALUES (@fldBatchLocationDescription, @fldBatchLocationActive)"
			Using scnInsert As New SqlConnection(Connection.PcsConnectionString)
				scnInsert.Open()
				Using cmdInsert As New SqlCommand(strSQL, scnInsert)
					' The timeout is in seconds, and every command in the class uses the same 30.
					cmdInsert.CommandTimeout = 30
					cmdInsert.Parameters.Add("@fldBatchLocationDescription", SqlDbType.VarChar).Value = strfldBatchLocationDescription
					cmdInsert.Parameters.Add("@fldBatchLocationActive", SqlDbType.Bit).Value = blnfldBatchLocationActive
					cmdInsert.ExecuteNonQuery()
				End Using
				Using cmdAutoKey As New SqlCommand("SELECT @@Identity", scnInsert)
					cmdAutoKey.CommandTimeout = 30
					' @@IDENTITY is numeric, so ExecuteScalar returns a Decimal that CType narrows
					' to Long, e.g. 42D becomes 42. Assigning to the function name sets the return
					' value.
					Insert = CType(cmdAutoKey.ExecuteScalar, Long)
				End Using
				scnInsert.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' Thread aborts are rethrown unchanged so that callers still see their type. Wrapping
			' them would hide it, and the runtime raises a ThreadAbortException again at the end
			' of the catch anyway.
			Throw
		Catch ex As Exception
			' Any other failure, whether connection, SQL or conversion, becomes an
			' ApplicationException whose message names the method and table. Callers that need the
			' SqlException must read InnerException.
			Throw New ApplicationException("clsDbBatchLocation.Insert: Error inserting record to table ""BatchLocation"": " & ex.Message, ex)
		End Try
		
	End Function
	
    ''' <summary>
    ''' Inserts a row with an explicit key on a private connection. IDENTITY_INSERT is switched on
    ''' and off inside the same batch because the setting is per session, and the key column accepts
    ''' an explicit value only while it is on.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngfldBatchLocationID As Int64, ByVal strfldBatchLocationDescription As String, ByVal blnfldBatchLocationActive As Boolean)
		
		Try
			Dim strSQL As String = "SET IDENTITY_INSERT [BatchLocation] ON; INSERT INTO [BatchLocation] ([fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive]) VALUES (@fldBatchLocationID, @fldBatchLocationDescription, @fldBatchLocationActive); SET IDENTITY_INSERT [BatchLocation] OFF"
			Using scnInsert As New SqlConnection(Connection.PcsConnectionString)
				scnInsert.Open()
				Using cmdInsert As New SqlCommand(strSQL, scnInsert)
					cmdInsert.CommandTimeout = 30
					cmdInsert.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = lngfldBatchLocationID
					cmdInsert.Parameters.Add("@fldBatchLocationDescription", SqlDbType.VarChar).Value = strfldBatchLocationDescription
					cmdInsert.Parameters.Add("@fldBatchLocationActive", SqlDbType.Bit).Value = blnfldBatchLocationActive
					cmdInsert.ExecuteNonQuery()
				End Using
				scnInsert.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchLocation.Insert: Error inserting record to table ""BatchLocation"": " & ex.Message, ex)
		End Try
		
	End Sub
	
	''' <summary>
	''' Works like the first Insert, but reads the description and active flag from drRow and writes
	''' the new key back into drRow's key column, so afterwards the row object holds the server key.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDbBatchLocation.clsDrBatchLocation)
		
		Try
			Dim strSQL As String = "INSERT INTO [BatchLocation] ([fldBatchLocationDescription], [fldBatchLocationActive]) VALUES (@fldBatchLocationDescription, @fldBatchLocationActive)"
			Using scnInsert As New SqlConnection(Connection.PcsConnectionString)
				scnInsert.Open()
				Using cmdInsert As New SqlCommand(strSQL, scnInsert)
					cmdInsert.CommandTimeout = 30
					cmdInsert.Parameters.Add("@fldBatchLocationDescription", SqlDbType.VarChar).Value = drRow(clsDbBatchLocation.FieldNamefldBatchLocationDescription)
					cmdInsert.Parameters.Add("@fldBatchLocationActive", SqlDbType.Bit).Value = drRow(clsDbBatchLocation.FieldNamefldBatchLocationActive)
					cmdInsert.ExecuteNonQuery()
				End Using
				Using cmdAutoKey As New SqlCommand("SELECT @@Identity", scnInsert)
					cmdAutoKey.CommandTimeout = 30
					' The key column receives whatever ExecuteScalar returned, a Decimal for
					' @@IDENTITY, without the CType used by the Long-returning overloads.
					drRow(clsDbBatchLocation.FieldNamefldBatchLocationID) = cmdAutoKey.ExecuteScalar
				End Using
				scnInsert.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchLocation.InsertAutoKeys: Error inserting record to table ""BatchLocation"": " & ex.Message, ex)
		End Try
		
	End Sub
	
	''' <summary>
	''' Row-based counterpart of the explicit-key Insert. drRow must already hold the key, which is
	''' sent as-is while IDENTITY_INSERT is enabled for this batch.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbBatchLocation.clsDrBatchLocation)
		
		Try
			Dim strSQL As String = "SET IDENTITY_INSERT [BatchLocation] ON; INSERT INTO [BatchLocation] ([fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive]) VALUES (@fldBatchLocationID, @fldBatchLocationDescription, @fldBatchLocationActive); SET IDENTITY_INSERT [BatchLocation] OFF"
			Using scnInsert As New SqlConnection(Connection.PcsConnectionString)
				scnInsert.Open()
				Using cmdInsert As New SqlCommand(strSQL, scnInsert)
					cmdInsert.CommandTimeout = 30
					cmdInsert.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = drRow(clsDbBatchLocation.FieldNamefldBatchLocationID)
					cmdInsert.Parameters.Add("@fldBatchLocationDescription", SqlDbType.VarChar).Value = drRow(clsDbBatchLocation.FieldNamefldBatchLocationDescription)
					cmdInsert.Parameters.Add("@fldBatchLocationActive", SqlDbType.Bit).Value = drRow(clsDbBatchLocation.FieldNamefldBatchLocationActive)
					cmdInsert.ExecuteNonQuery()
				End Using
				scnInsert.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchLocation.Insert: Error inserting record to table ""BatchLocation"": " & ex.Message, ex)
		End Try
		
	End Sub
	
	''' <summary>
	''' Runs on a connection the caller owns. The connection must already be open and is neither
	''' opened nor closed here; the key read works only because both commands share that
	''' connection's session. No transaction is attached, so SqlCommand rejects this call while the
	''' connection has a pending local transaction.
	''' </summary>
	Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal strfldBatchLocationDescription As String, ByVal blnfldBatchLocationActive As Boolean) As Long
		
		Try
			Dim strSQL As String = "INSERT INTO [BatchLocation] ([fldBatchLocationDescription], [fldBatchLocationActive]) VALUES (@fldBatchLocationDescription, @fldBatchLocationActive)"
			Using cmdInsert As New SqlCommand(strSQL, scConnection)
				cmdInsert.CommandTimeout = 30
				cmdInsert.Parameters.Add("@fldBatchLocationDescription", SqlDbType.VarChar).Value = strfldBatchLocationDescription
				cmdInsert.Parameters.Add("@fldBatchLocationActive", SqlDbType.Bit).Value = blnfldBatchLocationActive
				cmdInsert.ExecuteNonQuery()
			End Using
			Using cmdAutoKey As New SqlCommand("SELECT @@Identity", scConnection)
				cmdAutoKey.CommandTimeout = 30
				Insert = CType(cmdAutoKey.ExecuteScalar, Long)
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchLocation.Insert: Error inserting record to table ""BatchLocation"": " & ex.Message, ex)
		End Try
		
	End Function
	
    ''' <summary>
    ''' Runs on the caller's connection without touching IDENTITY_INSERT. If the key column is an
    ''' identity column, the caller must turn IDENTITY_INSERT on for BatchLocation on this session
    ''' beforehand and off afterwards.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal lngfldBatchLocationID As Int64, ByVal strfldBatchLocationDescription As String, ByVal blnfldBatchLocationActive As Boolean)
		
		Try
			Dim strSQL As String = "INSERT INTO [BatchLocation] ([fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive]) VALUES (@fldBatchLocationID, @fldBatchLocationDescription, @fldBatchLocationActive)"
			Using cmdInsert As New SqlCommand(strSQL, scConnection)
				cmdInsert.CommandTimeout = 30
				cmdInsert.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = lngfldBatchLocationID
				cmdInsert.Parameters.Add("@fldBatchLocationDescription", SqlDbType.VarChar).Value = strfldBatchLocationDescription
				cmdInsert.Parameters.Add("@fldBatchLocationActive", SqlDbType.Bit).Value = blnfldBatchLocationActive
				cmdInsert.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchLocation.Insert: Error inserting record to table ""BatchLocation"": " & ex.Message, ex)
		End Try
		
    End Sub
	
	''' <summary>
	''' Row-based auto-key insert on an open connection the caller supplies; the new key is written
	''' back into drRow, as in the version that opens its own connection.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbBatchLocation.clsDrBatchLocation)
		
		Try
			Dim strSQL As String = "INSERT INTO [BatchLocation] ([fldBatchLocationDescription], [fldBatchLocationActive]) VALUES (@fldBatchLocationDescription, @fldBatchLocationActive)"
			Using cmdInsert As New SqlCommand(strSQL, scConnection)
				cmdInsert.CommandTimeout = 30
				cmdInsert.Parameters.Add("@fldBatchLocationDescription", SqlDbType.VarChar).Value = drRow(clsDbBatchLocation.FieldNamefldBatchLocationDescription)
				cmdInsert.Parameters.Add("@fldBatchLocationActive", SqlDbType.Bit).Value = drRow(clsDbBatchLocation.FieldNamefldBatchLocationActive)
				cmdInsert.ExecuteNonQuery()
			End Using
			Using cmdAutoKey As New SqlCommand("SELECT @@Identity", scConnection)
				cmdAutoKey.CommandTimeout = 30
				drRow(clsDbBatchLocation.FieldNamefldBatchLocationID) = cmdAutoKey.ExecuteScalar
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchLocation.InsertAutoKeys: Error inserting record to table ""BatchLocation"": " & ex.Message, ex)
		End Try
		
	End Sub
	
	''' <summary>
	''' Row-based explicit-key insert on the caller's connection; like the matching Insert overload,
	''' it leaves IDENTITY_INSERT to the caller.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbBatchLocation.clsDrBatchLocation)
		
		Try
			Dim strSQL As String = "INSERT INTO [BatchLocation] ([fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive]) VALUES (@fldBatchLocationID, @fldBatchLocationDescription, @fldBatchLocationActive)"
			Using cmdInsert As New SqlCommand(strSQL, scConnection)
				cmdInsert.CommandTimeout = 30
				cmdInsert.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = drRow(clsDbBatchLocation.FieldNamefldBatchLocationID)
				cmdInsert.Parameters.Add("@fldBatchLocationDescription", SqlDbType.VarChar).Value = drRow(clsDbBatchLocation.FieldNamefldBatchLocationDescription)
				cmdInsert.Parameters.Add("@fldBatchLocationActive", SqlDbType.Bit).Value = drRow(clsDbBatchLocation.FieldNamefldBatchLocationActive)
				cmdInsert.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchLocation.Insert: Error inserting record to table ""BatchLocation"": " & ex.Message, ex)
		End Try
		
    End Sub
	
	''' <summary>
	''' Transaction variant. Both commands are enlisted in stTransaction, which must belong to
	''' scConnection, so the row and the key read commit or roll back together with the caller's
	''' other work. After a rollback, the returned key points at no row.
	''' </summary>
	Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldBatchLocationDescription As String, ByVal blnfldBatchLocationActive As Boolean) As Long
		
		Try
			Dim strSQL As String = "INSERT INTO [BatchLocation] ([fldBatchLocationDescription], [fldBatchLocationActive]) VALUES (@fldBatchLocationDescription, @fldBatchLocationActive)"
			Using cmdInsert As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdInsert.CommandTimeout = 30
				cmdInsert.Parameters.Add("@fldBatchLocationDescription", SqlDbType.VarChar).Value = strfldBatchLocationDescription
				cmdInsert.Parameters.Add("@fldBatchLocationActive", SqlDbType.Bit).Value = blnfldBatchLocationActive
				cmdInsert.ExecuteNonQuery()
			End Using
			' The key query must carry the transaction too; a command without it on a connection
			' with a pending transaction throws.
			Using cmdAutoKey As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				cmdAutoKey.CommandTimeout = 30
				Insert = CType(cmdAutoKey.ExecuteScalar, Long)
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchLocation.Insert: Error inserting record to table ""BatchLocation"": " & ex.Message, ex)
		End Try
		
	End Function
	
    ''' <summary>
    ''' Explicit-key insert inside the caller's transaction; IDENTITY_INSERT is again the caller's
    ''' responsibility.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldBatchLocationID As Int64, ByVal strfldBatchLocationDescription As String, ByVal blnfldBatchLocationActive As Boolean)
		
		Try
			Dim strSQL As String = "INSERT INTO [BatchLocation] ([fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive]) VALUES (@fldBatchLocationID, @fldBatchLocationDescription, @fldBatchLocationActive)"
			Using cmdInsert As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdInsert.CommandTimeout = 30
				cmdInsert.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = lngfldBatchLocationID
				cmdInsert.Parameters.Add("@fldBatchLocationDescription", SqlDbType.VarChar).Value = strfldBatchLocationDescription
				cmdInsert.Parameters.Add("@fldBatchLocationActive", SqlDbType.Bit).Value = blnfldBatchLocationActive
				cmdInsert.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchLocation.Insert: Error inserting record to table ""BatchLocation"": " & ex.Message, ex)
		End Try
		
    End Sub
	
	''' <summary>
	''' Auto-key row insert inside the caller's transaction. drRow receives the key at once,
	''' although the row only becomes permanent when the caller commits.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbBatchLocation.clsDrBatchLocation)
		
		Try
			Dim strSQL As String = "INSERT INTO [BatchLocation] ([fldBatchLocationDescription], [fldBatchLocationActive]) VALUES (@fldBatchLocationDescription, @fldBatchLocationActive)"
			Using cmdInsert As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdInsert.CommandTimeout = 30
				cmdInsert.Parameters.Add("@fldBatchLocationDescription", SqlDbType.VarChar).Value = drRow(clsDbBatchLocation.FieldNamefldBatchLocationDescription)
				cmdInsert.Parameters.Add("@fldBatchLocationActive", SqlDbType.Bit).Value = drRow(clsDbBatchLocation.FieldNamefldBatchLocationActive)
				cmdInsert.ExecuteNonQuery()
			End Using
			Using cmdAutoKey As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				cmdAutoKey.CommandTimeout = 30
				drRow(clsDbBatchLocation.FieldNamefldBatchLocationID) = cmdAutoKey.ExecuteScalar
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchLocation.InsertAutoKeys: Error inserting record to table ""BatchLocation"": " & ex.Message, ex)
		End Try
		
	End Sub
	
	''' <summary>
	''' Explicit-key row insert inside the caller's transaction, with the key taken from drRow and
	''' IDENTITY_INSERT left to the caller.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbBatchLocation.clsDrBatchLocation)
		
		Try
			Dim strSQL As String = "INSERT INTO [BatchLocation] ([fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive]) VALUES (@fldBatchLocationID, @fldBatchLocationDescription, @fldBatchLocationActive)"
			Using cmdInsert As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdInsert.CommandTimeout = 30
				cmdInsert.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = drRow(clsDbBatchLocation.FieldNamefldBatchLocationID)
				cmdInsert.Parameters.Add("@fldBatchLocationDescription", SqlDbType.VarChar).Value = drRow(clsDbBatchLocation.FieldNamefldBatchLocationDescription)
				cmdInsert.Parameters.Add("@fldBatchLocationActive", SqlDbType.Bit).Value = drRow(clsDbBatchLocation.FieldNamefldBatchLocationActive)
				cmdInsert.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchLocation.Insert: Error inserting record to table ""BatchLocation"": " & ex.Message, ex)
		End Try
		
	End Sub
	
    ''' <summary>
    ''' Overwrites both non-key columns of the row whose key equals lngfldBatchLocationID, on a
    ''' private connection. The affected-row count from ExecuteNonQuery is discarded, so an unknown
    ''' key changes nothing and raises no error.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngfldBatchLocationID As Int64, ByVal strfldBatchLocationDescription As String, ByVal blnfldBatchLocationActive As Boolean)
		
		Try
			Dim strSQL As String = "UPDATE [BatchLocation] SET [fldBatchLocationDescription] = @fldBatchLocationDescription, [fldBatchLocationActive] = @fldBatchLocationActive WHERE [fldBatchLocationID] = @fldBatchLocationID"
			Using scnUpdate As New SqlConnection(Connection.PcsConnectionString)
				scnUpdate.Open()
				Using cmdUpdate As New SqlCommand(strSQL, scnUpdate)
					cmdUpdate.CommandTimeout = 30
					cmdUpdate.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = lngfldBatchLocationID
					cmdUpdate.Parameters.Add("@fldBatchLocationDescription", SqlDbType.VarChar).Value = strfldBatchLocationDescription
					cmdUpdate.Parameters.Add("@fldBatchLocationActive", SqlDbType.Bit).Value = blnfldBatchLocationActive
					cmdUpdate.ExecuteNonQuery()
				End Using
				scnUpdate.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchLocation.Update: Error updating record in table ""BatchLocation"": " & ex.Message, ex)
		End Try
		
    End Sub
	
	''' <summary>
	''' Same full update, with all three values taken from drRow. The key read from drRow only
	''' selects the row and is never changed.
	''' </summary>
	Friend Shared Sub Update(ByVal drRow As clsDbBatchLocation.clsDrBatchLocation)
		
		Try
			Dim strSQL As String = "UPDATE [BatchLocation] SET [fldBatchLocationDescription] = @fldBatchLocationDescription, [fldBatchLocationActive] = @fldBatchLocationActive WHERE [fldBatchLocationID] = @fldBatchLocationID"
			Using scnUpdate As New SqlConnection(Connection.PcsConnectionString)
				scnUpdate.Open()
				Using cmdUpdate As New SqlCommand(strSQL, scnUpdate)
					cmdUpdate.CommandTimeout = 30
					cmdUpdate.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = drRow(clsDbBatchLocation.FieldNamefldBatchLocationID)
					cmdUpdate.Parameters.Add("@fldBatchLocationDescription", SqlDbType.VarChar).Value = drRow(clsDbBatchLocation.FieldNamefldBatchLocationDescription)
					cmdUpdate.Parameters.Add("@fldBatchLocationActive", SqlDbType.Bit).Value = drRow(clsDbBatchLocation.FieldNamefldBatchLocationActive)
					cmdUpdate.ExecuteNonQuery()
				End Using
				scnUpdate.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchLocation.Update: Error updating record in table ""BatchLocation"": " & ex.Message, ex)
		End Try
		
	End Sub
	
	Friend Shared Sub Update(ByVal lngfldBatchLocationID As Int64, ByVal ParamArray aspParams() As SqlParameter)
		
		Dim strSetFields As List(Of String) = New List(Of String)
		
		Try
			For Each sp As SqlParameter In aspParams
				' This check sits inside the Try, so its message reaches the caller wrapped once
				' more with the Update prefix. A name that passes the check but matches no column
				' fails at the server instead.
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				
				strSetFields.Add("[" & sp.ParameterName.TrimStart(New Char() {CType("@", Char)}) & "] = " & sp.ParameterName)
			Next
			
			' With no parameters the SET list is empty, the statement is invalid, and the server
			' error comes back wrapped. A caller parameter named @fldBatchLocationID would
			' duplicate the key parameter added below.
			Dim strSQL As String = "UPDATE [BatchLocation] SET " & String.Join(", ", strSetFields.ToArray) & " WHERE [fldBatchLocationID] = @fldBatchLocationID"
			Using scnUpdate As New SqlConnection(Connection.PcsConnectionString)
				scnUpdate.Open()
				Using cmdUpdate As New SqlCommand(strSQL, scnUpdate)
					cmdUpdate.CommandTimeout = 30
					cmdUpdate.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = lngfldBatchLocationID
					' AddRange attaches the caller's own SqlParameter objects. A SqlParameter can
					' belong to only one parameter collection, so objects already added to another
					' command cannot be passed in.
					cmdUpdate.Parameters.AddRange(aspParams)
					cmdUpdate.ExecuteNonQuery()
				End Using
				scnUpdate.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchLocation.Update: Error updating record in table ""BatchLocation"": " & ex.Message, ex)
		End Try
		
	End Sub
	
	''' <summary>
	''' Full update on the caller's open connection, which is left open. No transaction is attached,
	''' so this call cannot run while that connection has a pending local transaction.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldBatchLocationID As Int64, ByVal strfldBatchLocationDescription As String, ByVal blnfldBatchLocationActive As Boolean)
		
		Try
			Dim strSQL As String = "UPDATE [BatchLocation] SET [fldBatchLocationDescription] = @fldBatchLocationDescription, [fldBatchLocationActive] = @fldBatchLocationActive WHERE [fldBatchLocationID] = @fldBatchLocationID"
			Using cmdUpdate As New SqlCommand(strSQL, scConnection)
				cmdUpdate.CommandTimeout = 30
				cmdUpdate.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = lngfldBatchLocationID
				cmdUpdate.Parameters.Add("@fldBatchLocationDescription", SqlDbType.VarChar).Value = strfldBatchLocationDescription
				cmdUpdate.Parameters.Add("@fldBatchLocationActive", SqlDbType.Bit).Value = blnfldBatchLocationActive
				cmdUpdate.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchLocation.Update: Error updating record in table ""BatchLocation"": " & ex.Message, ex)
		End Try
		
    End Sub
	
	''' <summary>
	''' Row-based full update on the caller's connection; as above, a key that matches nothing
	''' changes no row and raises no error.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDbBatchLocation.clsDrBatchLocation)
		
		Try
			Dim strSQL As String = "UPDATE [BatchLocation] SET [fldBatchLocationDescription] = @fldBatchLocationDescription, [fldBatchLocationActive] = @fldBatchLocationActive WHERE [fldBatchLocationID] = @fldBatchLocationID"
			Using cmdUpdate As New SqlCommand(strSQL, scConnection)
				cmdUpdate.CommandTimeout = 30
				cmdUpdate.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = drRow(clsDbBatchLocation.FieldNamefldBatchLocationID)
				cmdUpdate.Parameters.Add("@fldBatchLocationDescription", SqlDbType.VarChar).Value = drRow(clsDbBatchLocation.FieldNamefldBatchLocationDescription)
				cmdUpdate.Parameters.Add("@fldBatchLocationActive", SqlDbType.Bit).Value = drRow(clsDbBatchLocation.FieldNamefldBatchLocationActive)
				cmdUpdate.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchLocation.Update: Error updating record in table ""BatchLocation"": " & ex.Message, ex)
		End Try
		
	End Sub
	
End Class
