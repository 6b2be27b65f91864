' Typed DataTable for PosReceiptOptions whose rows are clsDrPosReceiptOptions. It exposes its four
' DataColumn fields through read-only properties and gives typed row access by index. The Lookup
' functions in clsDbPosReceiptOptions filter instances of it and build new ones.
Partial Friend Class clsDbPosReceiptOptions

  Partial Friend Class clsDtPosReceiptOptions
    Inherits TypedTableBase(Of clsDrPosReceiptOptions)

    Private m_dcReceiptName As DataColumn
    Private m_dcReceiptOptionName As DataColumn
    Private m_dcReceiptOptionSortOrder As DataColumn
    Private m_dcReceiptOptionValue As DataColumn

    Public Sub New()
      MyBase.New()
      Me.TableName = "PosReceiptOptions"
      ' BeginInit and EndInit bracket InitClass, so the setup it does is completed together when
      ' EndInit runs.
      Me.BeginInit()
      InitClass()
      Me.EndInit()
    End Sub

    Friend Sub New(ByVal table As DataTable)
      MyBase.New()
      Me.TableName = table.TableName
      ' table.DataSet must not be Nothing. CaseSensitive, Locale and Namespace are copied only
      ' when they differ from the dataset's values, so otherwise this table takes them from the
      ' dataset it joins.
      If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
        Me.CaseSensitive = table.CaseSensitive
      End If
      If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
        Me.Locale = table.Locale
      End If
      If (table.Namespace <> table.DataSet.Namespace) Then
        Me.Namespace = table.Namespace
      End If
      Me.Prefix = table.Prefix
      Me.MinimumCapacity = table.MinimumCapacity
    End Sub

    Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
      ' InitVars runs only after the base constructor has restored the table from the serialized
      ' data.
      InitVars()
    End Sub

    Public ReadOnly Property ReceiptNameColumn() As DataColumn
      Get
        Return Me.m_dcReceiptName
      End Get
    End Property

    Public ReadOnly Property ReceiptOptionNameColumn() As DataColumn
      Get
        Return Me.m_dcReceiptOptionName
      End Get
    End Property

    Public ReadOnly Property ReceiptOptionSortOrderColumn() As DataColumn
      Get
        Return Me.m_dcReceiptOptionSortOrder
      End Get
    End Property

    Public ReadOnly Property ReceiptOptionValueColumn() As DataColumn
      Get
        Return Me.m_dcReceiptOptionValue
      End Get
    End Property

    Public ReadOnly Property Count() As Integer
      Get
        ' Rows.Count also counts rows marked Deleted until changes are accepted, so this can
        ' exceed the number of live rows.
        Return Me.Rows.Count
      End Get
    End Property

    Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrPosReceiptOptions
      Get
        ' An index outside 0 to Count - 1 throws from Rows, and the cast requires the row to be a
        ' clsDrPosReceiptOptions.
        Return CType(Me.Rows(index), clsDrPosReceiptOptions)
      End Get
    End Property

    Public Event PosReceiptOptionsRowChanging As PosReceiptOptionsRowChangeEventHandler

  End Class

End Class
