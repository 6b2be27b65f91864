' Builds SqlParameter objects for the supplier-code, order, code and active-flag fields, both as
' exact values and as LIKE patterns, and defines a typed DataTable, its typed row and a row-change
' event argument for ProductSuppliers data. Rows are created only through the table, because
' NewRowFromBuilder makes every row a clsDrProductSuppliers that caches its owning table. Each row
' accessor reads through DataColumn fields held by the table, so InitClass (new table) or InitVars
' (clone or deserialized table) must have set them first. The table's row-change overrides
' re-raise each DataTable notification as a typed event.
Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient
Imports System.Runtime.Serialization


Partial Friend NotInheritable Class clsDbProductSuppliers


#Region "DAL Command Object"

#Region "Set Parameter Functions"


    ''' <summary>
    ''' Builds an exact-match parameter. Nothing becomes DBNull.Value so the command sends SQL NULL,
    ''' while an empty string is sent as an empty NVarChar value.
    ''' </summary>
    Friend Shared Function ParamfldSupplierCode(ByVal strfldSupplierCode As String) As SqlParameter
        Dim objParamInfo As SqlParameter = New SqlParameter

        'BEGIN parameter Field ---------------------------------- 
        objParamInfo.ParameterName = "@fldSupplierCode"
        objParamInfo.SqlDbType = SqlDbType.NVarChar
        If strfldSupplierCode Is Nothing Then
            objParamInfo.Value = DBNull.Value
        Else
            objParamInfo.Value = strfldSupplierCode
        End If

        'END parameter Field ---------------------------------- 
        Return objParamInfo
    End Function

    ''' <summary>
    ''' Pattern version of ParamfldSupplierCode. It reuses the same parameter name, so a command
    ''' carries either the exact or the pattern form of this field, not both.
    ''' </summary>
    Friend Shared Function LikeParamfldSupplierCode(ByVal strfldSupplierCode As String) As SqlParameter
        Dim objParamInfo As SqlParameter = New SqlParameter

        'BEGIN parameter Field ---------------------------------- 
        objParamInfo.ParameterName = "@fldSupplierCode"
        objParamInfo.SqlDbType = SqlDbType.NVarChar
        ' Wraps the value in % on both sides so the search matches the code anywhere in the
        ' column. A literal %, _ or [ is escaped as [%], [_] or [[] so it is not read as a
        ' wildcard, e.g. "50%" becomes "%50[%]%". Nothing is not turned into DBNull here, and
        ' Replace on Nothing throws NullReferenceException.
        objParamInfo.Value = "%" & EscapeLikeWildcards(strfldSupplierCode) & "%"
        'END parameter Field ---------------------------------- 
        Return objParamInfo
    End Function
    ''' <summary>
    ''' A Nullable without a value compares equal to Nothing here and is sent as DBNull. For
    ''' example, 3 is sent as Int 3, and an empty Nullable is sent as NULL.
    ''' </summary>
    Friend Shared Function ParamProductSuppliersOrder(ByVal intProductSuppliersOrder As Nullable(Of Integer)) As SqlParameter
        Dim objParamInfo As SqlParameter = New SqlParameter

        'BEGIN parameter Field ---------------------------------- 
        objParamInfo.ParameterName = "@ProductSuppliersOrder"
        objParamInfo.SqlDbType = SqlDbType.Int
        If intProductSuppliersOrder Is Nothing Then
            objParamInfo.Value = DBNull.Value
        Else
            objParamInfo.Value = intProductSuppliersOrder
        End If

        'END parameter Field ---------------------------------- 
        Return objParamInfo
    End Function
    Friend Shared Function ParamProductSuppliersCode(ByVal strProductSuppliersCode As String) As SqlParameter
        Dim objParamInfo As SqlParameter = New SqlParameter

        'BEGIN parameter Field ---------------------------------- 
        objParamInfo.ParameterName = "@ProductSuppliersCode"
        objParamInfo.SqlDbType = SqlDbType.NVarChar
        If strProductSuppliersCode Is Nothing Then
            objParamInfo.Value = DBNull.Value
        Else
            objParamInfo.Value = strProductSuppliersCode
        End If

        'END parameter Field ---------------------------------- 
        Return objParamInfo
    End Function

    Friend Shared Function LikeParamProductSuppliersCode(ByVal strProductSuppliersCode As String) As SqlParameter
        Dim objParamInfo As SqlParameter = New SqlParameter

        'BEGIN parameter Field ---------------------------------- 
        objParamInfo.ParameterName = "@ProductSuppliersCode"
        objParamInfo.SqlDbType = SqlDbType.NVarChar
        ' Built the same way as the supplier-code pattern, so a Nothing argument fails in the
        ' escaping call instead of producing a NULL parameter.
        objParamInfo.Value = "%" & EscapeLikeWildcards(strProductSuppliersCode) & "%"
        'END parameter Field ---------------------------------- 
        Return objParamInfo
    End Function
    ''' <summary>
    ''' Typed as Bit. True or False is sent as 1 or 0, and an empty Nullable is sent as NULL.
    ''' </summary>
    Friend Shared Function ParamProductSuppliersIsActive(ByVal blnProductSuppliersIsActive As Nullable(Of Boolean)) As SqlParameter
        Dim objParamInfo As SqlParameter = New SqlParameter

        'BEGIN parameter Field ---------------------------------- 
        objParamInfo.ParameterName = "@ProductSuppliersIsActive"
        objParamInfo.SqlDbType = SqlDbType.Bit
        If blnProductSuppliersIsActive Is Nothing Then
            objParamInfo.Value = DBNull.Value
        Else
            objParamInfo.Value = blnProductSuppliersIsActive
        End If

        'END parameter Field ---------------------------------- 
        Return objParamInfo
    End Function


#End Region

#End Region

    ''' <summary>
    ''' Typed table for ProductSuppliers rows. It keeps one DataColumn field per column, so row
    ''' accessors never look up a column by name.
    ''' </summary>
    Friend Class clsDtProductSuppliers : Inherits TypedTableBase(Of clsDrProductSuppliers)

        ''' <summary>
        ''' These column fields are set by InitClass for a new table and by InitVars after Clone or
        ''' deserialization. They stay Nothing if neither has run.
        ''' </summary>
        Private m_dcProductSuppliersID As DataColumn
        Private m_dcfldProductCode As DataColumn
        Private m_dcfldSupplierCode As DataColumn
        Private m_dcProductSuppliersOrder As DataColumn
        Private m_dcProductSuppliersCode As DataColumn
        Private m_dcProductSuppliersIsActive As DataColumn

        Public Event ProductSuppliersRowChanging As ProductSuppliersRowChangeEventHandler
        Public Event ProductSuppliersRowChanged As ProductSuppliersRowChangeEventHandler
        Public Event ProductSuppliersRowDeleting As ProductSuppliersRowChangeEventHandler
        Public Event ProductSuppliersRowDeleted As ProductSuppliersRowChangeEventHandler

        Public Delegate Sub ProductSuppliersRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtProductSuppliersRowChangeEventArgs)

        ''' <summary>
        ''' BeginInit and EndInit bracket the column setup, so the table finishes its initialization
        ''' only after all six columns exist.
        ''' </summary>
        Public Sub New()
            Me.TableName = "ProductSuppliers"
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies only the CaseSensitive, Locale and Namespace settings that differ from the source
        ''' table's DataSet, so settings the table shares with its DataSet keep following the
        ''' DataSet. It creates no columns and does not call InitVars, so the column fields are
        ''' still unset when it returns.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            Me.TableName = table.TableName
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If table.Locale.ToString() <> table.DataSet.Locale.ToString() Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The base constructor restores the schema and data from the serialized form. InitVars
        ''' then rebinds the column fields to the restored columns by name.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub


#Region "Class Property Declarations"

        Public ReadOnly Property ProductSuppliersIDColumn() As DataColumn
            Get
                Return m_dcProductSuppliersID
            End Get
        End Property

        Public ReadOnly Property fldProductCodeColumn() As DataColumn
            Get
                Return m_dcfldProductCode
            End Get
        End Property

        Public ReadOnly Property fldSupplierCodeColumn() As DataColumn
            Get
                Return m_dcfldSupplierCode
            End Get
        End Property

        Public ReadOnly Property ProductSuppliersOrderColumn() As DataColumn
            Get
                Return m_dcProductSuppliersOrder
            End Get
        End Property

        Public ReadOnly Property ProductSuppliersCodeColumn() As DataColumn
            Get
                Return m_dcProductSuppliersCode
            End Get
        End Property

        Public ReadOnly Property ProductSuppliersIsActiveColumn() As DataColumn
            Get
                Return m_dcProductSuppliersIsActive
            End Get
        End Property

        ''' <summary>
        ''' Rows.Count includes rows marked Deleted until changes are accepted, so this can exceed
        ''' the number of live rows.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The cast succeeds because NewRowFromBuilder creates every row of this table. An index
        ''' outside 0 to Count - 1 throws from the Rows collection.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrProductSuppliers
            Get
                Return CType(Me.Rows(index), clsDrProductSuppliers)
            End Get
        End Property

#End Region

        Public Sub AddProductSuppliersRow(ByVal row As clsDrProductSuppliers)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Fills the row through ItemArray, so the array order must match the column order added in
        ''' InitClass: ID, product code, supplier code, order, code, active flag. Order and active
        ''' flag are non-nullable parameters, so this overload always stores values in those
        ''' columns. The row is added at once, which raises the changing and changed events with the
        ''' Add action.
        ''' </summary>
        Public Function AddProductSuppliersRow(ByVal ProductSuppliersID As Guid, ByVal fldProductCode As String, ByVal fldSupplierCode As String, ByVal ProductSuppliersOrder As Integer, ByVal ProductSuppliersCode As String, ByVal ProductSuppliersIsActive As Boolean) As clsDrProductSuppliers
            Dim rowProductSuppliers As clsDrProductSuppliers = CType(Me.NewRow(), clsDrProductSuppliers)
            Dim columnValuesArray() As Object = New Object() {ProductSuppliersID, fldProductCode, fldSupplierCode, ProductSuppliersOrder, ProductSuppliersCode, ProductSuppliersIsActive}
            rowProductSuppliers.ItemArray = columnValuesArray
            Me.Rows.Add(rowProductSuppliers)
            Return rowProductSuppliers
        End Function

        ''' <summary>
        ''' The base Clone creates the new table through CreateInstance and copies the schema.
        ''' InitVars then points the clone's column fields at the clone's own columns instead of
        ''' leaving them unbound.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtProductSuppliers = CType(MyBase.Clone(), clsDtProductSuppliers)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Lets base operations such as Clone produce this typed table rather than a plain
        ''' DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtProductSuppliers()
        End Function

        ''' <summary>
        ''' Looks each column up by its field-name constant. A column missing from the schema leaves
        ''' its field Nothing, and the matching row accessor then fails.
        ''' </summary>
        Friend Sub InitVars()
            m_dcProductSuppliersID = Me.Columns(FieldNameProductSuppliersID)
            m_dcfldProductCode = Me.Columns(FieldNamefldProductCode)
            m_dcfldSupplierCode = Me.Columns(FieldNamefldSupplierCode)
            m_dcProductSuppliersOrder = Me.Columns(FieldNameProductSuppliersOrder)
            m_dcProductSuppliersCode = Me.Columns(FieldNameProductSuppliersCode)
            m_dcProductSuppliersIsActive = Me.Columns(FieldNameProductSuppliersIsActive)
        End Sub

        ''' <summary>
        ''' The ID column is the only one that rejects DBNull. Every other column allows null, which
        ''' is why the row class pairs those properties with Is...Null and Set...Null methods.
        ''' </summary>
        Private Sub InitClass()
            m_dcProductSuppliersID = New DataColumn(FieldNameProductSuppliersID, GetType(Guid), Nothing, MappingType.Element)
            m_dcProductSuppliersID.AllowDBNull = False
            Me.Columns.Add(m_dcProductSuppliersID)
            m_dcfldProductCode = New DataColumn(FieldNamefldProductCode, GetType(String), Nothing, MappingType.Element)
            m_dcfldProductCode.AllowDBNull = True
            Me.Columns.Add(m_dcfldProductCode)
            m_dcfldSupplierCode = New DataColumn(FieldNamefldSupplierCode, GetType(String), Nothing, MappingType.Element)
            m_dcfldSupplierCode.AllowDBNull = True
            Me.Columns.Add(m_dcfldSupplierCode)
            m_dcProductSuppliersOrder = New DataColumn(FieldNameProductSuppliersOrder, GetType(Integer), Nothing, MappingType.Element)
            m_dcProductSuppliersOrder.AllowDBNull = True
            Me.Columns.Add(m_dcProductSuppliersOrder)
            m_dcProductSuppliersCode = New DataColumn(FieldNameProductSuppliersCode, GetType(String), Nothing, MappingType.Element)
            m_dcProductSuppliersCode.AllowDBNull = True
            Me.Columns.Add(m_dcProductSuppliersCode)
            m_dcProductSuppliersIsActive = New DataColumn(FieldNameProductSuppliersIsActive, GetType(Boolean), Nothing, MappingType.Element)
            m_dcProductSuppliersIsActive.AllowDBNull = True
            Me.Columns.Add(m_dcProductSuppliersIsActive)
        End Sub

        Public Function NewProductSuppliersRow() As clsDrProductSuppliers
            Return CType(Me.NewRow(), clsDrProductSuppliers)
        End Function

        ''' <summary>
        ''' Overriding this makes NewRow return clsDrProductSuppliers, which the casts in Item,
        ''' NewProductSuppliersRow and the event overrides depend on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrProductSuppliers(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(clsDrProductSuppliers)
        End Function

        ''' <summary>
        ''' The base handler runs first, so ordinary RowChanged subscribers are notified before the
        ''' typed event. The check on the event's backing field skips building event arguments when
        ''' no typed handler is attached.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If ProductSuppliersRowChangedEvent IsNot Nothing Then
                RaiseEvent ProductSuppliersRowChanged(Me, New clsDtProductSuppliersRowChangeEventArgs(CType(e.Row, clsDrProductSuppliers), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before a change is committed, using the same ordering and handler check as
        ''' OnRowChanged.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If ProductSuppliersRowChangingEvent IsNot Nothing Then
                RaiseEvent ProductSuppliersRowChanging(Me, New clsDtProductSuppliersRowChangeEventArgs(CType(e.Row, clsDrProductSuppliers), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Fires after a row is marked deleted, passing the deleted row and its action to typed
        ''' subscribers.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If ProductSuppliersRowDeletedEvent IsNot Nothing Then
                RaiseEvent ProductSuppliersRowDeleted(Me, New clsDtProductSuppliersRowChangeEventArgs(CType(e.Row, clsDrProductSuppliers), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Fires before a row is marked deleted, after the base DataTable handlers have run.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If ProductSuppliersRowDeletingEvent IsNot Nothing Then
                RaiseEvent ProductSuppliersRowDeleting(Me, New clsDtProductSuppliersRowChangeEventArgs(CType(e.Row, clsDrProductSuppliers), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove detaches the row outright instead of leaving it in the Deleted state, so
        ''' there is no pending delete for an adapter to send to the database.
        ''' </summary>
        Public Sub RemoveProductSuppliersRow(ByVal row As clsDrProductSuppliers)
            Me.Rows.Remove(row)
        End Sub

    End Class

    ''' <summary>
    ''' Typed row. Each property reads or writes its column through the DataColumn fields cached on
    ''' the owning table.
    ''' </summary>
    Friend Class clsDrProductSuppliers : Inherits DataRow

        Private m_dtProductSuppliers As clsDtProductSuppliers

        ''' <summary>
        ''' Caches the owning table cast to the typed class. This works because only the table's
        ''' NewRowFromBuilder calls this constructor.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            m_dtProductSuppliers = CType(Me.Table, clsDtProductSuppliers)
        End Sub

        Public Property ProductSuppliersID() As Guid
            Get
                ' The ID column rejects DBNull, so this getter has no StrongTypingException
                ' wrapper like the other columns. The Nothing check covers only a Nothing value,
                ' not DBNull.
                Dim objValue As Object = Me(m_dtProductSuppliers.ProductSuppliersIDColumn)
                If objValue Is Nothing Then
                    Return Nothing
                End If
                Return CType(objValue, Guid)
            End Get
            Set(ByVal value As Guid)
                Me(m_dtProductSuppliers.ProductSuppliersIDColumn) = value
            End Set
        End Property

        Public Property fldProductCode() As String
            Get
                Try
                    ' A null column holds DBNull, and CType to String throws InvalidCastException
                    ' for it, which is rethrown as StrongTypingException. Callers should test
                    ' IsfldProductCodeNull first.
                    Return CType(Me(m_dtProductSuppliers.fldProductCodeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductCode' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(m_dtProductSuppliers.fldProductCodeColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Reports whether the column holds DBNull. This is the safe check before reading the
        ''' property, whose getter throws on null.
        ''' </summary>
        Public Function IsfldProductCodeNull() As Boolean
            Return Me.IsNull(m_dtProductSuppliers.fldProductCodeColumn)
        End Function

        ''' <summary>
        ''' Stores DBNull to clear the column. Assigning Nothing through the property is a separate
        ''' path from this explicit null setter.
        ''' </summary>
        Public Sub SetfldProductCodeNull()
            Me(m_dtProductSuppliers.fldProductCodeColumn) = Convert.DBNull
        End Sub

        Public Property fldSupplierCode() As String
            Get
                Try
                    ' Same DBNull-to-StrongTypingException conversion as fldProductCode. Check
                    ' IsfldSupplierCodeNull before reading.
                    Return CType(Me(m_dtProductSuppliers.fldSupplierCodeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldSupplierCode' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(m_dtProductSuppliers.fldSupplierCodeColumn) = value
            End Set
        End Property

        Public Function IsfldSupplierCodeNull() As Boolean
            Return Me.IsNull(m_dtProductSuppliers.fldSupplierCodeColumn)
        End Function

        Public Sub SetfldSupplierCodeNull()
            Me(m_dtProductSuppliers.fldSupplierCodeColumn) = Convert.DBNull
        End Sub

        Public Property ProductSuppliersOrder() As Integer
            Get
                Try
                    ' CInt cannot convert DBNull, so a null order surfaces as
                    ' StrongTypingException rather than 0. Check IsProductSuppliersOrderNull
                    ' before reading.
                    Return CInt(Me(m_dtProductSuppliers.ProductSuppliersOrderColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductSuppliersOrder' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(m_dtProductSuppliers.ProductSuppliersOrderColumn) = value
            End Set
        End Property

        Public Function IsProductSuppliersOrderNull() As Boolean
            Return Me.IsNull(m_dtProductSuppliers.ProductSuppliersOrderColumn)
        End Function

        Public Sub SetProductSuppliersOrderNull()
            Me(m_dtProductSuppliers.ProductSuppliersOrderColumn) = Convert.DBNull
        End Sub

        Public Property ProductSuppliersCode() As String
            Get
                Try
                    ' Same DBNull handling as the other string columns. Check
                    ' IsProductSuppliersCodeNull before reading.
                    Return CType(Me(m_dtProductSuppliers.ProductSuppliersCodeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductSuppliersCode' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(m_dtProductSuppliers.ProductSuppliersCodeColumn) = value
            End Set
        End Property

        Public Function IsProductSuppliersCodeNull() As Boolean
            Return Me.IsNull(m_dtProductSuppliers.ProductSuppliersCodeColumn)
        End Function

        Public Sub SetProductSuppliersCodeNull()
            Me(m_dtProductSuppliers.ProductSuppliersCodeColumn) = Convert.DBNull
        End Sub

        Public Property ProductSuppliersIsActive() As Boolean
            Get
                Try
                    ' CBool cannot convert DBNull, so a null flag throws StrongTypingException
                    ' instead of reading as False. Check IsProductSuppliersIsActiveNull before
                    ' reading.
                    Return CBool(Me(m_dtProductSuppliers.ProductSuppliersIsActiveColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductSuppliersIsActive' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(m_dtProductSuppliers.ProductSuppliersIsActiveColumn) = value
            End Set
        End Property

        Public Function IsProductSuppliersIsActiveNull() As Boolean
            Return Me.IsNull(m_dtProductSuppliers.ProductSuppliersIsActiveColumn)
        End Function

        Public Sub SetProductSuppliersIsActiveNull()
            Me(m_dtProductSuppliers.ProductSuppliersIsActiveColumn) = Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Carries the typed row and the DataRowAction from the base notification to the four typed
    ''' table events. Both values are fixed when the object is constructed.
    ''' </summary>
    Friend Class clsDtProductSuppliersRowChangeEventArgs : Inherits EventArgs

        Private eventRow As clsDrProductSuppliers
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrProductSuppliers, ByVal action As DataRowAction)
            eventRow = row
            eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrProductSuppliers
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

End Class
