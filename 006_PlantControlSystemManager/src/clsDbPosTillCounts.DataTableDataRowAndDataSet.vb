' Defines an in-memory typed table of till counts, its row and event-args types, and a DataSet
' that hosts one table named "PosTillCounts". The table has six non-null columns: till count id,
' sales shift id, denomination id, count, unit value and total value. Rows are created through the
' base NewRow machinery, which calls NewRowFromBuilder, so each row is a clsDrPosTillCounts that
' keeps its owning table and reads columns through it. The table re-raises the base row events as
' typed events. The dataset caches its table in a field that InitVars must refresh after
' construction, cloning, XML or binary deserialization and any table removal.
Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.Schema

Partial Friend NotInheritable Class clsDbPosTillCounts



#Region "TypedDataTable's"
    '**************************************************************************
    '* Purpose: typed data table
    '**************************************************************************
    Partial Friend Class clsDtPosTillCounts
        Inherits TypedTableBase(Of clsDrPosTillCounts)

        ''' <summary>
        ''' These typed events are raised only from the OnRow* overrides below, each after the base
        ''' DataTable has raised its untyped counterpart.
        ''' </summary>
        Public Event PosTillCountsRowChanging As PosTillCountsRowChangeEventHandler
        Public Event PosTillCountsRowChanged As PosTillCountsRowChangeEventHandler
        Public Event PosTillCountsRowDeleting As PosTillCountsRowChangeEventHandler
        Public Event PosTillCountsRowDeleted As PosTillCountsRowChangeEventHandler

        ''' <summary>
        ''' The row must be a detached row created by this table; DataRowCollection.Add throws for a
        ''' row that belongs to another table or is already in one.
        ''' </summary>
        Public Overloads Sub AddPosTillCountsRow(ByVal row As clsDrPosTillCounts)
            Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Builds and adds a row in one call. ItemArray is filled by position, so the argument
        ''' order must match the order of the columns: TillCountID, fldSalesShiftID, DenominationID,
        ''' Count, Value, TotalValue. TotalValue is stored as given and is not derived, e.g. Count
        ''' 3, Value 2.50 and TotalValue 7.00 are kept unchanged.
        ''' </summary>
        Public Overloads Function AddPosTillCountsRow(ByVal TillCountID As Int32, ByVal fldSalesShiftID As Int64, ByVal DenominationID As Int32, ByVal Count As Int32, ByVal Value As Decimal, ByVal TotalValue As Decimal) As clsDrPosTillCounts
            Dim rowclsDrPosTillCounts As clsDrPosTillCounts = CType(NewRow, clsDrPosTillCounts)
            Dim columnValuesArray() As Object = New Object() {TillCountID, fldSalesShiftID, DenominationID, Count, Value, TotalValue}
            rowclsDrPosTillCounts.ItemArray = columnValuesArray
            Rows.Add(rowclsDrPosTillCounts)
            Return rowclsDrPosTillCounts
        End Function

        ''' <summary>
        ''' MyBase.Clone copies the schema into an instance from CreateInstance, but that instance's
        ''' cached column fields are still empty, so InitVars binds them by name before the clone is
        ''' returned.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtPosTillCounts = CType(MyBase.Clone, clsDtPosTillCounts)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' The base Clone uses this to get an instance of this typed class rather than a plain
        ''' DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtPosTillCounts()
        End Function

        ''' <summary>
        ''' Binds the cached column fields to existing columns by name; a name not found in Columns
        ''' leaves its field as Nothing, and the typed row property that uses it then fails.
        ''' </summary>
        Friend Sub InitVars()
            m_dcTillCountID = Columns(FieldNameTillCountID)
            m_dcfldSalesShiftID = Columns(FieldNamefldSalesShiftID)
            m_dcDenominationID = Columns(FieldNameDenominationID)
            m_dcCount = Columns(FieldNameCount)
            m_dcValue = Columns(FieldNameValue)
            m_dcTotalValue = Columns(FieldNameTotalValue)
        End Sub

        ''' <summary>
        ''' Builds the six columns from scratch, all with AllowDBNull = False and no default value.
        ''' A row with any column left unset is rejected on add while constraints are enforced.
        ''' </summary>
        Private Sub InitClass()
            m_dcTillCountID = New DataColumn(FieldNameTillCountID, GetType(Int32), Nothing, MappingType.Element)
            m_dcTillCountID.AllowDBNull = False
            Columns.Add(m_dcTillCountID)

            m_dcfldSalesShiftID = New DataColumn(FieldNamefldSalesShiftID, GetType(Int64), Nothing, MappingType.Element)
            m_dcfldSalesShiftID.AllowDBNull = False
            Columns.Add(m_dcfldSalesShiftID)

            m_dcDenominationID = New DataColumn(FieldNameDenominationID, GetType(Int32), Nothing, MappingType.Element)
            m_dcDenominationID.AllowDBNull = False
            Columns.Add(m_dcDenominationID)

            m_dcCount = New DataColumn(FieldNameCount, GetType(Int32), Nothing, MappingType.Element)
            m_dcCount.AllowDBNull = False
            Columns.Add(m_dcCount)

            m_dcValue = New DataColumn(FieldNameValue, GetType(Decimal), Nothing, MappingType.Element)
            m_dcValue.AllowDBNull = False
            Columns.Add(m_dcValue)

            m_dcTotalValue = New DataColumn(FieldNameTotalValue, GetType(Decimal), Nothing, MappingType.Element)
            m_dcTotalValue.AllowDBNull = False
            Columns.Add(m_dcTotalValue)
        End Sub


        ''' <summary>
        ''' NewRow goes through NewRowFromBuilder, so the cast holds. The row stays detached until
        ''' it is passed to AddPosTillCountsRow.
        ''' </summary>
        Public Function NewPosTillCountsRow() As clsDrPosTillCounts
            Return CType(NewRow, clsDrPosTillCounts)
        End Function

        ''' <summary>
        ''' The base class calls this whenever it creates a row, including while loading or merging
        ''' data, which is why the casts to clsDrPosTillCounts elsewhere hold.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrPosTillCounts(builder)
        End Function

        ''' <summary>
        ''' Tells the base class which row type to use when it builds row arrays, such as the
        ''' results of Select.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrPosTillCounts)
        End Function

        ''' <summary>
        ''' The base call raises the untyped RowChanged first. The typed event follows only when a
        ''' handler is attached.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' PosTillCountsRowChangedEvent is the backing field VB generates for the event, and it
            ' is Nothing while no handler is attached, so no event args are built in that case.
            If (Not (PosTillCountsRowChangedEvent) Is Nothing) Then
                RaiseEvent PosTillCountsRowChanged(Me, New clsDtPosTillCountsRowChangeEventArgs(CType(e.Row, clsDrPosTillCounts), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Same pattern as OnRowChanged but runs before the change is applied; an exception thrown
        ''' by a handler propagates from here before the change takes effect.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (PosTillCountsRowChangingEvent) Is Nothing) Then
                RaiseEvent PosTillCountsRowChanging(Me, New clsDtPosTillCountsRowChangeEventArgs(CType(e.Row, clsDrPosTillCounts), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' By now the row is deleted or detached, so reading its current values through the typed
        ''' properties throws.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (PosTillCountsRowDeletedEvent) Is Nothing) Then
                RaiseEvent PosTillCountsRowDeleted(Me, New clsDtPosTillCountsRowChangeEventArgs(CType(e.Row, clsDrPosTillCounts), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Runs before the delete takes effect, while the row's current values can still be read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (PosTillCountsRowDeletingEvent) Is Nothing) Then
                RaiseEvent PosTillCountsRowDeleting(Me, New clsDtPosTillCountsRowChangeEventArgs(CType(e.Row, clsDrPosTillCounts), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove deletes the row and accepts the change at once. The row ends up detached
        ''' rather than left in the Deleted state for a later database update.
        ''' </summary>
        Public Sub RemovePosTillCountsRow(ByVal row As clsDrPosTillCounts)
            Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' One delegate signature shared by all four typed row events.
        ''' </summary>
        Public Delegate Sub PosTillCountsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtPosTillCountsRowChangeEventArgs)


    End Class
#End Region
#Region "DataRow"


    '**************************************************************************
    '* Purpose: data row
    '**************************************************************************
    Friend Class clsDrPosTillCounts
        Inherits DataRow

        ''' <summary>
        ''' Set once in the constructor, so the properties reach their columns without a name lookup
        ''' on each access.
        ''' </summary>
        Private m_dtPosTillCounts As clsDtPosTillCounts

        ''' <summary>
        ''' Rows are built through the table's NewRowFromBuilder, so Me.Table is already a
        ''' clsDtPosTillCounts here.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            m_dtPosTillCounts = CType(Me.Table, clsDtPosTillCounts)
        End Sub

        ''' <summary>
        ''' Each typed property reads and writes the current version through a cached column. A new
        ''' row's columns hold DBNull until assigned, so reading one before it is set throws
        ''' InvalidCastException.
        ''' </summary>
        Public Property TillCountID() As Int32
            Get
                Return CType(Me(m_dtPosTillCounts.TillCountIDColumn), Int32)
            End Get
            Set(ByVal Value As Int32)
                Me(m_dtPosTillCounts.TillCountIDColumn) = Value
            End Set
        End Property

        Public Property fldSalesShiftID() As Int64
            Get
                Return CType(Me(m_dtPosTillCounts.fldSalesShiftIDColumn), Int64)
            End Get
            Set(ByVal Value As Int64)
                Me(m_dtPosTillCounts.fldSalesShiftIDColumn) = Value
            End Set
        End Property

        Public Property DenominationID() As Int32
            Get
                Return CType(Me(m_dtPosTillCounts.DenominationIDColumn), Int32)
            End Get
            Set(ByVal Value As Int32)
                Me(m_dtPosTillCounts.DenominationIDColumn) = Value
            End Set
        End Property

        Public Property Count() As Int32
            Get
                Return CType(Me(m_dtPosTillCounts.CountColumn), Int32)
            End Get
            Set(ByVal Value As Int32)
                Me(m_dtPosTillCounts.CountColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Inside the setter the parameter named Value hides the property, so the assignment stores
        ''' the incoming argument.
        ''' </summary>
        Public Property Value() As Decimal
            Get
                Return CType(Me(m_dtPosTillCounts.ValueColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(m_dtPosTillCounts.ValueColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Stored independently; nothing here keeps TotalValue equal to Count times Value.
        ''' </summary>
        Public Property TotalValue() As Decimal
            Get
                Return CType(Me(m_dtPosTillCounts.TotalValueColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(m_dtPosTillCounts.TotalValueColumn) = Value
            End Set
        End Property

    End Class
#End Region
#Region "RowChangeEvent"

    '**************************************************************************
    '* Purpose: row change event
    '**************************************************************************
    Friend Class clsDtPosTillCountsRowChangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Row and action are captured once in the constructor and exposed read-only.
        ''' </summary>
        Private eventRow As clsDrPosTillCounts
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrPosTillCounts, ByVal action As DataRowAction)
            MyBase.New()
            eventRow = row
            eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrPosTillCounts
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' The DataRowAction passed through from the base event, such as Add, Change or Delete.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
#End Region

End Class
#Region "DataSet"


'**************************************************************************
'* Purpose: dataset
'**************************************************************************
Friend Class clsDsPosTillCounts
    Inherits DataSet

    ''' <summary>
    ''' The cached typed table is not looked up on each access, so it must be refreshed whenever the
    ''' Tables collection changes.
    ''' </summary>
    Private dtPosTillCounts As clsDbPosTillCounts.clsDtPosTillCounts
    ''' <summary>
    ''' In IncludeSchema mode the serialized forms carry the schema, and the typed table is rebuilt
    ''' from that schema on deserialization.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()>
    Public Sub New()
        ' Builds the schema between BeginInit and EndInit, and only then hooks SchemaChanged on
        ' both collections, so adding the initial table does not pass through the handler.
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' The False argument leaves schema construction to this constructor. For binary data the
        ' base constructor has already rebuilt the tables, so only the table reference is
        ' re-cached, without rebinding the column fields.
        MyBase.New(info, context, False)
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' In the other formats the schema arrives as an XML string stored under the key
        ' "XmlSchema".
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' The schema is read into a scratch DataSet. Its PosTillCounts table is wrapped in the
        ' typed class, its dataset-level settings are copied, and Merge with
        ' MissingSchemaAction.Add brings in any other tables before InitVars binds the caches. In
        ' the other mode the schema is read straight into this instance.
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("PosTillCounts")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbPosTillCounts.clsDtPosTillCounts(ds.Tables("PosTillCounts")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Loads the serialized rows into the schema built above; the handlers are attached
        ' afterwards.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    ''' <summary>
    ''' Returns the cached table, which is Nothing if the loaded schema had no table named
    ''' PosTillCounts.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Public ReadOnly Property PosTillCounts() As clsDbPosTillCounts.clsDtPosTillCounts
        Get
            Return Me.dtPosTillCounts
        End Get
    End Property

    ''' <summary>
    ''' The mode is kept in its own field; Clone copies it explicitly to the new instance.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As Global.System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property Tables() As System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property Relations() As System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Public Overrides Function Clone() As DataSet
        ' The copy's table and column caches are rebound, and the schema mode field is copied
        ' across.
        Dim cln As clsDsPosTillCounts = CType(MyBase.Clone, clsDsPosTillCounts)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("PosTillCounts")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbPosTillCounts.clsDtPosTillCounts(ds.Tables("PosTillCounts")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Function GetSchemaSerializable() As XmlSchema
        ' Writes the schema to memory and parses it back as an XmlSchema. Position is reset to 0
        ' because the reader would otherwise start at the end and find nothing.
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.dtPosTillCounts = CType(MyBase.Tables("PosTillCounts"), clsDbPosTillCounts.clsDtPosTillCounts)
        If (initTable = True) Then
            If (Not (Me.dtPosTillCounts) Is Nothing) Then
                Me.dtPosTillCounts.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitClass()
        Me.DataSetName = "PosTillCounts"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/PosTillCounts.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtPosTillCounts = New clsDbPosTillCounts.clsDtPosTillCounts()
        MyBase.Tables.Add(Me.dtPosTillCounts)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Function ShouldSerializePosTillCounts() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As CollectionChangeEventArgs)
        If (e.Action = CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Public Shared Function GetTypedDataSetSchema(ByVal xs As XmlSchemaSet) As XmlSchemaComplexType
        Dim ds As clsDsPosTillCounts = New clsDsPosTillCounts()
        Dim type As XmlSchemaComplexType = New XmlSchemaComplexType()
        Dim sequence As XmlSchemaSequence = New XmlSchemaSequence()
        Dim any As XmlSchemaAny = New XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Byte comparison is only attempted when both serialized schemas have the same
                    ' length.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' The loop stops at the first unequal byte or at the end of s1. Reaching
                        ' the end with equal lengths means every byte matched.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' Closing the streams in Finally also releases them when the early Return inside
                ' the loop is taken.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        xs.Add(dsSchema)
        Return type
    End Function

    Public Delegate Sub PosTillCountsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbPosTillCounts.clsDtPosTillCountsRowChangeEventArgs)

End Class
#End Region
