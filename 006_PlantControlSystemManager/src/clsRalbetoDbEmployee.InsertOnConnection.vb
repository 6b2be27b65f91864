Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsRalbetoDbEmployee

	''' <summary>Insert record to table "Employee"</summary>
	''' <param name="scConnection">Opened SQL connection to be used for database operation.</param>
	''' <param name="intEmployeeID">Value for field "EmployeeID". Cannot be NULL.</param>
	''' <param name="strEmployeeFirstName">Value for field "EmployeeFirstName". Cannot be NULL or empty.</param>
	''' <param name="strEmployeeLastName">Value for field "EmployeeLastName". Cannot be NULL or empty.</param>
	''' <param name="strEmployeePhone">Value for field "EmployeePhone". Cannot be NULL or empty.</param>
	''' <param name="intEmployeePositionID">Value for field "EmployeePositionID". Cannot be NULL.</param>
	''' <param name="strEmployeeNote">Value for field "EmployeeNote". Cannot be NULL.</param>
	''' <param name="blnEmployeeInactive">Value for field "EmployeeInactive". Cannot be NULL.</param>
	''' <param name="strEmployeeDomainUser">Value for field "EmployeeDomainUser". Can be NULL or empty.</param>
	''' <param name="blnEmployeeMaster">Value for field "EmployeeMaster". Can be NULL or empty.</param>
	''' <param name="intSecurityLevelID">Value for field "SecurityLevelID". Can be NULL or empty.</param>
	''' <param name="abytEmployeePasswordHash">Value for field "EmployeePasswordHash". Can be NULL or empty.</param>
	''' <param name="abytEmployeePasswordSalt">Value for field "EmployeePasswordSalt". Can be NULL or empty.</param>
	''' <param name="intEmployeeCode">Value for field "EmployeeCode". Can be NULL or empty.</param>
	''' <param name="strEmployeePassword">Value for field "EmployeePassword". Can be NULL or empty.</param>
	Friend Overloads Shared Sub Insert(ByVal scConnection As SqlConnection, _
			ByVal intEmployeeID As Integer, _
			ByVal strEmployeeFirstName As String, _
			ByVal strEmployeeLastName As String, _
			ByVal strEmployeePhone As String, _
			ByVal intEmployeePositionID As Integer, _
			ByVal strEmployeeNote As String, _
			ByVal blnEmployeeInactive As Boolean, _
			ByVal strEmployeeDomainUser As String, _
			ByVal blnEmployeeMaster As Nullable(Of Boolean), _
			ByVal intSecurityLevelID As Nullable(Of Integer), _
			ByVal abytEmployeePasswordHash() As Byte, _
			ByVal abytEmployeePasswordSalt() As Byte, _
			ByVal intEmployeeCode As Nullable(Of Integer), _
			ByVal strEmployeePassword As String)
		' Create an instance of the Command object.
		Dim strCommand As String

		Try

			strCommand = _
				"INSERT INTO [Employee] (" & _
				"[EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], " & _
				"[EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], " & _
				"[EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword]) VALUES (" & _
				"@EmployeeID, @EmployeeFirstName, @EmployeeLastName, @EmployeePhone, @EmployeePositionID, " & _
				"@EmployeeNote, @EmployeeInactive, @EmployeeDomainUser, @EmployeeMaster, @SecurityLevelID, " & _
				"@EmployeePasswordHash, @EmployeePasswordSalt, @EmployeeCode, @EmployeePassword)"

			Using stCommand As New SqlCommand(strCommand, scConnection)

			With stCommand
				.CommandTimeout = 15

				' Add parameters and values.

				.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID

				.Parameters.Add("@EmployeeFirstName", SqlDbType.VarChar).Value = strEmployeeFirstName

				.Parameters.Add("@EmployeeLastName", SqlDbType.VarChar).Value = strEmployeeLastName

				.Parameters.Add("@EmployeePhone", SqlDbType.VarChar).Value = strEmployeePhone

				.Parameters.Add("@EmployeePositionID", SqlDbType.Int).Value = intEmployeePositionID

				.Parameters.Add("@EmployeeNote", SqlDbType.VarChar).Value = strEmployeeNote

				.Parameters.Add("@EmployeeInactive", SqlDbType.Bit).Value = blnEmployeeInactive

				If (strEmployeeDomainUser Is Nothing) Then
					.Parameters.Add("@EmployeeDomainUser", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					.Parameters.Add("@EmployeeDomainUser", SqlDbType.VarChar).Value = strEmployeeDomainUser
				End If

				If (blnEmployeeMaster Is Nothing) Then
					.Parameters.Add("@EmployeeMaster", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					.Parameters.Add("@EmployeeMaster", SqlDbType.Bit).Value = blnEmployeeMaster
				End If

				If (intSecurityLevelID Is Nothing) Then
					.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = System.DBNull.Value
				Else
					.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = intSecurityLevelID
				End If

				If (abytEmployeePasswordHash Is Nothing) Then
					.Parameters.Add("@EmployeePasswordHash", SqlDbType.Image).Value = System.DBNull.Value
				Else
					.Parameters.Add("@EmployeePasswordHash", SqlDbType.Image).Value = abytEmployeePasswordHash
				End If

				If (abytEmployeePasswordSalt Is Nothing) Then
					.Parameters.Add("@EmployeePasswordSalt", SqlDbType.Image).Value = System.DBNull.Value
				Else
					.Parameters.Add("@EmployeePasswordSalt", SqlDbType.Image).Value = abytEmployeePasswordSalt
				End If

				If (intEmployeeCode Is Nothing) Then
					.Parameters.Add("@EmployeeCode", SqlDbType.Int).Value = System.DBNull.Value
				Else
					.Parameters.Add("@EmployeeCode", SqlDbType.Int).Value = intEmployeeCode
				End If

				If (strEmployeePassword Is Nothing) Then
					.Parameters.Add("@EmployeePassword", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					.Parameters.Add("@EmployeePassword", SqlDbType.NVarChar).Value = strEmployeePassword
				End If

				.ExecuteNonQuery()

			End With

			End Using

		Catch exError As ThreadAbortException

			Throw

		Catch exError As Exception

			Throw New ApplicationException("clsRalbetoDbEmployee.Insert: Error inserting record to table ""Employee"": " & exError.Message, exError)

		End Try

	End Sub	' Insert (overload 1 of 3)

	''' <summary>Insert record to table "Employee"</summary>
	''' <param name="scConnection">Opened SQL connection to be used for database operation.</param>
	''' <param name="drRow">Data row to get values for fields "EmployeeFirstName", "EmployeeLastName", "EmployeePhone", "EmployeePositionID", "EmployeeNote", "EmployeeInactive", "EmployeeDomainUser", "EmployeeMaster", "SecurityLevelID", "EmployeePasswordHash", "EmployeePasswordSalt", "EmployeeCode", "EmployeePassword". Value of autoincrement field "EmployeeID" will be assigned to that field.</param>
	''' <remarks>Field "EmployeeID" will not be inserted (assume there is database trigger or any other mechanism which set autoincrement column automatically).</remarks>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDbEmployee.clsRalbetoDrEmployee)
		' Create an instance of the Command object.
		Dim strCommand As String

		Try

			strCommand = _
				"INSERT INTO [Employee] (" & _
				"[EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], " & _
				"[EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], " & _
				"[EmployeePassword]) VALUES (" & _
				"@EmployeeFirstName, @EmployeeLastName, @EmployeePhone, @EmployeePositionID, @EmployeeNote, @EmployeeInactive, " & _
				"@EmployeeDomainUser, @EmployeeMaster, @SecurityLevelID, @EmployeePasswordHash, @EmployeePasswordSalt, @EmployeeCode, " & _
				"@EmployeePassword)"

			Using stCommand As New SqlCommand(strCommand, scConnection)

			With stCommand
				.CommandTimeout = 15

				' Add parameters and values.

				.Parameters.Add("@EmployeeFirstName", SqlDbType.VarChar).Value = drRow(FieldNameEmployeeFirstName)

				.Parameters.Add("@EmployeeLastName", SqlDbType.VarChar).Value = drRow(FieldNameEmployeeLastName)

				.Parameters.Add("@EmployeePhone", SqlDbType.VarChar).Value = drRow(FieldNameEmployeePhone)

				.Parameters.Add("@EmployeePositionID", SqlDbType.Int).Value = drRow(FieldNameEmployeePositionID)

				.Parameters.Add("@EmployeeNote", SqlDbType.VarChar).Value = drRow(FieldNameEmployeeNote)

				.Parameters.Add("@EmployeeInactive", SqlDbType.Bit).Value = drRow(FieldNameEmployeeInactive)

				.Parameters.Add("@EmployeeDomainUser", SqlDbType.VarChar).Value = drRow(FieldNameEmployeeDomainUser)

				.Parameters.Add("@EmployeeMaster", SqlDbType.Bit).Value = drRow(FieldNameEmployeeMaster)

				.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = drRow(FieldNameSecurityLevelID)

				.Parameters.Add("@EmployeePasswordHash", SqlDbType.Image).Value = drRow(FieldNameEmployeePasswordHash)

				.Parameters.Add("@EmployeePasswordSalt", SqlDbType.Image).Value = drRow(FieldNameEmployeePasswordSalt)

				.Parameters.Add("@EmployeeCode", SqlDbType.Int).Value = drRow(FieldNameEmployeeCode)

				.Parameters.Add("@EmployeePassword", SqlDbType.NVarChar).Value = drRow(FieldNameEmployeePassword)

				.ExecuteNonQuery()
			End With

			End Using

			Using stCommand As New SqlCommand("SELECT @@Identity", scConnection)

			With stCommand
				.CommandTimeout = 15

				drRow(FieldNameEmployeeID) = .ExecuteScalar()
			End With

			End Using

		Catch exError As ThreadAbortException

			Throw

		Catch exError As Exception

			Throw New ApplicationException("clsRalbetoDbEmployee.InsertAutoKeys: Error inserting record to table ""Employee"": " & exError.Message, exError)

		End Try

	End Sub	' InsertAutoKeys (overload 1 of 2)

	''' <summary>Insert record to table "Employee"</summary>
	''' <param name="scConnection">Opened SQL connection to be used for database operation.</param>
	''' <param name="drRow">Data row to get values for fields "EmployeeID", "EmployeeFirstName", "EmployeeLastName", "EmployeePhone", "EmployeePositionID", "EmployeeNote", "EmployeeInactive", "EmployeeDomainUser", "EmployeeMaster", "SecurityLevelID", "EmployeePasswordHash", "EmployeePasswordSalt", "EmployeeCode", "EmployeePassword".</param>
	''' <remarks>Field "EmployeeID" is assumed as not autoincrement and will be inserted together with other fields.</remarks>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDbEmployee.clsRalbetoDrEmployee)
		' Create an instance of the Command object.
		Dim strCommand As String

		Try

			strCommand = _
				"INSERT INTO [Employee] (" & _
				"[EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], " & _
				"[EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], " & _
				"[EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword]) VALUES (" & _
				"@EmployeeID, @EmployeeFirstName, @EmployeeLastName, @EmployeePhone, @EmployeePositionID, " & _
				"@EmployeeNote, @EmployeeInactive, @EmployeeDomainUser, @EmployeeMaster, @SecurityLevelID, " & _
				"@EmployeePasswordHash, @EmployeePasswordSalt, @EmployeeCode, @EmployeePassword)"

			Using stCommand As New SqlCommand(strCommand, scConnection)

			With stCommand
				.CommandTimeout = 15

				' Add parameters and values.

				.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)

				.Parameters.Add("@EmployeeFirstName", SqlDbType.VarChar).Value = drRow(FieldNameEmployeeFirstName)

				.Parameters.Add("@EmployeeLastName", SqlDbType.VarChar).Value = drRow(FieldNameEmployeeLastName)

				.Parameters.Add("@EmployeePhone", SqlDbType.VarChar).Value = drRow(FieldNameEmployeePhone)

				.Parameters.Add("@EmployeePositionID", SqlDbType.Int).Value = drRow(FieldNameEmployeePositionID)

				.Parameters.Add("@EmployeeNote", SqlDbType.VarChar).Value = drRow(FieldNameEmployeeNote)

				.Parameters.Add("@EmployeeInactive", SqlDbType.Bit).Value = drRow(FieldNameEmployeeInactive)

				.Parameters.Add("@EmployeeDomainUser", SqlDbType.VarChar).Value = drRow(FieldNameEmployeeDomainUser)

				.Parameters.Add("@EmployeeMaster", SqlDbType.Bit).Value = drRow(FieldNameEmployeeMaster)

				.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = drRow(FieldNameSecurityLevelID)

				.Parameters.Add("@EmployeePasswordHash", SqlDbType.Image).Value = drRow(FieldNameEmployeePasswordHash)

				.Parameters.Add("@EmployeePasswordSalt", SqlDbType.Image).Value = drRow(FieldNameEmployeePasswordSalt)

				.Parameters.Add("@EmployeeCode", SqlDbType.Int).Value = drRow(FieldNameEmployeeCode)

				.Parameters.Add("@EmployeePassword", SqlDbType.NVarChar).Value = drRow(FieldNameEmployeePassword)

				.ExecuteNonQuery()
			End With

			End Using

		Catch exError As ThreadAbortException

			Throw

		Catch exError As Exception

			Throw New ApplicationException("clsRalbetoDbEmployee.Insert: Error inserting record to table ""Employee"": " & exError.Message, exError)

		End Try

	End Sub	' InsertManualKeys


	''' <summary>Insert record to table "Employee" using transaction</summary>
	''' <param name="scConnection">Opened SQL connection to be used for database operation.</param>
	''' <param name="stTransaction">Opened SQL Transaction to be used for database operation.</param>
	''' <param name="strEmployeeFirstName">Value for field "EmployeeFirstName". Cannot be NULL or empty.</param>
	''' <param name="strEmployeeLastName">Value for field "EmployeeLastName". Cannot be NULL or empty.</param>
	''' <param name="strEmployeePhone">Value for field "EmployeePhone". Cannot be NULL or empty.</param>
	''' <param name="intEmployeePositionID">Value for field "EmployeePositionID". Cannot be NULL.</param>
	''' <param name="strEmployeeNote">Value for field "EmployeeNote". Cannot be NULL.</param>
	''' <param name="blnEmployeeInactive">Value for field "EmployeeInactive". Cannot be NULL.</param>
	''' <param name="strEmployeeDomainUser">Value for field "EmployeeDomainUser". Can be NULL or empty.</param>
	''' <param name="blnEmployeeMaster">Value for field "EmployeeMaster". Can be NULL or empty.</param>
	''' <param name="intSecurityLevelID">Value for field "SecurityLevelID". Can be NULL or empty.</param>
	''' <param name="abytEmployeePasswordHash">Value for field "EmployeePasswordHash". Can be NULL or empty.</param>
	''' <param name="abytEmployeePasswordSalt">Value for field "EmployeePasswordSalt". Can be NULL or empty.</param>
	''' <param name="intEmployeeCode">Value for field "EmployeeCode". Can be NULL or empty.</param>
	''' <param name="strEmployeePassword">Value for field "EmployeePassword". Can be NULL or empty.</param>
	''' <remarks>Fields with autoincrement are excepted from insert.</remarks>
	Friend Overloads Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
			ByVal strEmployeeFirstName As String, _
			ByVal strEmployeeLastName As String, _
			ByVal strEmployeePhone As String, _
			ByVal intEmployeePositionID As Integer, _
			ByVal strEmployeeNote As String, _
			ByVal blnEmployeeInactive As Boolean, _
			ByVal strEmployeeDomainUser As String, _
			ByVal blnEmployeeMaster As Nullable(Of Boolean), _
			ByVal intSecurityLevelID As Nullable(Of Integer), _
			ByVal abytEmployeePasswordHash() As Byte, _
			ByVal abytEmployeePasswordSalt() As Byte, _
			ByVal intEmployeeCode As Nullable(Of Integer), _
			ByVal strEmployeePassword As String) As Integer
	
		' Create an instance of the Command object.
		Dim strCommand As String

		Try

			strCommand = _
				"INSERT INTO [Employee] (" & _
				"[EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], " & _
				"[EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], " & _
				"[EmployeePassword]) VALUES (" & _
				"@EmployeeFirstName, @EmployeeLastName, @EmployeePhone, @EmployeePositionID, @EmployeeNote, @EmployeeInactive, " & _
				"@EmployeeDomainUser, @EmployeeMaster, @SecurityLevelID, @EmployeePasswordHash, @EmployeePasswordSalt, @EmployeeCode, " & _
				"@EmployeePassword)"

			Using stCommand As New SqlCommand(strCommand, scConnection, stTransaction)

			With stCommand
				.CommandTimeout = 15

				' Add parameters and values.

				.Parameters.Add("@EmployeeFirstName", SqlDbType.VarChar).Value = strEmployeeFirstName

				.Parameters.Add("@EmployeeLastName", SqlDbType.VarChar).Value = strEmployeeLastName

				.Parameters.Add("@EmployeePhone", SqlDbType.VarChar).Value = strEmployeePhone

				.Parameters.Add("@EmployeePositionID", SqlDbType.Int).Value = intEmployeePositionID

				.Parameters.Add("@EmployeeNote", SqlDbType.VarChar).Value = strEmployeeNote

				.Parameters.Add("@EmployeeInactive", SqlDbType.Bit).Value = blnEmployeeInactive

				If (strEmployeeDomainUser Is Nothing) Then
					.Parameters.Add("@EmployeeDomainUser", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					.Parameters.Add("@EmployeeDomainUser", SqlDbType.VarChar).Value = strEmployeeDomainUser
				End If

				If (blnEmployeeMaster Is Nothing) Then
					.Parameters.Add("@EmployeeMaster", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					.Parameters.Add("@EmployeeMaster", SqlDbType.Bit).Value = blnEmployeeMaster
				End If

				If (intSecurityLevelID Is Nothing) Then
					.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = System.DBNull.Value
				Else
					.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = intSecurityLevelID
				End If

				If (abytEmployeePasswordHash Is Nothing) Then
					.Parameters.Add("@EmployeePasswordHash", SqlDbType.Image).Value = System.DBNull.Value
				Else
					.Parameters.Add("@EmployeePasswordHash", SqlDbType.Image).Value = abytEmployeePasswordHash
				End If

				If (abytEmployeePasswordSalt Is Nothing) Then
					.Parameters.Add("@EmployeePasswordSalt", SqlDbType.Image).Value = System.DBNull.Value
				Else
					.Parameters.Add("@EmployeePasswordSalt", SqlDbType.Image).Value = abytEmployeePasswordSalt
				End If

				If (intEmployeeCode Is Nothing) Then
					.Parameters.Add("@EmployeeCode", SqlDbType.Int).Value = System.DBNull.Value
				Else
					.Parameters.Add("@EmployeeCode", SqlDbType.Int).Value = intEmployeeCode
				End If

				If (strEmployeePassword Is Nothing) Then
					.Parameters.Add("@EmployeePassword", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					.Parameters.Add("@EmployeePassword", SqlDbType.NVarChar).Value = strEmployeePassword
				End If

				.ExecuteNonQuery()
			End With

			End Using

			Using stCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

			With stCommand
				.CommandTimeout = 15

				Insert = CInt(.ExecuteScalar())
			End With

			End Using

		Catch exError As ThreadAbortException

			Throw

		Catch exError As Exception

			Throw New ApplicationException("clsRalbetoDbEmployee.Insert: Error inserting record to table ""Employee"": " & exError.Message, exError)

		End Try

	End Function	' Insert (overload 2 of 3)

	''' <summary>Insert record to table "Employee" using transaction</summary>
	''' <param name="scConnection">Opened SQL connection to be used for database operation.</param>
	''' <param name="stTransaction">Opened SQL Transaction to be used for database operation.</param>
	''' <param name="intEmployeeID">Value for field "EmployeeID". Cannot be NULL.</param>
	''' <param name="strEmployeeFirstName">Value for field "EmployeeFirstName". Cannot be NULL or empty.</param>
	''' <param name="strEmployeeLastName">Value for field "EmployeeLastName". Cannot be NULL or empty.</param>
	''' <param name="strEmployeePhone">Value for field "EmployeePhone". Cannot be NULL or empty.</param>
	''' <param name="intEmployeePositionID">Value for field "EmployeePositionID". Cannot be NULL.</param>
	''' <param name="strEmployeeNote">Value for field "EmployeeNote". Cannot be NULL.</param>
	''' <param name="blnEmployeeInactive">Value for field "EmployeeInactive". Cannot be NULL.</param>
	''' <param name="strEmployeeDomainUser">Value for field "EmployeeDomainUser". Can be NULL or empty.</param>
	''' <param name="blnEmployeeMaster">Value for field "EmployeeMaster". Can be NULL or empty.</param>
	''' <param name="intSecurityLevelID">Value for field "SecurityLevelID". Can be NULL or empty.</param>
	''' <param name="abytEmployeePasswordHash">Value for field "EmployeePasswordHash". Can be NULL or empty.</param>
	''' <param name="abytEmployeePasswordSalt">Value for field "EmployeePasswordSalt". Can be NULL or empty.</param>
	''' <param name="intEmployeeCode">Value for field "EmployeeCode". Can be NULL or empty.</param>
	''' <param name="strEmployeePassword">Value for field "EmployeePassword". Can be NULL or empty.</param>
	Friend Overloads Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
			ByVal intEmployeeID As Integer, _
			ByVal strEmployeeFirstName As String, _
			ByVal strEmployeeLastName As String, _
			ByVal strEmployeePhone As String, _
			ByVal intEmployeePositionID As Integer, _
			ByVal strEmployeeNote As String, _
			ByVal blnEmployeeInactive As Boolean, _
			ByVal strEmployeeDomainUser As String, _
			ByVal blnEmployeeMaster As Nullable(Of Boolean), _
			ByVal intSecurityLevelID As Nullable(Of Integer), _
			ByVal abytEmployeePasswordHash() As Byte, _
			ByVal abytEmployeePasswordSalt() As Byte, _
			ByVal intEmployeeCode As Nullable(Of Integer), _
			ByVal strEmployeePassword As String)
		' Create an instance of the Command object.
		Dim strCommand As String

		Try

			strCommand = _
				"INSERT INTO [Employee] (" & _
				"[EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], " & _
				"[EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], " & _
				"[EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword]) VALUES (" & _
				"@EmployeeID, @EmployeeFirstName, @EmployeeLastName, @EmployeePhone, @EmployeePositionID, " & _
				"@EmployeeNote, @EmployeeInactive, @EmployeeDomainUser, @EmployeeMaster, @SecurityLevelID, " & _
				"@EmployeePasswordHash, @EmployeePasswordSalt, @EmployeeCode, @EmployeePassword)"

			Using stCommand As New SqlCommand(strCommand, scConnection, stTransaction)

			With stCommand
				.CommandTimeout = 15

				' Add parameters and values.

				.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID

				.Parameters.Add("@EmployeeFirstName", SqlDbType.VarChar).Value = strEmployeeFirstName

				.Parameters.Add("@EmployeeLastName", SqlDbType.VarChar).Value = strEmployeeLastName

				.Parameters.Add("@EmployeePhone", SqlDbType.VarChar).Value = strEmployeePhone

				.Parameters.Add("@EmployeePositionID", SqlDbType.Int).Value = intEmployeePositionID

				.Parameters.Add("@EmployeeNote", SqlDbType.VarChar).Value = strEmployeeNote

				.Parameters.Add("@EmployeeInactive", SqlDbType.Bit).Value = blnEmployeeInactive

				If (strEmployeeDomainUser Is Nothing) Then
					.Parameters.Add("@EmployeeDomainUser", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					.Parameters.Add("@EmployeeDomainUser", SqlDbType.VarChar).Value = strEmployeeDomainUser
				End If

				If (blnEmployeeMaster Is Nothing) Then
					.Parameters.Add("@EmployeeMaster", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					.Parameters.Add("@EmployeeMaster", SqlDbType.Bit).Value = blnEmployeeMaster
				End If

				If (intSecurityLevelID Is Nothing) Then
					.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = System.DBNull.Value
				Else
					.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = intSecurityLevelID
				End If

				If (abytEmployeePasswordHash Is Nothing) Then
					.Parameters.Add("@EmployeePasswordHash", SqlDbType.Image).Value = System.DBNull.Value
				Else
					.Parameters.Add("@EmployeePasswordHash", SqlDbType.Image).Value = abytEmployeePasswordHash
				End If

				If (abytEmployeePasswordSalt Is Nothing) Then
					.Parameters.Add("@EmployeePasswordSalt", SqlDbType.Image).Value = System.DBNull.Value
				Else
					.Parameters.Add("@EmployeePasswordSalt", SqlDbType.Image).Value = abytEmployeePasswordSalt
				End If

				If (intEmployeeCode Is Nothing) Then
					.Parameters.Add("@EmployeeCode", SqlDbType.Int).Value = System.DBNull.Value
				Else
					.Parameters.Add("@EmployeeCode", SqlDbType.Int).Value = intEmployeeCode
				End If

				If (strEmployeePassword Is Nothing) Then
					.Parameters.Add("@EmployeePassword", SqlDbType.NVarChar).Value = System.DBNull.Value
				Else
					.Parameters.Add("@EmployeePassword", SqlDbType.NVarChar).Value = strEmployeePassword
				End If

				.ExecuteNonQuery()
			End With

			End Using

		Catch exError As ThreadAbortException

			Throw

		Catch exError As Exception

			Throw New ApplicationException("clsRalbetoDbEmployee.Insert: Error inserting record to table ""Employee"": " & exError.Message, exError)

		End Try

	End Sub	' Insert (overload 3 of 3)

	''' <summary>Insert record to table "Employee"</summary>
	''' <param name="scConnection">Opened SQL connection to be used for database operation.</param>
	''' <param name="stTransaction">Opened SQL Transaction to be used for database operation.</param>
	''' <param name="drRow">Data row to get values for fields "EmployeeFirstName", "EmployeeLastName", "EmployeePhone", "EmployeePositionID", "EmployeeNote", "EmployeeInactive", "EmployeeDomainUser", "EmployeeMaster", "SecurityLevelID", "EmployeePasswordHash", "EmployeePasswordSalt", "EmployeeCode", "EmployeePassword". Value of autoincrement field "EmployeeID" will be assigned to that field.</param>
	''' <remarks>Field "EmployeeID" will not be inserted (assume there is database trigger or any other mechanism which set autoincrement column automatically).</remarks>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDbEmployee.clsRalbetoDrEmployee)
		' Create an instance of the Command object.
		Dim strCommand As String

		Try

			strCommand = _
				"INSERT INTO [Employee] (" & _
				"[EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], " & _
				"[EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], " & _
				"[EmployeePassword]) VALUES (" & _
				"@EmployeeFirstName, @EmployeeLastName, @EmployeePhone, @EmployeePositionID, @EmployeeNote, @EmployeeInactive, " & _
				"@EmployeeDomainUser, @EmployeeMaster, @SecurityLevelID, @EmployeePasswordHash, @EmployeePasswordSalt, @EmployeeCode, " & _
				"@EmployeePassword)"

			Using stCommand As New SqlCommand(strCommand, scConnection, stTransaction)

			With stCommand
				.CommandTimeout = 15

				' Add parameters and values.

				.Parameters.Add("@EmployeeFirstName", SqlDbType.VarChar).Value = drRow(FieldNameEmployeeFirstName)

				.Parameters.Add("@EmployeeLastName", SqlDbType.VarChar).Value = drRow(FieldNameEmployeeLastName)

				.Parameters.Add("@EmployeePhone", SqlDbType.VarChar).Value = drRow(FieldNameEmployeePhone)

				.Parameters.Add("@EmployeePositionID", SqlDbType.Int).Value = drRow(FieldNameEmployeePositionID)

				.Parameters.Add("@EmployeeNote", SqlDbType.VarChar).Value = drRow(FieldNameEmployeeNote)

				.Parameters.Add("@EmployeeInactive", SqlDbType.Bit).Value = drRow(FieldNameEmployeeInactive)

				.Parameters.Add("@EmployeeDomainUser", SqlDbType.VarChar).Value = drRow(FieldNameEmployeeDomainUser)

				.Parameters.Add("@EmployeeMaster", SqlDbType.Bit).Value = drRow(FieldNameEmployeeMaster)

				.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = drRow(FieldNameSecurityLevelID)

				.Parameters.Add("@EmployeePasswordHash", SqlDbType.Image).Value = drRow(FieldNameEmployeePasswordHash)

				.Parameters.Add("@EmployeePasswordSalt", SqlDbType.Image).Value = drRow(FieldNameEmployeePasswordSalt)

				.Parameters.Add("@EmployeeCode", SqlDbType.Int).Value = drRow(FieldNameEmployeeCode)

				.Parameters.Add("@EmployeePassword", SqlDbType.NVarChar).Value = drRow(FieldNameEmployeePassword)

				.ExecuteNonQuery()
			End With

			End Using

			Using stCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

			With stCommand
				.CommandTimeout = 15

				drRow(FieldNameEmployeeID) = .ExecuteScalar()
			End With

			End Using

		Catch exError As ThreadAbortException

			Throw

		Catch exError As Exception

			Throw New ApplicationException("clsRalbetoDbEmployee.InsertAutoKeys: Error inserting record to table ""Employee"": " & exError.Message, exError)

		End Try

	End Sub	' InsertAutoKeys (overload 2 of 2)

End Class	' clsRalbetoDbEmployee
