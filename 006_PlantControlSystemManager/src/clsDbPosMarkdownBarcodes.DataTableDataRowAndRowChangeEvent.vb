' Defines a typed table of markdown barcode rows with four non-nullable columns (Int32 ID, String
' Barcode, Decimal Amount, Boolean Enabled). It also defines the typed row class that reads and
' writes those columns through the owning table's column objects, and an event-args class that
' carries a typed row with its DataRowAction. The table either builds its columns in InitClass or
' rebinds its cached column fields by name in InitVars. Because ADO.NET calls NewRowFromBuilder
' from NewRow, every row the table creates is a clsDrPosMarkdownBarcodes, which is what lets the
' many CType casts to that type hold. Row change and delete notifications first run the base
' DataTable handlers and are then re-raised as typed events.
Partial Friend NotInheritable Class clsDbPosMarkdownBarcodes
    Partial Friend Class clsDtPosMarkdownBarcodes
        Inherits TypedTableBase(Of clsDrPosMarkdownBarcodes)

        ''' <summary>
        ''' Signature shared by the typed row events, so handlers receive the typed row rather than
        ''' a plain DataRow.
        ''' </summary>
        Public Delegate Sub PosMarkdownBarcodesRowChangeEventHandler( _
            ByVal sender As Object, _
            ByVal e As clsDtPosMarkdownBarcodesRowChangeEventArgs)

        Public Event PosMarkdownBarcodesRowChanged As PosMarkdownBarcodesRowChangeEventHandler
        Public Event PosMarkdownBarcodesRowDeleting As PosMarkdownBarcodesRowChangeEventHandler
        Public Event PosMarkdownBarcodesRowDeleted As PosMarkdownBarcodesRowChangeEventHandler

        ''' <summary>
        ''' Adds a row the caller has already built, usually one from NewPosMarkdownBarcodesRow;
        ''' DataRowCollection.Add throws if the row already belongs to this or another table.
        ''' </summary>
        Public Overloads Sub AddPosMarkdownBarcodesRow( _
            ByVal row As clsDrPosMarkdownBarcodes)
            Me.Rows.Add(row)
        End Sub

        Public Overloads Function AddPosMarkdownBarcodesRow( _
            ByVal ID As Integer, _
            ByVal Barcode As String, _
            ByVal Amount As Decimal, _
            ByVal Enabled As Boolean) As clsDrPosMarkdownBarcodes

            Dim rowclsDrPosMarkdownBarcodes As clsDrPosMarkdownBarcodes = _
                     CType(Me.NewRow, clsDrPosMarkdownBarcodes)

            ' The slot order must match the order in which InitClass adds the columns (ID,
            ' Barcode, Amount, Enabled); if either side is reordered, a value such as the Barcode
            ' string lands in the Int32 ID column and the conversion fails.
            Dim rowArray(3) As Object
            rowArray(0) = ID
            rowArray(1) = Barcode
            rowArray(2) = Amount
            rowArray(3) = Enabled
            rowclsDrPosMarkdownBarcodes.ItemArray = rowArray
            ' Adding the row applies the column rules; since no column allows DBNull, a Nothing in
            ' the array leaves that column null and the row is rejected here instead of being
            ' stored.
            Me.Rows.Add(rowclsDrPosMarkdownBarcodes)
            Return rowclsDrPosMarkdownBarcodes
        End Function

        ''' <summary>
        ''' The base Clone creates the copy through CreateInstance and copies the schema, but the
        ''' copy's cached column fields start unset, so InitVars points them at the copy's own
        ''' columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtPosMarkdownBarcodes = CType(MyBase.Clone, clsDtPosMarkdownBarcodes)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Lets the base Clone and Copy create this typed table; without it the CType in Clone
        ''' would fail on a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtPosMarkdownBarcodes
        End Function

        ''' <summary>
        ''' Looks each column up by its name, so a column missing from a loaded schema leaves its
        ''' field as Nothing and the row properties using it would fail.
        ''' </summary>
        Friend Sub InitVars()
            m_dcID = MyBase.Columns(FieldNameID)
            m_dcBarcode = MyBase.Columns(FieldNameBarcode)
            m_dcAmount = MyBase.Columns(FieldNameAmount)
            m_dcEnabled = MyBase.Columns(FieldNameEnabled)
        End Sub

        ''' <summary>
        ''' Column creation order here fixes the ItemArray positions used by
        ''' AddPosMarkdownBarcodesRow.
        ''' </summary>
        Private Sub InitClass()
            m_dcID = New DataColumn(FieldNameID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcID.AllowDBNull = False
            MyBase.Columns.Add(m_dcID)
            m_dcBarcode = New DataColumn(FieldNameBarcode, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcBarcode.AllowDBNull = False
            MyBase.Columns.Add(m_dcBarcode)
            m_dcAmount = New DataColumn(FieldNameAmount, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcAmount.AllowDBNull = False
            MyBase.Columns.Add(m_dcAmount)
            m_dcEnabled = New DataColumn(FieldNameEnabled, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcEnabled.AllowDBNull = False
            MyBase.Columns.Add(m_dcEnabled)
        End Sub

        ''' <summary>
        ''' Returns a detached row with the table's schema; it is not part of the table until it is
        ''' passed to AddPosMarkdownBarcodesRow.
        ''' </summary>
        Public Function NewPosMarkdownBarcodesRow() As clsDrPosMarkdownBarcodes
            Return CType(Me.NewRow, clsDrPosMarkdownBarcodes)
        End Function

        ''' <summary>
        ''' Called by NewRow, so each row the table creates is the typed row class.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder( _
            ByVal builder As DataRowBuilder) As DataRow

            Return New clsDrPosMarkdownBarcodes(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrPosMarkdownBarcodes)
        End Function

        ''' <summary>
        ''' The base handler runs first, so ordinary RowChanged subscribers see the change before
        ''' the typed event does; the null check avoids building event args when no typed handler is
        ''' attached.
        ''' </summary>
        Protected Overrides Sub OnRowChanged( _
            ByVal e As DataRowChangeEventArgs)

            MyBase.OnRowChanged(e)
            If (Not (Me.PosMarkdownBarcodesRowChangedEvent) Is Nothing) Then
                RaiseEvent PosMarkdownBarcodesRowChanged(Me, New clsDtPosMarkdownBarcodesRowChangeEventArgs( _
                        CType(e.Row, clsDrPosMarkdownBarcodes), e.Action))
            End If

        End Sub

        Protected Overrides Sub OnRowChanging( _
            ByVal e As DataRowChangeEventArgs)

            MyBase.OnRowChanging(e)
            If (Not (Me.PosMarkdownBarcodesRowChangingEvent) Is Nothing) Then
                RaiseEvent PosMarkdownBarcodesRowChanging(Me, New clsDtPosMarkdownBarcodesRowChangeEventArgs( _
                        CType(e.Row, clsDrPosMarkdownBarcodes), e.Action))
            End If

        End Sub

        ''' <summary>
        ''' Runs after the row is marked deleted, so a handler that reads the row's typed properties
        ''' gets a DeletedRowInaccessibleException because the current version no longer exists.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted( _
            ByVal e As DataRowChangeEventArgs)

            MyBase.OnRowDeleted(e)
            If (Not (Me.PosMarkdownBarcodesRowDeletedEvent) Is Nothing) Then
                RaiseEvent PosMarkdownBarcodesRowDeleted(Me, New clsDtPosMarkdownBarcodesRowChangeEventArgs( _
                        CType(e.Row, clsDrPosMarkdownBarcodes), e.Action))
            End If

        End Sub

        ''' <summary>
        ''' Runs before the deletion takes effect, so handlers can still read the row's values.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting( _
            ByVal e As DataRowChangeEventArgs)

            MyBase.OnRowDeleting(e)
            If (Not (Me.PosMarkdownBarcodesRowDeletingEvent) Is Nothing) Then
                RaiseEvent PosMarkdownBarcodesRowDeleting(Me, New clsDtPosMarkdownBarcodesRowChangeEventArgs( _
                        CType(e.Row, clsDrPosMarkdownBarcodes), e.Action))
            End If

        End Sub

        ''' <summary>
        ''' Rows.Remove deletes and then accepts the row, so no Deleted row is left behind for a
        ''' later update to act on.
        ''' </summary>
        Public Sub RemovePosMarkdownBarcodesRow(ByVal row As clsDrPosMarkdownBarcodes)
            Me.Rows.Remove(row)
        End Sub
    End Class

    Friend Class clsDrPosMarkdownBarcodes
        Inherits DataRow

        ''' <summary>
        ''' Owning table cached at construction; every property uses it to reach the column objects
        ''' instead of looking columns up by name.
        ''' </summary>
        Private m_dtPosMarkdownBarcodes As clsDtPosMarkdownBarcodes

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            m_dtPosMarkdownBarcodes = CType(Me.Table, clsDtPosMarkdownBarcodes)
        End Sub

        Public Property ID() As Integer
            Get
                ' On a new row whose ID was never set, the stored DBNull makes this cast throw
                ' InvalidCastException; the same holds for the other three getters.
                Return CType(Me(m_dtPosMarkdownBarcodes.IDColumn), Integer)
            End Get
            Set(Value As Integer)
                Me(m_dtPosMarkdownBarcodes.IDColumn) = Value
            End Set
        End Property

        Public Property Barcode() As String
            Get
                Return CType(Me(m_dtPosMarkdownBarcodes.BarcodeColumn), String)
            End Get
            Set(Value As String)
                Me(m_dtPosMarkdownBarcodes.BarcodeColumn) = Value
            End Set
        End Property

        Public Property Amount() As Decimal
            Get
                Return CType(Me(m_dtPosMarkdownBarcodes.AmountColumn), Decimal)
            End Get
            Set(Value As Decimal)
                Me(m_dtPosMarkdownBarcodes.AmountColumn) = Value
            End Set
        End Property

        Public Property Enabled() As Boolean
            Get
                Return CType(Me(m_dtPosMarkdownBarcodes.EnabledColumn), Boolean)
            End Get
            Set(Value As Boolean)
                Me(m_dtPosMarkdownBarcodes.EnabledColumn) = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Passed to the typed row events; the row and action are fixed at construction and exposed
    ''' read-only.
    ''' </summary>
    Friend Class clsDtPosMarkdownBarcodesRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrPosMarkdownBarcodes
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrPosMarkdownBarcodes, ByVal action As DataRowAction)
            MyBase.New()
            eventRow = row
            eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrPosMarkdownBarcodes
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
