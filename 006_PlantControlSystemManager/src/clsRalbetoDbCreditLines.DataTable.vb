' Holds credit line rows in a typed DataTable with seven columns. Each column's DataColumn is
' cached in a field and exposed through a read-only property. Rows are added either as ready-made
' typed rows or built from seven values given in column order. InitVars fills the cached fields
' from the current column collection, so it runs again after deserialization and cloning to make
' the properties return this table's own columns. Count and the default indexer read straight from
' the base Rows collection.
Partial Friend NotInheritable Class clsRalbetoDbCreditLines

#Region " Class clsRalbetoDtCreditLines "

	''' <summary>Represents a strongly typed in-memory cache of data from table CreditLines.</summary>
	Partial Friend Class clsRalbetoDtCreditLines
		Inherits TypedTableBase(Of clsRalbetoDrCreditLines)

		' Column objects

    Public Sub New()
			MyBase.New
      TableName = "CreditLines"
      Me.BeginInit()
      Me.InitClass()
      Me.EndInit()
    End Sub

    ''' <summary>
    ''' Copies only table-level settings from another table, not its columns or rows. CaseSensitive,
    ''' Locale and Namespace are set only when they differ from the owning DataSet, so values that
    ''' match stay inherited. The passed table must belong to a DataSet, since its DataSet
    ''' properties are read without a check.
    ''' </summary>
    Friend Sub New(ByVal table As DataTable)
			MyBase.New
      Me.TableName = table.TableName
      If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
        CaseSensitive = table.CaseSensitive
      End If
      ' Locales are compared by their culture names.
      If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
        Locale = table.Locale
      End If
      If (table.Namespace <> table.DataSet.Namespace) Then
        Me.Namespace = table.Namespace
      End If
      Prefix = table.Prefix
      MinimumCapacity = table.MinimumCapacity
    End Sub

    ''' <summary>
    ''' The base constructor restores the columns from the serialized data, so only the cached
    ''' column fields need filling.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
			InitVars
		End Sub

    ''' <summary>Column [CreditLineID]</summary>
    Public ReadOnly Property CreditLineIDColumn() As DataColumn
    Get
    Return m_dcCreditLineID
    End Get
    End Property

    ''' <summary>Column [CreditID]</summary>
    Public ReadOnly Property CreditIDColumn() As DataColumn
    Get
    Return m_dcCreditID
    End Get
    End Property

    ''' <summary>Column [ProductID]</summary>
    Public ReadOnly Property ProductIDColumn() As DataColumn
    Get
    Return m_dcProductID
    End Get
    End Property

    ''' <summary>Column [RequestedQuantity]</summary>
    Public ReadOnly Property RequestedQuantityColumn() As DataColumn
    Get
    Return m_dcRequestedQuantity
    End Get
    End Property

    ''' <summary>Column [RequestedLineTotalExTax]</summary>
    Public ReadOnly Property RequestedLineTotalExTaxColumn() As DataColumn
    Get
    Return m_dcRequestedLineTotalExTax
    End Get
    End Property

    ''' <summary>Column [AcceptedQuantity]</summary>
    Public ReadOnly Property AcceptedQuantityColumn() As DataColumn
    Get
    Return m_dcAcceptedQuantity
    End Get
    End Property

    ''' <summary>Column [AcceptedLineTotalExTax]</summary>
    Public ReadOnly Property AcceptedLineTotalExTaxColumn() As DataColumn
    Get
        Return m_dcAcceptedLineTotalExTax
        End Get
    End Property

		''' <summary>Total number of <see cref="clsRalbetoDrCreditLines"/> objects stored in this table.</summary>
		Public ReadOnly Property Count As Integer
			Get
				Return MyBase.Rows.Count
			End Get
		End Property

		''' <summary>Return a <see cref="clsRalbetoDrCreditLines"/> object by index.</summary>
    Public Default ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrCreditLines
      Get
        ' The cast throws if a stored row is not a typed credit line row, and an index outside 0
        ' to Count - 1 throws.
        Return DirectCast(MyBase.Rows(index), clsRalbetoDrCreditLines)
      End Get
		End Property

		Public Overloads Sub AddCreditLinesRow(ByVal row As clsRalbetoDrCreditLines)
			MyBase.Rows.Add(row)
		End Sub

		Public Overloads Function AddCreditLinesRow(ByVal CreditLineID As Integer,
                                                ByVal CreditID As Integer,
                                                ByVal ProductID As Integer,
                                                ByVal RequestedQuantity As Decimal,
                                                ByVal RequestedLineTotalExTax As Decimal,
                                                ByVal AcceptedQuantity As Decimal,
                                                ByVal AcceptedLineTotalExTax As Decimal) As clsRalbetoDrCreditLines
			' The new row is detached and carries the table's column defaults until ItemArray
			' overwrites them.
			Dim rowclsRalbetoDrCreditLines As clsRalbetoDrCreditLines = DirectCast(NewRow, clsRalbetoDrCreditLines)
			' Values are assigned by position, so this order must match the column order. For
			' example, the third value, ProductID, goes to the column at index 2.
			Dim columnValuesArray() As Object = New Object() {CreditLineID, CreditID, ProductID, RequestedQuantity, RequestedLineTotalExTax, AcceptedQuantity, AcceptedLineTotalExTax}
			rowclsRalbetoDrCreditLines.ItemArray = columnValuesArray
			' Constraints are checked only here, when the row joins the table, not when ItemArray
			' is set.
			MyBase.Rows.Add(rowclsRalbetoDrCreditLines)
			Return rowclsRalbetoDrCreditLines
		End Function

		Public Overrides Function Clone() As DataTable
			Dim cln As clsRalbetoDtCreditLines = DirectCast(MyBase.Clone, clsRalbetoDtCreditLines)
			' The base Clone copies the schema into the instance from CreateInstance, and this
			' call re-points the cached fields at the clone's columns.
			cln.InitVars
			Return cln
		End Function

		Protected Overrides Function CreateInstance() As DataTable
      Return New clsRalbetoDtCreditLines
    End Function

		''' <summary>
		''' Each column is looked up by name, and a name with no matching column leaves its field as
		''' Nothing.
		''' </summary>
		Friend Sub InitVars()
      m_dcCreditLineID = MyBase.Columns(FieldNameCreditLineID)
			m_dcCreditID = MyBase.Columns(FieldNameCreditID)
			m_dcProductID = MyBase.Columns(FieldNameProductID)
			m_dcRequestedQuantity = MyBase.Columns(FieldNameRequestedQuantity)
			m_dcRequestedLineTotalExTax = MyBase.Columns(FieldNameRequestedLineTotalExTax)
			m_dcAcceptedQuantity = MyBase.Columns(FieldNameAcceptedQuantity)
      m_dcAcceptedLineTotalExTax = MyBase.Columns(FieldNameAcceptedLineTotalExTax)
		End Sub

	End Class

#End Region

End Class
