' Typed table holding ProductArea rows, with its four column objects exposed through read-only
' properties and typed row access by index. The lookup helpers in the parent class filter an
' instance of it with Select and copy the matching rows into a new instance.
Partial Friend NotInheritable Class clsRalbetoDbProductArea

  Partial Friend Class clsRalbetoDtProductArea
    Inherits TypedTableBase(Of clsRalbetoDrProductArea)

    ''' <summary>
    ''' Each field backs the matching Column property below.
    ''' </summary>
    Private m_dcProductAreaID As DataColumn
    Private m_dcProductAreaDescription As DataColumn
    Private m_dcProductAreaActive As DataColumn
    Private m_dcProductAreaSortOrder As DataColumn

    Public Sub New()
      MyBase.New()
      ' "ProductArea" is the same table name the Fill methods pass to the data adapter.
      TableName = "ProductArea"
      BeginInit()
      InitClass()
      EndInit()
    End Sub

    ''' <summary>
    ''' The source table must belong to a DataSet, because that DataSet's settings are read.
    ''' CaseSensitive, Locale and Namespace are copied only where the table differs from its
    ''' DataSet; otherwise the table keeps this instance's own values.
    ''' </summary>
    Friend Sub New(ByVal table As DataTable)
      MyBase.New()
      TableName = table.TableName
      If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
        CaseSensitive = table.CaseSensitive
      End If
      If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
        Locale = table.Locale
      End If
      If (table.Namespace <> table.DataSet.Namespace) Then
        Me.Namespace = table.Namespace
      End If
      Prefix = table.Prefix
      MinimumCapacity = table.MinimumCapacity
    End Sub

    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
      InitVars()
    End Sub

    Public ReadOnly Property ProductAreaIDColumn() As DataColumn
      Get
        Return m_dcProductAreaID
      End Get
    End Property

    Public ReadOnly Property ProductAreaDescriptionColumn() As DataColumn
      Get
        Return m_dcProductAreaDescription
      End Get
    End Property

    Public ReadOnly Property ProductAreaActiveColumn() As DataColumn
      Get
        Return m_dcProductAreaActive
      End Get
    End Property

    Public ReadOnly Property ProductAreaSortOrderColumn() As DataColumn
      Get
        Return m_dcProductAreaSortOrder
      End Get
    End Property

    ' This is a wrapper.  This dataset cannot be inherited to hide members
    ''' <summary>
    ''' Gets the number of <see cref="clsRalbetoDrProductArea" /> in the <see cref="clsRalbetoDtProductArea" /> table.
    ''' </summary>
    ''' <value>The count.</value>
    Public ReadOnly Property Count() As Integer
      Get
        Return Me.Rows.Count
      End Get
    End Property

    Default Public ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrProductArea
      Get
        ' An index outside Rows throws, as does a row that is not a clsRalbetoDrProductArea.
        Return CType(Rows(index), clsRalbetoDrProductArea)
      End Get
    End Property

    Public Event ProductAreaRowChanging As ProductAreaRowChangeEventHandler

  End Class

End Class
