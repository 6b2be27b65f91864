' Holds photo records in memory: a typed table with ten columns, its row type, the arguments for
' its row events, and a DataSet that keeps the table under the name "Photos". The table creates
' its columns in InitClass and caches them in fields. InitVars looks those fields up again by
' column name after cloning or schema loading. Rows read and write values through their owning
' table's cached columns. Nullable columns get Is...Null and Set...Null helpers, and reading a
' null one through its property throws StrongTypingException. The DataSet rebuilds the typed table
' when it is deserialized or read from XML, and it re-reads its table field whenever a table or
' relation is removed.
Option Strict Off
Option Explicit On

Imports System.Runtime.Serialization
Imports System.Xml


Partial Friend NotInheritable Class clsRalbetoDbPhotos

    Partial Friend Class clsRalbetoDtPhotos
        Inherits TypedTableBase(Of clsRalbetoDrPhotos)

        ''' <summary>
        ''' Cached column references. Every row accessor indexes through them, so they must point at
        ''' columns of this same table instance. InitClass sets them when the columns are first
        ''' built, and InitVars sets them again after Clone or a schema load.
        ''' </summary>
        Private m_dcPhotoID As DataColumn
        Private m_dcVehicleID As DataColumn
        Private m_dcEmployeeID As DataColumn
        Private m_dcSource As DataColumn
        Private m_dcInvoiceNo As DataColumn
        Private m_dcTimeStamp As DataColumn
        Private m_dcImage As DataColumn
        Private m_dcDeliveryEventID As DataColumn
        Private m_dcReturnID As DataColumn
        Private m_dcCompanyName As DataColumn

        ''' <summary>
        ''' These typed events wrap the base row events. The On... overrides below raise them only
        ''' when a handler is attached.
        ''' </summary>
        Public Event PhotosRowChanged As PhotosRowChangeEventHandler
        Public Event PhotosRowDeleting As PhotosRowChangeEventHandler
        Public Event PhotosRowDeleted As PhotosRowChangeEventHandler

        Public Delegate Sub PhotosRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbPhotos.clsRalbetoDtPhotosRowChangeEventArgs)

        ''' <summary>
        ''' Adds a row that was already made by NewPhotosRow. The base collection rejects a row that
        ''' belongs to another table or has already been added.
        ''' </summary>
        Public Overloads Sub AddPhotosRow(ByVal row As clsRalbetoDrPhotos)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Values are placed by position, so this array must follow the column order used in
        ''' InitClass. For example, Image is the 7th value and lands in the 7th column added, the
        ''' Image column. The nullable columns take Integer or String here, so passing 0 for
        ''' ReturnID stores 0, not DBNull.
        ''' </summary>
        Public Overloads Function AddPhotosRow(ByVal PhotoID As Integer, ByVal VehicleID As Integer, ByVal EmployeeID As Integer, ByVal Source As Integer, ByVal InvoiceNo As String, ByVal TimeStamp As Date, ByVal Image As Byte(), ByVal DeliveryEventID As Integer, ByVal ReturnID As Integer, ByVal CompanyName As String) As clsRalbetoDrPhotos
            Dim rowPhotosRow As clsRalbetoDrPhotos = CType(Me.NewRow, clsRalbetoDrPhotos)
            Dim columnValuesArray() As Object = New Object() {PhotoID, VehicleID, EmployeeID, Source, InvoiceNo, TimeStamp, Image, DeliveryEventID, ReturnID, CompanyName}
            rowPhotosRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowPhotosRow)
            Return rowPhotosRow
        End Function

        ''' <summary>
        ''' The base Clone copies the schema into a new instance made by CreateInstance. The copy's
        ''' cached column fields are still empty at that point. InitVars binds them to the copied
        ''' columns; otherwise every row accessor on the clone would index with Nothing.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsRalbetoDtPhotos = CType(MyBase.Clone, clsRalbetoDtPhotos)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' The base class calls this when it clones or copies, so the new table is this typed class
        ''' and not a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsRalbetoDtPhotos()
        End Function

        ''' <summary>
        ''' Finds each column by name. If a name is missing, the collection indexer returns Nothing
        ''' instead of throwing, so the field stays Nothing and only later accessor calls fail.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcPhotoID = MyBase.Columns(FieldNamePhotoID)
            Me.m_dcVehicleID = MyBase.Columns(FieldNameVehicleID)
            Me.m_dcEmployeeID = MyBase.Columns(FieldNameEmployeeID)
            Me.m_dcSource = MyBase.Columns(FieldNameSource)
            Me.m_dcInvoiceNo = MyBase.Columns(FieldNameInvoiceNo)
            Me.m_dcTimeStamp = MyBase.Columns(FieldNameTimeStamp)
            Me.m_dcImage = MyBase.Columns(FieldNameImage)
            Me.m_dcDeliveryEventID = MyBase.Columns(FieldNameDeliveryEventID)
            Me.m_dcReturnID = MyBase.Columns(FieldNameReturnID)
            Me.m_dcCompanyName = MyBase.Columns(FieldNameCompanyName)
        End Sub

        ''' <summary>
        ''' Adds the columns in the fixed order that AddPhotosRow's value array depends on. Source,
        ''' DeliveryEventID, ReturnID and CompanyName allow DBNull, and these are exactly the
        ''' columns with null helpers on the row. The other six must have a value before a row can
        ''' be added.
        ''' </summary>
        Private Sub InitClass()
            ' MappingType.Element makes each column appear as a child element when the table is
            ' written to or read from XML.
            Me.m_dcPhotoID = New DataColumn(FieldNamePhotoID, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcPhotoID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcPhotoID)
            Me.m_dcVehicleID = New DataColumn(FieldNameVehicleID, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcVehicleID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcVehicleID)
            Me.m_dcEmployeeID = New DataColumn(FieldNameEmployeeID, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcEmployeeID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcEmployeeID)
            Me.m_dcSource = New DataColumn(FieldNameSource, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcSource.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcSource)
            Me.m_dcInvoiceNo = New DataColumn(FieldNameInvoiceNo, GetType(String), Nothing, MappingType.Element)
            Me.m_dcInvoiceNo.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcInvoiceNo)
            Me.m_dcTimeStamp = New DataColumn(FieldNameTimeStamp, GetType(Date), Nothing, MappingType.Element)
            Me.m_dcTimeStamp.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcTimeStamp)
            Me.m_dcImage = New DataColumn(FieldNameImage, GetType(Byte()), Nothing, MappingType.Element)
            Me.m_dcImage.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcImage)
            Me.m_dcDeliveryEventID = New DataColumn(FieldNameDeliveryEventID, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcDeliveryEventID.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcDeliveryEventID)
            Me.m_dcReturnID = New DataColumn(FieldNameReturnID, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcReturnID.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcReturnID)
            Me.m_dcCompanyName = New DataColumn(FieldNameCompanyName, GetType(String), Nothing, MappingType.Element)
            Me.m_dcCompanyName.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyName)
        End Sub

        ''' <summary>
        ''' Returns a detached row with all columns empty. It joins the table only after
        ''' AddPhotosRow(row).
        ''' </summary>
        Public Function NewPhotosRow() As clsRalbetoDrPhotos
            Return CType(Me.NewRow, clsRalbetoDrPhotos)
        End Function

        ''' <summary>
        ''' Every row this table creates is a clsRalbetoDrPhotos. The casts in NewPhotosRow,
        ''' AddPhotosRow and the event overrides rely on this.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsRalbetoDrPhotos(builder)
        End Function

        ''' <summary>
        ''' The base table uses this type when it allocates arrays of rows.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsRalbetoDrPhotos)
        End Function

        ''' <summary>
        ''' The base is called first, so handlers on the plain RowChanged event run before the typed
        ''' event. e.Action tells whether the row was added, changed, committed, and so on.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.PhotosRowChangedEvent) Is Nothing) Then
                RaiseEvent PhotosRowChanged(Me, New clsRalbetoDtPhotosRowChangeEventArgs(CType(e.Row, clsRalbetoDrPhotos), e.Action))
            End If
        End Sub


        ''' <summary>
        ''' Same pattern as OnRowChanged, but runs before the change is applied to the row.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.PhotosRowChangingEvent) Is Nothing) Then
                RaiseEvent PhotosRowChanging(Me, New clsRalbetoDtPhotosRowChangeEventArgs(CType(e.Row, clsRalbetoDrPhotos), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' By the time handlers see this event the row is already deleted, so reading its current
        ''' values through the properties throws. Values should be read in PhotosRowDeleting
        ''' instead.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.PhotosRowDeletedEvent) Is Nothing) Then
                RaiseEvent PhotosRowDeleted(Me, New clsRalbetoDtPhotosRowChangeEventArgs(CType(e.Row, clsRalbetoDrPhotos), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Runs before deletion, while the row's values can still be read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.PhotosRowDeletingEvent) Is Nothing) Then
                RaiseEvent PhotosRowDeleting(Me, New clsRalbetoDtPhotosRowChangeEventArgs(CType(e.Row, clsRalbetoDrPhotos), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the table at once instead of leaving it in Deleted
        ''' state. A later pass over pending changes will therefore not see this removal.
        ''' </summary>
        Public Sub RemovePhotosRow(ByVal row As clsRalbetoDrPhotos)
            Me.Rows.Remove(row)
        End Sub

    End Class

    ''' <summary>
    ''' A typed row. Each property casts the untyped column value to the column's .NET type through
    ''' the owning table's cached columns.
    ''' </summary>
    Friend Class clsRalbetoDrPhotos
        Inherits DataRow

        Private m_dtPhotos As clsRalbetoDtPhotos

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The table is cast once and cached. All accessors index by its column fields, so the
            ' row must belong to a clsRalbetoDtPhotos.
            Me.m_dtPhotos = CType(Me.Table, clsRalbetoDtPhotos)
        End Sub

        ''' <summary>
        ''' The non-nullable columns use a plain CType. On a fresh row from NewPhotosRow the value
        ''' is still DBNull until it is set, so reading it throws InvalidCastException.
        ''' </summary>
        Public Property PhotoID() As Integer
            Get
                Return CType(Me(Me.m_dtPhotos.PhotoIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtPhotos.PhotoIDColumn) = value
            End Set
        End Property

        Public Property VehicleID() As Integer
            Get
                Return CType(Me(Me.m_dtPhotos.VehicleIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtPhotos.VehicleIDColumn) = value
            End Set
        End Property

        Public Property EmployeeID() As Integer
            Get
                Return CType(Me(Me.m_dtPhotos.EmployeeIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtPhotos.EmployeeIDColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Casting DBNull to Integer throws InvalidCastException, and the Try turns that into
        ''' StrongTypingException. Callers should check IsSourceNull before reading.
        ''' </summary>
        Public Property Source() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtPhotos.SourceColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'Source' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.m_dtPhotos.SourceColumn) = Value
            End Set
        End Property

        Public Function IsSourceNull() As Boolean
            Return Me.IsNull(Me.m_dtPhotos.SourceColumn)
        End Function

        ''' <summary>
        ''' Stores DBNull. This is accepted because InitClass sets AllowDBNull to True for this
        ''' column.
        ''' </summary>
        Public Sub SetSourceNull()
            Me(Me.m_dtPhotos.SourceColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' InvoiceNo may not be null, so once the row is in the table this cast only fails if the
        ''' value was never set.
        ''' </summary>
        Public Property InvoiceNo() As String
            Get
                Return CType(Me(Me.m_dtPhotos.InvoiceNoColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtPhotos.InvoiceNoColumn) = value
            End Set
        End Property

        Public Property TimeStamp() As Date
            Get
                Return CType(Me(Me.m_dtPhotos.TimeStampColumn), Date)
            End Get
            Set(ByVal value As Date)
                Me(Me.m_dtPhotos.TimeStampColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' The Image column does not allow DBNull, so a byte array must be assigned before the row
        ''' is added.
        ''' </summary>
        Public Property Image() As Byte()
            Get
                Return CType(Me(Me.m_dtPhotos.ImageColumn), Byte())
            End Get
            Set(ByVal value() As Byte)
                Me(Me.m_dtPhotos.ImageColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Nullable like Source. Check IsDeliveryEventIDNull first, or reading a null value throws
        ''' StrongTypingException.
        ''' </summary>
        Public Property DeliveryEventID() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtPhotos.DeliveryEventIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'DeliveryEventID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtPhotos.DeliveryEventIDColumn) = value
            End Set
        End Property

        Public Function IsDeliveryEventIDNull() As Boolean
            Return Me.IsNull(Me.m_dtPhotos.DeliveryEventIDColumn)
        End Function

        ''' <summary>
        ''' Assigning DBNull is the only way to clear this column, because the Integer property
        ''' cannot hold a null.
        ''' </summary>
        Public Sub SetDeliveryEventIDNull()
            Me(Me.m_dtPhotos.DeliveryEventIDColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same nullable pattern as DeliveryEventID; check IsReturnIDNull before reading.
        ''' </summary>
        Public Property ReturnID() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtPhotos.ReturnIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ReturnID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtPhotos.ReturnIDColumn) = value
            End Set
        End Property

        Public Function IsReturnIDNull() As Boolean
            Return Me.IsNull(Me.m_dtPhotos.ReturnIDColumn)
        End Function

        Public Sub SetReturnIDNull()
            Me(Me.m_dtPhotos.ReturnIDColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' In Visual Basic, casting DBNull to String also throws InvalidCastException, so a null
        ''' CompanyName ends in StrongTypingException here.
        ''' </summary>
        Public Property CompanyName() As String
            Get
                Try
                    Return CType(Me(Me.m_dtPhotos.CompanyNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyName' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtPhotos.CompanyNameColumn) = value
            End Set
        End Property


        Public Function IsCompanyNameNull() As Boolean
            Return Me.IsNull(Me.m_dtPhotos.CompanyNameColumn)
        End Function

        ''' <summary>
        ''' Clearing through this method leaves DBNull. This differs from assigning an empty string,
        ''' which IsCompanyNameNull reports as not null.
        ''' </summary>
        Public Sub SetCompanyNameNull()
            Me(Me.m_dtPhotos.CompanyNameColumn) = System.Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Carries the typed row and its action. Both are fixed when the event is raised, and the
    ''' object exposes them read-only.
    ''' </summary>
    Friend Class clsRalbetoDtPhotosRowChangeEventArgs
        Inherits System.EventArgs

        Private eventRow As clsRalbetoDrPhotos
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrPhotos, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrPhotos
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


''' <summary>
''' A DataSet that holds one typed Photos table. It keeps its typed table field in step with Tables
''' through InitVars.
''' </summary>
Friend Class clsRalbetoDsPhotos
    Inherits DataSet

    ''' <summary>
    ''' Cached typed table. It is Nothing when no table named "Photos" exists.
    ''' </summary>
    Private dtPhotos As clsRalbetoDbPhotos.clsRalbetoDtPhotos
    ''' <summary>
    ''' Backing field for the overridden SchemaSerializationMode. It starts as IncludeSchema, and
    ''' Clone copies it.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

    ''' <summary>
    ''' BeginInit and EndInit wrap the schema setup. The handlers are attached only after InitClass
    ''' adds the table, so that first Add never reaches SchemaChanged.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    ''' <summary>
    ''' Passing False tells the base not to build a schema here; this constructor rebuilds it
    ''' itself.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context, False)
        ' In binary form the base has already restored the tables, so only the dtPhotos field is
        ' re-read. InitVars(False) leaves the table's own column fields as they are.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The schema text was stored under the name "XmlSchema" when the object was serialized.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        ' The schema is read into a plain DataSet first. The "Photos" table is then rebuilt as the
        ' typed table, so its rows are clsRalbetoDrPhotos. Merge adds any other tables or relations
        ' from the schema.
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("Photos")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbPhotos.clsRalbetoDtPhotos(ds.Tables("Photos")))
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
            ' When the schema is excluded, the stored schema is read straight into this DataSet,
            ' with no typed rebuild.
            Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Loads the row data. This comes after the schema so that the columns already exist.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    ''' <summary>
    ''' Can return Nothing if a load or a removal left no "Photos" table.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Photos() As clsRalbetoDbPhotos.clsRalbetoDtPhotos
        Get
            Return Me.dtPhotos
        End Get
    End Property

    ''' <summary>
    ''' Stores the mode in the field instead of the base property. Clone copies it across
    ''' explicitly.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Shadows only to hide the collection from designer serialization; it still returns the base
    ''' collection.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    ''' <summary>
    ''' Builds the same default schema as the public constructor, through InitClass, whenever the
    ''' base class asks a derived instance to set itself up.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    ''' <summary>
    ''' The base Clone copies the schema into a new instance of this class. InitVars then binds
    ''' dtPhotos and that table's column fields to the copies, and the mode is copied separately
    ''' because it lives in a private field.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        Dim cln As clsRalbetoDsPhotos = CType(MyBase.Clone, clsRalbetoDsPhotos)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    ''' <summary>
    ''' Returning False keeps the designer from serializing the Tables collection, whose contents
    ''' InitClass already builds.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Reads the DataSet from XML. If the XML carries a schema, Reset clears the current tables
    ''' first, and the "Photos" table is rebuilt as the typed table as in the deserialization
    ''' constructor. Any other data is then merged in.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("Photos")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbPhotos.clsRalbetoDtPhotos(ds.Tables("Photos")))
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
            ' Without a schema, the XML is read into the existing typed table, and InitVars then
            ' refreshes the cached fields.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Writes this DataSet's schema to memory and parses it back as an XmlSchema object.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' The stream must be rewound to the start; otherwise the reader would begin at the end and
        ' find no schema.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Full rebind: the table field and the table's own column fields.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' If no "Photos" table exists, the indexer gives Nothing. If a plain DataTable has that
        ' name, this cast throws InvalidCastException.
        Me.dtPhotos = CType(MyBase.Tables("Photos"), clsRalbetoDbPhotos.clsRalbetoDtPhotos)
        If (initTable = True) Then
            If (Not (Me.dtPhotos) Is Nothing) Then
                Me.dtPhotos.InitVars()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Default schema used by the public constructor and by InitializeDerivedDataSet.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "Photos"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/Photos.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtPhotos = New clsRalbetoDbPhotos.clsRalbetoDtPhotos()
        MyBase.Tables.Add(Me.dtPhotos)
    End Sub

    ''' <summary>
    ''' Returning False keeps the designer from writing the Photos property out separately.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializePhotos() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Only removals matter here. For example, after the "Photos" table is removed, InitVars sets
    ''' dtPhotos to Nothing, so the Photos property stops returning the old table.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returns a complex type made of one xs:any in this DataSet's namespace. It also makes sure
    ''' the set xs holds the DataSet's schema. A new instance is created only to obtain that
    ''' namespace and schema.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsRalbetoDsPhotos = New clsRalbetoDsPhotos()
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Schemas are compared only when the set already holds one for this target namespace;
        ' otherwise the schema is added directly.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Equal length is a quick first filter. For example, schemas of 1200 and 1201
                    ' bytes are never compared byte by byte.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Advances until the first differing byte or the end of s1. Both streams
                        ' have the same length, so s2 cannot run out first.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' Reaching the end means every byte matched. The set already holds an
                        ' identical schema, so it is not added again.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' No identical schema was found, so this one is added to the set.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' This delegate has the same signature as the table's PhotosRowChangeEventHandler, but it is a
    ''' separate type, so a value of one cannot be assigned to the other.
    ''' </summary>
    Public Delegate Sub PhotosRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbPhotos.clsRalbetoDtPhotosRowChangeEventArgs)

End Class
