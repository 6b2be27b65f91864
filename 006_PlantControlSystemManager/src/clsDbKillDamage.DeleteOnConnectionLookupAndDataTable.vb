Partial Friend NotInheritable Class clsDbKillDamage

#Region " Delete Functions "
	' These functions delete one or more rows from the table

	' This function deletes based on a parameter array - each row that matches all the parameters will be deleted
	Friend Overloads Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try

			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim strConditions As New List(Of String)

			' Start with the delete statement
			strSQL = "DELETE FROM [KillDamage]"

			' For each parameter, append it to the "WHERE" clause,
			' checking to make sure only to include "@" once
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Trim removes every leading and trailing "@", so "@fldKillDamageActive" yields
				' the column [fldKillDamageActive]; the parameter name must therefore equal a
				' column name.
				strConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' With no parameters no WHERE clause is added, so every row in [KillDamage] is
			' deleted.
			If strConditions.Count > 0 Then strSQL &= " WHERE " & Join(strConditions.ToArray, " AND ")

			' Send the delete statement to the database
			Using cmdDelete As New SqlClient.SqlCommand(strSQL, scConnection)
				' Timeout is in seconds.
				cmdDelete.CommandTimeout = 30
				' The parameter objects are attached to this command's collection, so each call
				' should get newly built parameters, such as those from the Param functions.
				cmdDelete.Parameters.AddRange(aspParams)
				cmdDelete.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDamage.Delete: Error deleting data from table ""KillDamage"": " & ex.Message, ex)
		End Try
	End Sub

	' Delete one record based on the primary key
	Friend Overloads Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldKillDamageID As Long)
		Try

			Dim strSQL As String = "DELETE FROM [KillDamage] WHERE [fldKillDamageID] = @fldKillDamageID"

			' The command is enlisted in stTransaction, so the delete commits or rolls back with
			' the caller's transaction.
			Using cmdDelete As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdDelete.CommandTimeout = 30
				' A Long value makes AddWithValue infer BigInt, matching ParamfldKillDamageID.
				cmdDelete.Parameters.AddWithValue("@fldKillDamageID", lngfldKillDamageID)
				cmdDelete.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDamage.Delete: Error deleting data from table ""KillDamage"": " & ex.Message, ex)
		End Try
	End Sub

	' This function deletes based on a parameter array - each row that matches all the parameters will be deleted
	Friend Overloads Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try

			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim strConditions As New List(Of String)

			' Start with the delete statement
			strSQL = "DELETE FROM [KillDamage]"

			' For each parameter, append it to the "WHERE" clause,
			' checking to make sure only to include "@" once
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Trim removes every leading and trailing "@", so the parameter name minus "@"
				' must equal a column name.
				strConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' With no parameters no WHERE clause is added, so every row in [KillDamage] is deleted
			' inside the transaction.
			If strConditions.Count > 0 Then strSQL &= " WHERE " & Join(strConditions.ToArray, " AND ")

			' Send the delete statement to the database
			Using cmdDelete As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmdDelete.CommandTimeout = 30
				cmdDelete.Parameters.AddRange(aspParams)
				cmdDelete.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDamage.Delete: Error deleting data from table ""KillDamage"": " & ex.Message, ex)
		End Try
	End Sub

#End Region

#Region " Lookup functions "
	'  This function returns one data row from the table, that matches the parameter list.
	' Each row that matches all the parameters will be returned, but it is expected that only one row will match
	' Since a one data row is returned, any other matching data will be ignored.
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtKillDamage, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrKillDamage
		Dim strConditions As New List(Of String)

		Try
			Dim spParam As SqlClient.SqlParameter
			Dim drResult() As clsDrKillDamage

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)	' Ensure the parameter name is valid.
				' The String test comes before IsNumeric so that numeric text such as "12" is
				' still compared as quoted text.
				If TypeOf spParam.Value Is String Then
					' Single quotes are doubled for the DataTable expression syntax, so O'Neil
					' becomes 'O''Neil'.
					strConditions.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					strConditions.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
				ElseIf TypeOf spParam.Value Is Date Then
					strConditions.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat(), _
						spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					' Invariant formatting keeps "." as the decimal separator whatever the user's
					' locale, so 12.5 gives "fldX = 12.5".
					strConditions.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat(), _
						spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					strConditions.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
				Else
					' A value of Nothing also reaches this branch, and GetType then throws; the
					' catch below reports either case as an ApplicationException.
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next

			' An empty parameter list gives an empty filter, which Select treats as matching every
			' row, so the first row of the table is returned.
			drResult = CType(dtTable.Select(String.Join(" AND ", strConditions.ToArray)), clsDrKillDamage())
			' No match returns Nothing rather than throwing; callers must test for it.
			If drResult Is Nothing OrElse drResult.Length = 0 Then
				Return Nothing
			Else
				Return drResult(0)
			End If

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDamage.LookupDataRowFromTable: Error filtering data in table ""KillDamage"": " & ex.Message, ex)
		End Try
	End Function

	' This function returns a data table from the table, that matches the parameter list.
	' Each row that matches all the parameters will be returned
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtKillDamage, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtKillDamage
		Dim strConditions As New List(Of String)
		Dim spParam As SqlClient.SqlParameter
		Dim drResults() As clsDrKillDamage
		Dim drThisRow As clsDrKillDamage
		Dim dtNewTable As clsDtKillDamage

		Try

			dtNewTable = New clsDtKillDamage()

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)	' Ensure the parameter name is valid.
				If TypeOf spParam.Value Is String Then
					strConditions.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					strConditions.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
				ElseIf TypeOf spParam.Value Is Date Then
					strConditions.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat(), _
						spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					strConditions.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat(), _
						spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					strConditions.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next

			' As with the single-row lookup, no parameters selects every row of dtTable.
			drResults = CType(dtTable.Select(String.Join(" AND ", strConditions.ToArray)), clsDrKillDamage())
			If Not drResults Is Nothing Then
				For Each drThisRow In drResults
					' ImportRow copies values and row state into the new table, so edits to the
					' result do not touch dtTable.
					dtNewTable.ImportRow(drThisRow)
				Next
			End If

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDamage.LookupDataTableFromTable: Error filtering data in table ""KillDamage"": " & ex.Message, ex)
		End Try

		' When nothing matches, this is an empty table, never Nothing.
		Return dtNewTable
	End Function

	Friend Shared Function ParamfldKillDamageID(ByVal lngfldKillDamageID As Long) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter With {.ParameterName = "@fldKillDamageID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldKillDamageID}
	End Function

	Friend Shared Function ParamfldKillDamageDescription(ByVal strfldKillDamageDescription As String) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter With {.ParameterName = "@fldKillDamageDescription", .SqlDbType = SqlDbType.VarChar, .Value = strfldKillDamageDescription}
	End Function

	Friend Shared Function LikeParamfldKillDamageDescription(ByVal strfldKillDamageDescription As String) As SqlClient.SqlParameter
		' The value is wrapped in "%" for a contains-match in SQL LIKE, and a literal "%",
		' "_" or "[" is bracketed; "5%" becomes "%5[%]%". It shares the parameter name of
		' the exact-match version.
		Return New SqlClient.SqlParameter With {.ParameterName = "@fldKillDamageDescription", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldKillDamageDescription) & "%"}
	End Function

	Friend Shared Function ParamfldKillDamageActive(ByVal blnfldKillDamageActive As Boolean) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter With {.ParameterName = "@fldKillDamageActive", .SqlDbType = SqlDbType.Bit, .Value = blnfldKillDamageActive}
	End Function

#End Region

#Region " Typed Data Table "
	Friend Class clsDtKillDamage
		Inherits TypedTableBase(Of clsDrKillDamage)

		Private m_dcfldKillDamageID As DataColumn
		Private m_dcfldKillDamageDescription As DataColumn
		Private m_dcfldKillDamageActive As DataColumn

		''' <summary>Default constructor</summary>
		Public Sub New()
			MyBase.New()
			TableName = "KillDamage"
			' BeginInit and EndInit bracket the column setup so the table is only treated as
			' initialised once all three columns exist.
			BeginInit()
			InitClass()
			EndInit()
		End Sub

		''' <summary>Default constructor used by Clone method</summary>
		Friend Sub New(ByVal table As DataTable)
			MyBase.New()
			TableName = table.TableName
			' table must belong to a DataSet, since table.DataSet is read here; settings are
			' copied only where they differ from the DataSet's.
			If table.CaseSensitive <> table.DataSet.CaseSensitive Then
				CaseSensitive = table.CaseSensitive
			End If
			' Locales are compared by name rather than by reference.
			If table.Locale.ToString <> table.DataSet.Locale.ToString Then
				Locale = table.Locale
			End If
			If table.Namespace <> table.DataSet.Namespace Then
				[Namespace] = table.Namespace
			End If
			Prefix = table.Prefix
			MinimumCapacity = table.MinimumCapacity
		End Sub

		''' <summary>Default constructor used for serialisation</summary>
		Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
			' InitClass does not run on deserialisation, so the column fields are rebound to the
			' restored columns by name.
			InitVars()
		End Sub

		''' <summary>Column handler <see cref="clsDrKillDamage.fldKillDamageID"/></summary>
		Public ReadOnly Property fldKillDamageIDColumn() As DataColumn
			Get
				Return m_dcfldKillDamageID
			End Get
		End Property

		''' <summary>Column handler <see cref="clsDrKillDamage.fldKillDamageDescription"/></summary>
		Public ReadOnly Property fldKillDamageDescriptionColumn() As DataColumn
			Get
				Return m_dcfldKillDamageDescription
			End Get
		End Property

		''' <summary>Column handler <see cref="clsDrKillDamage.fldKillDamageActive"/></summary>
		Public ReadOnly Property fldKillDamageActiveColumn() As DataColumn
			Get
				Return m_dcfldKillDamageActive
			End Get
		End Property

		''' <summary>Number of rows in the table</summary>
		Public ReadOnly Property Count() As Integer
			Get
				Return Rows.Count
			End Get
		End Property

		''' <summary>Typed row at the specified index</summary>
		Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrKillDamage
			Get
				Return CType(Rows(index), clsDrKillDamage)
			End Get
		End Property

		''' <summary>Add specified <see cref="clsDrKillDamage"/> to the typed table</summary>
		''' <param name="row">Row to add</param>
		Public Sub AddKillDamageRow(ByVal row As clsDrKillDamage)
			Rows.Add(row)
		End Sub

		''' <summary>Add row with specified values</summary>
		Public Function AddKillDamageRow(ByVal fldKillDamageID As Long, ByVal fldKillDamageDescription As String, ByVal fldKillDamageActive As Boolean) As clsDrKillDamage
			Dim addDrKillDamage As clsDrKillDamage = CType(NewRow, clsDrKillDamage)
			' The order must match the column order built in InitClass: ID, description, active.
			Dim columnValuesArray() As Object = New Object() {fldKillDamageID, fldKillDamageDescription, fldKillDamageActive}
			addDrKillDamage.ItemArray = columnValuesArray
			Rows.Add(addDrKillDamage)
			Return addDrKillDamage
		End Function

		Public Overrides Function Clone() As DataTable
			Dim dtKillDamage As clsDtKillDamage = CType(MyBase.Clone, clsDtKillDamage)
			' The clone has its own columns, so the fields must be pointed at them; otherwise the
			' typed accessors would keep the source's columns.
			dtKillDamage.InitVars()
			Return dtKillDamage
		End Function

		''' <summary>Create new instance of table with same schema</summary>
		Protected Overrides Function CreateInstance() As DataTable
			Return New clsDtKillDamage()
		End Function

		''' <summary>Initialise columns in data table</summary>
		Friend Sub InitVars()
			m_dcfldKillDamageID = MyBase.Columns(FieldNamefldKillDamageID)
			m_dcfldKillDamageDescription = MyBase.Columns(FieldNamefldKillDamageDescription)
			m_dcfldKillDamageActive = MyBase.Columns(FieldNamefldKillDamageActive)
		End Sub

		''' <summary>Initialise table schema</summary>
		Private Sub InitClass()
			' All three columns refuse DBNull, so the typed row getters can convert without a null
			' check once values are set.
			m_dcfldKillDamageID = New DataColumn(FieldNamefldKillDamageID, GetType(Long), vbNullString, MappingType.Element)
			m_dcfldKillDamageID.AllowDBNull = False
			MyBase.Columns.Add(m_dcfldKillDamageID)
			m_dcfldKillDamageDescription = New DataColumn(FieldNamefldKillDamageDescription, GetType(String), vbNullString, MappingType.Element)
			m_dcfldKillDamageDescription.AllowDBNull = False
			MyBase.Columns.Add(m_dcfldKillDamageDescription)
			m_dcfldKillDamageActive = New DataColumn(FieldNamefldKillDamageActive, GetType(Boolean), vbNullString, MappingType.Element)
			m_dcfldKillDamageActive.AllowDBNull = False
			MyBase.Columns.Add(m_dcfldKillDamageActive)
		End Sub

		''' <summary>Create a new <see cref="clsDrKillDamage"/> object to this table</summary>
		Public Function NewKillDamageRow() As clsDrKillDamage
			Return CType(NewRow, clsDrKillDamage)
		End Function

		''' <summary>Create a new row from an existing row</summary>
		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
			' This override makes every row created by the table a clsDrKillDamage, which the
			' CType casts throughout rely on.
			Return New clsDrKillDamage(builder)
		End Function

		Protected Overrides Function GetRowType() As Type
			Return GetType(clsDrKillDamage)
		End Function

#Region " Events "
		Public Delegate Sub KillDamageRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtKillDamageRowChangeEventArgs)

		Public Event KillDamageRowChanging As KillDamageRowChangeEventHandler
		Public Event KillDamageRowChanged As KillDamageRowChangeEventHandler
		Public Event KillDamageRowDeleting As KillDamageRowChangeEventHandler
		Public Event KillDamageRowDeleted As KillDamageRowChangeEventHandler

		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
			' The base event is raised first, then the typed event only when a handler is
			' attached; KillDamageRowChangedEvent is the event's backing field.
			MyBase.OnRowChanged(e)
			If Not (KillDamageRowChangedEvent Is Nothing) Then
				RaiseEvent KillDamageRowChanged(Me, New clsDtKillDamageRowChangeEventArgs(CType(e.Row, clsDrKillDamage), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			If Not KillDamageRowChangingEvent Is Nothing Then
				RaiseEvent KillDamageRowChanging(Me, New clsDtKillDamageRowChangeEventArgs(CType(e.Row, clsDrKillDamage), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			If Not KillDamageRowDeletedEvent Is Nothing Then
				RaiseEvent KillDamageRowDeleted(Me, New clsDtKillDamageRowChangeEventArgs(CType(e.Row, clsDrKillDamage), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			If Not KillDamageRowDeletingEvent Is Nothing Then
				RaiseEvent KillDamageRowDeleting(Me, New clsDtKillDamageRowChangeEventArgs(CType(e.Row, clsDrKillDamage), e.Action))
			End If
		End Sub

		''' <summary>Remove a <see cref="clsDrKillDamage"/> from this table</summary>
		Public Sub RemoveKillDamageRow(ByVal row As clsDrKillDamage)
			Rows.Remove(row)
		End Sub

#End Region

	End Class

#End Region

#Region " Typed Data Row "
	Friend Class clsDrKillDamage
		Inherits DataRow

		Private m_dtKillDamage As clsDtKillDamage

		Friend Sub New(ByVal rb As DataRowBuilder)
			MyBase.New(rb)
			' The owning table is cached once; the column accessors below depend on it being a
			' clsDtKillDamage.
			m_dtKillDamage = CType(Me.Table, clsDtKillDamage)
		End Sub

		' fldKillDamageID: Primary key
		Public Property fldKillDamageID() As Long
			Get
				' Reading before the value is set on a new row throws, because the stored DBNull
				' cannot convert to Long.
				Return CLng(Me(m_dtKillDamage.fldKillDamageIDColumn))
			End Get
			Set(ByVal value As Long)
				Me(m_dtKillDamage.fldKillDamageIDColumn) = value
			End Set
		End Property

		' fldKillDamageDescription: Description of the kill damage.
		Public Property fldKillDamageDescription() As String
			Get
				Return CStr(Me(m_dtKillDamage.fldKillDamageDescriptionColumn))
			End Get
			Set(ByVal value As String)
				Me(m_dtKillDamage.fldKillDamageDescriptionColumn) = value
			End Set
		End Property

		' fldKillDamageActive: True if the kill damage is active and can be used.
		Public Property fldKillDamageActive() As Boolean
			Get
				Return CBool(Me(m_dtKillDamage.fldKillDamageActiveColumn))
			End Get
			Set(ByVal value As Boolean)
				Me(m_dtKillDamage.fldKillDamageActiveColumn) = value
			End Set
		End Property

	End Class

#End Region

#Region " Row Change Event Args "
	' Event arguments that pass the typed row and the action to the row change events
	Friend Class clsDtKillDamageRowChangeEventArgs
		Inherits EventArgs

		Private eventRow As clsDrKillDamage
		Private eventAction As DataRowAction

		Public Sub New(ByVal row As clsDrKillDamage, ByVal action As DataRowAction)
			MyBase.New()
			eventRow = row
			eventAction = action
		End Sub

		Public ReadOnly Property Row() As clsDrKillDamage
			Get
				Return eventRow
			End Get
		End Property

		Public ReadOnly Property Action() As DataRowAction
			Get
				Return eventAction
			End Get
		End Property
	End Class
#End Region

End Class
