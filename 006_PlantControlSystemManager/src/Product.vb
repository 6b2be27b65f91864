' Wraps one database product row, plus optional supplier rows, as an object whose values are
' copied once in the constructor and stay fixed afterwards, except Visible and Row. Nullable
' columns are checked before reading and stay Nothing when null. Lowercased copies of code,
' description, package and supplier names are stored next to the originals.
Imports System.ComponentModel

Friend Class Product
    Public ReadOnly Property Plu As String
    Public ReadOnly Property Barcode As String
    Public ReadOnly Property Description As String
    Public ReadOnly Property WeightBased As Boolean
    Public ReadOnly Property PluLower As String
    Public ReadOnly Property DescriptionLower As String
    Public ReadOnly Property PackageLower As String

    Public ReadOnly Property CategoryID As Integer?
    Public ReadOnly Property TypeID As Integer?
    Public ReadOnly Property LocationID As Integer?
    Public ReadOnly Property Grade As String
    Public ReadOnly Property Package As String
    Public ReadOnly Property ShelfSize As Integer?
    Public ReadOnly Property SupplierText As String
    Public ReadOnly Property SupplierCodes As List(Of String)
    Public ReadOnly Property SupplierNames As List(Of String)
    Public ReadOnly Property SupplierNamesLower As List(Of String)

    <Browsable(False)>
    Public ReadOnly Property Price As Decimal
    Public Property Visible As Boolean

    ''' <summary>
    ''' The constructor does not assign this, so it stays Nothing until a caller sets it.
    ''' </summary>
    <Browsable(False)>
    Public Property Row As clsDbProduct.clsDrProduct

    Public Sub New(drProduct As clsDbProduct.clsDrProduct, Optional lstSuppliers As List(Of clsDbSupplier.clsDrSupplier) = Nothing)
        Plu = drProduct.fldProductCode
        Barcode = CStr(drProduct.fldProductEANBarcode)
        Description = drProduct.fldProductDescription
        WeightBased = drProduct.fldProductWeightBase
        If (Not drProduct.IsfldProductShelfSizeNull) Then ShelfSize = drProduct.fldProductShelfSize
        ' Code and description are lowercased without a null check, so both columns must hold
        ' values.
        PluLower = Plu.ToLower
        DescriptionLower = Description.ToLower
        ' When the tax flag is set, the price is raised by 10% and rounded to two places in Double
        ' before becoming Decimal; e.g. 9.99 becomes 10.989, then 10.99.
        Price = Math.Round(If(drProduct.fldProductTax, Convert.ToDouble(drProduct.fldProductPrice) * 1.1, Convert.ToDouble(drProduct.fldProductPrice)), 2)
        If (Not drProduct.IsfldProductCategoryIDNull) Then CategoryID = drProduct.fldProductCategoryID
        If (Not drProduct.IsfldProductTypeIDNull) Then TypeID = drProduct.fldProductTypeID
        If (Not drProduct.IsfldProductLocationIDNull) Then LocationID = drProduct.fldProductLocationID
        If (Not drProduct.IsfldProductGradeNull) Then Grade = drProduct.fldProductGrade
        ' PackageLower is set only here, so it is Nothing whenever Package is.
        If (Not drProduct.IsfldProductPackageNull) Then
            Package = drProduct.fldProductPackage
            PackageLower = Package.ToLower
        End If
        If (Not drProduct.IsfldProductShelfSizeNull) Then
            ShelfSize = drProduct.fldProductShelfSize
        End If
        ' Supplier members are never Nothing: with no suppliers they become empty lists and an
        ' empty text. With suppliers A and B the text is "A, B".
        If (lstSuppliers IsNot Nothing AndAlso lstSuppliers.Count > 0) Then
            SupplierCodes = New List(Of String)(lstSuppliers.Select(Function(s) s.fldSupplierCode))
            SupplierNames = New List(Of String)(lstSuppliers.Select(Function(s) s.fldSupplierName))
            SupplierNamesLower = New List(Of String)(lstSuppliers.Select(Function(s) s.fldSupplierName.ToLower))
            SupplierText = String.Join(", ", SupplierNames)
        Else
            SupplierCodes = New List(Of String)
            SupplierNames = New List(Of String)
            SupplierNamesLower = New List(Of String)
            SupplierText = String.Empty
        End If
        ' Starts visible.
        Me.Visible = True
    End Sub

End Class
