' Defines a strongly typed DataTable and DataRow pair for goods-despatched records, plus helpers
' that build SqlParameters and filter an existing table in memory. A table built with the
' parameterless constructor creates its seven columns in InitClass. The clone and deserialisation
' paths instead re-bind the cached column fields by name through InitVars. Each row reads and
' writes its values through those cached fields on its owning table, so they must be set before
' any row property is used. LookupDataTableFromTable turns '@'-prefixed SqlParameters, such as
' those the Param helpers build, into a DataTable.Select filter and copies the matching rows into
' a fresh table.
Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbGoodsDespatched

#Region ""

	''' <summary>
	''' Typed table whose rows are always clsDrGoodsDespatched, because NewRowFromBuilder creates
	''' every row that NewRow hands out.
	''' </summary>
	Friend Class clsDtGoodsDespatched
		Inherits TypedTableBase(Of clsDrGoodsDespatched)

		''' <summary>
		''' Cached column references used by the typed row accessors; they stay Nothing until
		''' InitClass or InitVars assigns them.
		''' </summary>
		Private m_dcfldGoodsDespatchedID As DataColumn
		Private m_dcfldGoodsDespatchedDate As DataColumn
		Private m_dcfldGoodsDespatchedOrderNo As DataColumn
		Private m_dcfldGoodsDespatchedCustomerName As DataColumn
		Private m_dcfldGoodsDespatchedNote As DataColumn
		Private m_dcfldOperatorCode As DataColumn
		Private m_dcfldGoodsDespatchedProcessed As DataColumn

		Public Sub New()
			MyBase.New()
			Me.TableName = "GoodsDespatched"
			' BeginInit/EndInit bracket the column creation in InitClass, so the columns are added
			' as one initialisation step.
			Me.BeginInit()
			Me.InitClass()
			Me.EndInit()
		End Sub

		''' <summary>
		''' Copies only table-level settings from the given table, not its columns. The table must
		''' belong to a DataSet, since table.DataSet is dereferenced in each comparison.
		''' </summary>
		Friend Sub New(ByVal table As DataTable)
			MyBase.New()
			Me.TableName = table.TableName
			' A setting is copied only where the source table differs from its DataSet, so values
			' that simply match the DataSet are left at this table's defaults.
			If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
				Me.CaseSensitive = table.CaseSensitive
			End If
			' Locales are compared by culture name through ToString, not by object identity.
			If (table.Locale.ToString() <> table.DataSet.Locale.ToString()) Then
				Me.Locale = table.Locale
			End If
			If (table.Namespace <> table.DataSet.Namespace) Then
				Me.Namespace = table.Namespace
			End If
			Me.Prefix = table.Prefix
			Me.MinimumCapacity = table.MinimumCapacity
		End Sub

		''' <summary>
		''' The base constructor restores the columns from the serialised data, and InitVars then
		''' points the cached fields at those restored columns.
		''' </summary>
		Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
			Me.InitVars()
		End Sub

		Public ReadOnly Property fldGoodsDespatchedIDColumn() As DataColumn
			Get
				Return m_dcfldGoodsDespatchedID
			End Get
		End Property

		Public ReadOnly Property fldGoodsDespatchedDateColumn() As DataColumn
			Get
				Return m_dcfldGoodsDespatchedDate
			End Get
		End Property

		Public ReadOnly Property fldGoodsDespatchedOrderNoColumn() As DataColumn
			Get
				Return m_dcfldGoodsDespatchedOrderNo
			End Get
		End Property

		Public ReadOnly Property fldGoodsDespatchedCustomerNameColumn() As DataColumn
			Get
				Return m_dcfldGoodsDespatchedCustomerName
			End Get
		End Property

		Public ReadOnly Property fldGoodsDespatchedNoteColumn() As DataColumn
			Get
				Return m_dcfldGoodsDespatchedNote
			End Get
		End Property

		Public ReadOnly Property fldOperatorCodeColumn() As DataColumn
			Get
				Return m_dcfldOperatorCode
			End Get
		End Property

		Public ReadOnly Property fldGoodsDespatchedProcessedColumn() As DataColumn
			Get
				Return m_dcfldGoodsDespatchedProcessed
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
		''' Rows(index) follows DataRowCollection bounds rules, and the DirectCast holds because
		''' every row here comes from NewRowFromBuilder.
		''' </summary>
		Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrGoodsDespatched
			Get
				Return DirectCast(Rows(index), clsDrGoodsDespatched)
			End Get
		End Property

		''' <summary>
		''' The four typed events are raised from the On... overrides below, after the base
		''' DataTable handling has run.
		''' </summary>
		Public Event GoodsDespatchedRowChanging As GoodsDespatchedRowChangeEventHandler

		Public Event GoodsDespatchedRowChanged As GoodsDespatchedRowChangeEventHandler

		Public Event GoodsDespatchedRowDeleting As GoodsDespatchedRowChangeEventHandler

		Public Event GoodsDespatchedRowDeleted As GoodsDespatchedRowChangeEventHandler

		Public Overloads Sub AddGoodsDespatchedRow(ByVal row As clsDrGoodsDespatched)
			Me.Rows.Add(row)
		End Sub

		''' <summary>
		''' Values go into ItemArray positionally, so their order must match the column order in
		''' InitClass: ID, Date, OrderNo, CustomerName, Note, OperatorCode, Processed. Because
		''' Processed is a plain Boolean here, this overload cannot store DBNull; use
		''' SetfldGoodsDespatchedProcessedNull afterwards for that.
		''' </summary>
		Public Overloads Function AddGoodsDespatchedRow(ByVal fldGoodsDespatchedID As Long, ByVal fldGoodsDespatchedDate As System.DateTime, ByVal fldGoodsDespatchedOrderNo As String, ByVal fldGoodsDespatchedCustomerName As String, ByVal fldGoodsDespatchedNote As String, ByVal fldOperatorCode As Short, ByVal fldGoodsDespatchedProcessed As Boolean) As clsDrGoodsDespatched
			Dim rowclsDrGoodsDespatched As clsDrGoodsDespatched = DirectCast(Me.NewRow, clsDrGoodsDespatched)
			Dim columnValuesArray() As Object = New Object() {fldGoodsDespatchedID, fldGoodsDespatchedDate, fldGoodsDespatchedOrderNo, fldGoodsDespatchedCustomerName, fldGoodsDespatchedNote, fldOperatorCode, fldGoodsDespatchedProcessed}
			rowclsDrGoodsDespatched.ItemArray = columnValuesArray
			' Adding the row is the step that enforces the column constraints, including the
			' non-null rule on the first six columns.
			Me.Rows.Add(rowclsDrGoodsDespatched)
			Return rowclsDrGoodsDespatched
		End Function

		''' <summary>
		''' The base Clone copies the schema into a new instance from CreateInstance. Without
		''' InitVars the clone's cached column fields would still be Nothing, and every typed row
		''' accessor on the clone would fail.
		''' </summary>
		Public Overrides Function Clone() As DataTable
			Dim cln As clsDtGoodsDespatched = CType(MyBase.Clone, clsDtGoodsDespatched)
			cln.InitVars()
			Return cln
		End Function

		''' <summary>
		''' Used by base DataTable operations such as Clone to obtain an instance of this typed
		''' class instead of a plain DataTable.
		''' </summary>
		Protected Overrides Function CreateInstance() As DataTable
			Return New clsDtGoodsDespatched()
		End Function

		''' <summary>
		''' Looks up the columns by name. A name that is not found leaves the matching field
		''' Nothing, because the DataColumnCollection string indexer returns null for unknown names.
		''' </summary>
		Friend Sub InitVars()
			m_dcfldGoodsDespatchedID = MyBase.Columns(FieldNamefldGoodsDespatchedID)
			m_dcfldGoodsDespatchedDate = MyBase.Columns(FieldNamefldGoodsDespatchedDate)
			m_dcfldGoodsDespatchedOrderNo = MyBase.Columns(FieldNamefldGoodsDespatchedOrderNo)
			m_dcfldGoodsDespatchedCustomerName = MyBase.Columns(FieldNamefldGoodsDespatchedCustomerName)
			m_dcfldGoodsDespatchedNote = MyBase.Columns(FieldNamefldGoodsDespatchedNote)
			m_dcfldOperatorCode = MyBase.Columns(FieldNamefldOperatorCode)
			m_dcfldGoodsDespatchedProcessed = MyBase.Columns(FieldNamefldGoodsDespatchedProcessed)
		End Sub

		''' <summary>
		''' The order of the Columns.Add calls here fixes the ItemArray order used by
		''' AddGoodsDespatchedRow. Every column rejects DBNull except Processed.
		''' </summary>
		Private Sub InitClass()
			m_dcfldGoodsDespatchedID = New DataColumn(FieldNamefldGoodsDespatchedID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
			m_dcfldGoodsDespatchedID.AllowDBNull = False
			MyBase.Columns.Add(m_dcfldGoodsDespatchedID)
			m_dcfldGoodsDespatchedDate = New DataColumn(FieldNamefldGoodsDespatchedDate, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
			m_dcfldGoodsDespatchedDate.AllowDBNull = False
			MyBase.Columns.Add(m_dcfldGoodsDespatchedDate)
			m_dcfldGoodsDespatchedOrderNo = New DataColumn(FieldNamefldGoodsDespatchedOrderNo, GetType(System.String), Nothing, System.Data.MappingType.Element)
			m_dcfldGoodsDespatchedOrderNo.AllowDBNull = False
			MyBase.Columns.Add(m_dcfldGoodsDespatchedOrderNo)
			m_dcfldGoodsDespatchedCustomerName = New DataColumn(FieldNamefldGoodsDespatchedCustomerName, GetType(System.String), Nothing, System.Data.MappingType.Element)
			m_dcfldGoodsDespatchedCustomerName.AllowDBNull = False
			MyBase.Columns.Add(m_dcfldGoodsDespatchedCustomerName)
			m_dcfldGoodsDespatchedNote = New DataColumn(FieldNamefldGoodsDespatchedNote, GetType(System.String), Nothing, System.Data.MappingType.Element)
			m_dcfldGoodsDespatchedNote.AllowDBNull = False
			MyBase.Columns.Add(m_dcfldGoodsDespatchedNote)
			m_dcfldOperatorCode = New DataColumn(FieldNamefldOperatorCode, GetType(System.Int16), Nothing, System.Data.MappingType.Element)
			m_dcfldOperatorCode.AllowDBNull = False
			MyBase.Columns.Add(m_dcfldOperatorCode)
			m_dcfldGoodsDespatchedProcessed = New DataColumn(FieldNamefldGoodsDespatchedProcessed, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
			' Processed alone may hold DBNull, which is why the row class has the
			' IsfldGoodsDespatchedProcessedNull and SetfldGoodsDespatchedProcessedNull helpers for
			' it.
			m_dcfldGoodsDespatchedProcessed.AllowDBNull = True
			MyBase.Columns.Add(m_dcfldGoodsDespatchedProcessed)

		End Sub

		Public Function NewGoodsDespatchedRow() As clsDrGoodsDespatched
			Return DirectCast(Me.NewRow, clsDrGoodsDespatched)
		End Function

		''' <summary>
		''' DataTable calls this for every new row, which guarantees the typed row class and lets
		''' the DirectCasts elsewhere succeed.
		''' </summary>
		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
			Return New clsDrGoodsDespatched(builder)
		End Function

		Protected Overrides Function GetRowType() As System.Type
			Return GetType(clsDrGoodsDespatched)
		End Function

		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			' The check reads VB's hidden event field, so the event-args object is only allocated
			' when at least one handler is subscribed.
			If (Not (Me.GoodsDespatchedRowChangedEvent) Is Nothing) Then
				RaiseEvent GoodsDespatchedRowChanged(Me, New clsDtGoodsDespatchedRowChangeEventArgs(DirectCast(e.Row, clsDrGoodsDespatched), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			If (Not (Me.GoodsDespatchedRowChangingEvent) Is Nothing) Then
				RaiseEvent GoodsDespatchedRowChanging(Me, New clsDtGoodsDespatchedRowChangeEventArgs(DirectCast(e.Row, clsDrGoodsDespatched), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			If (Not (Me.GoodsDespatchedRowDeletedEvent) Is Nothing) Then
				RaiseEvent GoodsDespatchedRowDeleted(Me, New clsDtGoodsDespatchedRowChangeEventArgs(DirectCast(e.Row, clsDrGoodsDespatched), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			If (Not (Me.GoodsDespatchedRowDeletingEvent) Is Nothing) Then
				RaiseEvent GoodsDespatchedRowDeleting(Me, New clsDtGoodsDespatchedRowChangeEventArgs(DirectCast(e.Row, clsDrGoodsDespatched), e.Action))
			End If
		End Sub

		''' <summary>
		''' Rows.Remove drops the row from the collection outright, unlike DataRow.Delete, so the
		''' table keeps no Deleted row state for it.
		''' </summary>
		Public Sub RemoveGoodsDespatchedRow(ByVal row As clsDrGoodsDespatched)
			Me.Rows.Remove(row)
		End Sub

		Public Delegate Sub GoodsDespatchedRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtGoodsDespatchedRowChangeEventArgs)

	End Class

	''' <summary>
	''' Typed row whose properties read and write the base indexer through the column fields cached
	''' on its owning table.
	''' </summary>
	Friend Class clsDrGoodsDespatched
		Inherits DataRow

		Private m_dtGoodsDespatched As clsDtGoodsDespatched

		Friend Sub New(ByVal rb As DataRowBuilder)
			MyBase.New(rb)
			' The owning table is cached with its typed class once, so each property can reach the
			' column fields without a cast.
			Me.m_dtGoodsDespatched = DirectCast(Me.Table, clsDtGoodsDespatched)
		End Sub

		''' <summary>
		''' These getters cast the stored value directly, which suits the first six columns because
		''' they never hold DBNull once a row has been added.
		''' </summary>
		Public Property fldGoodsDespatchedID() As Long
			Get
				Return CType(Me(Me.m_dtGoodsDespatched.fldGoodsDespatchedIDColumn), Long)
			End Get
			Set(ByVal value As Long)
				Me(Me.m_dtGoodsDespatched.fldGoodsDespatchedIDColumn) = value
			End Set
		End Property

		Public Property fldGoodsDespatchedDate() As System.DateTime
			Get
				Return CType(Me(Me.m_dtGoodsDespatched.fldGoodsDespatchedDateColumn), System.DateTime)
			End Get
			Set(ByVal value As System.DateTime)
				Me(Me.m_dtGoodsDespatched.fldGoodsDespatchedDateColumn) = value
			End Set
		End Property

		Public Property fldGoodsDespatchedOrderNo() As String
			Get
				Return CType(Me(Me.m_dtGoodsDespatched.fldGoodsDespatchedOrderNoColumn), String)
			End Get
			Set(ByVal value As String)
				Me(Me.m_dtGoodsDespatched.fldGoodsDespatchedOrderNoColumn) = value
			End Set
		End Property

		Public Property fldGoodsDespatchedCustomerName() As String
			Get
				Return CType(Me(Me.m_dtGoodsDespatched.fldGoodsDespatchedCustomerNameColumn), String)
			End Get
			Set(ByVal value As String)
				Me(Me.m_dtGoodsDespatched.fldGoodsDespatchedCustomerNameColumn) = value
			End Set
		End Property

		Public Property fldGoodsDespatchedNote() As String
			Get
				Return CType(Me(Me.m_dtGoodsDespatched.fldGoodsDespatchedNoteColumn), String)
			End Get
			Set(ByVal value As String)
				Me(Me.m_dtGoodsDespatched.fldGoodsDespatchedNoteColumn) = value
			End Set
		End Property

		Public Property fldOperatorCode() As Short
			Get
				Return CType(Me(Me.m_dtGoodsDespatched.fldOperatorCodeColumn), Short)
			End Get
			Set(ByVal value As Short)
				Me(Me.m_dtGoodsDespatched.fldOperatorCodeColumn) = value
			End Set
		End Property

		Public Property fldGoodsDespatchedProcessed() As Boolean
			Get
				' Casting DBNull to Boolean raises InvalidCastException, which is rewrapped as the
				' standard StrongTypingException. Callers should test
				' IsfldGoodsDespatchedProcessedNull first.
				Try
					Return CType(Me(Me.m_dtGoodsDespatched.fldGoodsDespatchedProcessedColumn), Boolean)
				Catch e As InvalidCastException
					Throw New Data.StrongTypingException("The value for column 'fldGoodsDespatchedProcessed' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set(ByVal value As Boolean)
				Me(Me.m_dtGoodsDespatched.fldGoodsDespatchedProcessedColumn) = value
			End Set
		End Property

		Public Function IsfldGoodsDespatchedProcessedNull() As Boolean
			Return Me.IsNull(Me.m_dtGoodsDespatched.fldGoodsDespatchedProcessedColumn)
		End Function

		''' <summary>
		''' Stores DBNull, which only this column allows. Afterwards the Processed getter throws
		''' until a Boolean is assigned again.
		''' </summary>
		Public Sub SetfldGoodsDespatchedProcessedNull()
			Me(Me.m_dtGoodsDespatched.fldGoodsDespatchedProcessedColumn) = System.Convert.DBNull
		End Sub

	End Class

	Partial Friend Class clsDtGoodsDespatchedRowChangeEventArgs
		Inherits System.EventArgs

		''' <summary>
		''' Row and action copied from the DataRowChangeEventArgs inside the table's On...
		''' overrides.
		''' </summary>
		Private eventRow As clsDrGoodsDespatched
		Private eventAction As System.Data.DataRowAction

	End Class

#End Region

	''' <summary>
	''' Always returns a new table, leaving dtTable unchanged, and the parameters are ANDed
	''' together. With no parameters the filter is an empty string, and DataTable.Select then
	''' returns all rows, so the whole table is copied.
	''' </summary>
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtGoodsDespatched, ByVal ParamArray aspParams() As SqlParameter) As clsDtGoodsDespatched
		Dim lstOurParamNames As New List(Of String)
		Dim aspOurParams As SqlParameter
		Try
			Dim dtNewDataTable As clsDtGoodsDespatched = New clsDtGoodsDespatched
			' Apologies to whoever decided it is desirable to have strongly typed tables 
			' but not bother enforcing strong typing.
			' Make a list of parameter names that match columns in the target DataTable
			For Each aspOurParams In aspParams
				' The parameter name without its '@' is used as the column name in the filter. For
				' example, @fldOperatorCode with value 3 becomes fldOperatorCode = 3.
				If (Not aspOurParams.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspOurParams.ParameterName)
				' We only really serialise well strings, numbers and guids
				If (TypeOf aspOurParams.Value Is String) Then
					' Single quotes are doubled so the value stays one string literal, for example
					' O'Brien becomes fldGoodsDespatchedCustomerName = 'O''Brien'. A
					' numeric-looking string is still quoted, because this branch is tested first.
					lstOurParamNames.Add(aspOurParams.ParameterName.Substring(1) & " = '" & CType(aspOurParams.Value, String).Replace("'", "''") & "'")
				ElseIf (TypeOf aspOurParams.Value Is Boolean) Then
					' Concatenation renders the Boolean as 'True' or 'False', which the DataTable
					' expression engine compares against the Boolean column.
					lstOurParamNames.Add(aspOurParams.ParameterName.Substring(1) & " = '" & CType(aspOurParams.Value, Boolean) & "'")
				ElseIf (TypeOf aspOurParams.Value Is Date) Then
					' Dates are written as a #...# literal in month/day/year order with seven
					' fractional-second digits, formatted with the invariant culture so the local
					' date settings cannot change the filter.
					lstOurParamNames.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspOurParams.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspOurParams.Value))
				ElseIf (IsNumeric(aspOurParams.Value)) Then
					' The invariant culture forces '.' as the decimal separator, which the filter
					' syntax needs.
					lstOurParamNames.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, aspOurParams.ParameterName.Substring(1) & " = {0}", aspOurParams.Value))
				ElseIf (TypeOf aspOurParams.Value Is Guid) Then
					lstOurParamNames.Add(aspOurParams.ParameterName.Substring(1) & " = '" & aspOurParams.Value.ToString & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & aspOurParams.Value.GetType.ToString & "' on field [" & aspOurParams.ParameterName.Substring(1) & "]")
				End If
			Next

			' Apply the select command to the passed datatable
			Dim drToCopy() As clsDrGoodsDespatched = dtTable.Select(String.Join(" AND ", lstOurParamNames.ToArray))
			' Select returns an empty array when nothing matches, and that leaves the new table
			' empty.
			If (Not (drToCopy) Is Nothing) Then
				For Each drSourceRow In drToCopy
					' ImportRow copies the row's values and row state into the new table, so the
					' source rows stay attached to dtTable.
					dtNewDataTable.ImportRow(drSourceRow)
				Next
			End If
			Return dtNewDataTable
		Catch eX As Threading.ThreadAbortException
			Throw
		Catch eX As Exception
			' Every other failure, including this method's own ApplicationExceptions, is wrapped
			' with the method and table name, and the original message and inner exception are
			' kept.
			Throw New ApplicationException("clsDbGoodsDespatched.LookupDataTableFromTable: Error filtering data in table ""GoodsDespatched"": " & eX.Message, eX)
		End Try
	End Function

	''' <summary>
	''' Each Param helper names its parameter '@' plus the column name, which is the form
	''' LookupDataTableFromTable requires and strips back to the column name.
	''' </summary>
	Friend Shared Function ParamfldGoodsDespatchedID(ByVal lngfldGoodsDespatchedID As Long) As SqlParameter
		Dim aspNewParam As New SqlParameter
		aspNewParam.ParameterName = "@fldGoodsDespatchedID"
		aspNewParam.SqlDbType = SqlDbType.BigInt
		aspNewParam.Value = lngfldGoodsDespatchedID
		Return aspNewParam
	End Function

	Friend Shared Function ParamfldGoodsDespatchedDate(ByVal dtfldGoodsDespatchedDate As System.DateTime) As SqlParameter
		Dim aspNewParam As New SqlParameter
		aspNewParam.ParameterName = "@fldGoodsDespatchedDate"
		aspNewParam.SqlDbType = SqlDbType.DateTime
		aspNewParam.Value = dtfldGoodsDespatchedDate
		Return aspNewParam
	End Function

	Friend Shared Function ParamfldGoodsDespatchedOrderNo(ByVal strfldGoodsDespatchedOrderNo As String) As SqlParameter
		Dim aspNewParam As New SqlParameter
		aspNewParam.ParameterName = "@fldGoodsDespatchedOrderNo"
		aspNewParam.SqlDbType = SqlDbType.VarChar
		aspNewParam.Value = strfldGoodsDespatchedOrderNo
		Return aspNewParam
	End Function

	''' <summary>
	''' Wraps the escaped text in '%' so a SQL LIKE matches it anywhere in the column. It shares its
	''' parameter name with ParamfldGoodsDespatchedOrderNo, so a command can use only one of the
	''' two.
	''' </summary>
	Friend Shared Function LikeParamfldGoodsDespatchedOrderNo(ByVal strfldGoodsDespatchedOrderNo As String) As SqlParameter
		Dim aspNewParam As New SqlParameter
		aspNewParam.ParameterName = "@fldGoodsDespatchedOrderNo"
		aspNewParam.SqlDbType = SqlDbType.VarChar
		aspNewParam.Value = "%" & EscapeLikeWildcards(strfldGoodsDespatchedOrderNo) & "%"
		Return aspNewParam
	End Function

	Friend Shared Function ParamfldGoodsDespatchedCustomerName(ByVal strfldGoodsDespatchedCustomerName As String) As SqlParameter
		Dim aspNewParam As New SqlParameter
		aspNewParam.ParameterName = "@fldGoodsDespatchedCustomerName"
		aspNewParam.SqlDbType = SqlDbType.VarChar
		aspNewParam.Value = strfldGoodsDespatchedCustomerName
		Return aspNewParam
	End Function

	''' <summary>
	''' Same contains-style LIKE pattern as the order-number helper, and it also shares its name
	''' with the exact-match customer-name helper.
	''' </summary>
	Friend Shared Function LikeParamfldGoodsDespatchedCustomerName(ByVal strfldGoodsDespatchedCustomerName As String) As SqlParameter
		Dim aspNewParam As New SqlParameter
		aspNewParam.ParameterName = "@fldGoodsDespatchedCustomerName"
		aspNewParam.SqlDbType = SqlDbType.VarChar
		aspNewParam.Value = "%" & EscapeLikeWildcards(strfldGoodsDespatchedCustomerName) & "%"
		Return aspNewParam
	End Function

	Friend Shared Function ParamfldGoodsDespatchedNote(ByVal strfldGoodsDespatchedNote As String) As SqlParameter
		Dim aspNewParam As New SqlParameter
		aspNewParam.ParameterName = "@fldGoodsDespatchedNote"
		aspNewParam.SqlDbType = SqlDbType.VarChar
		aspNewParam.Value = strfldGoodsDespatchedNote
		Return aspNewParam
	End Function

	''' <summary>
	''' Contains-style LIKE pattern for the note column, named the same as
	''' ParamfldGoodsDespatchedNote.
	''' </summary>
	Friend Shared Function LikeParamfldGoodsDespatchedNote(ByVal strfldGoodsDespatchedNote As String) As SqlParameter
		Dim aspNewParam As New SqlParameter
		aspNewParam.ParameterName = "@fldGoodsDespatchedNote"
		aspNewParam.SqlDbType = SqlDbType.VarChar
		aspNewParam.Value = "%" & EscapeLikeWildcards(strfldGoodsDespatchedNote) & "%"
		Return aspNewParam
	End Function

	Friend Shared Function ParamfldOperatorCode(ByVal shtfldOperatorCode As Short) As SqlParameter
		Dim aspNewParam As New SqlParameter
		aspNewParam.ParameterName = "@fldOperatorCode"
		aspNewParam.SqlDbType = SqlDbType.SmallInt
		aspNewParam.Value = shtfldOperatorCode
		Return aspNewParam
	End Function

	''' <summary>
	''' A Nothing argument becomes DBNull.Value so the Bit parameter sends SQL NULL. Any other value
	''' is stored as the given Boolean.
	''' </summary>
	Friend Shared Function ParamfldGoodsDespatchedProcessed(ByVal blnfldGoodsDespatchedProcessed As System.Nullable(Of Boolean)) As SqlParameter
		Dim aspNewParam As New SqlParameter
		aspNewParam.ParameterName = "@fldGoodsDespatchedProcessed"
		aspNewParam.SqlDbType = SqlDbType.Bit
		If (blnfldGoodsDespatchedProcessed Is Nothing) Then
			aspNewParam.Value = DBNull.Value
		Else
			aspNewParam.Value = blnfldGoodsDespatchedProcessed
		End If
		Return aspNewParam
	End Function

End Class
