' Defines clsDtDryGoodsTransaction, a typed in-memory table of clsDrDryGoodsTransaction rows named
' DryGoodsTransaction. It is nested in clsDbDryGoodsTransaction, whose Lookup methods filter it
' and copy its rows. Eight column fields are exposed through read-only properties, and rows are
' read by index as typed rows. The constructor used decides how the fields are prepared: the
' default constructor calls InitClass, the serialization constructor calls InitVars, and the
' constructor that copies settings from another table calls neither.
Partial Friend NotInheritable Class clsDbDryGoodsTransaction

#Region "clsDtDryGoodsTransaction"

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Partial Friend Class clsDtDryGoodsTransaction
        Inherits TypedTableBase(Of clsDrDryGoodsTransaction)

        ''' <summary>
        ''' The Column properties below return these fields directly, so each stays Nothing until
        ''' initialization assigns it.
        ''' </summary>
        Private m_dcfldDryGoodTransactionID As DataColumn
        Private m_dcfldDryGoodCode As DataColumn
        Private m_dcfldOperatorCode As DataColumn
        Private m_dcfldDryGoodTransactionDateTime As DataColumn
        Private m_dcfldDryGoodTransactionQty As DataColumn
        Private m_dcfldDryGoodTransactionWeight As DataColumn
        Private m_dcfldDryGoodTransactionInOut As DataColumn
        Private m_dcfldDryGoodsTransactionOrderNo As DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "DryGoodsTransaction"
            ' BeginInit and EndInit bracket InitClass, so the table finishes setting itself up
            ' only once InitClass has returned.
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            ' Copies table-level settings from an existing table. table.DataSet must not be
            ' Nothing, because each comparison below reads it.
            Me.TableName = table.TableName
            ' CaseSensitive, Locale and Namespace are copied only when the source table differs
            ' from its DataSet, so otherwise this table keeps its own value.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then Me.CaseSensitive = table.CaseSensitive
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then Me.Locale = table.Locale
            If (table.Namespace <> table.DataSet.Namespace) Then Me.Namespace = table.Namespace
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            ' Used during deserialization: the base constructor rebuilds the table from info, and
            ' then InitVars runs.
            MyBase.New(info, context)
            InitVars()
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public ReadOnly Property fldDryGoodTransactionIDColumn() As DataColumn
            Get
                Return m_dcfldDryGoodTransactionID
            End Get
        End Property

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public ReadOnly Property fldDryGoodCodeColumn() As DataColumn
            Get
                Return m_dcfldDryGoodCode
            End Get
        End Property

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public ReadOnly Property fldOperatorCodeColumn() As DataColumn
            Get
                Return m_dcfldOperatorCode
            End Get
        End Property

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public ReadOnly Property fldDryGoodTransactionDateTimeColumn() As DataColumn
            Get
                Return m_dcfldDryGoodTransactionDateTime
            End Get
        End Property

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public ReadOnly Property fldDryGoodTransactionQtyColumn() As DataColumn
            Get
                Return m_dcfldDryGoodTransactionQty
            End Get
        End Property

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public ReadOnly Property fldDryGoodTransactionWeightColumn() As DataColumn
            Get
                Return m_dcfldDryGoodTransactionWeight
            End Get
        End Property

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public ReadOnly Property fldDryGoodTransactionInOutColumn() As DataColumn
            Get
                Return m_dcfldDryGoodTransactionInOut
            End Get
        End Property

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public ReadOnly Property fldDryGoodsTransactionOrderNoColumn() As DataColumn
            Get
                Return m_dcfldDryGoodsTransactionOrderNo
            End Get
        End Property

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public Event DryGoodsTransactionRowChanging As DryGoodsTransactionRowChangeEventHandler

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public Event DryGoodsTransactionRowChanged As DryGoodsTransactionRowChangeEventHandler

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public Event DryGoodsTransactionRowDeleting As DryGoodsTransactionRowChangeEventHandler

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public ReadOnly Property Count() As Integer
            Get
                ' Rows.Count includes rows marked deleted whose changes have not yet been
                ' accepted.
                Return Me.Rows.Count
            End Get
        End Property

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrDryGoodsTransaction
            Get
                ' Casts the row at the given index to the typed row. An index outside 0 to Count -
                ' 1 throws from the Rows indexer.
                Return CType(Me.Rows(index), clsDrDryGoodsTransaction)
            End Get
        End Property

    End Class

#End Region


End Class
