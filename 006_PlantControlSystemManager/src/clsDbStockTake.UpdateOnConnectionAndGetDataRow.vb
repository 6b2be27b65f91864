' Writes and reads rows of the StockTake table through SqlClient, with five Update overloads and
' two GetDataRow overloads. The Update routines run on a connection the caller supplies, some
' inside the caller's transaction. They either overwrite all eighteen non-key columns from a typed
' row or from separate values, or build a SET list from whatever parameters the caller passes, and
' they always put the key fldStockTakeID in the WHERE clause. The GetDataRow routines open and
' close their own connection from the global connection string, fill a typed table and return its
' first row or Nothing. Every routine handles errors the same way: a thread abort passes through
' untouched, and any other exception is rethrown as an ApplicationException that names the routine
' and table and keeps the original as its inner exception.
Partial Friend NotInheritable Class clsDbStockTake
	
#Region " FieldName Constants "
	
#End Region
	
#Region " Update "

    ''' <summary>
    ''' Writes every non-key column of the row whose key is the row's own fldStockTakeID, outside
    ''' any transaction. The routine neither opens nor closes the connection, so the caller must
    ''' pass it already open and stays in charge of its lifetime. The affected-row count from
    ''' ExecuteNonQuery is discarded, so an ID that matches no row completes silently.
    ''' </summary>
    Friend Shared Overloads Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrStockTake)
		' **********************************************************************************
		' Routine:		Update()
        ' Description:	Update a row in the 'StockTake' table.
		'				Field values are passed to the routine in a data row.
		'
		' **********************************************************************************
		
        Const strSQL As String = "UPDATE [StockTake] " & _
                                    "SET [fldStockTakeProductDescription] = @fldStockTakeProductDescription, " & _
                                    "[fldStockTakeProductPackage] = @fldStockTakeProductPackage, " & _
                                    "[fldStockTakeProductWeight] = @fldStockTakeProductWeight, " & _
                                    "[fldStockTakeProductQty] = @fldStockTakeProductQty, " & _
                                    "[fldStockTakeProductCode] = @fldStockTakeProductCode, " & _
                                    "[fldStockTakeProductBarCode] = @fldStockTakeProductBarCode, " & _
                                    "[fldStockTakeGrade] = @fldStockTakeGrade, " & _
                                    "[fldStockTakeBBD] = @fldStockTakeBBD, " & _
                                    "[fldStockTakeEAN] = @fldStockTakeEAN, " & _
                                    "[fldStockTakeProductPrice] = @fldStockTakeProductPrice, " & _
                                    "[fldStockTakeProductType] = @fldStockTakeProductType, " & _
                                    "[fldStockTakeProductQtyCurrent] = @fldStockTakeProductQtyCurrent, " & _
                                    "[fldStockTakeProductWeightCurrent] = @fldStockTakeProductWeightCurrent, " & _
                                    "[fldStockTakeProductSpecie] = @fldStockTakeProductSpecie, " & _
                                    "[fldStockTakeDate] = @fldStockTakeDate, " & _
                                    "[fldStockTakeSerial] = @fldStockTakeSerial, " & _
                                    "[fldStockTakeLocationID] = @fldStockTakeLocationID, " & _
                                    "[StockTakeScannedCode] = @StockTakeScannedCode " & _
                                "WHERE [fldStockTakeID] = @fldStockTakeID"
		
		Try
			' Using disposes the command even when execution throws, and it leaves the connection
			' the command points to exactly as it was.
			Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
				' The timeout is in seconds, so a statement still running after 30 seconds raises
				' a SqlException, which the general Catch below wraps.
				cmdTemp.CommandTimeout = 30
				
				' Set the parameter values.
				cmdTemp.Parameters.Add("@fldStockTakeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldStockTakeID)
                ' Values come straight from the typed row, so a null column arrives as
                ' DBNull.Value and is written as NULL. SqlClient matches parameters by name, so
                ' the order of these Add calls doesn't have to follow the SQL text.
                cmdTemp.Parameters.Add("@fldStockTakeProductDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldStockTakeProductDescription)
                cmdTemp.Parameters.Add("@fldStockTakeProductPackage", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldStockTakeProductPackage)
                ' Money keeps four decimal places, so any finer fraction in the row's decimal
                ' value does not reach the column.
                cmdTemp.Parameters.Add("@fldStockTakeProductWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldStockTakeProductWeight)
                cmdTemp.Parameters.Add("@fldStockTakeProductQty", SqlDbType.Int).Value = drRow.Item(FieldNamefldStockTakeProductQty)
                cmdTemp.Parameters.Add("@fldStockTakeProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldStockTakeProductCode)
                cmdTemp.Parameters.Add("@fldStockTakeProductBarCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldStockTakeProductBarCode)
                cmdTemp.Parameters.Add("@fldStockTakeGrade", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldStockTakeGrade)
                ' The SQL DateTime range starts in 1753, so a row holding an earlier date such as
                ' Date.MinValue fails when the command executes, and that failure surfaces as the
                ' wrapped exception.
                cmdTemp.Parameters.Add("@fldStockTakeBBD", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldStockTakeBBD)
                cmdTemp.Parameters.Add("@fldStockTakeEAN", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldStockTakeEAN)
                cmdTemp.Parameters.Add("@fldStockTakeProductPrice", SqlDbType.Money).Value = drRow.Item(FieldNamefldStockTakeProductPrice)
                cmdTemp.Parameters.Add("@fldStockTakeProductType", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldStockTakeProductType)
                cmdTemp.Parameters.Add("@fldStockTakeProductQtyCurrent", SqlDbType.Int).Value = drRow.Item(FieldNamefldStockTakeProductQtyCurrent)
                cmdTemp.Parameters.Add("@fldStockTakeProductWeightCurrent", SqlDbType.Money).Value = drRow.Item(FieldNamefldStockTakeProductWeightCurrent)
                cmdTemp.Parameters.Add("@fldStockTakeProductSpecie", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldStockTakeProductSpecie)
                cmdTemp.Parameters.Add("@fldStockTakeDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldStockTakeDate)
                cmdTemp.Parameters.Add("@fldStockTakeSerial", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldStockTakeSerial)
                cmdTemp.Parameters.Add("@fldStockTakeLocationID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldStockTakeLocationID)
                ' This is the only text column bound as NVarChar; the other text columns are bound
                ' as VarChar.
                cmdTemp.Parameters.Add("@StockTakeScannedCode", SqlDbType.NVarChar).Value = drRow.Item(FieldNameStockTakeScannedCode)

				' Execute the SQL.
				cmdTemp.ExecuteNonQuery()
			End Using  ' cmdTemp
		
		Catch pexError As Threading.ThreadAbortException
			' A thread abort is rethrown as it is, so it reaches the caller unwrapped instead of
			' falling into the general handler below.
			Throw
		
		Catch exError As Exception
            ' Every other failure, including SQL errors and conversion errors from the row's
            ' values, is wrapped with the routine and table name, and the original stays reachable
            ' through InnerException.
            Throw New ApplicationException("clsDbStockTake.Update: Error updating record in table ""StockTake"": " & exError.Message, exError)
		End Try
	End Sub
	
    Friend Shared Overloads Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldStockTakeID As Int64, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' **********************************************************************************
        ' Routine:		Update()
        ' Description:	Update a row in the 'StockTake' table.
        '				Field values are passed to the routine in an array of parameters.
        '
        ' **********************************************************************************

        Dim strSQL As String
        ' Holds one assignment per parameter, in the order the caller passed them.
        Dim lstFieldList As New List(Of String)

        Try

            ' Build a list of fields to be updated.
            For Each spCurrent As SqlClient.SqlParameter In aspParams
                ' The check throws inside the Try, so the caller actually receives the outer
                ' wrapper, whose message reads like "clsDbStockTake.Update: Error updating record
                ' in table "StockTake": Parameter name missing leading '@'. Parameter:
                ' fldStockTakeGrade".
                If Not (spCurrent.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                ' TrimStart strips the leading '@' characters to get the bracketed column name, so
                ' @fldStockTakeProductQty becomes "[fldStockTakeProductQty] =
                ' @fldStockTakeProductQty".
                lstFieldList.Add("[" & spCurrent.ParameterName.TrimStart("@"c) & "] = " & spCurrent.ParameterName)
            Next

			' With the parameters @fldStockTakeProductQty and @fldStockTakeDate, the text becomes
			' "UPDATE [StockTake] SET [fldStockTakeProductQty] = @fldStockTakeProductQty,
			' [fldStockTakeDate] = @fldStockTakeDate WHERE [fldStockTakeID] = @fldStockTakeID". An
			' empty array leaves the SET list empty, the server rejects the statement, and the
			' wrapped exception reaches the caller.
			strSQL = "UPDATE [StockTake] SET " & String.Join(", ", lstFieldList.ToArray()) & " WHERE [fldStockTakeID] = @fldStockTakeID"
			
			Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdTemp.CommandTimeout = 30
				' The routine adds the key parameter itself; the caller's array supplies only the
				' SET values.
				cmdTemp.Parameters.Add("@fldStockTakeID", SqlDbType.BigInt).Value = lngfldStockTakeID
				' The caller's parameter objects are added to this command as they are, so their
				' SqlDbType, size and value all come from how the caller built them.
				cmdTemp.Parameters.AddRange(aspParams)
				cmdTemp.ExecuteNonQuery()
			End Using  ' cmdTemp
		
		Catch pexError As Threading.ThreadAbortException
			Throw
			
		Catch exError As Exception
            ' Errors from building the SQL and errors from execution both end up here, so callers
            ' get one exception type from this routine.
            Throw New ApplicationException("clsDbStockTake.Update: Error updating record in table ""StockTake"": " & exError.Message, exError)
		End Try
	End Sub
	
    ''' <summary>
    ''' Overwrites all eighteen non-key columns from separate values inside the caller's
    ''' transaction. The values up to EAN are bound as given. The Nullable and String values after
    ''' them become DBNull.Value when they are empty, which sets the column to NULL. The connection
    ''' must be open, the transaction must belong to it, and committing or rolling back is left to
    ''' the caller.
    ''' </summary>
    Friend Shared Overloads Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldStockTakeID As Int64, ByVal strfldStockTakeProductDescription As String, ByVal strfldStockTakeProductPackage As String, ByVal decfldStockTakeProductWeight As Decimal, ByVal intfldStockTakeProductQty As Int32, ByVal strfldStockTakeProductCode As String, ByVal strfldStockTakeProductBarCode As String, ByVal strfldStockTakeGrade As String, ByVal dtfldStockTakeBBD As Date, ByVal lngfldStockTakeEAN As Int64, ByVal decfldStockTakeProductPrice As System.Nullable(Of Decimal), ByVal strfldStockTakeProductType As String, ByVal intfldStockTakeProductQtyCurrent As System.Nullable(Of Int32), ByVal decfldStockTakeProductWeightCurrent As System.Nullable(Of Decimal), ByVal strfldStockTakeProductSpecie As String, ByVal dtfldStockTakeDate As System.Nullable(Of Date), ByVal lngfldStockTakeSerial As System.Nullable(Of Int64), ByVal lngfldStockTakeLocationID As System.Nullable(Of Int64), ByVal strStockTakeScannedCode As String)
        ' **********************************************************************************
        ' Routine:		Update()
        ' Description:	Update a row in the 'StockTake' table.
        '				Field values are passed to the routine as individual values.
        '
        ' **********************************************************************************

        Const strSQL As String = "UPDATE [StockTake] SET [fldStockTakeProductDescription] = @fldStockTakeProductDescription, " & _
                                                    "[fldStockTakeProductPackage] = @fldStockTakeProductPackage, " & _
                                                    "[fldStockTakeProductWeight] = @fldStockTakeProductWeight, " & _
                                                    "[fldStockTakeProductQty] = @fldStockTakeProductQty, " & _
                                                    "[fldStockTakeProductCode] = @fldStockTakeProductCode, " & _
                                                    "[fldStockTakeProductBarCode] = @fldStockTakeProductBarCode, " & _
                                                    "[fldStockTakeGrade] = @fldStockTakeGrade, " & _
                                                    "[fldStockTakeBBD] = @fldStockTakeBBD, " & _
                                                    "[fldStockTakeEAN] = @fldStockTakeEAN, " & _
                                                    "[fldStockTakeProductPrice] = @fldStockTakeProductPrice, " & _
                                                    "[fldStockTakeProductType] = @fldStockTakeProductType, " & _
                                                    "[fldStockTakeProductQtyCurrent] = @fldStockTakeProductQtyCurrent, " & _
                                                    "[fldStockTakeProductWeightCurrent] = @fldStockTakeProductWeightCurrent, " & _
                                                    "[fldStockTakeProductSpecie] = @fldStockTakeProductSpecie, " & _
                                                    "[fldStockTakeDate] = @fldStockTakeDate, " & _
                                                    "[fldStockTakeSerial] = @fldStockTakeSerial, " & _
                                                    "[fldStockTakeLocationID] = @fldStockTakeLocationID, " & _
                                                    "[StockTakeScannedCode] = @StockTakeScannedCode " & _
                                                    "WHERE [fldStockTakeID] = @fldStockTakeID"
		
		Try
			' Enlisting the command in stTransaction makes the update part of the caller's unit of
			' work, so it becomes permanent only when the caller commits.
			Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				
				' Set the parameter values.
				cmdTemp.Parameters.Add("@fldStockTakeID", SqlDbType.BigInt).Value = lngfldStockTakeID
                ' This value and the next eight are passed through unchanged; no Nothing check
                ' turns them into DBNull the way it does for the later ones.
                cmdTemp.Parameters.Add("@fldStockTakeProductDescription", SqlDbType.VarChar).Value = strfldStockTakeProductDescription
                cmdTemp.Parameters.Add("@fldStockTakeProductPackage", SqlDbType.VarChar).Value = strfldStockTakeProductPackage
                cmdTemp.Parameters.Add("@fldStockTakeProductWeight", SqlDbType.Money).Value = decfldStockTakeProductWeight
                cmdTemp.Parameters.Add("@fldStockTakeProductQty", SqlDbType.Int).Value = intfldStockTakeProductQty
                cmdTemp.Parameters.Add("@fldStockTakeProductCode", SqlDbType.VarChar).Value = strfldStockTakeProductCode
                cmdTemp.Parameters.Add("@fldStockTakeProductBarCode", SqlDbType.VarChar).Value = strfldStockTakeProductBarCode
                cmdTemp.Parameters.Add("@fldStockTakeGrade", SqlDbType.VarChar).Value = strfldStockTakeGrade
                cmdTemp.Parameters.Add("@fldStockTakeBBD", SqlDbType.DateTime).Value = dtfldStockTakeBBD
                cmdTemp.Parameters.Add("@fldStockTakeEAN", SqlDbType.BigInt).Value = lngfldStockTakeEAN
                ' A Nullable with no value becomes DBNull.Value, which writes NULL. For example,
                ' Nothing for the price clears [fldStockTakeProductPrice], while 0D stores zero.
                If (decfldStockTakeProductPrice.HasValue = False) Then
                    cmdTemp.Parameters.Add("@fldStockTakeProductPrice", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldStockTakeProductPrice", SqlDbType.Money).Value = decfldStockTakeProductPrice
                End If
                ' Strings are tested with Is Nothing, not for emptiness, so an empty string is
                ' written as an empty string and only Nothing becomes NULL.
                If (strfldStockTakeProductType Is Nothing) Then
                    cmdTemp.Parameters.Add("@fldStockTakeProductType", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldStockTakeProductType", SqlDbType.VarChar).Value = strfldStockTakeProductType
                End If
                If (intfldStockTakeProductQtyCurrent.HasValue = False) Then
                    cmdTemp.Parameters.Add("@fldStockTakeProductQtyCurrent", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldStockTakeProductQtyCurrent", SqlDbType.Int).Value = intfldStockTakeProductQtyCurrent
                End If
                If (decfldStockTakeProductWeightCurrent.HasValue = False) Then
                    cmdTemp.Parameters.Add("@fldStockTakeProductWeightCurrent", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldStockTakeProductWeightCurrent", SqlDbType.Money).Value = decfldStockTakeProductWeightCurrent
                End If
                If (strfldStockTakeProductSpecie Is Nothing) Then
                    cmdTemp.Parameters.Add("@fldStockTakeProductSpecie", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldStockTakeProductSpecie", SqlDbType.VarChar).Value = strfldStockTakeProductSpecie
                End If
                ' BBD is a plain Date and is always written, but the stock-take date can be
                ' cleared by passing Nothing.
                If (dtfldStockTakeDate.HasValue = False) Then
                    cmdTemp.Parameters.Add("@fldStockTakeDate", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldStockTakeDate", SqlDbType.DateTime).Value = dtfldStockTakeDate
                End If
                If (lngfldStockTakeSerial.HasValue = False) Then
                    cmdTemp.Parameters.Add("@fldStockTakeSerial", SqlDbType.BigInt).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldStockTakeSerial", SqlDbType.BigInt).Value = lngfldStockTakeSerial
                End If
                If (lngfldStockTakeLocationID.HasValue = False) Then
                    cmdTemp.Parameters.Add("@fldStockTakeLocationID", SqlDbType.BigInt).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldStockTakeLocationID", SqlDbType.BigInt).Value = lngfldStockTakeLocationID
                End If
                ' The scanned code follows the same Nothing-to-NULL rule as the other strings but
                ' is bound as NVarChar.
                If (strStockTakeScannedCode Is Nothing) Then
                    cmdTemp.Parameters.Add("@StockTakeScannedCode", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@StockTakeScannedCode", SqlDbType.NVarChar).Value = strStockTakeScannedCode
                End If

				' Execute the SQL.
				cmdTemp.ExecuteNonQuery()
			End Using  ' cmdTemp
		
		Catch pexError As Threading.ThreadAbortException
			Throw
		
		Catch exError As Exception
            Throw New ApplicationException("clsDbStockTake.Update: Error updating record in table ""StockTake"": " & exError.Message, exError)
		End Try
	End Sub
	
    ''' <summary>
    ''' Runs the same statement as the connection-only row overload, but inside the caller's
    ''' transaction, so the write is undone if the caller rolls back.
    ''' </summary>
    Friend Shared Overloads Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrStockTake)
		' *********************************************************************************
		' Routine:		Update()
        ' Description:	Update a row in the 'StockTake' table.
		'				Field values are passed to the routine in a data row.
		' *********************************************************************************
		
        Const strSQL As String = "UPDATE [StockTake] " & _
                                    "SET [fldStockTakeProductDescription] = @fldStockTakeProductDescription, " & _
                                    "[fldStockTakeProductPackage] = @fldStockTakeProductPackage, " & _
                                    "[fldStockTakeProductWeight] = @fldStockTakeProductWeight, " & _
                                    "[fldStockTakeProductQty] = @fldStockTakeProductQty, " & _
                                    "[fldStockTakeProductCode] = @fldStockTakeProductCode, " & _
                                    "[fldStockTakeProductBarCode] = @fldStockTakeProductBarCode, " & _
                                    "[fldStockTakeGrade] = @fldStockTakeGrade, " & _
                                    "[fldStockTakeBBD] = @fldStockTakeBBD, " & _
                                    "[fldStockTakeEAN] = @fldStockTakeEAN, " & _
                                    "[fldStockTakeProductPrice] = @fldStockTakeProductPrice, " & _
                                    "[fldStockTakeProductType] = @fldStockTakeProductType, " & _
                                    "[fldStockTakeProductQtyCurrent] = @fldStockTakeProductQtyCurrent, " & _
                                    "[fldStockTakeProductWeightCurrent] = @fldStockTakeProductWeightCurrent, " & _
                                    "[fldStockTakeProductSpecie] = @fldStockTakeProductSpecie, " & _
                                    "[fldStockTakeDate] = @fldStockTakeDate, " & _
                                    "[fldStockTakeSerial] = @fldStockTakeSerial, " & _
                                    "[fldStockTakeLocationID] = @fldStockTakeLocationID, " & _
                                    "[StockTakeScannedCode] = @StockTakeScannedCode " & _
                                "WHERE [fldStockTakeID] = @fldStockTakeID"
		
		Try
			' The transaction must belong to scConnection and still be active; otherwise SqlClient
			' refuses to execute, and the caller sees the wrapped exception.
			Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				
				' Set the parameter values.
				cmdTemp.Parameters.Add("@fldStockTakeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldStockTakeID)
                ' Reading the row through the field-name constants means a DBNull column is
                ' written back as NULL without any explicit check, unlike in the separate-value
                ' overload.
                cmdTemp.Parameters.Add("@fldStockTakeProductDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldStockTakeProductDescription)
                cmdTemp.Parameters.Add("@fldStockTakeProductPackage", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldStockTakeProductPackage)
                cmdTemp.Parameters.Add("@fldStockTakeProductWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldStockTakeProductWeight)
                cmdTemp.Parameters.Add("@fldStockTakeProductQty", SqlDbType.Int).Value = drRow.Item(FieldNamefldStockTakeProductQty)
                cmdTemp.Parameters.Add("@fldStockTakeProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldStockTakeProductCode)
                cmdTemp.Parameters.Add("@fldStockTakeProductBarCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldStockTakeProductBarCode)
                cmdTemp.Parameters.Add("@fldStockTakeGrade", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldStockTakeGrade)
                cmdTemp.Parameters.Add("@fldStockTakeBBD", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldStockTakeBBD)
                cmdTemp.Parameters.Add("@fldStockTakeEAN", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldStockTakeEAN)
                cmdTemp.Parameters.Add("@fldStockTakeProductPrice", SqlDbType.Money).Value = drRow.Item(FieldNamefldStockTakeProductPrice)
                cmdTemp.Parameters.Add("@fldStockTakeProductType", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldStockTakeProductType)
                cmdTemp.Parameters.Add("@fldStockTakeProductQtyCurrent", SqlDbType.Int).Value = drRow.Item(FieldNamefldStockTakeProductQtyCurrent)
                cmdTemp.Parameters.Add("@fldStockTakeProductWeightCurrent", SqlDbType.Money).Value = drRow.Item(FieldNamefldStockTakeProductWeightCurrent)
                cmdTemp.Parameters.Add("@fldStockTakeProductSpecie", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldStockTakeProductSpecie)
                cmdTemp.Parameters.Add("@fldStockTakeDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldStockTakeDate)
                cmdTemp.Parameters.Add("@fldStockTakeSerial", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldStockTakeSerial)
                cmdTemp.Parameters.Add("@fldStockTakeLocationID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldStockTakeLocationID)
                cmdTemp.Parameters.Add("@StockTakeScannedCode", SqlDbType.NVarChar).Value = drRow.Item(FieldNameStockTakeScannedCode)

				' Execute the SQL.
				cmdTemp.ExecuteNonQuery()
			End Using  ' cmdTemp
		
		Catch pexError As Threading.ThreadAbortException
			Throw
		
		Catch exError As Exception
            Throw New ApplicationException("clsDbStockTake.Update: Error updating record in table ""StockTake"": " & exError.Message, exError)
		End Try
	End Sub
	
    ''' <summary>
    ''' This is the transactional form of the parameter-array update. The SET list is built from
    ''' parameter names in the same way, and the command runs within stTransaction.
    ''' </summary>
    Friend Shared Overloads Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldStockTakeID As Int64, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' **********************************************************************************
        ' Routine:		Update()
        ' Description:	Update a row in the 'StockTake' table.
        '				Field values are passed to the routine in an array of parameters.
        ' *********************************************************************************

        Dim strSQL As String
        Dim lstFieldList As New List(Of String)

        Try
            ' Build a list of fields to be updated.
            For Each spCurrent As SqlClient.SqlParameter In aspParams
                ' A name without '@' is rejected before any SQL is built, and the outer Catch
                ' rewraps the message with the Update prefix.
                If Not (spCurrent.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                ' A parameter named @fldStockTakeSerial becomes "[fldStockTakeSerial] =
                ' @fldStockTakeSerial" in the SET list.
                lstFieldList.Add("[" & spCurrent.ParameterName.TrimStart("@"c) & "] = " & spCurrent.ParameterName)
            Next

			' The WHERE clause is fixed on the key, so the statement targets only the row with
			' lngfldStockTakeID, or no row if that ID doesn't exist.
			strSQL = "UPDATE [StockTake] SET " & String.Join(", ", lstFieldList.ToArray()) & " WHERE [fldStockTakeID] = @fldStockTakeID"
			
			Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				cmdTemp.Parameters.Add("@fldStockTakeID", SqlDbType.BigInt).Value = lngfldStockTakeID
				cmdTemp.Parameters.AddRange(aspParams)
				cmdTemp.ExecuteNonQuery()
			End Using  ' cmdTemp
		
		Catch pexError As Threading.ThreadAbortException
			Throw
		
		Catch exError As Exception
            Throw New ApplicationException("clsDbStockTake.Update: Error updating record in table ""StockTake"": " & exError.Message, exError)
		End Try
	End Sub
	
#End Region  ' Update routines
	
#Region " GetDataRow "
	
    ''' <summary>
    ''' Opens its own connection, reads the whole table with no WHERE or ORDER BY, and returns the
    ''' first row filled, or Nothing when the table is empty. Because there is no ORDER BY, the
    ''' server decides which row comes first, and every row is loaded into memory before one is
    ''' kept.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrStockTake
		' ********************************************************************************
		' Routine:		GetDataRow()
        ' Description:	Return the first row of the 'StockTake' table as a data row.
		' ********************************************************************************
        Const strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"
		
        ' Stays Nothing unless the fill finds at least one row.
        Dim drRow As clsDrStockTake = Nothing
		
		Try
			' Create and open the connection object.
			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				' The connection string comes from modGlobals.Connection, so this read uses its
				' own connection and takes no part in any caller's transaction.
				scConnection.Open()
				
				' Create the command object.
				Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
					cmdTemp.CommandTimeout = 30

					' Create the data adapter using the command object.
					Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
						
						' Create a table object.
                        Using dtTemp As New clsDtStockTake
							
							' Use the adapter to populate the table.
							daTemp.Fill(dtTemp)
							
							' Fill loads every returned row into the typed table, and only index 0
							' is kept.
							If (dtTemp.Rows.Count > 0) Then
                                ' The cast relies on clsDtStockTake producing clsDrStockTake rows.
                                ' The row stays attached to dtTemp after the Using blocks end.
                                drRow = CType(dtTemp.Rows(0), clsDrStockTake)
							End If
						End Using
					End Using
				End Using
				
				' Close the connection.
				scConnection.Close()
			End Using
		
		Catch pexError As Threading.ThreadAbortException
			Throw
		
		Catch exError As Exception
            ' Connection, query and fill errors all surface as this ApplicationException, and by
            ' this point the Using blocks have already disposed the connection.
            Throw New ApplicationException("clsDbStockTake.GetDataRow: Error retrieving data from table ""StockTake"": " & exError.Message, exError)
		End Try
		
		' Nothing here means that no row was found; errors always throw instead.
		Return drRow
		
	End Function
	
    ''' <summary>
    ''' Performs the same read as the parameterless overload, but each parameter adds an equality
    ''' test, joined with AND, to the WHERE clause. With no parameters the SQL is left unchanged,
    ''' and the result is the first row the server returns from the whole table.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrStockTake
		' ********************************************************************************
		' Routine:		GetDataRow()
        ' Description:	Get a DataRow object from the 'StockTake' table.
        '				Values in the Parameters array are used to form the WHERE clause.
        '				A DataRow object is returned containing the table data.
        '				If the row is not found then Nothing is returned.
		' ********************************************************************************
        Dim strSQL As String
		' Holds one condition per parameter, in the caller's order.
		Dim lstFieldList As New List(Of String)
        Dim drRow As clsDrStockTake = Nothing

        Try
            ' SQL Statement.
            strSQL = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

            ' Build the list of fields (WHERE clause).
            For Each spCurrent As SqlClient.SqlParameter In aspParams
                ' A name without '@' throws before any connection is opened, and the outer Catch
                ' rewraps the message with the GetDataRow prefix.
                If Not (spCurrent.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                ' Trim removes '@' from both ends of the name here, whereas Update uses TrimStart.
                ' For example, @fldStockTakeSerial and @fldStockTakeLocationID together give
                ' "WHERE [fldStockTakeSerial] = @fldStockTakeSerial AND [fldStockTakeLocationID] =
                ' @fldStockTakeLocationID".
                lstFieldList.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
            Next

            ' Add the WHERE clause to any SQL statement.
            If (lstFieldList.Count > 0) Then strSQL &= " WHERE " & Join(lstFieldList.ToArray(), " AND ")

            ' Create and open the connection object.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection is opened only after the SQL text has been built successfully, so
                ' a bad parameter name never touches the database.
                scConnection.Open()

                ' Create the command object.
                Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
                    cmdTemp.CommandTimeout = 30
                    ' The caller's parameters supply the WHERE values. A parameter whose Value is
                    ' DBNull.Value produces a "= NULL" test, which matches no row under ANSI null
                    ' handling, so Nothing is returned.
                    cmdTemp.Parameters.AddRange(aspParams)

                    ' Create the data adapter using the command object.
                    Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)

                        ' Create a table object.
                        Using dtTemp As New clsDtStockTake

                            ' Use the adapter to populate the table.
                            daTemp.Fill(dtTemp)

                            ' When several rows match, only the first one the server returns is
                            ' kept, and there is no ORDER BY to decide which one that is.
                            If (dtTemp.Rows.Count > 0) Then
                                drRow = CType(dtTemp.Rows(0), clsDrStockTake)
                            End If
                        End Using
                    End Using
                End Using

                ' Close the connection.
                scConnection.Close()
            End Using

        Catch pexError As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbStockTake.GetDataRow: Error retrieving data from table ""StockTake"": " & exError.Message, exError)
        End Try

        ' Nothing means no row matched the conditions; any failure has already thrown.
        Return drRow

    End Function

#End Region  ' GetDataRow routines

End Class
