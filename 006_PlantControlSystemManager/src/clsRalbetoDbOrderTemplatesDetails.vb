Option Strict On
Option Explicit On 

Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsRalbetoDbOrderTemplatesDetails

#Region "Constants"
	''' <summary>
	'''This constant is used to refer to the field "OrderTemplateID" of table 
	'''DbOrderTemplatesDetails. 
	'''</summary>
	Public Const FieldNameOrderTemplateID As String = "OrderTemplateID"

	''' <summary>
	'''This constant specifies the data type of the field "OrderTemplateID" in table 
	'''DbOrderTemplatesDetails. 
	'''</summary>
	Public Const FieldTypeOrderTemplateID As SqlDbType = SqlDbType.Int

	''' <summary>
	'''This constant is used to refer to the field "ProductID" of table 
	'''DbOrderTemplatesDetails. 
	'''</summary>
	Public Const FieldNameProductID As String = "ProductID"

	''' <summary>
	'''This constant specifies the data type of the field "ProductID" in table 
	'''DbOrderTemplatesDetails. 
	'''</summary>
	Public Const FieldTypeProductID As SqlDbType = SqlDbType.Int

	''' <summary>
	'''This constant is used to refer to the field "OrderTemplateQty" of table 
	'''DbOrderTemplatesDetails. 
	'''</summary>
	Public Const FieldNameOrderTemplateQty As String = "OrderTemplateQty"

	''' <summary>
	'''This constant specifies the data type of the field "OrderTemplateQty" in table 
	'''DbOrderTemplatesDetails. 
	'''</summary>
	Public Const FieldTypeOrderTemplateQty As SqlDbType = SqlDbType.Money

	''' <summary>
	'''This constant is used to refer to the field "OrderTemplatePrice" of table 
	'''DbOrderTemplatesDetails. 
	'''</summary>
	Public Const FieldNameOrderTemplatePrice As String = "OrderTemplatePrice"

	''' <summary>
	'''This constant specifies the data type of the field "OrderTemplatePrice" in table 
	'''DbOrderTemplatesDetails. 
	'''</summary>
	Public Const FieldTypeOrderTemplatePrice As SqlDbType = SqlDbType.Money

	''' <summary>
	'''This constant is used to refer to the field "OrderTemplateNote" of table 
	'''DbOrderTemplatesDetails. 
	'''</summary>
	Public Const FieldNameOrderTemplateNote As String = "OrderTemplateNote"

	''' <summary>
	'''This constant specifies the data type of the field "OrderTemplateNote" in table 
	'''DbOrderTemplatesDetails. 
	'''</summary>
	Public Const FieldTypeOrderTemplateNote As SqlDbType = SqlDbType.VarChar

	''' <summary>
	'''This constant is used to refer to the field "OrderTemplateItemType" of table 
	'''DbOrderTemplatesDetails. 
	'''</summary>
	Public Const FieldNameOrderTemplateItemType As String = "OrderTemplateItemType"

	''' <summary>
	'''This constant specifies the data type of the field "OrderTemplateItemType" in table 
	'''DbOrderTemplatesDetails. 
	'''</summary>
	Public Const FieldTypeOrderTemplateItemType As SqlDbType = SqlDbType.VarChar


#End Region

#Region "Data insert/update methods"

#Region "Insert"

	''' <summary>
	''' This method inserts a record into the OrderTemplatesDetails table.
	''' </summary>
	''' <returns>No value is returned by this method.</returns>
	''' <remarks>This is a generated method and it should not be modified in any way.
	''' In order to use the functionality of this method please create a class which is derived
	''' from this one and extend the derived class with your code. To avoid confusions please 
	''' name the derived classes with the Db* prefix. </remarks>
    Friend Shared Sub Insert(ByVal intOrderTemplateID As Int32, ByVal intProductID As Int32, ByVal decOrderTemplateQty As Decimal, ByVal decOrderTemplatePrice As Decimal, ByVal strOrderTemplateNote As String, ByVal strOrderTemplateItemType As String)
		' Opens its own connection for this single insert, so the insert cannot join a caller's
		' transaction. Both IDs are written exactly as given.
		Try
            Dim strSQL As String = "INSERT INTO [OrderTemplatesDetails] ([OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType]) VALUES (@OrderTemplateID, @ProductID, @OrderTemplateQty, @OrderTemplatePrice, @OrderTemplateNote, @OrderTemplateItemType)"
            Using scnInsert As New SqlConnection(Connection.RalbetoConnectionString)
                scnInsert.Open()
                Using scmInsert As New SqlCommand(strSQL, scnInsert)
                    ' Fifteen seconds is half the SqlCommand default of 30. A timeout surfaces as
                    ' the wrapped ApplicationException below.
                    scmInsert.CommandTimeout = 15
                    scmInsert.Parameters.Add("@OrderTemplateID", SqlDbType.Int).Value = intOrderTemplateID
                    scmInsert.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
                    ' Money keeps four decimal places, so quantities may be fractional, such as
                    ' 2.5. A Decimal beyond Money's range of about plus or minus 922 trillion
                    ' fails at execution.
                    scmInsert.Parameters.Add("@OrderTemplateQty", SqlDbType.Money).Value = decOrderTemplateQty
                    scmInsert.Parameters.Add("@OrderTemplatePrice", SqlDbType.Money).Value = decOrderTemplatePrice
                    ' VarChar is non-Unicode and no size is set here, so the size follows the
                    ' string's length. Characters outside the column's code page may be stored as
                    ' '?'.
                    scmInsert.Parameters.Add("@OrderTemplateNote", SqlDbType.VarChar).Value = strOrderTemplateNote
                    ' Only the item type maps Nothing to DBNull, which stores NULL. The note is
                    ' bound as passed, so it must not be Nothing, because SqlClient treats a
                    ' parameter whose Value is Nothing as not supplied and the statement fails.
                    If strOrderTemplateItemType Is Nothing Then
                        scmInsert.Parameters.Add("@OrderTemplateItemType", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scmInsert.Parameters.Add("@OrderTemplateItemType", SqlDbType.VarChar).Value = strOrderTemplateItemType
                    End If
                    scmInsert.ExecuteNonQuery()
                End Using
                scnInsert.Close()
            End Using
		Catch exp As Threading.ThreadAbortException
			' The abort is rethrown as is, so it is not wrapped in an ApplicationException like
			' other errors.
			Throw
		Catch exp As Exception
			' Every other error is wrapped with the original kept as the inner exception. This
			' covers failures from opening the connection through to constraint violations.
			Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Insert: Error inserting record to table ""OrderTemplatesDetails"": " & exp.Message, exp)
		End Try

	End Sub



	''' <summary>
	''' This method inserts a record into the OrderTemplatesDetails table.
	''' </summary>
	''' <param name="drRow">This is a clsRalbetoDrOrderTemplatesDetails row that is to be inserted.</param>
	''' <returns>No value is returned by this method.</returns>
	''' <remarks>This is a generated method and it should not be modified in any way.
	''' In order to use the functionality of this method please create a class which is derived
	''' from this one and extend the derived class with your code. To avoid confusions please 
	''' name the derived classes with the Db* prefix.</remarks>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDrOrderTemplatesDetails)
        ' Both key columns come from the row. Nothing here checks whether the pair is already
        ' stored.
        Try
            Dim strSQL As String = "INSERT INTO [OrderTemplatesDetails] ([OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType]) VALUES (@OrderTemplateID, @ProductID, @OrderTemplateQty, @OrderTemplatePrice, @OrderTemplateNote, @OrderTemplateItemType)"
            Using scnInsert As New SqlConnection(Connection.RalbetoConnectionString)
                scnInsert.Open()
                Using scmInsert As New SqlCommand(strSQL, scnInsert)
                    scmInsert.CommandTimeout = 15
                    ' Row values are passed exactly as the row holds them, with no
                    ' Nothing-to-DBNull step, so a missing value must already be DBNull.Value in
                    ' the row.
                    scmInsert.Parameters.Add("@OrderTemplateID", SqlDbType.Int).Value = drRow(clsRalbetoDbOrderTemplatesDetails.FieldNameOrderTemplateID)
                    scmInsert.Parameters.Add("@ProductID", SqlDbType.Int).Value = drRow(clsRalbetoDbOrderTemplatesDetails.FieldNameProductID)
                    scmInsert.Parameters.Add("@OrderTemplateQty", SqlDbType.Money).Value = drRow(clsRalbetoDbOrderTemplatesDetails.FieldNameOrderTemplateQty)
                    scmInsert.Parameters.Add("@OrderTemplatePrice", SqlDbType.Money).Value = drRow(clsRalbetoDbOrderTemplatesDetails.FieldNameOrderTemplatePrice)
                    scmInsert.Parameters.Add("@OrderTemplateNote", SqlDbType.VarChar).Value = drRow(clsRalbetoDbOrderTemplatesDetails.FieldNameOrderTemplateNote)
                    scmInsert.Parameters.Add("@OrderTemplateItemType", SqlDbType.VarChar).Value = drRow(clsRalbetoDbOrderTemplatesDetails.FieldNameOrderTemplateItemType)
                    scmInsert.ExecuteNonQuery()
                End Using
                scnInsert.Close()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Insert: Error inserting record to table ""OrderTemplatesDetails"": " & exp.Message, exp)
        End Try
    End Sub
#End Region


#Region "Insert (scConnection)"

	''' <summary>
	''' This method inserts a record into the OrderTemplatesDetails table. It uses the passed 
	''' connection and does not create a new.
	''' It is used when transaction is needed.
	''' It inserts a record into the OrderTemplatesDetails table.
	''' </summary>
	''' <returns>No value is returned by this method.</returns>
	''' <remarks>This is a generated method and it should not be modified in any way.
	''' In order to use the functionality of this method please create a class which is derived
	''' from this one and extend the derived class with your code. To avoid confusions please 
	''' name the derived classes with the Db* prefix. 
	''' If you want the application to manage the primary keys and relationships properly,
	''' please use Me.Create.</remarks>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal intOrderTemplateID As Int32, ByVal intProductID As Int32, ByVal decOrderTemplateQty As Decimal, ByVal decOrderTemplatePrice As Decimal, ByVal strOrderTemplateNote As String, ByVal strOrderTemplateItemType As String)
		Try
            Dim strSQL As String = "INSERT INTO [OrderTemplatesDetails] ([OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType]) VALUES (@OrderTemplateID, @ProductID, @OrderTemplateQty, @OrderTemplatePrice, @OrderTemplateNote, @OrderTemplateItemType)"
            ' Uses the caller's open connection and leaves it open. While a local transaction is
            ' pending on that connection, SqlClient rejects this command, so pass the transaction
            ' to the overload that takes one.
            Using scmInsert As New SqlCommand(strSQL, scConnection)
                scmInsert.CommandTimeout = 15
                scmInsert.Parameters.Add("@OrderTemplateID", SqlDbType.Int).Value = intOrderTemplateID
                scmInsert.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
                ' Money keeps four decimal places, and the same range limit as above applies to
                ' both quantity and price.
                scmInsert.Parameters.Add("@OrderTemplateQty", SqlDbType.Money).Value = decOrderTemplateQty
                scmInsert.Parameters.Add("@OrderTemplatePrice", SqlDbType.Money).Value = decOrderTemplatePrice
                ' As in the overload above, only the item type maps Nothing to DBNull, so the note
                ' must hold a string.
                scmInsert.Parameters.Add("@OrderTemplateNote", SqlDbType.VarChar).Value = strOrderTemplateNote
                If strOrderTemplateItemType Is Nothing Then
                    scmInsert.Parameters.Add("@OrderTemplateItemType", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scmInsert.Parameters.Add("@OrderTemplateItemType", SqlDbType.VarChar).Value = strOrderTemplateItemType
                End If
                scmInsert.ExecuteNonQuery()
            End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Insert: Error inserting record to table ""OrderTemplatesDetails"": " & exp.Message, exp)
		End Try

	End Sub

	''' <summary>
	''' This method inserts a record into the OrderTemplatesDetails table. It uses the passed 
	''' connection and does not create a new.
	''' It is used when transaction is needed.
	''' </summary>
	''' <param name="scConnection">This is an initialized and opened SqlConnection.</param>
	''' <param name="drRow">This is a clsRalbetoDrOrderTemplatesDetails row that is to be inserted.</param>
	''' <returns>No value is returned by this method.</returns>
	''' <remarks>This is a generated method and it should not be modified in any way.
	''' In order to use the functionality of this method please create a class which is derived
	''' from this one and extend the derived class with your code. To avoid confusions please 
	''' name the derived classes with the Db* prefix.
	''' If you want the application to manage the primary keys and relationships properly,
	''' please use Me.Create.</remarks>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrOrderTemplatesDetails)
        Try
            Dim strSQL As String = "INSERT INTO [OrderTemplatesDetails] ([OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType]) VALUES (@OrderTemplateID, @ProductID, @OrderTemplateQty, @OrderTemplatePrice, @OrderTemplateNote, @OrderTemplateItemType)"
            ' Uses the caller's open connection and leaves it open. As with the overload above,
            ' this fails while a local transaction is pending on the connection.
            Using scmInsert As New SqlCommand(strSQL, scConnection)
                scmInsert.CommandTimeout = 15
                scmInsert.Parameters.Add("@OrderTemplateID", SqlDbType.Int).Value = drRow(clsRalbetoDbOrderTemplatesDetails.FieldNameOrderTemplateID)
                scmInsert.Parameters.Add("@ProductID", SqlDbType.Int).Value = drRow(clsRalbetoDbOrderTemplatesDetails.FieldNameProductID)
                scmInsert.Parameters.Add("@OrderTemplateQty", SqlDbType.Money).Value = drRow(clsRalbetoDbOrderTemplatesDetails.FieldNameOrderTemplateQty)
                scmInsert.Parameters.Add("@OrderTemplatePrice", SqlDbType.Money).Value = drRow(clsRalbetoDbOrderTemplatesDetails.FieldNameOrderTemplatePrice)
                scmInsert.Parameters.Add("@OrderTemplateNote", SqlDbType.VarChar).Value = drRow(clsRalbetoDbOrderTemplatesDetails.FieldNameOrderTemplateNote)
                scmInsert.Parameters.Add("@OrderTemplateItemType", SqlDbType.VarChar).Value = drRow(clsRalbetoDbOrderTemplatesDetails.FieldNameOrderTemplateItemType)
                scmInsert.ExecuteNonQuery()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Insert: Error inserting record to table ""OrderTemplatesDetails"": " & exp.Message, exp)
        End Try
    End Sub

#End Region


#Region "Insert (scConnection, stTransaction)"

	''' <summary>
	''' This method inserts a record into the OrderTemplatesDetails table. It uses the passed 
	''' connection and does not create a new. It is used when transaction is needed. It also takes
	''' in a SqlTransaction object.
	''' </summary>
	''' <returns>No value is returned by this method.</returns>
	''' <remarks>This is a generated method and it should not be modified in any way.
	''' In order to use the functionality of this method please create a class which is derived
	''' from this one and extend the derived class with your code. To avoid confusions please 
	''' name the derived classes with the Db* prefix. 
	''' If you want the application to manage the primary keys and relationships properly,
	''' please use Me.Create.</remarks>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intOrderTemplateID As Int32, ByVal intProductID As Int32, ByVal decOrderTemplateQty As Decimal, ByVal decOrderTemplatePrice As Decimal, ByVal strOrderTemplateNote As String, ByVal strOrderTemplateItemType As String)
		Try
            Dim strSQL As String = "INSERT INTO [OrderTemplatesDetails] ([OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType]) VALUES (@OrderTemplateID, @ProductID, @OrderTemplateQty, @OrderTemplatePrice, @OrderTemplateNote, @OrderTemplateItemType)"
            ' The transaction must belong to scConnection. When stTransaction is Nothing, the
            ' command runs outside any transaction, just like the overload without it.
            Using scmInsert As New SqlCommand(strSQL, scConnection, stTransaction)
                scmInsert.CommandTimeout = 15
                scmInsert.Parameters.Add("@OrderTemplateID", SqlDbType.Int).Value = intOrderTemplateID
                scmInsert.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
                scmInsert.Parameters.Add("@OrderTemplateQty", SqlDbType.Money).Value = decOrderTemplateQty
                scmInsert.Parameters.Add("@OrderTemplatePrice", SqlDbType.Money).Value = decOrderTemplatePrice
                ' The note must hold a string, while a Nothing item type becomes NULL.
                scmInsert.Parameters.Add("@OrderTemplateNote", SqlDbType.VarChar).Value = strOrderTemplateNote
                If strOrderTemplateItemType Is Nothing Then
                    scmInsert.Parameters.Add("@OrderTemplateItemType", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scmInsert.Parameters.Add("@OrderTemplateItemType", SqlDbType.VarChar).Value = strOrderTemplateItemType
                End If
                scmInsert.ExecuteNonQuery()
            End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Insert: Error inserting record to table ""OrderTemplatesDetails"": " & exp.Message, exp)
		End Try

	End Sub

	''' <summary>
	''' This method inserts a record into the OrderTemplatesDetails table. It uses the passed 
	''' connection and does not create a new. It is used when transaction is needed. It also takes
	''' in a SqlTransaction object.
	''' </summary>
	''' <param name="scConnection">This is an initialized and opened SqlConnection.</param>
	''' <param name="stTransaction">This is an initialized SqlTransaction. It could be 
	'''Nothing in the VB language.</param>
	''' <param name="drRow">This is a clsRalbetoDrOrderTemplatesDetails row that is to be inserted.</param>
	''' <returns>No value is returned by this method.</returns>
	''' <remarks>This is a generated method and it should not be modified in any way.
	''' In order to use the functionality of this method please create a class which is derived
	''' from this one and extend the derived class with your code. To avoid confusions please 
	''' name the derived classes with the Db* prefix.
	''' If you want the application to manage the primary keys and relationships properly,
	''' please use Me.Create.</remarks>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrOrderTemplatesDetails)
        Try
            Dim strSQL As String = "INSERT INTO [OrderTemplatesDetails] ([OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType]) VALUES (@OrderTemplateID, @ProductID, @OrderTemplateQty, @OrderTemplatePrice, @OrderTemplateNote, @OrderTemplateItemType)"
            ' The transaction must belong to scConnection, and it may be Nothing. The caller
            ' commits or rolls back, and on failure the wrapped exception leaves that choice with
            ' the caller.
            Using scmInsert As New SqlCommand(strSQL, scConnection, stTransaction)
                scmInsert.CommandTimeout = 15
                scmInsert.Parameters.Add("@OrderTemplateID", SqlDbType.Int).Value = drRow(clsRalbetoDbOrderTemplatesDetails.FieldNameOrderTemplateID)
                scmInsert.Parameters.Add("@ProductID", SqlDbType.Int).Value = drRow(clsRalbetoDbOrderTemplatesDetails.FieldNameProductID)
                scmInsert.Parameters.Add("@OrderTemplateQty", SqlDbType.Money).Value = drRow(clsRalbetoDbOrderTemplatesDetails.FieldNameOrderTemplateQty)
                scmInsert.Parameters.Add("@OrderTemplatePrice", SqlDbType.Money).Value = drRow(clsRalbetoDbOrderTemplatesDetails.FieldNameOrderTemplatePrice)
                scmInsert.Parameters.Add("@OrderTemplateNote", SqlDbType.VarChar).Value = drRow(clsRalbetoDbOrderTemplatesDetails.FieldNameOrderTemplateNote)
                scmInsert.Parameters.Add("@OrderTemplateItemType", SqlDbType.VarChar).Value = drRow(clsRalbetoDbOrderTemplatesDetails.FieldNameOrderTemplateItemType)
                scmInsert.ExecuteNonQuery()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Insert: Error inserting record to table ""OrderTemplatesDetails"": " & exp.Message, exp)
        End Try
    End Sub

#End Region

#End Region

#Region "Data update methods"

#Region "Update"

	''' <summary>
	''' This method updates an existing record in the OrderTemplatesDetails table.
	''' </summary>
	''' <returns>No value is returned by this method.</returns>
	''' <remarks>This is a generated method and it should not be modified in any way.
	''' In order to use the functionality of this method please create a class which is derived
	''' from this one and extend the derived class with your code. To avoid confusions please 
	''' name the derived classes with the Db* prefix. </remarks>
    Friend Shared Sub Update(ByVal intOrderTemplateID As Int32, ByVal intProductID As Int32, ByVal decOrderTemplateQty As Decimal, ByVal decOrderTemplatePrice As Decimal, ByVal strOrderTemplateNote As String, ByVal strOrderTemplateItemType As String)
		' Opens its own connection for this single update and closes it afterwards, so it cannot
		' take part in a caller's transaction.
		Try
            ' The pair OrderTemplateID and ProductID picks the row, so neither can be changed
            ' here. A missing row is not an error: the count from ExecuteNonQuery is ignored and
            ' nothing happens. If several rows share the pair, all of them are updated.
            Dim strSQL As String = "UPDATE [OrderTemplatesDetails] SET [OrderTemplateQty] = @OrderTemplateQty, [OrderTemplatePrice] = @OrderTemplatePrice, [OrderTemplateNote] = @OrderTemplateNote, [OrderTemplateItemType] = @OrderTemplateItemType WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID"
            Using scnUpdate As New SqlConnection(Connection.RalbetoConnectionString)
                scnUpdate.Open()
                Using scmUpdate As New SqlCommand(strSQL, scnUpdate)
                    scmUpdate.CommandTimeout = 15
                    scmUpdate.Parameters.Add("@OrderTemplateID", SqlDbType.Int).Value = intOrderTemplateID
                    scmUpdate.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
                    scmUpdate.Parameters.Add("@OrderTemplateQty", SqlDbType.Money).Value = decOrderTemplateQty
                    scmUpdate.Parameters.Add("@OrderTemplatePrice", SqlDbType.Money).Value = decOrderTemplatePrice
                    scmUpdate.Parameters.Add("@OrderTemplateNote", SqlDbType.VarChar).Value = strOrderTemplateNote
                    If strOrderTemplateItemType Is Nothing Then
                        scmUpdate.Parameters.Add("@OrderTemplateItemType", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scmUpdate.Parameters.Add("@OrderTemplateItemType", SqlDbType.VarChar).Value = strOrderTemplateItemType
                    End If
                    scmUpdate.ExecuteNonQuery()
                End Using
                scnUpdate.Close()
            End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Update: Error updating record in table ""OrderTemplatesDetails"": " & exp.Message, exp)
		End Try

	End Sub

    Friend Shared Sub Update(ByVal drRow As clsRalbetoDrOrderTemplatesDetails)
        Try
            ' Key values from the row select the record, and the other four columns are
            ' overwritten with the row's values. A missing record is not an error.
            Dim strSQL As String = "UPDATE [OrderTemplatesDetails] SET [OrderTemplateQty] = @OrderTemplateQty, [OrderTemplatePrice] = @OrderTemplatePrice, [OrderTemplateNote] = @OrderTemplateNote, [OrderTemplateItemType] = @OrderTemplateItemType WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID"
            Using scnUpdate As New SqlConnection(Connection.RalbetoConnectionString)
                scnUpdate.Open()
                Using scmUpdate As New SqlCommand(strSQL, scnUpdate)
                    scmUpdate.CommandTimeout = 15
                    ' As with the insert from a row, a Nothing value here makes the command fail,
                    ' so a NULL column must be DBNull.Value in the row.
                    scmUpdate.Parameters.Add("@OrderTemplateID", SqlDbType.Int).Value = drRow(clsRalbetoDbOrderTemplatesDetails.FieldNameOrderTemplateID)
                    scmUpdate.Parameters.Add("@ProductID", SqlDbType.Int).Value = drRow(clsRalbetoDbOrderTemplatesDetails.FieldNameProductID)
                    scmUpdate.Parameters.Add("@OrderTemplateQty", SqlDbType.Money).Value = drRow(clsRalbetoDbOrderTemplatesDetails.FieldNameOrderTemplateQty)
                    scmUpdate.Parameters.Add("@OrderTemplatePrice", SqlDbType.Money).Value = drRow(clsRalbetoDbOrderTemplatesDetails.FieldNameOrderTemplatePrice)
                    scmUpdate.Parameters.Add("@OrderTemplateNote", SqlDbType.VarChar).Value = drRow(clsRalbetoDbOrderTemplatesDetails.FieldNameOrderTemplateNote)
                    scmUpdate.Parameters.Add("@OrderTemplateItemType", SqlDbType.VarChar).Value = drRow(clsRalbetoDbOrderTemplatesDetails.FieldNameOrderTemplateItemType)
                    scmUpdate.ExecuteNonQuery()
                End Using
                scnUpdate.Close()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Update: Error updating record in table ""OrderTemplatesDetails"": " & exp.Message, exp)
        End Try
    End Sub

    Friend Shared Sub Update(ByVal intOrderTemplateID As Int32, ByVal intProductID As Int32, ByVal ParamArray aspParams() As SqlParameter)
        Dim arValues As New List(Of String)
		Try
            For Each spParameter As SqlParameter In aspParams
                ' A name without '@' would not match its placeholder. This ApplicationException is
                ' caught below and wrapped in a second one, so callers see it as the inner
                ' exception, with its text appended to the outer message.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' Every leading '@' is trimmed, not just one. The rest of the name goes into the
                ' SQL text as a bracketed identifier, so it must be a real column of the table.
                ' The value itself still travels as a parameter.
                arValues.Add("[" & spParameter.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next
            Dim strSQL As String = "UPDATE [OrderTemplatesDetails] SET " & String.Join(", ", arValues.ToArray) & " WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID"
            ' Uses its own connection, so this partial update cannot take part in a caller's
            ' transaction.
            Using scnUpdate As New SqlConnection(Connection.RalbetoConnectionString)
                scnUpdate.Open()
                Using scmUpdate As New SqlCommand(strSQL, scnUpdate)
                    scmUpdate.CommandTimeout = 15
                    scmUpdate.Parameters.Add("@OrderTemplateID", SqlDbType.Int).Value = intOrderTemplateID
                    scmUpdate.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
                    ' The key parameters are already bound as @OrderTemplateID and @ProductID, so
                    ' the passed parameters must not use those names, and the key columns cannot
                    ' be changed through this method. The passed SqlParameter objects now belong
                    ' to this command's collection, and SqlClient refuses to add them to another
                    ' one, so build new objects for each call.
                    scmUpdate.Parameters.AddRange(aspParams)
                    scmUpdate.ExecuteNonQuery()
                End Using
                scnUpdate.Close()
            End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Update: Error updating record in table ""OrderTemplatesDetails"": " & exp.Message, exp)
		End Try

	End Sub

#End Region


#Region "Update (scConnection)"

	''' <summary>
	''' This method updates an existing record in the OrderTemplatesDetails table. It uses the
	''' passed connection and does not create a new.
	''' It is used when transaction is needed.
	''' It updates an existing record in the OrderTemplatesDetails table.
	''' </summary>
	''' <returns>No value is returned by this method.</returns>
	''' <remarks>This is a generated method and it should not be modified in any way.
	''' In order to use the functionality of this method please create a class which is derived
	''' from this one and extend the derived class with your code. To avoid confusions please 
	''' name the derived classes with the Db* prefix. </remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intOrderTemplateID As Int32, ByVal intProductID As Int32, ByVal decOrderTemplateQty As Decimal, ByVal decOrderTemplatePrice As Decimal, ByVal strOrderTemplateNote As String, ByVal strOrderTemplateItemType As String)
		Try
            Dim strSQL As String = "UPDATE [OrderTemplatesDetails] SET [OrderTemplateQty] = @OrderTemplateQty, [OrderTemplatePrice] = @OrderTemplatePrice, [OrderTemplateNote] = @OrderTemplateNote, [OrderTemplateItemType] = @OrderTemplateItemType WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID"
            ' Runs on the caller's connection, which must already be open and is neither opened
            ' nor closed here. SqlClient throws if that connection has a pending local
            ' transaction, because this command has none. In that case use the overload that takes
            ' the transaction.
            Using scmUpdate As New SqlCommand(strSQL, scConnection)
                scmUpdate.CommandTimeout = 15
                scmUpdate.Parameters.Add("@OrderTemplateID", SqlDbType.Int).Value = intOrderTemplateID
                scmUpdate.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
                scmUpdate.Parameters.Add("@OrderTemplateQty", SqlDbType.Money).Value = decOrderTemplateQty
                scmUpdate.Parameters.Add("@OrderTemplatePrice", SqlDbType.Money).Value = decOrderTemplatePrice
                ' The note must hold a string, while a Nothing item type becomes NULL.
                scmUpdate.Parameters.Add("@OrderTemplateNote", SqlDbType.VarChar).Value = strOrderTemplateNote
                If strOrderTemplateItemType Is Nothing Then
                    scmUpdate.Parameters.Add("@OrderTemplateItemType", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scmUpdate.Parameters.Add("@OrderTemplateItemType", SqlDbType.VarChar).Value = strOrderTemplateItemType
                End If
                scmUpdate.ExecuteNonQuery()
            End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Update: Error updating record in table ""OrderTemplatesDetails"": " & exp.Message, exp)
		End Try

	End Sub

    ''' <summary>
    ''' This is the row-based update on the caller's connection, which must be open and stays open.
    ''' A pending local transaction on that connection makes SqlClient reject the command.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrOrderTemplatesDetails)
        Try
            Dim strSQL As String = "UPDATE [OrderTemplatesDetails] SET [OrderTemplateQty] = @OrderTemplateQty, [OrderTemplatePrice] = @OrderTemplatePrice, [OrderTemplateNote] = @OrderTemplateNote, [OrderTemplateItemType] = @OrderTemplateItemType WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID"
            Using scmUpdate As New SqlCommand(strSQL, scConnection)
                scmUpdate.CommandTimeout = 15
                scmUpdate.Parameters.Add("@OrderTemplateID", SqlDbType.Int).Value = drRow(clsRalbetoDbOrderTemplatesDetails.FieldNameOrderTemplateID)
                scmUpdate.Parameters.Add("@ProductID", SqlDbType.Int).Value = drRow(clsRalbetoDbOrderTemplatesDetails.FieldNameProductID)
                scmUpdate.Parameters.Add("@OrderTemplateQty", SqlDbType.Money).Value = drRow(clsRalbetoDbOrderTemplatesDetails.FieldNameOrderTemplateQty)
                scmUpdate.Parameters.Add("@OrderTemplatePrice", SqlDbType.Money).Value = drRow(clsRalbetoDbOrderTemplatesDetails.FieldNameOrderTemplatePrice)
                scmUpdate.Parameters.Add("@OrderTemplateNote", SqlDbType.VarChar).Value = drRow(clsRalbetoDbOrderTemplatesDetails.FieldNameOrderTemplateNote)
                scmUpdate.Parameters.Add("@OrderTemplateItemType", SqlDbType.VarChar).Value = drRow(clsRalbetoDbOrderTemplatesDetails.FieldNameOrderTemplateItemType)
                scmUpdate.ExecuteNonQuery()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Update: Error updating record in table ""OrderTemplatesDetails"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' This is the same as the ParamArray overload above, but it runs on the caller's connection.
    ''' That connection must already be open, and it is left open here.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intOrderTemplateID As Int32, ByVal intProductID As Int32, ByVal ParamArray aspParams() As SqlParameter)
        Dim arValues As New List(Of String)
		Try
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                arValues.Add("[" & spParameter.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next
            Dim strSQL As String = "UPDATE [OrderTemplatesDetails] SET " & String.Join(", ", arValues.ToArray) & " WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID"
            ' If the connection has a pending local transaction, SqlClient rejects this command
            ' because it carries no transaction.
            Using scmUpdate As New SqlCommand(strSQL, scConnection)
                scmUpdate.CommandTimeout = 15
                scmUpdate.Parameters.Add("@OrderTemplateID", SqlDbType.Int).Value = intOrderTemplateID
                scmUpdate.Parameters.Add("@ProductID", SqlDbType.Int).Value = intProductID
                scmUpdate.Parameters.AddRange(aspParams)
                scmUpdate.ExecuteNonQuery()
            End Using
		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Update: Error updating record in table ""OrderTemplatesDetails"": " & exp.Message, exp)
		End Try

	End Sub

#End Region


#End Region

End Class
