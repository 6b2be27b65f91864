' Typed DataTable for PosSpecialProducts rows, nested in clsDbPosSpecialProducts and used by its
' lookup functions. The parameterless constructor sets the table name and runs InitClass between
' BeginInit and EndInit. The serialization constructor lets the base restore the table, then calls
' InitVars. The four column fields are exposed read-only, and Item casts each row to
' clsDrPosSpecialProducts.
Imports System
Imports System.Data
Imports System.Runtime.Serialization

Partial Friend Class clsDbPosSpecialProducts
  Partial Friend Class clsDtPosSpecialProducts
    Inherits TypedTableBase(Of clsDrPosSpecialProducts)

    Private m_dcSpecialProductID As DataColumn
    Private m_dcSpecialProductSpecialID As DataColumn
    Private m_dcSpecialProductProductCode As DataColumn
    Private m_dcSpecialProductQuantity As DataColumn

    Public Sub New()
      MyBase.New()
      Me.TableName = "PosSpecialProducts"
      Me.BeginInit()
      InitClass()
      Me.EndInit()
    End Sub

    Friend Sub New(ByVal table As DataTable)

      MyBase.New()
      Me.TableName = table.TableName
      ' These settings are copied only where the source table differs from its DataSet, so
      ' table.DataSet must not be Nothing; Prefix and MinimumCapacity are copied in every case.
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

    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
      Me.InitVars()
    End Sub

    Public ReadOnly Property SpecialProductIDColumn() As DataColumn
      Get
        Return m_dcSpecialProductID
      End Get
    End Property

    Public ReadOnly Property SpecialProductSpecialIDColumn() As DataColumn
      Get
        Return m_dcSpecialProductSpecialID
      End Get
    End Property

    Public ReadOnly Property SpecialProductProductCodeColumn() As DataColumn
      Get
        Return m_dcSpecialProductProductCode
      End Get
    End Property

    Public ReadOnly Property SpecialProductQuantityColumn() As DataColumn
      Get
        Return m_dcSpecialProductQuantity
      End Get
    End Property

    Public ReadOnly Property Count() As Integer
      Get
        Return Me.Rows.Count
      End Get
    End Property

    ''' <summary>
    ''' An index outside 0 to Count - 1 throws from Rows.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrPosSpecialProducts
      Get
        Return CType(Me.Rows(index), clsDrPosSpecialProducts)
      End Get
    End Property

#Region "PosSpecialProductsRowChanged Event"
    Public Event PosSpecialProductsRowChanging As PosSpecialProductsRowChangeEventHandler
#End Region ' PosSpecialProductsRowChanged Event

  End Class

End Class
