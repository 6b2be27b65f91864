' Defines a typed DataSet with one supplier table, a typed table class that keeps fifteen columns
' in fields, and a typed row class whose properties read and write those columns. The DataSet
' creates its table in InitClass and keeps its dtSupplier field pointed at whichever table named
' Supplier is in Tables. It re-binds that field through InitVars after cloning, deserializing,
' reading XML and removing a table. The table class creates its rows through NewRowFromBuilder, so
' the rows it hands out are clsDrSupplier. It raises its own typed row events after the base
' DataTable events, wrapping each row in an event-args object.
Imports System.Runtime.Serialization

Friend Class clsDsSupplier
    Inherits DataSet

    ''' <summary>
    ''' Cached reference to the typed supplier table inside Tables; InitClass sets it, InitVars
    ''' re-reads it, and it is Nothing when no table named Supplier is present.
    ''' </summary>
    Private dtSupplier as clsDbSupplier.clsDtSupplier
    ''' <summary>
    ''' Starts at IncludeSchema, so serialized output carries the schema needed to rebuild the typed
    ''' table; Clone copies this value across.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
    
    ''' <summary>
    ''' Builds the empty dataset. Schema setup runs between BeginInit and EndInit so the DataSet
    ''' defers its initialization work until all members are in place, and the removal handler is
    ''' attached only after InitClass has added the table.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        ' Tables and Relations share one handler; it reacts only to removals, which is when the
        ' cached table field can go stale.
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    ''' <summary>
    ''' Deserialization constructor; it restores the schema in one of three ways depending on how
    ''' the data was serialized, then attaches the removal handler as the default constructor does.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' The False argument tells the base constructor not to build the schema itself; the
        ' branches below do that according to the serialization format.
        MyBase.New(info, context, false)
        ' Binary form: the base constructor has already restored the tables, so only the cached
        ' field is re-read, and passing False skips refreshing the table's own column fields.
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' XML form: the schema travels as a string stored under the key XmlSchema.
        Dim strSchema As String = CStr(info.GetValue("XmlSchema", GetType(String)))
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' The schema is loaded into a plain DataSet first so the Supplier table can be rebuilt
            ' as the typed class; the merge with MissingSchemaAction.Add then brings over any
            ' other tables or columns the schema defines.
            Dim ds As DataSet = New DataSet()
            ' Setting XmlResolver to Nothing keeps the reader from fetching external resources
            ' that the schema text refers to.
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)) With {.XmlResolver = Nothing})
            If (Not (ds.Tables("Supplier")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbSupplier.clsDtSupplier(ds.Tables("Supplier")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
            ' InitVars() passes True, so the typed table's column fields are also refreshed from
            ' the merged columns.
            Me.InitVars
        Else
            ' ExcludeSchema: the schema is read straight into this instance, with no typed table
            ' wrapping.
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)) With {.XmlResolver = Nothing})
        End If
        ' Row data is loaded only now, once the schema it must fit is in place.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    ''' <summary>
    ''' Hidden from the property grid; returns the cached field, so its value follows InitVars
    ''' rather than looking the table up on each call.
    ''' </summary>
    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Supplier() As clsDbSupplier.clsDtSupplier
        Get
            Return Me.dtSupplier
        End Get
    End Property
    
    ''' <summary>
    ''' Overrides the base property with a plain backing field, so the base DataSet reads this
    ''' class's value through the override.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    ''' <summary>
    ''' Shadowed only to hide Tables and Relations from designer serialization; both return the same
    ''' collections as the base.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    ''' <summary>
    ''' Repeats the default constructor's schema setup but does not attach the removal handler.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    ''' <summary>
    ''' MyBase.Clone copies the schema into a new clsDsSupplier, whose cached field must then be
    ''' pointed at its own table rather than this one's; the serialization mode is copied separately
    ''' because it lives in this class's field.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As DataSet
        Dim cln As clsDsSupplier = CType(MyBase.Clone,clsDsSupplier)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    ''' <summary>
    ''' Returning False keeps designers from persisting the table and relation collections; the
    ''' typed schema recreates them.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    ''' <summary>
    ''' Reads this dataset from XML, following the same two branches as the deserialization
    ''' constructor: with an included schema it resets, rebuilds the typed table in a scratch
    ''' DataSet and merges; otherwise it reads directly into this instance.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset clears the existing tables first, so the typed table added below does not
            ' collide with an old one of the same name.
            Me.Reset
            Dim ds As DataSet = New DataSet()
            ' Unlike the constructor, ReadXml here takes both schema and rows from the reader, so
            ' the merge carries the data as well.
            ds.ReadXml(reader)
            If (Not (ds.Tables("Supplier")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbSupplier.clsDtSupplier(ds.Tables("Supplier")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    ''' <summary>
    ''' Round-trips the schema through memory: it is written as XSD text, the stream is rewound, and
    ''' the text is parsed back into an XmlSchema object.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        ' Without rewinding, the reader would start at the end of the written schema and read
        ' nothing.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    ''' <summary>
    ''' Re-binds the cached table by name. CType gives Nothing when no Supplier table exists and
    ''' throws when a table of that name is not a clsDtSupplier; with initTable True the table's
    ''' column fields are refreshed too.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.dtSupplier = CType(MyBase.Tables("Supplier"),clsDbSupplier.clsDtSupplier)
        If (initTable = true) Then
            If (Not (Me.dtSupplier) Is Nothing) Then
                Me.dtSupplier.InitVars
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' Sets fixed dataset-level schema properties, then creates the typed table. With
    ''' EnforceConstraints True, the columns' non-null rules are checked as rows change.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "Supplier"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/Supplier.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtSupplier = New clsDbSupplier.clsDtSupplier()
        MyBase.Tables.Add(Me.dtSupplier)
    End Sub
    
    ''' <summary>
    ''' Keeps designers from persisting the contents of the Supplier property.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Function ShouldSerializeSupplier() As Boolean
        Return false
    End Function
    
    ''' <summary>
    ''' Only removals matter: after a table or relation is taken out, InitVars re-reads the cached
    ''' field, so removing the Supplier table leaves dtSupplier as Nothing instead of pointing at a
    ''' detached table.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    ''' <summary>
    ''' Returns a complex type made of a wildcard element in this dataset's namespace, and adds the
    ''' dataset's own schema to xs unless an equal one is already there.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsSupplier = New clsDsSupplier()
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' When xs already holds schemas for the same target namespace, each one is written to s2
        ' and compared with the serialized dataset schema in s1, so the same schema is not added
        ' twice.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current,System.Xml.Schema.XmlSchema)
                    ' SetLength(0) empties s2 before each candidate is written, so a longer
                    ' earlier schema leaves no trailing bytes.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Lengths are checked first, and only same-length pairs are compared byte by
                    ' byte. For two 300-byte schemas, the loop advances both streams together
                    ' until s1 has been read to its end or a pair of bytes differs.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0
                        
                        Do While ((s1.Position <> s1.Length)  _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
                            
                            
                        Loop
                        ' Reaching the end of s1 is taken as a match, and the wildcard type is
                        ' returned without adding the schema.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If
                    
                Loop
            Finally
                If (Not (s1) Is Nothing) Then
                    s1.Close
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close
                End If
            End Try
        End If
        ' No candidate matched, or none existed for this namespace, so the dataset schema is added
        ' before returning.
        xs.Add(dsSchema)
        Return type
    End Function
    
    ''' <summary>
    ''' Has the same signature as the delegate nested in clsDtSupplier, which is the one that
    ''' table's events are declared with.
    ''' </summary>
    Public Delegate Sub SupplierRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbSupplier.clsDtSupplierRowChangeEventArgs)
    
End Class

Partial Friend NotInheritable Class clsDbSupplier

    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Friend Class clsDtSupplier
        Inherits TypedTableBase(Of clsDbSupplier.clsDrSupplier)
        
        ''' <summary>
        ''' One cached DataColumn per field, so row properties avoid name lookups; InitVars or
        ''' InitClass sets all fifteen.
        ''' </summary>
        Private m_dcfldSupplierCode As DataColumn
        
        Private m_dcfldSupplierName As DataColumn
        
        Private m_dcfldSupplierAddress As DataColumn
        
        Private m_dcfldSupplierCity As DataColumn
        
        Private m_dcfldSupplierPostCode As DataColumn
        
        Private m_dcfldSupplierTel As DataColumn
        
        Private m_dcfldSupplierFax As DataColumn
        
        Private m_dcfldSupplierEmail As DataColumn
        
        Private m_dcfldSupplierWeb As DataColumn
        
        Private m_dcfldSupplierABN As DataColumn
        
        Private m_dcfldSupplierContact1 As DataColumn
        
        Private m_dcfldSupplierContact2 As DataColumn
        
        Private m_dcfldSupplierActive As DataColumn
        
        Private m_dcfldSupplierState As DataColumn
        
        Private m_dcfldSupplierTerms As DataColumn
        
        ''' <summary>
        ''' Re-reads every column field by name from Columns; the dataset calls this through
        ''' InitVars(True) after cloning, merging or XML reads create new DataColumn objects. A name
        ''' not present leaves Nothing in that field.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcfldSupplierCode = MyBase.Columns(clsDbSupplier.FieldNamefldSupplierCode)
            Me.m_dcfldSupplierName = MyBase.Columns(clsDbSupplier.FieldNamefldSupplierName)
            Me.m_dcfldSupplierAddress = MyBase.Columns(clsDbSupplier.FieldNamefldSupplierAddress)
            Me.m_dcfldSupplierCity = MyBase.Columns(clsDbSupplier.FieldNamefldSupplierCity)
            Me.m_dcfldSupplierPostCode = MyBase.Columns(clsDbSupplier.FieldNamefldSupplierPostCode)
            Me.m_dcfldSupplierTel = MyBase.Columns(clsDbSupplier.FieldNamefldSupplierTel)
            Me.m_dcfldSupplierFax = MyBase.Columns(clsDbSupplier.FieldNamefldSupplierFax)
            Me.m_dcfldSupplierEmail = MyBase.Columns(clsDbSupplier.FieldNamefldSupplierEmail)
            Me.m_dcfldSupplierWeb = MyBase.Columns(clsDbSupplier.FieldNamefldSupplierWeb)
            Me.m_dcfldSupplierABN = MyBase.Columns(clsDbSupplier.FieldNamefldSupplierABN)
            Me.m_dcfldSupplierContact1 = MyBase.Columns(clsDbSupplier.FieldNamefldSupplierContact1)
            Me.m_dcfldSupplierContact2 = MyBase.Columns(clsDbSupplier.FieldNamefldSupplierContact2)
            Me.m_dcfldSupplierActive = MyBase.Columns(clsDbSupplier.FieldNamefldSupplierActive)
            Me.m_dcfldSupplierState = MyBase.Columns(clsDbSupplier.FieldNamefldSupplierState)
            Me.m_dcfldSupplierTerms = MyBase.Columns(clsDbSupplier.FieldNamefldSupplierTerms)
        End Sub
        
        ''' <summary>
        ''' Builds the fifteen columns in order, which fixes their ordinals. Fourteen are required
        ''' (AllowDBNull False) and all are String except the Boolean active flag; fldSupplierTerms
        ''' is the only nullable column.
        ''' </summary>
        Private Sub InitClass()
            ' Passing Nothing as the expression makes a plain stored column, and
            ' MappingType.Element writes its value as a child element in XML.
            Me.m_dcfldSupplierCode = New DataColumn(clsDbSupplier.FieldNamefldSupplierCode, GetType(String), nothing, System.Data.MappingType.Element)
            Me.m_dcfldSupplierCode.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcfldSupplierCode)
            Me.m_dcfldSupplierName = New DataColumn(clsDbSupplier.FieldNamefldSupplierName, GetType(String), nothing, System.Data.MappingType.Element)
            Me.m_dcfldSupplierName.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcfldSupplierName)
            Me.m_dcfldSupplierAddress = New DataColumn(clsDbSupplier.FieldNamefldSupplierAddress, GetType(String), nothing, System.Data.MappingType.Element)
            Me.m_dcfldSupplierAddress.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcfldSupplierAddress)
            Me.m_dcfldSupplierCity = New DataColumn(clsDbSupplier.FieldNamefldSupplierCity, GetType(String), nothing, System.Data.MappingType.Element)
            Me.m_dcfldSupplierCity.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcfldSupplierCity)
            Me.m_dcfldSupplierPostCode = New DataColumn(clsDbSupplier.FieldNamefldSupplierPostCode, GetType(String), nothing, System.Data.MappingType.Element)
            Me.m_dcfldSupplierPostCode.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcfldSupplierPostCode)
            Me.m_dcfldSupplierTel = New DataColumn(clsDbSupplier.FieldNamefldSupplierTel, GetType(String), nothing, System.Data.MappingType.Element)
            Me.m_dcfldSupplierTel.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcfldSupplierTel)
            Me.m_dcfldSupplierFax = New DataColumn(clsDbSupplier.FieldNamefldSupplierFax, GetType(String), nothing, System.Data.MappingType.Element)
            Me.m_dcfldSupplierFax.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcfldSupplierFax)
            Me.m_dcfldSupplierEmail = New DataColumn(clsDbSupplier.FieldNamefldSupplierEmail, GetType(String), nothing, System.Data.MappingType.Element)
            Me.m_dcfldSupplierEmail.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcfldSupplierEmail)
            Me.m_dcfldSupplierWeb = New DataColumn(clsDbSupplier.FieldNamefldSupplierWeb, GetType(String), nothing, System.Data.MappingType.Element)
            Me.m_dcfldSupplierWeb.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcfldSupplierWeb)
            Me.m_dcfldSupplierABN = New DataColumn(clsDbSupplier.FieldNamefldSupplierABN, GetType(String), nothing, System.Data.MappingType.Element)
            Me.m_dcfldSupplierABN.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcfldSupplierABN)
            Me.m_dcfldSupplierContact1 = New DataColumn(clsDbSupplier.FieldNamefldSupplierContact1, GetType(String), nothing, System.Data.MappingType.Element)
            Me.m_dcfldSupplierContact1.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcfldSupplierContact1)
            Me.m_dcfldSupplierContact2 = New DataColumn(clsDbSupplier.FieldNamefldSupplierContact2, GetType(String), nothing, System.Data.MappingType.Element)
            Me.m_dcfldSupplierContact2.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcfldSupplierContact2)
            Me.m_dcfldSupplierActive = New DataColumn(clsDbSupplier.FieldNamefldSupplierActive, GetType(Boolean), nothing, System.Data.MappingType.Element)
            Me.m_dcfldSupplierActive.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcfldSupplierActive)
            Me.m_dcfldSupplierState = New DataColumn(clsDbSupplier.FieldNamefldSupplierState, GetType(String), nothing, System.Data.MappingType.Element)
            Me.m_dcfldSupplierState.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcfldSupplierState)
            Me.m_dcfldSupplierTerms = New DataColumn(clsDbSupplier.FieldNamefldSupplierTerms, GetType(String), nothing, System.Data.MappingType.Element)
            ' The only column that accepts DBNull, which is why the row class has null helpers for
            ' it alone.
            Me.m_dcfldSupplierTerms.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcfldSupplierTerms)
        End Sub
        
        ''' <summary>
        ''' NewRow goes through NewRowFromBuilder below, so the cast succeeds; the row stays
        ''' detached until it is added to Rows.
        ''' </summary>
        Public Function NewSupplierRow() As clsDrSupplier
            Return CType(Me.NewRow,clsDrSupplier)
        End Function
        
        ''' <summary>
        ''' Makes each row this table creates a clsDrSupplier, which the typed events and
        ''' NewSupplierRow rely on when casting.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrSupplier(builder)
        End Function
        
        ''' <summary>
        ''' Tells the base class which row type this table holds.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrSupplier)
        End Function
        
        ''' <summary>
        ''' Base handlers run first, then the typed event. Checking the SupplierRowChangedEvent
        ''' backing field skips building the args object when nothing is subscribed.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.SupplierRowChangedEvent) Is Nothing) Then
                RaiseEvent SupplierRowChanged(Me, New clsDtSupplierRowChangeEventArgs(CType(e.Row,clsDrSupplier), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Runs before the change is committed, so an exception thrown by a handler stops the
        ''' change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.SupplierRowChangingEvent) Is Nothing) Then
                RaiseEvent SupplierRowChanging(Me, New clsDtSupplierRowChangeEventArgs(CType(e.Row,clsDrSupplier), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Deleting runs before the row is marked deleted and Deleted runs after; both pass the row
        ''' together with its action.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.SupplierRowDeletedEvent) Is Nothing) Then
                RaiseEvent SupplierRowDeleted(Me, New clsDtSupplierRowChangeEventArgs(CType(e.Row,clsDrSupplier), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.SupplierRowDeletingEvent) Is Nothing) Then
                RaiseEvent SupplierRowDeleting(Me, New clsDtSupplierRowChangeEventArgs(CType(e.Row,clsDrSupplier), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Rows.Remove takes the row out of the collection entirely, unlike Delete, which leaves it
        ''' marked as deleted until changes are accepted.
        ''' </summary>
        Public Sub RemoveSupplierRow(ByVal row As clsDrSupplier)
            Me.Rows.Remove(row)
        End Sub
        
        ''' <summary>
        ''' Typed counterparts of the DataTable row events, carrying the row already cast to
        ''' clsDrSupplier.
        ''' </summary>
        Public Event SupplierRowChanging As SupplierRowChangeEventHandler
        
        Public Event SupplierRowChanged As SupplierRowChangeEventHandler
        
        Public Event SupplierRowDeleting As SupplierRowChangeEventHandler
        
        Public Event SupplierRowDeleted As SupplierRowChangeEventHandler
        
        Public Delegate Sub SupplierRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbSupplier.clsDtSupplierRowChangeEventArgs)
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Friend Class clsDrSupplier
        Inherits DataRow
        
        ''' <summary>
        ''' The owning typed table, cached once so each property reaches its column without
        ''' re-casting Table.
        ''' </summary>
        Private m_dtSupplier As clsDtSupplier
        
        ''' <summary>
        ''' Called from clsDtSupplier.NewRowFromBuilder, where the builder belongs to a
        ''' clsDtSupplier, so the cast holds there.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtSupplier = CType(Me.Table,clsDtSupplier)
        End Sub
        
        ''' <summary>
        ''' Each getter reads the stored value and casts it. A fresh row that has not been filled
        ''' holds DBNull, so the String cast throws InvalidCastException. Setters assign through the
        ''' row indexer, which raises the table's change events.
        ''' </summary>
        Public Property fldSupplierCode() As String
            Get
                Return CType(Me(Me.m_dtSupplier.fldSupplierCodeColumn),String)
            End Get
            Set
                Me(Me.m_dtSupplier.fldSupplierCodeColumn) = value
            End Set
        End Property
        
        Public Property fldSupplierName() As String
            Get
                Return CType(Me(Me.m_dtSupplier.fldSupplierNameColumn),String)
            End Get
            Set
                Me(Me.m_dtSupplier.fldSupplierNameColumn) = value
            End Set
        End Property
        
        Public Property fldSupplierAddress() As String
            Get
                Return CType(Me(Me.m_dtSupplier.fldSupplierAddressColumn),String)
            End Get
            Set
                Me(Me.m_dtSupplier.fldSupplierAddressColumn) = value
            End Set
        End Property
        
        Public Property fldSupplierCity() As String
            Get
                Return CType(Me(Me.m_dtSupplier.fldSupplierCityColumn),String)
            End Get
            Set
                Me(Me.m_dtSupplier.fldSupplierCityColumn) = value
            End Set
        End Property
        
        Public Property fldSupplierPostCode() As String
            Get
                Return CType(Me(Me.m_dtSupplier.fldSupplierPostCodeColumn),String)
            End Get
            Set
                Me(Me.m_dtSupplier.fldSupplierPostCodeColumn) = value
            End Set
        End Property
        
        Public Property fldSupplierTel() As String
            Get
                Return CType(Me(Me.m_dtSupplier.fldSupplierTelColumn),String)
            End Get
            Set
                Me(Me.m_dtSupplier.fldSupplierTelColumn) = value
            End Set
        End Property
        
        Public Property fldSupplierFax() As String
            Get
                Return CType(Me(Me.m_dtSupplier.fldSupplierFaxColumn),String)
            End Get
            Set
                Me(Me.m_dtSupplier.fldSupplierFaxColumn) = value
            End Set
        End Property
        
        Public Property fldSupplierEmail() As String
            Get
                Return CType(Me(Me.m_dtSupplier.fldSupplierEmailColumn),String)
            End Get
            Set
                Me(Me.m_dtSupplier.fldSupplierEmailColumn) = value
            End Set
        End Property
        
        Public Property fldSupplierWeb() As String
            Get
                Return CType(Me(Me.m_dtSupplier.fldSupplierWebColumn),String)
            End Get
            Set
                Me(Me.m_dtSupplier.fldSupplierWebColumn) = value
            End Set
        End Property
        
        Public Property fldSupplierABN() As String
            Get
                Return CType(Me(Me.m_dtSupplier.fldSupplierABNColumn),String)
            End Get
            Set
                Me(Me.m_dtSupplier.fldSupplierABNColumn) = value
            End Set
        End Property
        
        Public Property fldSupplierContact1() As String
            Get
                Return CType(Me(Me.m_dtSupplier.fldSupplierContact1Column),String)
            End Get
            Set
                Me(Me.m_dtSupplier.fldSupplierContact1Column) = value
            End Set
        End Property
        
        Public Property fldSupplierContact2() As String
            Get
                Return CType(Me(Me.m_dtSupplier.fldSupplierContact2Column),String)
            End Get
            Set
                Me(Me.m_dtSupplier.fldSupplierContact2Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean column; as with the others, reading it before a value is set fails on the DBNull
        ''' cast.
        ''' </summary>
        Public Property fldSupplierActive() As Boolean
            Get
                Return CType(Me(Me.m_dtSupplier.fldSupplierActiveColumn),Boolean)
            End Get
            Set
                Me(Me.m_dtSupplier.fldSupplierActiveColumn) = value
            End Set
        End Property
        
        Public Property fldSupplierState() As String
            Get
                Return CType(Me(Me.m_dtSupplier.fldSupplierStateColumn),String)
            End Get
            Set
                Me(Me.m_dtSupplier.fldSupplierStateColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The nullable column: its getter turns the InvalidCastException from a DBNull value into
        ''' a StrongTypingException, so callers should test IsfldSupplierTermsNull first.
        ''' </summary>
        Public Property fldSupplierTerms() As String
            Get
                Try 
                    Return CType(Me(Me.m_dtSupplier.fldSupplierTermsColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldSupplierTerms' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtSupplier.fldSupplierTermsColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' True when the stored value is DBNull, which the getter above would reject.
        ''' </summary>
        Public Function IsfldSupplierTermsNull() As Boolean
            Return Me.IsNull(Me.m_dtSupplier.fldSupplierTermsColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull; after this, the getter throws until a string is assigned again.
        ''' </summary>
        Public Sub SetfldSupplierTermsNull()
            Me(Me.m_dtSupplier.fldSupplierTermsColumn) = System.Convert.DBNull
        End Sub
        
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDtSupplierRowChangeEventArgs
        Inherits EventArgs
        
        ''' <summary>
        ''' With eventAction below, this holds the affected row and action passed to all four typed
        ''' row events; both are set once in the constructor and exposed read-only.
        ''' </summary>
        Private eventRow As clsDrSupplier
        
        Private eventAction As DataRowAction
        
        Public Sub New(ByVal row As clsDrSupplier, ByVal action As DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As clsDrSupplier
            Get
                Return Me.eventRow
            End Get
        End Property
        
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
        
    End Class
    
End Class
