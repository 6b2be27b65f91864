' Defines the typed DataTable, nested in clsDbKnockingBox, that holds KnockingBox rows as
' clsDrKnockingBox objects; this is the table type the lookups filter and return. Its fourteen
' DataColumn fields are exposed through read-only properties, and its four change events share one
' handler type. The default constructor names the table and runs InitClass between BeginInit and
' EndInit. The copy constructor carries over only table-level settings, and the serialization
' constructor rebuilds the table from stored data before calling InitVars.
Partial Friend NotInheritable Class clsDbKnockingBox

    Partial Friend Class clsDtKnockingBox
        Inherits TypedTableBase(Of clsDrKnockingBox)

#Region "DtKnockingBox - Events"

        ''' <summary>
        ''' The four events follow a row through its change and delete stages, and all use the same
        ''' handler type.
        ''' </summary>
        Public Event KnockingBoxRowChanging As KnockingBoxRowChangeEventHandler
        Public Event KnockingBoxRowChanged As KnockingBoxRowChangeEventHandler
        Public Event KnockingBoxRowDeleting As KnockingBoxRowChangeEventHandler
        Public Event KnockingBoxRowDeleted As KnockingBoxRowChangeEventHandler

#End Region

#Region "DtKnockingBox - Columns"

        ''' <summary>
        ''' The properties below return these fields exactly as stored; a field is Nothing until
        ''' something assigns it.
        ''' </summary>
        Private m_dcfldKnockingBoxID As DataColumn
        Private m_dcfldKnockingBoxRFID As DataColumn
        Private m_dcfldKnockingBoxSex As DataColumn
        Private m_dcfldKnockingBoxDentition As DataColumn
        Private m_dcfldKnockingBoxEarTag As DataColumn
        Private m_dcfldKnockingBoxNotes As DataColumn
        Private m_dcfldKnockingBoxProcessed As DataColumn
        Private m_dcfldNLISException As DataColumn
        Private m_dcfldNLISTestingAction As DataColumn
        Private m_dcfldNLISTestingInstructions As DataColumn
        Private m_dcfldKnockingBoxDateTime As DataColumn
        Private m_dcfldKnockingBoxLiveWgt As DataColumn
        Private m_dcRFIDRightHook As DataColumn
        Private m_dcRFIDLeftHook As DataColumn

        Public ReadOnly Property fldKnockingBoxIDColumn() As DataColumn
            Get
                Return m_dcfldKnockingBoxID
            End Get
        End Property
        Public ReadOnly Property fldKnockingBoxRFIDColumn() As DataColumn
            Get
                Return m_dcfldKnockingBoxRFID
            End Get
        End Property
        Public ReadOnly Property fldKnockingBoxSexColumn() As DataColumn
            Get
                Return m_dcfldKnockingBoxSex
            End Get
        End Property
        Public ReadOnly Property fldKnockingBoxDentitionColumn() As DataColumn
            Get
                Return m_dcfldKnockingBoxDentition
            End Get
        End Property
        Public ReadOnly Property fldKnockingBoxEarTagColumn() As DataColumn
            Get
                Return m_dcfldKnockingBoxEarTag
            End Get
        End Property
        Public ReadOnly Property fldKnockingBoxNotesColumn() As DataColumn
            Get
                Return m_dcfldKnockingBoxNotes
            End Get
        End Property
        Public ReadOnly Property fldKnockingBoxProcessedColumn() As DataColumn
            Get
                Return m_dcfldKnockingBoxProcessed
            End Get
        End Property
        Public ReadOnly Property fldNLISExceptionColumn() As DataColumn
            Get
                Return m_dcfldNLISException
            End Get
        End Property
        Public ReadOnly Property fldNLISTestingActionColumn() As DataColumn
            Get
                Return m_dcfldNLISTestingAction
            End Get
        End Property
        Public ReadOnly Property fldNLISTestingInstructionsColumn() As DataColumn
            Get
                Return m_dcfldNLISTestingInstructions
            End Get
        End Property
        Public ReadOnly Property fldKnockingBoxDateTimeColumn() As DataColumn
            Get
                Return m_dcfldKnockingBoxDateTime
            End Get
        End Property
        Public ReadOnly Property fldKnockingBoxLiveWgtColumn() As DataColumn
            Get
                Return m_dcfldKnockingBoxLiveWgt
            End Get
        End Property
        Public ReadOnly Property RFIDRightHookColumn() As DataColumn
            Get
                Return m_dcRFIDRightHook
            End Get
        End Property
        Public ReadOnly Property RFIDLeftHookColumn() As DataColumn
            Get
                Return m_dcRFIDLeftHook
            End Get
        End Property

#End Region

#Region "DtKnockingBox - Constructors"

        Public Sub New()
            MyBase.New()

            ' This name matches the table that Delete targets.
            Me.TableName = "KnockingBox"
            ' BeginInit and EndInit bracket InitClass, so the DataTable defers its
            ' deferred-initialization work until the setup is complete.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings, not columns or rows. CaseSensitive, Locale and
        ''' Namespace are set only when they differ from the source's DataSet, so otherwise they
        ''' follow this table's own defaults. The source table must belong to a DataSet, because its
        ''' DataSet properties are read here.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()

            Me.TableName = table.TableName

            If table.CaseSensitive <> table.DataSet.CaseSensitive Then _
                Me.CaseSensitive = table.CaseSensitive

            If table.Locale.ToString <> table.DataSet.Locale.ToString Then _
                Me.Locale = table.Locale

            If table.Namespace <> table.DataSet.Namespace Then _
                Me.Namespace = table.Namespace

            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                          ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)

            ' InitVars runs after the base constructor has restored the table from the serialized
            ' data.
            Me.InitVars()
        End Sub

#End Region

#Region "DtKnockingBox - Properties"

        ''' <summary>
        ''' Rows also holds rows marked Deleted until changes are accepted, so they are included in
        ''' this count.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The index is zero-based and goes straight to Rows, so an index out of range raises the
        ''' collection's own exception.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrKnockingBox
            Get
                Return CType(Me.Rows(index), clsDrKnockingBox)
            End Get
        End Property

#End Region

    End Class

End Class
