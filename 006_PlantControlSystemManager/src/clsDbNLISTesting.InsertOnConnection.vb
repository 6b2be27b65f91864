' Writes one record to the NLISTesting table through parameterized INSERT statements, in six
' shapes that differ on three points: with or without a caller's SqlTransaction, with values from
' a clsDrNLISTesting row or from plain arguments, and with the ID left to the database or
' supplied. Where the database makes the ID, a second command, SELECT @@Identity, runs on the same
' connection right after the insert, and its result is written back into the row or returned. The
' caller owns the connection, which must already be open, and any transaction; nothing here opens,
' commits or closes them.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbNLISTesting
	
	' Constants for working with fields
	
	
	
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrNLISTesting)
		' Neither command here sets a Transaction, so this overload suits a connection with no
		' pending local transaction. SqlClient refuses to run a command that omits the transaction
		' its connection has open, and that error arrives as the ApplicationException below.
		Try
			
			' Build the insert statement
			Dim strSQL As String = "INSERT INTO [NLISTesting] " & _
				"([fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], " & _
				"[fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], " & _
				"[fldNLISTestingInstructions]) VALUES " & _
				"(@fldNLISTestingType, @fldNLISTestingProgram, @fldNLISTestingstatusCode, @fldNLISTestingStateCode, @fldNLISTestingProcessorType, " & _
				"@fldNLISTestingRegim, @fldNLISTestingBasis, @fldNLISTestingReportable, @fldNLISTestingCritical, @fldNLISTestingResidue, @fldNLISTestingAction, " & _
				"@fldNLISTestingInstructions)"
			
			' Values travel as named parameters rather than being spliced into the SQL text, so
			' quotes or other characters in the strings cannot change the statement. The column
			' list leaves out fldNLISTestingID because the database generates it and it is read
			' back afterwards.
			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
				' Thirty seconds applies to this command alone. The identity query below carries
				' its own limit, so the whole method can wait up to about twice that before timing
				' out.
				scCommand.CommandTimeout = 30
				
				
				' Add parameters
				scCommand.Parameters.Add("@fldNLISTestingType", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingType)
				' The VarChar parameters are added without a size, so SqlClient derives each size
				' from the value it is given. Parameters bind by name, so the order of the Add
				' calls need not match the column list, but every @name in strSQL needs a matching
				' parameter.
				scCommand.Parameters.Add("@fldNLISTestingProgram", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingProgram)
				scCommand.Parameters.Add("@fldNLISTestingstatusCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingstatusCode)
				scCommand.Parameters.Add("@fldNLISTestingStateCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingStateCode)
				scCommand.Parameters.Add("@fldNLISTestingProcessorType", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingProcessorType)
				scCommand.Parameters.Add("@fldNLISTestingRegim", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingRegim)
				scCommand.Parameters.Add("@fldNLISTestingBasis", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingBasis)
				' The three flag columns go as Bit: a Boolean True taken from the row is sent as 1
				' and False as 0.
				scCommand.Parameters.Add("@fldNLISTestingReportable", SqlDbType.Bit).Value = drRow.Item(FieldNamefldNLISTestingReportable)
				scCommand.Parameters.Add("@fldNLISTestingCritical", SqlDbType.Bit).Value = drRow.Item(FieldNamefldNLISTestingCritical)
				scCommand.Parameters.Add("@fldNLISTestingResidue", SqlDbType.Bit).Value = drRow.Item(FieldNamefldNLISTestingResidue)
				scCommand.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingAction)
				scCommand.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingInstructions)
				
				' The affected-row count is discarded. A failed insert surfaces as an exception
				' instead.
				scCommand.ExecuteNonQuery()
				
			End Using 
			
			' @@Identity gives the last identity value made in this connection's session, which is
			' why this query must run on the same connection directly after the insert. The
			' result, a decimal, or DBNull if nothing was generated, is stored in the row's ID
			' item without conversion.
			Using scCommand As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
				scCommand.CommandTimeout = 30
				
				' Execute the command
				drRow.Item(FieldNamefldNLISTestingID) = scCommand.ExecuteScalar
				
			End Using 
			
		Catch ex As Threading.ThreadAbortException
			' A thread abort is passed on unchanged, so the caller sees the abort itself and not
			' an ApplicationException wrapping it.
			Throw
		Catch ex As Exception
			' Any other failure from either command is rewrapped with the method and table name in
			' the message, and the original exception stays reachable as InnerException.
			Throw New ApplicationException("clsDbNLISTesting.InsertAutoKeys: Error inserting record to table ""NLISTesting"": " & ex.Message, ex)
		End Try
		
	End Sub
	''' <summary>
	''' Inserts a row whose fldNLISTestingID the caller has already set, with no transaction and no
	''' read-back, so the row is left exactly as it was passed in. Whatever key sits in the row is
	''' written as it is; if the table refuses it, the error comes back through the catch.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrNLISTesting)
		Try
			
			' Build the insert statement
			Dim strSQL As String = "INSERT INTO [NLISTesting] " & _
				"([fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], " & _
				"[fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], " & _
				"[fldNLISTestingAction], [fldNLISTestingInstructions]) VALUES " & _
				"(@fldNLISTestingID, @fldNLISTestingType, @fldNLISTestingProgram, @fldNLISTestingstatusCode, @fldNLISTestingStateCode, @fldNLISTestingProcessorType, " & _
				"@fldNLISTestingRegim, @fldNLISTestingBasis, @fldNLISTestingReportable, @fldNLISTestingCritical, @fldNLISTestingResidue, " & _
				"@fldNLISTestingAction, @fldNLISTestingInstructions)"
			
			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
				' The statement has the same shape as InsertAutoKeys, plus the ID column first in
				' both lists. Its parameter is BigInt, the SQL counterpart of the Long that the
				' Insert overloads return and accept.
				scCommand.CommandTimeout = 30
				
				
				' Add parameters
				scCommand.Parameters.Add("@fldNLISTestingID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldNLISTestingID)
				scCommand.Parameters.Add("@fldNLISTestingType", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingType)
				scCommand.Parameters.Add("@fldNLISTestingProgram", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingProgram)
				scCommand.Parameters.Add("@fldNLISTestingstatusCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingstatusCode)
				scCommand.Parameters.Add("@fldNLISTestingStateCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingStateCode)
				scCommand.Parameters.Add("@fldNLISTestingProcessorType", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingProcessorType)
				scCommand.Parameters.Add("@fldNLISTestingRegim", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingRegim)
				scCommand.Parameters.Add("@fldNLISTestingBasis", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingBasis)
				scCommand.Parameters.Add("@fldNLISTestingReportable", SqlDbType.Bit).Value = drRow.Item(FieldNamefldNLISTestingReportable)
				scCommand.Parameters.Add("@fldNLISTestingCritical", SqlDbType.Bit).Value = drRow.Item(FieldNamefldNLISTestingCritical)
				scCommand.Parameters.Add("@fldNLISTestingResidue", SqlDbType.Bit).Value = drRow.Item(FieldNamefldNLISTestingResidue)
				scCommand.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingAction)
				scCommand.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingInstructions)
				
				' No identity query follows, since the caller supplied the key.
				scCommand.ExecuteNonQuery()
				
			End Using 
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbNLISTesting.Insert: Error inserting record to table ""NLISTesting"": " & ex.Message, ex)
		End Try
		
	End Sub
	
	''' <summary>
	''' Serves callers holding plain values instead of a row object: it inserts inside the given
	''' transaction and returns the new key. stTransaction must belong to scConnection. Passing
	''' Nothing runs both commands outside any transaction, which SqlClient allows only while the
	''' connection has none pending.
	''' </summary>
	Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldNLISTestingType As String, ByVal strfldNLISTestingProgram As String, ByVal strfldNLISTestingstatusCode As String, ByVal strfldNLISTestingStateCode As String, ByVal strfldNLISTestingProcessorType As String, ByVal strfldNLISTestingRegim As String, ByVal strfldNLISTestingBasis As String, ByVal blnfldNLISTestingReportable As Boolean, ByVal blnfldNLISTestingCritical As Boolean, ByVal blnfldNLISTestingResidue As Boolean, ByVal strfldNLISTestingAction As String, ByVal strfldNLISTestingInstructions As String) As Long
		
		Try
			
			' Build the insert statement
			Dim strSQL As String = "INSERT INTO [NLISTesting] " & _
				"([fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], " & _
				"[fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], " & _
				"[fldNLISTestingInstructions]) VALUES " & _
				"(@fldNLISTestingType, @fldNLISTestingProgram, @fldNLISTestingstatusCode, @fldNLISTestingStateCode, @fldNLISTestingProcessorType, " & _
				"@fldNLISTestingRegim, @fldNLISTestingBasis, @fldNLISTestingReportable, @fldNLISTestingCritical, @fldNLISTestingResidue, @fldNLISTestingAction, " & _
				"@fldNLISTestingInstructions)"
			
			' Both commands take stTransaction, so the insert and the identity read form one unit
			' of work, and a later rollback by the caller undoes the insert.
			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				
				
				' Add parameters
				scCommand.Parameters.Add("@fldNLISTestingType", SqlDbType.VarChar).Value = strfldNLISTestingType
				' A string argument of Nothing becomes a parameter value of Nothing, which
				' SqlClient does not send at all. The server then rejects the statement for a
				' missing parameter, and the rejection arrives through the catch.
				scCommand.Parameters.Add("@fldNLISTestingProgram", SqlDbType.VarChar).Value = strfldNLISTestingProgram
				scCommand.Parameters.Add("@fldNLISTestingstatusCode", SqlDbType.VarChar).Value = strfldNLISTestingstatusCode
				scCommand.Parameters.Add("@fldNLISTestingStateCode", SqlDbType.VarChar).Value = strfldNLISTestingStateCode
				scCommand.Parameters.Add("@fldNLISTestingProcessorType", SqlDbType.VarChar).Value = strfldNLISTestingProcessorType
				scCommand.Parameters.Add("@fldNLISTestingRegim", SqlDbType.VarChar).Value = strfldNLISTestingRegim
				scCommand.Parameters.Add("@fldNLISTestingBasis", SqlDbType.VarChar).Value = strfldNLISTestingBasis
				' Boolean arguments map straight to bit, True to 1 and False to 0, so this
				' overload can never put NULL into these three columns.
				scCommand.Parameters.Add("@fldNLISTestingReportable", SqlDbType.Bit).Value = blnfldNLISTestingReportable
				scCommand.Parameters.Add("@fldNLISTestingCritical", SqlDbType.Bit).Value = blnfldNLISTestingCritical
				scCommand.Parameters.Add("@fldNLISTestingResidue", SqlDbType.Bit).Value = blnfldNLISTestingResidue
				scCommand.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = strfldNLISTestingAction
				scCommand.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = strfldNLISTestingInstructions
				
				scCommand.ExecuteNonQuery()
				
			End Using 
			
			' The query runs in the same transaction, so the session sees its own new row's
			' identity. ExecuteScalar yields a decimal here, and CLng turns, for example, 42D into
			' 42L. A DBNull result would make CLng throw InvalidCastException, which is reported
			' through the catch.
			Using scCommand As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				
				' Execute the command
				Return CLng(scCommand.ExecuteScalar)
				
			End Using 
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbNLISTesting.Insert: Error inserting record to table ""NLISTesting"": " & ex.Message, ex)
		End Try
		
	End Function
	''' <summary>
	''' The counterpart of the Function above for a caller-chosen key: it writes lngfldNLISTestingID
	''' into the ID column and returns nothing, since the key is already known.
	''' </summary>
	Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldNLISTestingID As Long, ByVal strfldNLISTestingType As String, ByVal strfldNLISTestingProgram As String, ByVal strfldNLISTestingstatusCode As String, ByVal strfldNLISTestingStateCode As String, ByVal strfldNLISTestingProcessorType As String, ByVal strfldNLISTestingRegim As String, ByVal strfldNLISTestingBasis As String, ByVal blnfldNLISTestingReportable As Boolean, ByVal blnfldNLISTestingCritical As Boolean, ByVal blnfldNLISTestingResidue As Boolean, ByVal strfldNLISTestingAction As String, ByVal strfldNLISTestingInstructions As String)
		
		Try
			
			' Build the insert statement
			Dim strSQL As String = "INSERT INTO [NLISTesting] " & _
				"([fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], " & _
				"[fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], " & _
				"[fldNLISTestingInstructions]) VALUES " & _
				"(@fldNLISTestingID, @fldNLISTestingType, @fldNLISTestingProgram, @fldNLISTestingstatusCode, @fldNLISTestingStateCode, @fldNLISTestingProcessorType, " & _
				"@fldNLISTestingRegim, @fldNLISTestingBasis, @fldNLISTestingReportable, @fldNLISTestingCritical, @fldNLISTestingResidue, @fldNLISTestingAction, " & _
				"@fldNLISTestingInstructions)"
			
			' The command runs in stTransaction like the other transactional overloads, and no
			' identity query follows it.
			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				
				
				' Add parameters
				scCommand.Parameters.Add("@fldNLISTestingID", SqlDbType.BigInt).Value = lngfldNLISTestingID
				scCommand.Parameters.Add("@fldNLISTestingType", SqlDbType.VarChar).Value = strfldNLISTestingType
				scCommand.Parameters.Add("@fldNLISTestingProgram", SqlDbType.VarChar).Value = strfldNLISTestingProgram
				scCommand.Parameters.Add("@fldNLISTestingstatusCode", SqlDbType.VarChar).Value = strfldNLISTestingstatusCode
				scCommand.Parameters.Add("@fldNLISTestingStateCode", SqlDbType.VarChar).Value = strfldNLISTestingStateCode
				scCommand.Parameters.Add("@fldNLISTestingProcessorType", SqlDbType.VarChar).Value = strfldNLISTestingProcessorType
				scCommand.Parameters.Add("@fldNLISTestingRegim", SqlDbType.VarChar).Value = strfldNLISTestingRegim
				scCommand.Parameters.Add("@fldNLISTestingBasis", SqlDbType.VarChar).Value = strfldNLISTestingBasis
				scCommand.Parameters.Add("@fldNLISTestingReportable", SqlDbType.Bit).Value = blnfldNLISTestingReportable
				scCommand.Parameters.Add("@fldNLISTestingCritical", SqlDbType.Bit).Value = blnfldNLISTestingCritical
				scCommand.Parameters.Add("@fldNLISTestingResidue", SqlDbType.Bit).Value = blnfldNLISTestingResidue
				scCommand.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = strfldNLISTestingAction
				scCommand.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = strfldNLISTestingInstructions
				
				scCommand.ExecuteNonQuery()
				
			End Using 
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbNLISTesting.Insert: Error inserting record to table ""NLISTesting"": " & ex.Message, ex)
		End Try
		
	End Sub
	
	''' <summary>
	''' The transactional form of the first InsertAutoKeys: same statement and row mapping, but both
	''' commands join stTransaction. After success, the row's ID item holds the key generated inside
	''' that transaction. If the caller later rolls the transaction back, the row keeps that ID even
	''' though no table row carries it.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrNLISTesting)
		
		Try
			
			' Build the insert statement
			Dim strSQL As String = "INSERT INTO [NLISTesting] " & _
				"([fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], " & _
				"[fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], " & _
				"[fldNLISTestingInstructions]) VALUES " & _
				"(@fldNLISTestingType, @fldNLISTestingProgram, @fldNLISTestingstatusCode, @fldNLISTestingStateCode, @fldNLISTestingProcessorType, " & _
				"@fldNLISTestingRegim, @fldNLISTestingBasis, @fldNLISTestingReportable, @fldNLISTestingCritical, @fldNLISTestingResidue, @fldNLISTestingAction, " & _
				"@fldNLISTestingInstructions)"
			
			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				
				
				' Add parameters
				scCommand.Parameters.Add("@fldNLISTestingType", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingType)
				' Values are read from the row through the FieldName constants, and whatever each
				' item holds is sent as it is. A DBNull item becomes NULL in its column.
				scCommand.Parameters.Add("@fldNLISTestingProgram", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingProgram)
				scCommand.Parameters.Add("@fldNLISTestingstatusCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingstatusCode)
				scCommand.Parameters.Add("@fldNLISTestingStateCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingStateCode)
				scCommand.Parameters.Add("@fldNLISTestingProcessorType", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingProcessorType)
				scCommand.Parameters.Add("@fldNLISTestingRegim", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingRegim)
				scCommand.Parameters.Add("@fldNLISTestingBasis", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingBasis)
				scCommand.Parameters.Add("@fldNLISTestingReportable", SqlDbType.Bit).Value = drRow.Item(FieldNamefldNLISTestingReportable)
				scCommand.Parameters.Add("@fldNLISTestingCritical", SqlDbType.Bit).Value = drRow.Item(FieldNamefldNLISTestingCritical)
				scCommand.Parameters.Add("@fldNLISTestingResidue", SqlDbType.Bit).Value = drRow.Item(FieldNamefldNLISTestingResidue)
				scCommand.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingAction)
				scCommand.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingInstructions)
				
				scCommand.ExecuteNonQuery()
				
			End Using 
			
			' The key is written back into the row only after the insert has succeeded, so an
			' exception from the insert leaves the row's ID item untouched.
			Using scCommand As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				
				' Execute the command
				drRow.Item(FieldNamefldNLISTestingID) = scCommand.ExecuteScalar
				
			End Using 
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbNLISTesting.InsertAutoKeys: Error inserting record to table ""NLISTesting"": " & ex.Message, ex)
		End Try
		
	End Sub
	''' <summary>
	''' The transactional form of the first InsertManualKeys: the row's own ID is inserted inside
	''' stTransaction, and the row itself is not modified.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrNLISTesting)
		
		Try
			
			' Build the insert statement
			Dim strSQL As String = "INSERT INTO [NLISTesting] " & _
				"([fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], " & _
				"[fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], " & _
				"[fldNLISTestingAction], [fldNLISTestingInstructions]) VALUES " & _
				"(@fldNLISTestingID, @fldNLISTestingType, @fldNLISTestingProgram, @fldNLISTestingstatusCode, @fldNLISTestingStateCode, @fldNLISTestingProcessorType, " & _
				"@fldNLISTestingRegim, @fldNLISTestingBasis, @fldNLISTestingReportable, @fldNLISTestingCritical, @fldNLISTestingResidue, " & _
				"@fldNLISTestingAction, @fldNLISTestingInstructions)"
			
			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				
				
				' Add parameters
				scCommand.Parameters.Add("@fldNLISTestingID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldNLISTestingID)
				scCommand.Parameters.Add("@fldNLISTestingType", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingType)
				scCommand.Parameters.Add("@fldNLISTestingProgram", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingProgram)
				scCommand.Parameters.Add("@fldNLISTestingstatusCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingstatusCode)
				scCommand.Parameters.Add("@fldNLISTestingStateCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingStateCode)
				scCommand.Parameters.Add("@fldNLISTestingProcessorType", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingProcessorType)
				scCommand.Parameters.Add("@fldNLISTestingRegim", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingRegim)
				scCommand.Parameters.Add("@fldNLISTestingBasis", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingBasis)
				scCommand.Parameters.Add("@fldNLISTestingReportable", SqlDbType.Bit).Value = drRow.Item(FieldNamefldNLISTestingReportable)
				scCommand.Parameters.Add("@fldNLISTestingCritical", SqlDbType.Bit).Value = drRow.Item(FieldNamefldNLISTestingCritical)
				scCommand.Parameters.Add("@fldNLISTestingResidue", SqlDbType.Bit).Value = drRow.Item(FieldNamefldNLISTestingResidue)
				scCommand.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingAction)
				scCommand.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNLISTestingInstructions)
				
				' As in the other manual-key overloads, no identity value is read back.
				scCommand.ExecuteNonQuery()
				
			End Using 
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' The failure is wrapped the same way as in the other overloads. No rollback happens
			' here; that is left to whoever owns stTransaction.
			Throw New ApplicationException("clsDbNLISTesting.Insert: Error inserting record to table ""NLISTesting"": " & ex.Message, ex)
		End Try
		
	End Sub
	
End Class
