' Defines a typed ADO.NET table, row class and dataset for product categories. The table's
' InitClass builds nine columns: three required ones (ID as Long, description, active flag) and
' six that allow DBNull. Because NewRowFromBuilder always returns clsDrProductCategory, every row
' the table makes is typed. Each row caches its table and reads and writes values through that
' table's column objects. The table re-raises its base row events as typed events carrying the
' typed row. The dataset holds one table looked up by the name "ProductCategory", and it refreshes
' its typed reference through InitVars after deserialization, cloning, XML reads and table
' removal.
#Region "System Imports"
Imports System
Imports System.Data
Imports System.ComponentModel
Imports Microsoft.VisualBasic
#End Region

#Region "DataAccess"
#Region "clsDbProductCategory"
Partial Friend NotInheritable Class clsDbProductCategory

#Region "clsDtProductCategory"
  Partial Friend Class clsDtProductCategory
    Inherits TypedTableBase(Of clsDrProductCategory)

    ''' <summary>
    ''' Adds the columns in a fixed order, which sets their ordinal positions in Columns. Each
    ''' DataColumn is also kept in a field, so the typed row properties can index by column object
    ''' rather than by name.
    ''' </summary>
    Private Sub InitClass()
      ' Required column: a row still holding DBNull here is rejected when it is added to the
      ' table.
      Me.m_dcfldProductCategoryID = New DataColumn(FieldNamefldProductCategoryID, GetType(Long), Nothing, System.Data.MappingType.Element)
      Me.m_dcfldProductCategoryID.AllowDBNull = False
      Me.Columns.Add(Me.m_dcfldProductCategoryID)
      Me.m_dcfldProductCategoryDescription = New DataColumn(FieldNamefldProductCategoryDescription, GetType(String), Nothing, System.Data.MappingType.Element)
      Me.m_dcfldProductCategoryDescription.AllowDBNull = False
      Me.Columns.Add(Me.m_dcfldProductCategoryDescription)
      Me.m_dcfldProductCategoryActive = New DataColumn(FieldNamefldProductCategoryActive, GetType(Boolean), Nothing, System.Data.MappingType.Element)
      Me.m_dcfldProductCategoryActive.AllowDBNull = False
      Me.Columns.Add(Me.m_dcfldProductCategoryActive)

      ' The six columns from here on allow DBNull. Their typed getters throw StrongTypingException
      ' on DBNull, so callers should test the matching IsXxxNull method first.
      Me.m_dcProductCategoryForeColor = New DataColumn(FieldNameProductCategoryForeColor, GetType(String), Nothing, System.Data.MappingType.Element)
      Me.m_dcProductCategoryForeColor.AllowDBNull = True
      Me.Columns.Add(Me.m_dcProductCategoryForeColor)
      Me.m_dcProductCategoryBackColor = New DataColumn(FieldNameProductCategoryBackColor, GetType(String), Nothing, System.Data.MappingType.Element)
      Me.m_dcProductCategoryBackColor.AllowDBNull = True
      Me.Columns.Add(Me.m_dcProductCategoryBackColor)
      Me.m_dcProductCategorySortOrder = New DataColumn(FieldNameProductCategorySortOrder, GetType(Int32), Nothing, System.Data.MappingType.Element)
      Me.m_dcProductCategorySortOrder.AllowDBNull = True
      Me.Columns.Add(Me.m_dcProductCategorySortOrder)
      Me.m_dcProductCategoryDescription = New DataColumn(FieldNameProductCategoryDescription, GetType(String), Nothing, System.Data.MappingType.Element)
      Me.m_dcProductCategoryDescription.AllowDBNull = True
      Me.Columns.Add(Me.m_dcProductCategoryDescription)
      ' ProductID is stored as Decimal, unlike the Long category ID, and the row property uses the
      ' same type.
      Me.m_dcProductID = New DataColumn(FieldNameProductID, GetType(Decimal), Nothing, System.Data.MappingType.Element)
      Me.m_dcProductID.AllowDBNull = True
      Me.Columns.Add(Me.m_dcProductID)
      ' This nullable ProductCategoryActive column is separate from the required
      ' fldProductCategoryActive column, and nothing here keeps the two in step.
      Me.m_dcProductCategoryActive = New DataColumn(FieldNameProductCategoryActive, GetType(Boolean), Nothing, System.Data.MappingType.Element)
      Me.m_dcProductCategoryActive.AllowDBNull = True
      Me.Columns.Add(Me.m_dcProductCategoryActive)
    End Sub

    ''' <summary>
    ''' The row comes back detached. The cast holds because NewRow goes through NewRowFromBuilder,
    ''' and the row still has to be added to Rows.
    ''' </summary>
    Public Function NewProductCategoryRow() As clsDrProductCategory
      Return CType(Me.NewRow, clsDrProductCategory)
    End Function

    ''' <summary>
    ''' The base DataTable calls this for every row it creates, including rows from loads and
    ''' merges, so every row in the table is typed.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
      Return New clsDrProductCategory(builder)
    End Function

    ''' <summary>
    ''' Tells the base table which row type to use when it builds typed row arrays.
    ''' </summary>
    Protected Overrides Function GetRowType() As System.Type
      Return GetType(clsDrProductCategory)
    End Function

    ''' <summary>
    ''' The base handler runs first, so plain RowChanged subscribers see the change before the typed
    ''' event fires. The delegate is Nothing when no handler is attached, and checking it first
    ''' avoids building event args no one will read.
    ''' </summary>
    Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowChanged(e)
      If (Not (Me.ProductCategoryRowChangedEvent) Is Nothing) Then
        RaiseEvent ProductCategoryRowChanged(Me, New clsDtProductCategoryRowChangeEventArgs(CType(e.Row, clsDrProductCategory), e.Action))
      End If
    End Sub

    ''' <summary>
    ''' Fires before the change is applied, with the same row and action as the base event.
    ''' </summary>
    Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowChanging(e)
      If (Not (Me.ProductCategoryRowChangingEvent) Is Nothing) Then
        RaiseEvent ProductCategoryRowChanging(Me, New clsDtProductCategoryRowChangeEventArgs(CType(e.Row, clsDrProductCategory), e.Action))
      End If
    End Sub

    ''' <summary>
    ''' By this point the row is in the Deleted state, so its current values can't be read through
    ''' the typed properties, and handlers must ask for the original version.
    ''' </summary>
    Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleted(e)
      If (Not (Me.ProductCategoryRowDeletedEvent) Is Nothing) Then
        RaiseEvent ProductCategoryRowDeleted(Me, New clsDtProductCategoryRowChangeEventArgs(CType(e.Row, clsDrProductCategory), e.Action))
      End If
    End Sub

    ''' <summary>
    ''' Fires while the row is still readable, before it is marked Deleted.
    ''' </summary>
    Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleting(e)
      If (Not (Me.ProductCategoryRowDeletingEvent) Is Nothing) Then
        RaiseEvent ProductCategoryRowDeleting(Me, New clsDtProductCategoryRowChangeEventArgs(CType(e.Row, clsDrProductCategory), e.Action))
      End If
    End Sub

    ''' <summary>
    ''' Rows.Remove takes the row out of the table at once instead of marking it Deleted, so no
    ''' deletion is left for a later update. Calling Delete on the row is what records one.
    ''' </summary>
    Public Sub RemoveProductCategoryRow(ByVal row As clsDrProductCategory)
      Me.Rows.Remove(row)
    End Sub

    ''' <summary>
    ''' Signature shared by the four typed row events raised above.
    ''' </summary>
    Public Delegate Sub ProductCategoryRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtProductCategoryRowChangeEventArgs)

  End Class
#End Region

#Region "clsDrProductCategory"
  Friend Class clsDrProductCategory
    Inherits DataRow

    ''' <summary>
    ''' Set once in the constructor so the properties don't have to cast Me.Table on every access.
    ''' </summary>
    Private m_dtProductCategory As clsDtProductCategory

    Friend Sub New(ByVal rb As DataRowBuilder)
      MyBase.New(rb)
      ' The builder has already attached the row to its table. The cast holds because only this
      ' table's NewRowFromBuilder creates these rows.
      Me.m_dtProductCategory = CType(Me.Table, clsDtProductCategory)
    End Sub

#Region "Spalte fldProductCategoryID"

    Public Property fldProductCategoryID() As Long
      Get
        ' Required columns have no Try block, so reading one that still holds DBNull, for example
        ' on a fresh row, throws InvalidCastException directly rather than StrongTypingException.
        Return CType(Me(Me.m_dtProductCategory.fldProductCategoryIDColumn), Long)
      End Get
      Set(ByVal value As Long)
        Me(Me.m_dtProductCategory.fldProductCategoryIDColumn) = value
      End Set
    End Property

#End Region

#Region "Spalte fldProductCategoryDescription"

    Public Property fldProductCategoryDescription() As String
      Get
        Return CType(Me(Me.m_dtProductCategory.fldProductCategoryDescriptionColumn), String)
      End Get
      Set(ByVal value As String)
        Me(Me.m_dtProductCategory.fldProductCategoryDescriptionColumn) = value
      End Set
    End Property

#End Region

#Region "Spalte fldProductCategoryActive"

    Public Property fldProductCategoryActive() As Boolean
      Get
        Return CType(Me(Me.m_dtProductCategory.fldProductCategoryActiveColumn), Boolean)
      End Get
      Set(ByVal value As Boolean)
        Me(Me.m_dtProductCategory.fldProductCategoryActiveColumn) = value
      End Set
    End Property

#End Region

#Region "ProductCategoryForeColor"

    Public Property ProductCategoryForeColor() As String
      Get
        Try
          ' Casting DBNull to String throws InvalidCastException. It is rethrown as
          ' StrongTypingException with the column name in the message, and the original exception
          ' is kept as the inner exception.
          Return CType(Me(Me.m_dtProductCategory.ProductCategoryForeColorColumn), String)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'ProductCategoryForeColor' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As String)
        Me(Me.m_dtProductCategory.ProductCategoryForeColorColumn) = value
      End Set
    End Property

    ''' <summary>
    ''' This is the only non-throwing way to find out whether the getter above would fail.
    ''' </summary>
    Public Function IsProductCategoryForeColorNull() As Boolean
      Return Me.IsNull(Me.m_dtProductCategory.ProductCategoryForeColorColumn)
    End Function

    Public Sub SetProductCategoryForeColorNull()
      ' Convert.DBNull is DBNull.Value. Storing it is accepted only because this column allows
      ' DBNull, and the same call on a required column would make the row fail its constraints.
      Me(Me.m_dtProductCategory.ProductCategoryForeColorColumn) = System.Convert.DBNull
    End Sub

#End Region

#Region "Spalte ProductCategoryBackColor"
    Public Property ProductCategoryBackColor() As String
      Get
        Try
          Return CType(Me(Me.m_dtProductCategory.ProductCategoryBackColorColumn), String)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'ProductCategoryBackColor' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As String)
        Me(Me.m_dtProductCategory.ProductCategoryBackColorColumn) = value
      End Set
    End Property

    Public Function IsProductCategoryBackColorNull() As Boolean
      Return Me.IsNull(Me.m_dtProductCategory.ProductCategoryBackColorColumn)
    End Function

    Public Sub SetProductCategoryBackColorNull()
      Me(Me.m_dtProductCategory.ProductCategoryBackColorColumn) = System.Convert.DBNull
    End Sub
#End Region

#Region "Spalte ProductCategorySortOrder"
    Public Property ProductCategorySortOrder() As Int32
      Get
        Try
          ' For example, a stored 3 comes back as 3, while a row where
          ' SetProductCategorySortOrderNull was called throws here.
          Return CType(Me(Me.m_dtProductCategory.ProductCategorySortOrderColumn), Int32)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'ProductCategorySortOrder' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As Int32)
        Me(Me.m_dtProductCategory.ProductCategorySortOrderColumn) = value
      End Set
    End Property

    Public Function IsProductCategorySortOrderNull() As Boolean
      Return Me.IsNull(Me.m_dtProductCategory.ProductCategorySortOrderColumn)
    End Function

    Public Sub SetProductCategorySortOrderNull()
      Me(Me.m_dtProductCategory.ProductCategorySortOrderColumn) = System.Convert.DBNull
    End Sub
#End Region

#Region "Spalte ProductCategoryDescription"
    Public Property ProductCategoryDescription() As String
      Get
        Try
          Return CType(Me(Me.m_dtProductCategory.ProductCategoryDescriptionColumn), String)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'ProductCategoryDescription' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As String)
        Me(Me.m_dtProductCategory.ProductCategoryDescriptionColumn) = value
      End Set
    End Property

    Public Function IsProductCategoryDescriptionNull() As Boolean
      Return Me.IsNull(Me.m_dtProductCategory.ProductCategoryDescriptionColumn)
    End Function

    Public Sub SetProductCategoryDescriptionNull()
      Me(Me.m_dtProductCategory.ProductCategoryDescriptionColumn) = System.Convert.DBNull
    End Sub
#End Region

#Region "Spalte ProductID"
    Public Property ProductID() As Decimal
      Get
        Try
          ' Same pattern as the other nullable getters, except the value is unboxed as Decimal.
          Return CType(Me(Me.m_dtProductCategory.ProductIDColumn), Decimal)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'ProductID' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As Decimal)
        Me(Me.m_dtProductCategory.ProductIDColumn) = value
      End Set
    End Property

    Public Function IsProductIDNull() As Boolean
      Return Me.IsNull(Me.m_dtProductCategory.ProductIDColumn)
    End Function

    Public Sub SetProductIDNull()
      Me(Me.m_dtProductCategory.ProductIDColumn) = System.Convert.DBNull
    End Sub
#End Region

#Region "Spalte ProductCategoryActive"
    Public Property ProductCategoryActive() As Boolean
      Get
        Try
          ' A DBNull here throws even though the required fldProductCategoryActive on the same row
          ' may already hold a value.
          Return CType(Me(Me.m_dtProductCategory.ProductCategoryActiveColumn), Boolean)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'ProductCategoryActive' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As Boolean)
        Me(Me.m_dtProductCategory.ProductCategoryActiveColumn) = value
      End Set
    End Property

    Public Function IsProductCategoryActiveNull() As Boolean
      Return Me.IsNull(Me.m_dtProductCategory.ProductCategoryActiveColumn)
    End Function

    Public Sub SetProductCategoryActiveNull()
      Me(Me.m_dtProductCategory.ProductCategoryActiveColumn) = System.Convert.DBNull
    End Sub
#End Region

  End Class
#End Region

#Region "clsDtProductCategoryRowChangeEventArgs"
  ''' <summary>
  ''' Immutable carrier: the row and action are fixed in the constructor and only exposed read-only.
  ''' </summary>
  Friend Class clsDtProductCategoryRowChangeEventArgs
    Inherits EventArgs

    Private eventRow As clsDrProductCategory
    Private eventAction As DataRowAction

    Public Sub New(ByVal row As clsDrProductCategory, ByVal action As DataRowAction)
      MyBase.New()
      Me.eventRow = row
      Me.eventAction = action
    End Sub

    Public ReadOnly Property Row() As clsDrProductCategory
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
#End Region

End Class
#End Region

#Region "clsDsProductCategory"
''' <summary>
''' Typed dataset that hosts the product category table and takes care of its XML and binary
''' serialization.
''' </summary>
Friend Class clsDsProductCategory
  Inherits DataSet

  ''' <summary>
  ''' Typed handle to the table. It is Nothing whenever no table named "ProductCategory" is present.
  ''' </summary>
  Private dtProductCategory As clsDbProductCategory.clsDtProductCategory
  ''' <summary>
  ''' The default is IncludeSchema, which InitClass also sets again.
  ''' </summary>
  Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

  ''' <summary>
  ''' InitClass runs inside BeginInit/EndInit. The schema handler is attached only after InitClass,
  ''' so adding the initial table doesn't trigger it.
  ''' </summary>
  <System.Diagnostics.DebuggerStepThrough()> _
  Sub New()
    MyBase.New()
    Me.BeginInit()
    Me.InitClass()
    Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
    AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
    AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    Me.EndInit()
  End Sub

  <System.Diagnostics.DebuggerStepThrough()> _
  Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    ' The third argument, False, stops the base constructor from building the schema itself. In
    ' binary form the base has already restored the tables, so only the typed field is re-fetched,
    ' with no table InitVars.
    MyBase.New(info, context, False)
    If Me.IsBinarySerialized(info, context) = True Then
      Me.InitVars(False)
      Dim schemaChangedHandler1 As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
      AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
      AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
      Return
    End If
    ' The XML form stores the schema text under the "XmlSchema" entry.
    Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
    ' With an included schema, the schema is parsed into a scratch DataSet. Its ProductCategory
    ' table is wrapped in the typed table, dataset-level settings are copied over, and Merge with
    ' MissingSchemaAction.Add brings in any further tables.
    If Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema Then
      Dim ds As DataSet = New DataSet()
      ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
      If Not (ds.Tables("ProductCategory")) Is Nothing Then
        Me.Tables.Add(New clsDbProductCategory.clsDtProductCategory(ds.Tables("ProductCategory")))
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
      ' Without an included schema, the schema text is read directly into this dataset.
      Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
    End If
    ' Rows are loaded only after the schema exists, because they need columns to go into.
    Me.GetSerializationData(info, context)
    Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
    AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
    AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
  End Sub

  ''' <summary>
  ''' Returns Nothing after the table has been removed, since SchemaChanged then re-runs InitVars.
  ''' </summary>
  <System.ComponentModel.Browsable(False)> _
  <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
  Public ReadOnly Property ProductCategory() As clsDbProductCategory.clsDtProductCategory
    Get
      Return Me.dtProductCategory
    End Get
  End Property

  <System.ComponentModel.BrowsableAttribute(True)> _
  <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
  Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
    Get
      Return Me._schemaSerializationMode
    End Get
    Set(ByVal value As System.Data.SchemaSerializationMode)
      Me._schemaSerializationMode = value
    End Set
  End Property

  ''' <summary>
  ''' Shadowed only to attach the Hidden designer attribute, and it returns the base collection
  ''' unchanged.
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
  ''' Called by the base DataSet when it needs the typed schema rebuilt on an existing instance.
  ''' </summary>
  <System.Diagnostics.DebuggerStepThrough()> _
  Protected Overrides Sub InitializeDerivedDataSet()
    Me.BeginInit()
    Me.InitClass()
    Me.EndInit()
  End Sub

  <System.Diagnostics.DebuggerStepThrough()> _
  Public Overrides Function Clone() As DataSet
    ' InitVars on the clone points its typed field at the clone's own table rather than at this
    ' instance's table.
    Dim cln As clsDsProductCategory = CType(MyBase.Clone, clsDsProductCategory)
    cln.InitVars()
    cln.SchemaSerializationMode = Me.SchemaSerializationMode
    Return cln
  End Function

  <System.Diagnostics.DebuggerStepThrough()> _
  Protected Overrides Function ShouldSerializeTables() As Boolean
    ' Returning False, together with ShouldSerializeRelations, keeps the designer from serializing
    ' the collections, since InitClass recreates them.
    Return False
  End Function

  <System.Diagnostics.DebuggerStepThrough()> _
  Protected Overrides Function ShouldSerializeRelations() As Boolean
    Return False
  End Function

  ''' <summary>
  ''' XML-serializer entry point. Reset clears the current tables, and the resulting Remove event
  ''' runs InitVars, which leaves dtProductCategory as Nothing until the InitVars call at the end.
  ''' </summary>
  <System.Diagnostics.DebuggerStepThrough()> _
  Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
    If Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema Then
      Me.Reset()
      Dim ds As DataSet = New DataSet()
      ds.ReadXml(reader)
      If Not (ds.Tables("ProductCategory")) Is Nothing Then
        Me.Tables.Add(New clsDbProductCategory.clsDtProductCategory(ds.Tables("ProductCategory")))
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
      ' Without an included schema, the XML is read into the schema this instance already has.
      Me.ReadXml(reader)
      Me.InitVars()
    End If
  End Sub

  ''' <summary>
  ''' Writes the schema to memory and parses it back as an XmlSchema object.
  ''' </summary>
  <System.Diagnostics.DebuggerStepThrough()> _
  Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
    Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
    Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
    ' The stream must be rewound, or the reader would start at the end and find no schema.
    stream.Position = 0
    Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
  End Function

  <System.Diagnostics.DebuggerStepThrough()> _
  Friend Overloads Sub InitVars()
    Me.InitVars(True)
  End Sub

  <System.Diagnostics.DebuggerStepThrough()> _
  Friend Overloads Sub InitVars(ByVal initTable As Boolean)
    ' The lookup is by table name. A missing table gives Nothing, but a table with that name that
    ' isn't clsDtProductCategory makes this cast throw.
    Me.dtProductCategory = CType(MyBase.Tables("ProductCategory"), clsDbProductCategory.clsDtProductCategory)
    If initTable = True Then
      If Not (Me.dtProductCategory) Is Nothing Then
        Me.dtProductCategory.InitVars()
      End If
    End If
  End Sub

  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitClass()
    Me.DataSetName = "ProductCategory"
    Me.Prefix = ""
    ' GetTypedDataSetSchema reuses this namespace for its xs:any element, so changing it changes
    ' the published schema type.
    Me.Namespace = "http://tempuri.org/ProductCategory.xsd"
    Me.EnforceConstraints = True
    Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
    Me.dtProductCategory = New clsDbProductCategory.clsDtProductCategory()
    Me.Tables.Add(Me.dtProductCategory)
  End Sub

  <System.Diagnostics.DebuggerStepThrough()> _
  Private Function ShouldSerializeProductCategory() As Boolean
    Return False
  End Function

  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
    If e.Action = System.ComponentModel.CollectionChangeAction.Remove Then
      Me.InitVars()
    End If
  End Sub

  <System.Diagnostics.DebuggerStepThrough()> _
  Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
    Dim ds As clsDsProductCategory = New clsDsProductCategory()
    Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
    Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
    Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
    any.Namespace = ds.Namespace
    sequence.Items.Add(any)
    type.Particle = sequence
    Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
    ' Each existing schema under the target namespace is serialized and compared byte by byte with
    ' the dataset schema, and only schemas of equal length are compared at all.
    If xs.Contains(dsSchema.TargetNamespace) Then
      Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
      Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
      Try
        Dim schema As System.Xml.Schema.XmlSchema = Nothing
        dsSchema.Write(s1)
        Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
        Do While schemas.MoveNext
          schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
          ' s2 is reused for each candidate, so it is truncated before the next schema is written
          ' into it.
          s2.SetLength(0)
          schema.Write(s2)
          If (s1.Length = s2.Length) Then
            s1.Position = 0
            s2.Position = 0

            ' Stops at the first differing byte. For example, with two 100-byte streams that
            ' differ at byte 40, s1 ends at position 41, so the candidate is not a match.
            Do While ((s1.Position <> s1.Length) _
                        AndAlso (s1.ReadByte = s2.ReadByte))


            Loop
            ' Reaching the end of s1 means every byte matched, so the type is returned without
            ' adding a duplicate schema.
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
    ' Reached when no existing schema matched, or when the namespace wasn't present at all.
    xs.Add(dsSchema)
    Return type
  End Function

#Region "DataTables"

  ''' <summary>
  ''' Same signature as the table's delegate, also taking the typed event args.
  ''' </summary>
  Public Delegate Sub ProductCategoryRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbProductCategory.clsDtProductCategoryRowChangeEventArgs)

#End Region
End Class
#End Region
#End Region
