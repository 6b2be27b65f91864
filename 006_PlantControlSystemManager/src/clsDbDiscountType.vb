' Writes rows of the DiscountType table in SQL Server through parameterized ADO.NET commands. It
' covers inserts that let the database generate the key and report it back, inserts that supply
' the key explicitly, and a full-row update by key. Each operation comes in up to three flavours:
' one that opens and closes its own connection from Connection.PcsConnectionString, one that runs
' on a caller-supplied open connection, and one that also enlists a caller's transaction. The
' row-based variants read and write values on a clsDrDiscountType through the field-name
' constants. Every failure except a thread abort is rethrown as an ApplicationException that
' carries the table name and keeps the original exception as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbDiscountType

#Region "Class Constants/Enums"
	''' <summary>
	''' Column names and their SQL Server types. The names index clsDrDiscountType rows in the
	''' row-based methods, but the parameter types below are written out inline, so changing a
	''' FieldType constant does not change what the commands send.
	''' </summary>
	Public Const FieldNamefldDiscountTypeID As String = "fldDiscountTypeID"
	Public Const FieldTypefldDiscountTypeID As SqlDbType = SqlDbType.BigInt
	Public Const FieldNamefldDiscountTypeDescription As String = "fldDiscountTypeDescription"
	Public Const FieldTypefldDiscountTypeDescription As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamefldDiscountTypeActive As String = "fldDiscountTypeActive"
	Public Const FieldTypefldDiscountTypeActive As SqlDbType = SqlDbType.Bit
	Public Const FieldNamefldDiscountTypePercentage As String = "fldDiscountTypePercentage"
	''' <summary>
	''' Money keeps four decimal places, so a percentage such as 12.34567 is stored as 12.3457.
	''' </summary>
	Public Const FieldTypefldDiscountTypePercentage As SqlDbType = SqlDbType.Money
#End Region

#Region "Insert Methods"
	Friend Shared Function Insert(strfldDiscountTypeDescription As String, blnfldDiscountTypeActive As Boolean, decfldDiscountTypePercentage As Decimal?) As Long
		Try
			Dim strSql As String = "INSERT INTO [DiscountType] ([fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage]) VALUES (@fldDiscountTypeDescription, @fldDiscountTypeActive, @fldDiscountTypePercentage)"
			' The connection is created and disposed here, so callers cannot join this insert to a
			' wider transaction; the connection or transaction overloads are for that.
			Using cnDb As New SqlConnection(Connection.PcsConnectionString)
				cnDb.Open()
				Using cmdDb As New SqlCommand(strSql, cnDb)
					cmdDb.CommandTimeout = 30
					cmdDb.Parameters.Add("@fldDiscountTypeDescription", SqlDbType.VarChar).Value = strfldDiscountTypeDescription
					cmdDb.Parameters.Add("@fldDiscountTypeActive", SqlDbType.Bit).Value = blnfldDiscountTypeActive
					' A Nothing percentage is sent as DBNull.Value. SqlClient treats a parameter
					' whose Value is Nothing as not supplied, and the statement would then fail
					' with a missing-parameter error.
					If decfldDiscountTypePercentage Is Nothing Then
						cmdDb.Parameters.Add("@fldDiscountTypePercentage", SqlDbType.Money).Value = DBNull.Value
					Else
						cmdDb.Parameters.Add("@fldDiscountTypePercentage", SqlDbType.Money).Value = decfldDiscountTypePercentage
					End If
					cmdDb.ExecuteNonQuery()
				End Using
				' Second command on the same open connection, so @@Identity sees the insert just
				' executed.
				Using cmdId As New SqlCommand("SELECT @@Identity", cnDb)
					cmdId.CommandTimeout = 30
					' @@Identity is returned as a numeric value; CLng narrows it to the Long key.
					Insert = CLng(cmdId.ExecuteScalar())
				End Using
				cnDb.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' Thread aborts are rethrown as they are, so only other exceptions get wrapped below.
			Throw
		Catch ex As Exception
			' Other failures (connection, constraint, conversion) are wrapped with the method and
			' table name, keeping the original as InnerException.
			Throw New ApplicationException("clsDbDiscountType.Insert: Error inserting record to table ""DiscountType"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Self-connecting insert with a caller-chosen key; nothing is returned because the key is
	''' already known.
	''' </summary>
	Friend Shared Sub Insert(lngfldDiscountTypeID As Long, strfldDiscountTypeDescription As String, blnfldDiscountTypeActive As Boolean, decfldDiscountTypePercentage As Decimal?)
		Try
			' IDENTITY_INSERT is switched on and off inside the same batch, because the setting is
			' per session and the connection ends when this method returns. A key that already
			' exists fails with the database's duplicate-key error, which is wrapped below.
			Dim strSql As String = "SET IDENTITY_INSERT [DiscountType] ON; INSERT INTO [DiscountType] ([fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage]) VALUES (@fldDiscountTypeID, @fldDiscountTypeDescription, @fldDiscountTypeActive, @fldDiscountTypePercentage); SET IDENTITY_INSERT [DiscountType] OFF"
			Using cnDb As New SqlConnection(Connection.PcsConnectionString)
				cnDb.Open()
				Using cmdDb As New SqlCommand(strSql, cnDb)
					cmdDb.CommandTimeout = 30
					cmdDb.Parameters.Add("@fldDiscountTypeID", SqlDbType.BigInt).Value = lngfldDiscountTypeID
					cmdDb.Parameters.Add("@fldDiscountTypeDescription", SqlDbType.VarChar).Value = strfldDiscountTypeDescription
					cmdDb.Parameters.Add("@fldDiscountTypeActive", SqlDbType.Bit).Value = blnfldDiscountTypeActive
					If decfldDiscountTypePercentage Is Nothing Then
						cmdDb.Parameters.Add("@fldDiscountTypePercentage", SqlDbType.Money).Value = DBNull.Value
					Else
						cmdDb.Parameters.Add("@fldDiscountTypePercentage", SqlDbType.Money).Value = decfldDiscountTypePercentage
					End If
					cmdDb.ExecuteNonQuery()
				End Using
				cnDb.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountType.Insert: Error inserting record to table ""DiscountType"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based counterpart of the generated-key insert. The values come from drRow, and the new
	''' key is written back into drRow's ID column instead of being returned, so the caller's row is
	''' changed.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(drRow As clsDrDiscountType)
		Try
			Dim strSql As String = "INSERT INTO [DiscountType] ([fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage]) VALUES (@fldDiscountTypeDescription, @fldDiscountTypeActive, @fldDiscountTypePercentage)"
			Using cnDb As New SqlConnection(Connection.PcsConnectionString)
				cnDb.Open()
				Using cmdDb As New SqlCommand(strSql, cnDb)
					cmdDb.CommandTimeout = 30
					' Row values are passed as they are, without the Nothing-to-DBNull step that
					' the typed overloads use for the percentage.
					cmdDb.Parameters.Add("@fldDiscountTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldDiscountTypeDescription)
					cmdDb.Parameters.Add("@fldDiscountTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldDiscountTypeActive)
					cmdDb.Parameters.Add("@fldDiscountTypePercentage", SqlDbType.Money).Value = drRow(FieldNamefldDiscountTypePercentage)
					cmdDb.ExecuteNonQuery()
				End Using
				Using cmdId As New SqlCommand("SELECT @@Identity", cnDb)
					cmdId.CommandTimeout = 30
					' The raw scalar from @@Identity is stored in the row without the CLng
					' conversion used by the typed overloads.
					drRow(FieldNamefldDiscountTypeID) = cmdId.ExecuteScalar()
				End Using
				cnDb.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountType.InsertAutoKeys: Error inserting record to table ""DiscountType"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based insert that uses the key already in drRow's ID column. Like the typed explicit-key
	''' insert, it toggles IDENTITY_INSERT within its own batch.
	''' </summary>
	Friend Shared Sub InsertManualKeys(drRow As clsDrDiscountType)
		Try
			Dim strSql As String = "SET IDENTITY_INSERT [DiscountType] ON; INSERT INTO [DiscountType] ([fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage]) VALUES (@fldDiscountTypeID, @fldDiscountTypeDescription, @fldDiscountTypeActive, @fldDiscountTypePercentage); SET IDENTITY_INSERT [DiscountType] OFF"
			Using cnDb As New SqlConnection(Connection.PcsConnectionString)
				cnDb.Open()
				Using cmdDb As New SqlCommand(strSql, cnDb)
					cmdDb.CommandTimeout = 30
					cmdDb.Parameters.Add("@fldDiscountTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldDiscountTypeID)
					cmdDb.Parameters.Add("@fldDiscountTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldDiscountTypeDescription)
					cmdDb.Parameters.Add("@fldDiscountTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldDiscountTypeActive)
					cmdDb.Parameters.Add("@fldDiscountTypePercentage", SqlDbType.Money).Value = drRow(FieldNamefldDiscountTypePercentage)
					cmdDb.ExecuteNonQuery()
				End Using
				cnDb.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountType.Insert: Error inserting record to table ""DiscountType"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Function Insert(scConnection As SqlConnection, strfldDiscountTypeDescription As String, blnfldDiscountTypeActive As Boolean, decfldDiscountTypePercentage As Decimal?) As Long
		Try
			Dim strSql As String = "INSERT INTO [DiscountType] ([fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage]) VALUES (@fldDiscountTypeDescription, @fldDiscountTypeActive, @fldDiscountTypePercentage)"
			Using cmdDb As New SqlCommand(strSql, scConnection)
				cmdDb.CommandTimeout = 30
				cmdDb.Parameters.Add("@fldDiscountTypeDescription", SqlDbType.VarChar).Value = strfldDiscountTypeDescription
				cmdDb.Parameters.Add("@fldDiscountTypeActive", SqlDbType.Bit).Value = blnfldDiscountTypeActive
				If decfldDiscountTypePercentage Is Nothing Then
					cmdDb.Parameters.Add("@fldDiscountTypePercentage", SqlDbType.Money).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@fldDiscountTypePercentage", SqlDbType.Money).Value = decfldDiscountTypePercentage
				End If
				cmdDb.ExecuteNonQuery()
			End Using
			Using cmdId As New SqlCommand("SELECT @@Identity", scConnection)
				cmdId.CommandTimeout = 30
				Insert = CLng(cmdId.ExecuteScalar())
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountType.Insert: Error inserting record to table ""DiscountType"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Explicit-key insert on a caller-owned connection. Unlike the self-connecting version, the
	''' SQL does not switch IDENTITY_INSERT. For the identity key column, the caller must have
	''' enabled it on this connection beforehand, or the database rejects the explicit value.
	''' </summary>
	Friend Shared Sub Insert(scConnection As SqlConnection, lngfldDiscountTypeID As Long, strfldDiscountTypeDescription As String, blnfldDiscountTypeActive As Boolean, decfldDiscountTypePercentage As Decimal?)
		Try
			Dim strSql As String = "INSERT INTO [DiscountType] ([fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage]) VALUES (@fldDiscountTypeID, @fldDiscountTypeDescription, @fldDiscountTypeActive, @fldDiscountTypePercentage)"
			Using cmdDb As New SqlCommand(strSql, scConnection)
				cmdDb.CommandTimeout = 30
				cmdDb.Parameters.Add("@fldDiscountTypeID", SqlDbType.BigInt).Value = lngfldDiscountTypeID
				cmdDb.Parameters.Add("@fldDiscountTypeDescription", SqlDbType.VarChar).Value = strfldDiscountTypeDescription
				cmdDb.Parameters.Add("@fldDiscountTypeActive", SqlDbType.Bit).Value = blnfldDiscountTypeActive
				If decfldDiscountTypePercentage Is Nothing Then
					cmdDb.Parameters.Add("@fldDiscountTypePercentage", SqlDbType.Money).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@fldDiscountTypePercentage", SqlDbType.Money).Value = decfldDiscountTypePercentage
				End If
				cmdDb.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountType.Insert: Error inserting record to table ""DiscountType"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based generated-key insert on a caller-owned open connection; the new key is written
	''' into drRow.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(scConnection As SqlConnection, drRow As clsDrDiscountType)
		Try
			Dim strSql As String = "INSERT INTO [DiscountType] ([fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage]) VALUES (@fldDiscountTypeDescription, @fldDiscountTypeActive, @fldDiscountTypePercentage)"
			Using cmdDb As New SqlCommand(strSql, scConnection)
				cmdDb.CommandTimeout = 30
				cmdDb.Parameters.Add("@fldDiscountTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldDiscountTypeDescription)
				cmdDb.Parameters.Add("@fldDiscountTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldDiscountTypeActive)
				cmdDb.Parameters.Add("@fldDiscountTypePercentage", SqlDbType.Money).Value = drRow(FieldNamefldDiscountTypePercentage)
				cmdDb.ExecuteNonQuery()
			End Using
			' The identity lookup reuses scConnection, so it reports the key from the INSERT just
			' run in this session.
			Using cmdId As New SqlCommand("SELECT @@Identity", scConnection)
				cmdId.CommandTimeout = 30
				drRow(FieldNamefldDiscountTypeID) = cmdId.ExecuteScalar()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountType.InsertAutoKeys: Error inserting record to table ""DiscountType"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based explicit-key insert on a caller-owned connection. As with the matching typed
	''' overload, IDENTITY_INSERT must already be on for this session.
	''' </summary>
	Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, drRow As clsDrDiscountType)
		Try
			Dim strSql As String = "INSERT INTO [DiscountType] ([fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage]) VALUES (@fldDiscountTypeID, @fldDiscountTypeDescription, @fldDiscountTypeActive, @fldDiscountTypePercentage)"
			Using cmdDb As New SqlCommand(strSql, scConnection)
				cmdDb.CommandTimeout = 30
				cmdDb.Parameters.Add("@fldDiscountTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldDiscountTypeID)
				cmdDb.Parameters.Add("@fldDiscountTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldDiscountTypeDescription)
				cmdDb.Parameters.Add("@fldDiscountTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldDiscountTypeActive)
				cmdDb.Parameters.Add("@fldDiscountTypePercentage", SqlDbType.Money).Value = drRow(FieldNamefldDiscountTypePercentage)
				cmdDb.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountType.Insert: Error inserting record to table ""DiscountType"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transactional generated-key insert. Both commands run on the caller's connection and
	''' transaction, and the caller decides whether to commit or roll back. If the transaction is
	''' rolled back, the returned key no longer names a stored row.
	''' </summary>
	Friend Shared Function Insert(scConnection As SqlConnection, stTransaction As SqlTransaction, strfldDiscountTypeDescription As String, blnfldDiscountTypeActive As Boolean, decfldDiscountTypePercentage As Decimal?) As Long
		Try
			Dim strSql As String = "INSERT INTO [DiscountType] ([fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage]) VALUES (@fldDiscountTypeDescription, @fldDiscountTypeActive, @fldDiscountTypePercentage)"
			' Every command on a connection with an open local transaction must carry that
			' transaction. SqlClient throws InvalidOperationException otherwise, so the identity
			' command below passes it too.
			Using cmdDb As New SqlCommand(strSql, scConnection, stTransaction)
				cmdDb.CommandTimeout = 30
				cmdDb.Parameters.Add("@fldDiscountTypeDescription", SqlDbType.VarChar).Value = strfldDiscountTypeDescription
				cmdDb.Parameters.Add("@fldDiscountTypeActive", SqlDbType.Bit).Value = blnfldDiscountTypeActive
				If decfldDiscountTypePercentage Is Nothing Then
					cmdDb.Parameters.Add("@fldDiscountTypePercentage", SqlDbType.Money).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@fldDiscountTypePercentage", SqlDbType.Money).Value = decfldDiscountTypePercentage
				End If
				cmdDb.ExecuteNonQuery()
			End Using
			Using cmdId As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				cmdId.CommandTimeout = 30
				Insert = CLng(cmdId.ExecuteScalar())
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountType.Insert: Error inserting record to table ""DiscountType"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Transactional explicit-key insert. IDENTITY_INSERT is not switched here, so it must already
	''' be on for the session when the key column is the identity.
	''' </summary>
	Friend Shared Sub Insert(scConnection As SqlConnection, stTransaction As SqlTransaction, lngfldDiscountTypeID As Long, strfldDiscountTypeDescription As String, blnfldDiscountTypeActive As Boolean, decfldDiscountTypePercentage As Decimal?)
		Try
			Dim strSql As String = "INSERT INTO [DiscountType] ([fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage]) VALUES (@fldDiscountTypeID, @fldDiscountTypeDescription, @fldDiscountTypeActive, @fldDiscountTypePercentage)"
			Using cmdDb As New SqlCommand(strSql, scConnection, stTransaction)
				cmdDb.CommandTimeout = 30
				cmdDb.Parameters.Add("@fldDiscountTypeID", SqlDbType.BigInt).Value = lngfldDiscountTypeID
				cmdDb.Parameters.Add("@fldDiscountTypeDescription", SqlDbType.VarChar).Value = strfldDiscountTypeDescription
				cmdDb.Parameters.Add("@fldDiscountTypeActive", SqlDbType.Bit).Value = blnfldDiscountTypeActive
				If decfldDiscountTypePercentage Is Nothing Then
					cmdDb.Parameters.Add("@fldDiscountTypePercentage", SqlDbType.Money).Value = DBNull.Value
				Else
					cmdDb.Parameters.Add("@fldDiscountTypePercentage", SqlDbType.Money).Value = decfldDiscountTypePercentage
				End If
				cmdDb.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountType.Insert: Error inserting record to table ""DiscountType"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transactional row-based insert that writes the generated key back into drRow. The row keeps
	''' that key in memory even if the caller later rolls the transaction back.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDrDiscountType)
		Try
			Dim strSql As String = "INSERT INTO [DiscountType] ([fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage]) VALUES (@fldDiscountTypeDescription, @fldDiscountTypeActive, @fldDiscountTypePercentage)"
			Using cmdDb As New SqlCommand(strSql, scConnection, stTransaction)
				cmdDb.CommandTimeout = 30
				cmdDb.Parameters.Add("@fldDiscountTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldDiscountTypeDescription)
				cmdDb.Parameters.Add("@fldDiscountTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldDiscountTypeActive)
				cmdDb.Parameters.Add("@fldDiscountTypePercentage", SqlDbType.Money).Value = drRow(FieldNamefldDiscountTypePercentage)
				cmdDb.ExecuteNonQuery()
			End Using
			' Enlisted in the same transaction as the INSERT, both because SqlClient requires it
			' and so the lookup runs in the same session.
			Using cmdId As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				cmdId.CommandTimeout = 30
				drRow(FieldNamefldDiscountTypeID) = cmdId.ExecuteScalar()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountType.InsertAutoKeys: Error inserting record to table ""DiscountType"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transactional row-based explicit-key insert; the key comes from drRow, and IDENTITY_INSERT
	''' is left to the caller.
	''' </summary>
	Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDrDiscountType)
		Try
			Dim strSql As String = "INSERT INTO [DiscountType] ([fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage]) VALUES (@fldDiscountTypeID, @fldDiscountTypeDescription, @fldDiscountTypeActive, @fldDiscountTypePercentage)"
			Using cmdDb As New SqlCommand(strSql, scConnection, stTransaction)
				cmdDb.CommandTimeout = 30
				cmdDb.Parameters.Add("@fldDiscountTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldDiscountTypeID)
				cmdDb.Parameters.Add("@fldDiscountTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldDiscountTypeDescription)
				cmdDb.Parameters.Add("@fldDiscountTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldDiscountTypeActive)
				cmdDb.Parameters.Add("@fldDiscountTypePercentage", SqlDbType.Money).Value = drRow(FieldNamefldDiscountTypePercentage)
				cmdDb.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountType.Insert: Error inserting record to table ""DiscountType"": " & ex.Message, ex)
		End Try
	End Sub
#End Region

#Region "Update Methods"
	''' <summary>
	''' Overwrites the description, active flag and percentage of the row whose key matches, on a
	''' connection opened for this call. A Nothing percentage clears the column to NULL rather than
	''' leaving it unchanged.
	''' </summary>
	Friend Shared Sub Update(lngfldDiscountTypeID As Long, strfldDiscountTypeDescription As String, blnfldDiscountTypeActive As Boolean, decfldDiscountTypePercentage As Decimal?)
		Try
			Dim strSql As String = "UPDATE [DiscountType] SET [fldDiscountTypeDescription] = @fldDiscountTypeDescription, [fldDiscountTypeActive] = @fldDiscountTypeActive, [fldDiscountTypePercentage] = @fldDiscountTypePercentage WHERE [fldDiscountTypeID] = @fldDiscountTypeID"
			Using cnDb As New SqlConnection(Connection.PcsConnectionString)
				cnDb.Open()
				Using cmdDb As New SqlCommand(strSql, cnDb)
					cmdDb.CommandTimeout = 30
					cmdDb.Parameters.Add("@fldDiscountTypeID", SqlDbType.BigInt).Value = lngfldDiscountTypeID
					cmdDb.Parameters.Add("@fldDiscountTypeDescription", SqlDbType.VarChar).Value = strfldDiscountTypeDescription
					cmdDb.Parameters.Add("@fldDiscountTypeActive", SqlDbType.Bit).Value = blnfldDiscountTypeActive
					If decfldDiscountTypePercentage Is Nothing Then
						cmdDb.Parameters.Add("@fldDiscountTypePercentage", SqlDbType.Money).Value = DBNull.Value
					Else
						cmdDb.Parameters.Add("@fldDiscountTypePercentage", SqlDbType.Money).Value = decfldDiscountTypePercentage
					End If
					' The affected-row count is discarded, so an ID that matches no row completes
					' without error and changes nothing.
					cmdDb.ExecuteNonQuery()
				End Using
				' Explicit close before disposal; the Using block still closes the connection if
				' an exception is thrown earlier.
				cnDb.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDiscountType.Update: Error updating record in table ""DiscountType"": " & ex.Message, ex)
		End Try
	End Sub

#End Region

End Class
