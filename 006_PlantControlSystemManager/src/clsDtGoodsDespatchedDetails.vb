' Holds the typed DataTable for GoodsDespatchedDetails rows, nested in
' clsDbGoodsDespatchedDetails. The shared lookup methods in the data-access part of this class
' call Select on an instance and cast the result to clsDrGoodsDespatchedDetails rows.
' LookupDataTableFromTable builds its result with the parameterless constructor and then imports
' the matching rows into it. The base TypedTableBase(Of clsDrGoodsDespatchedDetails) lets callers
' enumerate the table as typed rows.
Partial Friend Class clsDbGoodsDespatchedDetails

#Region "GoodsDespatchedDetailsDataTable"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Represents the strongly named DataTable class.
    ''' </summary>
    ''' <history>
    ''' 	[Auto-generated template] 	2008-04-15	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Partial Friend Class clsDtGoodsDespatchedDetails
        Inherits System.Data.TypedTableBase(Of clsDrGoodsDespatchedDetails)
        ''' <summary>
        ''' These six fields back the read-only column properties below. They are Nothing until
        ''' something assigns them, so each property returns whatever the field holds at that
        ''' moment.
        ''' </summary>
        Private m_dcfldGoodsDespatchedID As DataColumn
        Private m_dcfldProductCode As DataColumn
        Private m_dcfldGoodsDespatchedType As DataColumn
        Private m_dcfldGoodsDespatchedQty As DataColumn
        Private m_dcfldGoodsDespatchedWeight As DataColumn
        Private m_dcfldGoodsDespatchedItemProcessed As DataColumn

#Region "Constructors"

        ''' <summary>
        ''' Sets TableName before building the schema. InitClass runs between BeginInit and EndInit,
        ''' so schema setup happens inside one initialisation bracket.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "GoodsDespatchedDetails"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from another table but no columns or rows. CaseSensitive,
        ''' Locale and Namespace are copied only when they differ from the source's DataSet. The
        ''' source table must belong to a DataSet, because table.DataSet is read without a check.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then Me.CaseSensitive = table.CaseSensitive
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then Me.Locale = table.Locale
            If (table.Namespace <> table.DataSet.Namespace) Then Me.Namespace = table.Namespace
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' After the base class restores the serialized state, InitVars runs. It is not wrapped in
        ''' BeginInit/EndInit.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

#End Region

#Region "Properties"

        Public ReadOnly Property fldGoodsDespatchedIDColumn() As DataColumn
            Get
                Return Me.m_dcfldGoodsDespatchedID
            End Get
        End Property

        Public ReadOnly Property fldProductCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldProductCode
            End Get
        End Property

        Public ReadOnly Property fldGoodsDespatchedTypeColumn() As DataColumn
            Get
                Return Me.m_dcfldGoodsDespatchedType
            End Get
        End Property

        Public ReadOnly Property fldGoodsDespatchedQtyColumn() As DataColumn
            Get
                Return Me.m_dcfldGoodsDespatchedQty
            End Get
        End Property

        Public ReadOnly Property fldGoodsDespatchedWeightColumn() As DataColumn
            Get
                Return Me.m_dcfldGoodsDespatchedWeight
            End Get
        End Property

        Public ReadOnly Property fldGoodsDespatchedItemProcessedColumn() As DataColumn
            Get
                Return Me.m_dcfldGoodsDespatchedItemProcessed
            End Get
        End Property

#End Region

#Region "Public Methods"

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' As the Default property, it lets callers write dt(0) to get a typed row. An index
        ''' outside 0 to Count - 1 throws from Rows.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrGoodsDespatchedDetails
            Get
                Return CType(Me.Rows(index), clsDrGoodsDespatchedDetails)
            End Get
        End Property

        Public Event GoodsDespatchedDetailsRowChanging As GoodsDespatchedDetailsRowChangeEventHandler
        Public Event GoodsDespatchedDetailsRowChanged As GoodsDespatchedDetailsRowChangeEventHandler
        Public Event GoodsDespatchedDetailsRowDeleting As GoodsDespatchedDetailsRowChangeEventHandler
        Public Event GoodsDespatchedDetailsRowDeleted As GoodsDespatchedDetailsRowChangeEventHandler

#End Region

    End Class

#End Region

End Class
