' Gives the Delivery table its data access: parameterized SQL DELETEs run on a connection and
' transaction that the caller supplies, a typed DataTable and DataRow pair that hold Delivery rows
' in memory, and lookups that filter such a table in memory. The Param helpers build SqlParameters
' named '@' plus the column name, so one set of parameters can drive both the WHERE clause of the
' SQL Delete and the DataTable.Select filter of the lookups. clsDtDelivery creates its rows
' through NewRowFromBuilder, and each clsDrDelivery keeps a reference to its owning table to reach
' the column objects.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbDelivery

	''' <summary>
	''' Deletes at most the rows whose fldDeliveryID equals the given key. It runs inside the
	''' caller's transaction, so nothing is final until the caller commits.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldDeliveryID As Long)
		Try
			Dim strSQL As String = "DELETE FROM [Delivery] WHERE [fldDeliveryID] = @fldDeliveryID"

			Using objCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				objCommand.CommandTimeout = 30
				objCommand.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
				objCommand.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' ThreadAbortException is rethrown unchanged so the abort keeps propagating. Any other
			' error becomes an ApplicationException that names this method and keeps the original
			' exception as InnerException.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDelivery.Delete: Error deleting data from table ""Delivery"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Builds the WHERE clause from the parameters themselves, ANDing one equality test per
	''' parameter. Pass parameters from the Param helpers so that names and SQL types match the
	''' columns.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstFields As New List(Of String)

			strSQL = "DELETE FROM [Delivery]"

			For Each spParam In aspParams
				' The name after '@' becomes the column name in brackets, so a parameter without
				' the prefix would produce a wrong column reference.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Trim removes '@' from both ends, so "@fldCustomerID" yields "[fldCustomerID] =
				' @fldCustomerID".
				lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			' With no parameters the statement keeps no WHERE clause, and every row of Delivery is
			' deleted.
			If lstFields.Count > 0 Then
				strSQL &= " WHERE " & Join(lstFields.ToArray(), " AND ")
			End If

			Using objCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				objCommand.CommandTimeout = 30
				' The same parameter objects that named the columns supply the values, so names
				' and values cannot drift apart.
				objCommand.Parameters.AddRange(aspParams)
				objCommand.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDelivery.Delete: Error deleting data from table ""Delivery"": " & ex.Message, ex)
		End Try
	End Sub

	Partial Friend Class clsDrDelivery
		Inherits DataRow

		''' <summary>
		''' Typed reference to the owning table, taken once in the constructor, through which each
		''' property reaches its DataColumn.
		''' </summary>
		Private m_dtDelivery As clsDtDelivery

		Friend Sub New(ByVal rb As DataRowBuilder)
			MyBase.New(rb)
			' NewRowFromBuilder in clsDtDelivery creates these rows, so Me.Table is always a
			' clsDtDelivery here.
			m_dtDelivery = CType(Me.Table, clsDtDelivery)
		End Sub

		Public Property fldDeliveryID() As Long
			Get
				' The column disallows DBNull, so a direct CLng conversion is enough here. The
				' same holds for fldOperatorCode and fldCustomerID.
				Return CLng(Me(Me.m_dtDelivery.fldDeliveryIDColumn))
			End Get
			Set(ByVal value As Long)
				Me(Me.m_dtDelivery.fldDeliveryIDColumn) = value
			End Set
		End Property

		Public Property fldDeliveryTruckRegNo() As String
			Get
				' The column allows DBNull, and CStr on DBNull throws InvalidCastException, which
				' is rethrown as a StrongTypingException. Callers should test
				' IsfldDeliveryTruckRegNoNull before reading.
				Try
					Return CStr(Me(Me.m_dtDelivery.fldDeliveryTruckRegNoColumn))
				Catch e As InvalidCastException
					Throw New StrongTypingException("The value for column 'fldDeliveryTruckRegNo' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set(ByVal value As String)
				Me(Me.m_dtDelivery.fldDeliveryTruckRegNoColumn) = value
			End Set
		End Property

		Public Function IsfldDeliveryTruckRegNoNull() As Boolean
			Return Me.IsNull(Me.m_dtDelivery.fldDeliveryTruckRegNoColumn)
		End Function

		Public Sub SetfldDeliveryTruckRegNoNull()
			Me(Me.m_dtDelivery.fldDeliveryTruckRegNoColumn) = System.Convert.DBNull
		End Sub

		Public Property fldOperatorCode() As Short
			Get
				Return CShort(Me(Me.m_dtDelivery.fldOperatorCodeColumn))
			End Get
			Set(ByVal value As Short)
				Me(Me.m_dtDelivery.fldOperatorCodeColumn) = value
			End Set
		End Property

		Public Property fldCustomerID() As Long
			Get
				Return CLng(Me(Me.m_dtDelivery.fldCustomerIDColumn))
			End Get
			Set(ByVal value As Long)
				Me(Me.m_dtDelivery.fldCustomerIDColumn) = value
			End Set
		End Property

	End Class

	''' <summary>
	''' Returns the first row of dtTable that matches every parameter, or Nothing if no row matches.
	''' The parameters are turned into a DataTable.Select expression, not into SQL.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtDelivery, ByVal ParamArray aspParams() As SqlParameter) As clsDrDelivery
		Dim strFilter As New List(Of String)

		Try
			Dim spParam As SqlParameter
			Dim adrResults As clsDrDelivery()

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Strings are tested before IsNumeric, so a String value such as "123" is compared
				' as quoted text, not as a number. Doubling single quotes keeps a value like
				' O'Neil inside its literal.
				If TypeOf spParam.Value Is String Then
					strFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					' Concatenation yields True or False, which the Select expression syntax reads
					' as Boolean literals.
					strFilter.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
				ElseIf TypeOf spParam.Value Is Date Then
					' Invariant month-first format inside # delimiters, with seven fractional
					' digits so that the time matches exactly. 5 March 2024 14:30 becomes
					' #03/05/2024 14:30:00.0000000#.
					strFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					' Invariant formatting keeps '.' as the decimal separator whatever the current
					' culture is.
					strFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					strFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
				Else
					' A DBNull value, such as ParamfldDeliveryTruckRegNo(Nothing) produces,
					' matches no branch and ends here, so these lookups cannot filter on null.
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next

			' The cast to clsDrDelivery() works because GetRowType lets the table build Select's
			' result array with clsDrDelivery elements. With no parameters the filter is empty,
			' and Select returns every row.
			adrResults = CType(dtTable.Select(String.Join(" AND ", strFilter.ToArray())), clsDrDelivery())
			If adrResults Is Nothing OrElse adrResults.Length = 0 Then
				Return Nothing
			Else
				' With several matches, only the first in Select's order is returned.
				Return adrResults(0)
			End If
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDelivery.LookupDataRowFromTable: Error filtering data in table ""Delivery"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Same filter rules as LookupDataRowFromTable, but copies every matching row into a new
	''' clsDtDelivery and leaves dtTable unchanged.
	''' </summary>
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtDelivery, ByVal ParamArray aspParams() As SqlParameter) As clsDtDelivery
		Dim spParam As SqlParameter
		Dim adrResults As clsDrDelivery()
		Dim drResult As clsDrDelivery
		Dim dtResults As clsDtDelivery
		Dim strFilter As New List(Of String)

		Try
			' A new typed table has the same columns as the source, so ImportRow can match the
			' copied values by column name.
			dtResults = New clsDtDelivery

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					strFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					strFilter.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
				ElseIf TypeOf spParam.Value Is Date Then
					strFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					strFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					strFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next

			adrResults = CType(dtTable.Select(String.Join(" AND ", strFilter.ToArray())), clsDrDelivery())

			If Not adrResults Is Nothing Then
				For Each drResult In adrResults
					' ImportRow copies both the values and the RowState, so a Modified or Added
					' row keeps that state in the result.
					dtResults.ImportRow(drResult)
				Next
			End If
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDelivery.LookupDataTableFromTable: Error filtering data in table ""Delivery"": " & ex.Message, ex)
		End Try

		' When nothing matches, this is an empty table, never Nothing, unlike the single-row
		' lookup.
		Return dtResults
	End Function

	''' <summary>
	''' Each Param helper fixes the name and the SqlDbType explicitly, so SQL Server does not infer
	''' the type from the .NET value.
	''' </summary>
	Friend Shared Function ParamfldDeliveryID(ByVal lngfldDeliveryID As Long) As SqlParameter
		Dim objParameter As New SqlParameter

		objParameter.ParameterName = "@fldDeliveryID"
		objParameter.SqlDbType = SqlDbType.BigInt
		objParameter.Value = lngfldDeliveryID

		Return objParameter
	End Function

	Friend Shared Function ParamfldDeliveryTruckRegNo(ByVal strfldDeliveryTruckRegNo As String) As SqlParameter
		Dim objParameter As New SqlParameter

		objParameter.ParameterName = "@fldDeliveryTruckRegNo"
		objParameter.SqlDbType = SqlDbType.VarChar
		' A Nothing string becomes DBNull so the parameter sends SQL NULL. In the lookups, though,
		' DBNull ends in the unsupported-type exception.
		If strfldDeliveryTruckRegNo Is Nothing Then
			objParameter.Value = DBNull.Value
		Else
			objParameter.Value = strfldDeliveryTruckRegNo
		End If

		Return objParameter
	End Function

	Friend Shared Function LikeParamfldDeliveryTruckRegNo(ByVal strfldDeliveryTruckRegNo As String) As SqlParameter
		Dim objParameter As New SqlParameter

		' Shares its name with the equality parameter. Delete and the lookups build only '='
		' tests, so there the wrapped value would be compared literally.
		objParameter.ParameterName = "@fldDeliveryTruckRegNo"
		objParameter.SqlDbType = SqlDbType.VarChar
		' Wraps the value for a contains match and escapes a literal '%', '_' or '[' as
		' '[%]', '[_]' or '[[]' for SQL Server LIKE, so "AB%1" becomes "%AB[%]1%". A Nothing
		' argument throws from Replace.
		objParameter.Value = "%" & EscapeLikeWildcards(strfldDeliveryTruckRegNo) & "%"

		Return objParameter
	End Function

	Friend Shared Function ParamfldOperatorCode(ByVal shtfldOperatorCode As Short) As SqlParameter
		Dim objParameter As New SqlParameter

		objParameter.ParameterName = "@fldOperatorCode"
		objParameter.SqlDbType = SqlDbType.SmallInt
		objParameter.Value = shtfldOperatorCode

		Return objParameter
	End Function

	Friend Shared Function ParamfldCustomerID(ByVal lngfldCustomerID As Long) As SqlParameter
		Dim objParameter As New SqlParameter

		objParameter.ParameterName = "@fldCustomerID"
		objParameter.SqlDbType = SqlDbType.BigInt
		objParameter.Value = lngfldCustomerID

		Return objParameter
	End Function

	Friend Shared Function ParamfldDeliveryNote(ByVal strfldDeliveryNote As String) As SqlParameter
		Dim objParameter As New SqlParameter

		objParameter.ParameterName = "@fldDeliveryNote"
		objParameter.SqlDbType = SqlDbType.VarChar
		If strfldDeliveryNote Is Nothing Then
			objParameter.Value = DBNull.Value
		Else
			objParameter.Value = strfldDeliveryNote
		End If

		Return objParameter
	End Function

	Friend Shared Function LikeParamfldDeliveryNote(ByVal strfldDeliveryNote As String) As SqlParameter
		Dim objParameter As New SqlParameter

		objParameter.ParameterName = "@fldDeliveryNote"
		objParameter.SqlDbType = SqlDbType.VarChar
		' Same escaping and wrapping as LikeParamfldDeliveryTruckRegNo, and the same exception for
		' a Nothing argument.
		objParameter.Value = "%" & EscapeLikeWildcards(strfldDeliveryNote) & "%"

		Return objParameter
	End Function

	Friend Shared Function ParamfldDeliveryDespatchDate(ByVal dtfldDeliveryDespatchDate As Date) As SqlParameter
		Dim objParameter As New SqlParameter

		objParameter.ParameterName = "@fldDeliveryDespatchDate"
		' SQL DateTime holds only the years 1753 to 9999, so Date.MinValue (the default Date) is
		' rejected when the command runs.
		objParameter.SqlDbType = SqlDbType.DateTime
		objParameter.Value = dtfldDeliveryDespatchDate

		Return objParameter
	End Function

	''' <summary>
	''' Typed DataTable for Delivery rows. The six column fields are the single place the row
	''' properties and the lookups use to reach columns, so they must stay bound to this table's own
	''' columns.
	''' </summary>
	Friend Class clsDtDelivery
		Inherits TypedTableBase(Of clsDrDelivery)

		Private m_dcfldDeliveryID As DataColumn
		Private m_dcfldDeliveryTruckRegNo As DataColumn
		Private m_dcfldOperatorCode As DataColumn
		Private m_dcfldCustomerID As DataColumn
		Private m_dcfldDeliveryNote As DataColumn
		Private m_dcfldDeliveryDespatchDate As DataColumn

		Public Sub New()
			MyBase.New()
			Me.TableName = "Delivery"
			' BeginInit and EndInit bracket the column setup so that the table finishes
			' initialization only once all six columns exist.
			Me.BeginInit()
			Me.InitClass()
			Me.EndInit()
		End Sub

		Friend Sub New(ByVal table As DataTable)
			MyBase.New()
			Me.TableName = table.TableName
			' The table passed in must belong to a DataSet, because its settings are copied only
			' where they differ from that DataSet's. This constructor adds no columns, so the
			' column fields remain Nothing until InitVars runs after columns exist.
			If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
				Me.CaseSensitive = table.CaseSensitive
			End If
			If (table.Locale.ToString() <> table.DataSet.Locale.ToString()) Then
				Me.Locale = table.Locale
			End If
			If (table.Namespace <> table.DataSet.Namespace) Then
				Me.Namespace = table.Namespace
			End If
			Me.Prefix = table.Prefix
			Me.MinimumCapacity = table.MinimumCapacity
		End Sub

		Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
			' The base constructor restores the columns from serialized data, and InitVars then
			' looks them up again by name.
			Me.InitVars()
		End Sub

		Public ReadOnly Property fldDeliveryIDColumn() As DataColumn
			Get
				Return Me.m_dcfldDeliveryID
			End Get
		End Property

		Public ReadOnly Property fldDeliveryTruckRegNoColumn() As DataColumn
			Get
				Return Me.m_dcfldDeliveryTruckRegNo
			End Get
		End Property

		Public ReadOnly Property fldOperatorCodeColumn() As DataColumn
			Get
				Return Me.m_dcfldOperatorCode
			End Get
		End Property

		Public ReadOnly Property fldCustomerIDColumn() As DataColumn
			Get
				Return Me.m_dcfldCustomerID
			End Get
		End Property

		Public ReadOnly Property fldDeliveryNoteColumn() As DataColumn
			Get
				Return Me.m_dcfldDeliveryNote
			End Get
		End Property

		Public ReadOnly Property fldDeliveryDespatchDateColumn() As DataColumn
			Get
				Return Me.m_dcfldDeliveryDespatchDate
			End Get
		End Property

		''' <summary>
		''' Same value as Rows.Count, exposed directly on the typed table.
		''' </summary>
		Public ReadOnly Property Count() As Integer
			Get
				Return Me.Rows.Count
			End Get
		End Property

		''' <summary>
		''' Default property, so dt(0) returns a typed row. An index outside 0 to Count - 1 throws
		''' from Rows.
		''' </summary>
		Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrDelivery
			Get
				Return CType(Me.Rows(index), clsDrDelivery)
			End Get
		End Property

		Public Event DeliveryRowChanging As DeliveryRowChangeEventHandler
		Public Event DeliveryRowChanged As DeliveryRowChangeEventHandler
		Public Event DeliveryRowDeleting As DeliveryRowChangeEventHandler
		Public Event DeliveryRowDeleted As DeliveryRowChangeEventHandler

		Public Overloads Sub AddDeliveryRow(ByVal row As clsDrDelivery)
			Me.Rows.Add(row)
		End Sub

		''' <summary>
		''' The ItemArray order must follow the column order created in InitClass. A Nothing string
		''' in the array stores the column's default, which is DBNull here.
		''' </summary>
		Public Overloads Function AddDeliveryRow(ByVal fldDeliveryID As Long, ByVal fldDeliveryTruckRegNo As String, ByVal fldOperatorCode As Short, ByVal fldCustomerID As Long, ByVal fldDeliveryNote As String, ByVal fldDeliveryDespatchDate As Date) As clsDrDelivery
			Dim rowDeliveryRow As clsDrDelivery = CType(Me.NewRow, clsDrDelivery)
			Dim columnValuesArray() As Object = New Object() {fldDeliveryID, fldDeliveryTruckRegNo, fldOperatorCode, fldCustomerID, fldDeliveryNote, fldDeliveryDespatchDate}
			rowDeliveryRow.ItemArray = columnValuesArray
			Me.Rows.Add(rowDeliveryRow)
			Return rowDeliveryRow
		End Function

		Public Overrides Function Clone() As DataTable
			Dim cln As clsDtDelivery = CType(MyBase.Clone, clsDtDelivery)
			' Base Clone gets its instance from CreateInstance, so the cast holds. InitVars then
			' points the fields at the clone's own columns rather than leaving them unset.
			cln.InitVars()
			Return cln
		End Function

		''' <summary>
		''' Lets DataTable operations that create tables internally, such as Clone, produce this
		''' typed class instead of a plain DataTable.
		''' </summary>
		Protected Overrides Function CreateInstance() As DataTable
			Return New clsDtDelivery
		End Function

		''' <summary>
		''' Binds the fields to columns by the same names InitClass uses, so renaming a column in
		''' only one of the two places leaves a field Nothing.
		''' </summary>
		Friend Sub InitVars()
			Me.m_dcfldDeliveryID = MyBase.Columns(clsDbDelivery.FieldNamefldDeliveryID)
			Me.m_dcfldDeliveryTruckRegNo = MyBase.Columns(clsDbDelivery.FieldNamefldDeliveryTruckRegNo)
			Me.m_dcfldOperatorCode = MyBase.Columns(clsDbDelivery.FieldNamefldOperatorCode)
			Me.m_dcfldCustomerID = MyBase.Columns(clsDbDelivery.FieldNamefldCustomerID)
			Me.m_dcfldDeliveryNote = MyBase.Columns(clsDbDelivery.FieldNamefldDeliveryNote)
			Me.m_dcfldDeliveryDespatchDate = MyBase.Columns(clsDbDelivery.FieldNamefldDeliveryDespatchDate)
		End Sub

		Private Sub InitClass()
			Me.m_dcfldDeliveryID = New DataColumn(clsDbDelivery.FieldNamefldDeliveryID, GetType(Long), Nothing, System.Data.MappingType.Element)
			' Only fldDeliveryTruckRegNo and fldDeliveryNote accept DBNull. Adding a row with
			' DBNull or Nothing in any other column throws NoNullAllowedException.
			Me.m_dcfldDeliveryID.AllowDBNull = False
			MyBase.Columns.Add(Me.m_dcfldDeliveryID)

			Me.m_dcfldDeliveryTruckRegNo = New DataColumn(clsDbDelivery.FieldNamefldDeliveryTruckRegNo, GetType(String), Nothing, System.Data.MappingType.Element)
			Me.m_dcfldDeliveryTruckRegNo.AllowDBNull = True
			MyBase.Columns.Add(Me.m_dcfldDeliveryTruckRegNo)

			Me.m_dcfldOperatorCode = New DataColumn(clsDbDelivery.FieldNamefldOperatorCode, GetType(Short), Nothing, System.Data.MappingType.Element)
			Me.m_dcfldOperatorCode.AllowDBNull = False
			MyBase.Columns.Add(Me.m_dcfldOperatorCode)

			Me.m_dcfldCustomerID = New DataColumn(clsDbDelivery.FieldNamefldCustomerID, GetType(Long), Nothing, System.Data.MappingType.Element)
			Me.m_dcfldCustomerID.AllowDBNull = False
			MyBase.Columns.Add(Me.m_dcfldCustomerID)

			Me.m_dcfldDeliveryNote = New DataColumn(clsDbDelivery.FieldNamefldDeliveryNote, GetType(String), Nothing, System.Data.MappingType.Element)
			Me.m_dcfldDeliveryNote.AllowDBNull = True
			MyBase.Columns.Add(Me.m_dcfldDeliveryNote)

			Me.m_dcfldDeliveryDespatchDate = New DataColumn(clsDbDelivery.FieldNamefldDeliveryDespatchDate, GetType(Date), Nothing, System.Data.MappingType.Element)
			Me.m_dcfldDeliveryDespatchDate.AllowDBNull = False
			MyBase.Columns.Add(Me.m_dcfldDeliveryDespatchDate)

		End Sub

		Public Function NewDeliveryRow() As clsDrDelivery
			Return CType(Me.NewRow, clsDrDelivery)
		End Function

		''' <summary>
		''' Makes NewRow, and so NewDeliveryRow and AddDeliveryRow, create clsDrDelivery instances.
		''' </summary>
		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
			Return New clsDrDelivery(builder)
		End Function

		''' <summary>
		''' Used when the table creates arrays of rows, which lets Select's result be cast to
		''' clsDrDelivery().
		''' </summary>
		Protected Overrides Function GetRowType() As System.Type
			Return GetType(clsDrDelivery)
		End Function

		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			' The typed event is raised after the base handling, and only when a handler is
			' attached, so that no event arguments are built for nobody. The three overrides below
			' follow the same pattern.
			If (Not (Me.DeliveryRowChangedEvent) Is Nothing) Then
				RaiseEvent DeliveryRowChanged(Me, New clsDtDeliveryRowChangeEventArgs(CType(e.Row, clsDrDelivery), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			If (Not (Me.DeliveryRowChangingEvent) Is Nothing) Then
				RaiseEvent DeliveryRowChanging(Me, New clsDtDeliveryRowChangeEventArgs(CType(e.Row, clsDrDelivery), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			If (Not (Me.DeliveryRowDeletedEvent) Is Nothing) Then
				RaiseEvent DeliveryRowDeleted(Me, New clsDtDeliveryRowChangeEventArgs(CType(e.Row, clsDrDelivery), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			If (Not (Me.DeliveryRowDeletingEvent) Is Nothing) Then
				RaiseEvent DeliveryRowDeleting(Me, New clsDtDeliveryRowChangeEventArgs(CType(e.Row, clsDrDelivery), e.Action))
			End If
		End Sub

		''' <summary>
		''' Rows.Remove detaches the row completely instead of marking it Deleted as DataRow.Delete
		''' does, so no record of the removal remains in the table.
		''' </summary>
		Public Sub RemoveDeliveryRow(ByVal row As clsDrDelivery)
			Me.Rows.Remove(row)
		End Sub

		Public Delegate Sub DeliveryRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtDeliveryRowChangeEventArgs)

	End Class

End Class
