' Defines a typed ADO.NET table, its row type and a row-event argument type for pallet stock
' details, plus a typed DataSet that holds the table. The table builds four columns in a fixed
' order, and the row class reads and writes them through cached DataColumn fields. Every path that
' creates or rebuilds the table (construction, clone, deserialization, XML read) must end by
' calling InitVars so those fields point at the current column objects. The DataSet follows the
' same rule for its table field, and also calls InitVars whenever a table or relation is removed.
' Typed row events are raised after the base DataTable events.
Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class clsDbPalletStockDetails

    '''''' <summary>
    '''''' Represents the strongly named DataTable class.
    '''''' </summary>
    Friend Class clsDtPalletStockDetails
        Inherits TypedTableBase(Of clsDrPalletStockDetails)

        ''' <summary>
        ''' Cached column references read by the typed row properties; InitClass creates them and
        ''' InitVars rebinds them by column name when the column collection was built elsewhere.
        ''' </summary>
        Private m_dcfldPalletStockID As DataColumn
        Private m_dcfldTransactionID As DataColumn
        Private m_dcfldPalletStockDetailsCartonSold As DataColumn
        Private m_dcfldPalletStockDateTime As DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "PalletStockDetails"
            ' BeginInit/EndInit wrap column creation so the table is treated as initialising while
            ' InitClass adds the four columns.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Creates an empty typed table from a plain table's settings but copies no columns or
        ''' rows; the DataSet later merges the source data in and calls InitVars to bind the column
        ''' fields.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            ' Settings are copied only when they differ from the source's DataSet, so settings
            ' that match the DataSet are left at this table's defaults.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            ' The base constructor restores the columns from the serialized data, so the fields
            ' must be looked up again by name.
            Me.InitVars()
        End Sub

        Public ReadOnly Property fldPalletStockIDColumn() As DataColumn
            Get
                Return Me.m_dcfldPalletStockID
            End Get
        End Property

        Public ReadOnly Property fldTransactionIDColumn() As DataColumn
            Get
                Return Me.m_dcfldTransactionID
            End Get
        End Property

        Public ReadOnly Property fldPalletStockDetailsCartonSoldColumn() As DataColumn
            Get
                Return Me.m_dcfldPalletStockDetailsCartonSold
            End Get
        End Property

        Public ReadOnly Property fldPalletStockDateTimeColumn() As DataColumn
            Get
                Return Me.m_dcfldPalletStockDateTime
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at a zero-based index to the typed row; an index outside 0 to Count - 1
        ''' fails in the Rows collection.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrPalletStockDetails
            Get
                Return CType(Me.Rows(index), clsDrPalletStockDetails)
            End Get
        End Property

        Public Event PalletStockDetailsRowChanging As PalletStockDetailsRowChangeEventHandler

        Public Event PalletStockDetailsRowChanged As PalletStockDetailsRowChangeEventHandler

        Public Event PalletStockDetailsRowDeleting As PalletStockDetailsRowChangeEventHandler

        Public Event PalletStockDetailsRowDeleted As PalletStockDetailsRowChangeEventHandler

        Public Overloads Sub AddPalletStockDetailsRow(ByVal row As clsDrPalletStockDetails)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The values array follows the column order set in InitClass (ID, transaction ID,
        ''' carton-sold flag, date-time), so AddPalletStockDetailsRow(5, 12, True, d) stores 5 in
        ''' column 0, 12 in column 1, True in column 2 and d in column 3. The Long, Boolean and Date
        ''' parameters are value types, so this overload never puts DBNull into the non-null
        ''' columns.
        ''' </summary>
        Public Overloads Function AddPalletStockDetailsRow(ByVal fldPalletStockID As Long, ByVal fldTransactionID As Long, ByVal fldPalletStockDetailsCartonSold As Boolean, ByVal fldPalletStockDateTime As Date) As clsDrPalletStockDetails
            Dim rowclsDrPalletStockDetails As clsDrPalletStockDetails = CType(Me.NewRow, clsDrPalletStockDetails)
            Dim columnValuesArray() As Object = New Object() {fldPalletStockID, fldTransactionID, fldPalletStockDetailsCartonSold, fldPalletStockDateTime}
            rowclsDrPalletStockDetails.ItemArray = columnValuesArray
            Me.Rows.Add(rowclsDrPalletStockDetails)
            Return rowclsDrPalletStockDetails
        End Function

        Public Overrides Function Clone() As DataTable
            ' The clone has its own column objects, so InitVars is run on it to bind its fields to
            ' those columns instead of this table's.
            Dim cln As clsDtPalletStockDetails = CType(MyBase.Clone, clsDtPalletStockDetails)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' The base DataTable calls this when it needs a new instance of the same type, so copies
        ''' stay typed.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtPalletStockDetails()
        End Function

        ''' <summary>
        ''' Looks up each column by the same FieldName... constants used in InitClass; if the
        ''' collection has no column with that name, the field becomes Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcfldPalletStockID = MyBase.Columns(FieldNamefldPalletStockID)
            Me.m_dcfldTransactionID = MyBase.Columns(FieldNamefldTransactionID)
            Me.m_dcfldPalletStockDetailsCartonSold = MyBase.Columns(FieldNamefldPalletStockDetailsCartonSold)
            Me.m_dcfldPalletStockDateTime = MyBase.Columns(FieldNamefldPalletStockDateTime)
        End Sub

        Private Sub InitClass()
            ' Columns are added in ID, transaction ID, carton-sold, date-time order, which sets
            ' the ItemArray positions used by AddPalletStockDetailsRow. Only the carton-sold
            ' column allows DBNull; the other three reject null when a row is added.
            Me.m_dcfldPalletStockID = New DataColumn(FieldNamefldPalletStockID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldPalletStockID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldPalletStockID)
            Me.m_dcfldTransactionID = New DataColumn(FieldNamefldTransactionID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldTransactionID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldTransactionID)
            Me.m_dcfldPalletStockDetailsCartonSold = New DataColumn(FieldNamefldPalletStockDetailsCartonSold, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldPalletStockDetailsCartonSold.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldPalletStockDetailsCartonSold)
            Me.m_dcfldPalletStockDateTime = New DataColumn(FieldNamefldPalletStockDateTime, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldPalletStockDateTime.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldPalletStockDateTime)
        End Sub

        Public Function NewPalletStockDetailsRow() As clsDrPalletStockDetails
            ' NewRow routes through NewRowFromBuilder below, which is why the cast to the typed
            ' row succeeds.
            Return CType(Me.NewRow, clsDrPalletStockDetails)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' Every row this table creates is a clsDrPalletStockDetails, which the casts in Item,
            ' NewPalletStockDetailsRow and the event handlers depend on.
            Return New clsDrPalletStockDetails(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrPalletStockDetails)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            ' The base handler runs first, so plain DataTable subscribers see the change before
            ' the typed event is raised; the typed event is raised only when it has a handler.
            MyBase.OnRowChanged(e)
            ' PalletStockDetailsRowChangedEvent is the backing delegate field Visual Basic
            ' generates for the event; it is Nothing when no handler is attached.
            If (Not (Me.PalletStockDetailsRowChangedEvent) Is Nothing) Then
                RaiseEvent PalletStockDetailsRowChanged(Me, New clsDtPalletStockDetailsRowChangeEventArgs(CType(e.Row, clsDrPalletStockDetails), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.PalletStockDetailsRowChangingEvent) Is Nothing) Then
                RaiseEvent PalletStockDetailsRowChanging(Me, New clsDtPalletStockDetailsRowChangeEventArgs(CType(e.Row, clsDrPalletStockDetails), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.PalletStockDetailsRowDeletedEvent) Is Nothing) Then
                RaiseEvent PalletStockDetailsRowDeleted(Me, New clsDtPalletStockDetailsRowChangeEventArgs(CType(e.Row, clsDrPalletStockDetails), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.PalletStockDetailsRowDeletingEvent) Is Nothing) Then
                RaiseEvent PalletStockDetailsRowDeleting(Me, New clsDtPalletStockDetailsRowChangeEventArgs(CType(e.Row, clsDrPalletStockDetails), e.Action))
            End If
        End Sub

        Public Sub RemovePalletStockDetailsRow(ByVal row As clsDrPalletStockDetails)
            ' Rows.Remove takes the row out of the collection entirely rather than marking it
            ' Deleted, so no change is kept for a later update.
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub PalletStockDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtPalletStockDetailsRowChangeEventArgs)

    End Class

    '''''' <summary>
    '''''' Represents strongly named DataRow class.
    '''''' </summary>
    Friend Class clsDrPalletStockDetails
        Inherits DataRow

        ''' <summary>
        ''' The owning typed table, cached at construction so each property can reach that table's
        ''' column fields directly.
        ''' </summary>
        Private m_dtPalletStockDetails As clsDtPalletStockDetails

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' Me.Table is set by the DataRowBuilder, so this cast holds for rows created through
            ' clsDtPalletStockDetails.NewRowFromBuilder.
            Me.m_dtPalletStockDetails = CType(Me.Table, clsDtPalletStockDetails)
        End Sub

        Public Property fldPalletStockID() As Long
            Get
                ' The column rejects null, so a direct cast is used; reading a value that was
                ' never assigned still fails in the cast.
                Return CType(Me(Me.m_dtPalletStockDetails.fldPalletStockIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtPalletStockDetails.fldPalletStockIDColumn) = value
            End Set
        End Property

        Public Property fldTransactionID() As Long
            Get
                Return CType(Me(Me.m_dtPalletStockDetails.fldTransactionIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtPalletStockDetails.fldTransactionIDColumn) = value
            End Set
        End Property

        Public Property fldPalletStockDetailsCartonSold() As Boolean
            Get
                ' This column allows DBNull, and casting DBNull to Boolean throws
                ' InvalidCastException. The getter rewraps it as StrongTypingException, so callers
                ' should test IsfldPalletStockDetailsCartonSoldNull before reading.
                Try
                    Return CType(Me(Me.m_dtPalletStockDetails.fldPalletStockDetailsCartonSoldColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPalletStockDetailsCartonSold' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtPalletStockDetails.fldPalletStockDetailsCartonSoldColumn) = value
            End Set
        End Property

        Public Function IsfldPalletStockDetailsCartonSoldNull() As Boolean
            Return Me.IsNull(Me.m_dtPalletStockDetails.fldPalletStockDetailsCartonSoldColumn)
        End Function

        Public Sub SetfldPalletStockDetailsCartonSoldNull()
            ' Assigning DBNull through the indexer is the only way to clear this flag, because the
            ' Boolean property setter cannot take null.
            Me(Me.m_dtPalletStockDetails.fldPalletStockDetailsCartonSoldColumn) = System.Convert.DBNull
        End Sub

        Public Property fldPalletStockDateTime() As Date
            Get
                Return CType(Me(Me.m_dtPalletStockDetails.fldPalletStockDateTimeColumn), Date)
            End Get
            Set(ByVal value As Date)
                Me(Me.m_dtPalletStockDetails.fldPalletStockDateTimeColumn) = value
            End Set
        End Property

    End Class

    '''''' <summary>
    '''''' Row event argument class
    '''''' </summary>
    Friend Class clsDtPalletStockDetailsRowChangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Captured once in the constructor and exposed read-only, so handlers cannot swap the row
        ''' or action they were given.
        ''' </summary>
        Private eventRow As clsDrPalletStockDetails
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrPalletStockDetails, ByVal action As DataRowAction)

            MyBase.New()

            Me.eventRow = row
            Me.eventAction = action

        End Sub

        Public ReadOnly Property Row() As clsDrPalletStockDetails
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
    ''' Typed DataSet that holds one clsDtPalletStockDetails table named "PalletStockDetails" and
    ''' keeps a direct reference to it in dtPalletStockDetails.
    ''' </summary>
    Friend Class clsDsPalletStockDetails
        Inherits DataSet
        Private dtPalletStockDetails As clsDbPalletStockDetails.clsDtPalletStockDetails
        ''' <summary>
        ''' Backing value for the overridden SchemaSerializationMode; the default includes the
        ''' schema when serialising.
        ''' </summary>
        Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        <System.Diagnostics.DebuggerStepThrough()> _
        Public Sub New()
            MyBase.New()
            BeginInit()
            InitClass()
            ' SchemaChanged is attached to both collections so removing a table or relation
            ' refreshes the cached table field.
            Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
            AddHandler Tables.CollectionChanged, schemaChangedHandler
            AddHandler Relations.CollectionChanged, schemaChangedHandler
            EndInit()
        End Sub

        <System.Diagnostics.DebuggerStepThrough()> _
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Binary-serialized data restores the typed table through the table's own
            ' serialization constructor, which already calls its InitVars, so InitVars(False) only
            ' fetches the table reference.
            MyBase.New(info, context, False)
            If (Me.IsBinarySerialized(info, context) = True) Then
                Me.InitVars(False)
                Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
                AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
                AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
                Return
            End If
            ' For XML serialization the schema arrives as a string under the "XmlSchema" key.
            Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
            If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
                ' The schema is read into a plain DataSet first. A typed table is then added
                ' holding only its name and settings, Merge with MissingSchemaAction.Add copies
                ' the columns into it, and InitVars binds the fields to those columns.
                Dim ds As System.Data.DataSet = New System.Data.DataSet()
                ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
                If (Not (ds.Tables("PalletStockDetails")) Is Nothing) Then
                    Me.Tables.Add(New clsDbPalletStockDetails.clsDtPalletStockDetails(ds.Tables("PalletStockDetails")))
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
                ' When the schema is excluded, it is read straight into this DataSet without
                ' building the typed table by hand.
                Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            End If
            ' Loads the row data from the serialization info after the schema is in place.
            Me.GetSerializationData(info, context)
            Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = New System.ComponentModel.CollectionChangeEventHandler(AddressOf SchemaChanged)
            AddHandler Tables.CollectionChanged, schemaChangedHandler
            AddHandler Relations.CollectionChanged, schemaChangedHandler
        End Sub

        <System.ComponentModel.BrowsableAttribute(False), _
        System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
        Public ReadOnly Property PalletStockDetails() As clsDbPalletStockDetails.clsDtPalletStockDetails
            Get
                ' Holds the value cached by InitVars; it becomes Nothing after the table is
                ' removed from Tables.
                Return Me.dtPalletStockDetails
            End Get
        End Property

        <System.ComponentModel.BrowsableAttribute(True), _
        System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
        Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
            Get
                Return Me._schemaSerializationMode
            End Get
            Set(value As System.Data.SchemaSerializationMode)
                Me._schemaSerializationMode = value
            End Set
        End Property

        <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Shadows ReadOnly Property Tables() As System.Data.DataTableCollection
            Get
                Return MyBase.Tables
            End Get
        End Property

        <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Shadows ReadOnly Property Relations() As System.Data.DataRelationCollection
            Get
                Return MyBase.Relations
            End Get
        End Property

        <System.Diagnostics.DebuggerStepThrough()> _
        Protected Overrides Sub InitializeDerivedDataSet()
            ' Rebuilds the default schema through InitClass when the base DataSet asks a derived
            ' set to initialise itself.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        <System.Diagnostics.DebuggerStepThrough()> _
        Public Overrides Function Clone() As System.Data.DataSet
            ' The clone's table is a new object, so InitVars rebinds dtPalletStockDetails and that
            ' table's column fields; the schema serialization mode is copied by hand.
            Dim cln As clsDsPalletStockDetails = CType(MyBase.Clone(), clsDsPalletStockDetails)
            cln.InitVars()
            cln.SchemaSerializationMode = Me.SchemaSerializationMode
            Return cln
        End Function

        <System.Diagnostics.DebuggerStepThrough()> _
        Protected Overrides Function ShouldSerializeTables() As Boolean
            ' False keeps the base class from serialising Tables and Relations as content.
            Return False
        End Function

        <System.Diagnostics.DebuggerStepThrough()> _
        Protected Overrides Function ShouldSerializeRelations() As Boolean
            Return False
        End Function

        <System.Diagnostics.DebuggerStepThrough()> _
        Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
            ' Reset clears existing tables first so that adding the new "PalletStockDetails" table
            ' does not clash with the one already present.
            If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
                Me.Reset()
                Dim ds As System.Data.DataSet = New System.Data.DataSet()
                ' Schema and data are read together into a plain DataSet, then rebuilt as a typed
                ' table through the same add, copy, Merge and InitVars steps as the
                ' deserialization constructor.
                ds.ReadXml(reader)
                If (Not (ds.Tables("PalletStockDetails")) Is Nothing) Then
                    Me.Tables.Add(New clsDbPalletStockDetails.clsDtPalletStockDetails(ds.Tables("PalletStockDetails")))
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
                ' Without an included schema, the XML is read into the existing typed table, and
                ' InitVars refreshes the cached fields afterwards.
                Me.ReadXml(reader)
                Me.InitVars()
            End If
        End Sub

        <System.Diagnostics.DebuggerStepThrough()> _
        Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
            ' The schema is written to memory and read back as an XmlSchema object. Position is
            ' reset to 0 so the reader starts at the first byte rather than at the end of what was
            ' written.
            Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
            Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
            stream.Position = 0
            Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
        End Function

        <System.Diagnostics.DebuggerStepThrough()> _
        Friend Sub InitVars()
            ' The parameterless form also rebinds the table's column fields.
            Me.InitVars(True)
        End Sub

        <System.Diagnostics.DebuggerStepThrough()> _
        Friend Sub InitVars(ByVal initTable As Boolean)
            ' The lookup is by name, so the field becomes Nothing when no "PalletStockDetails"
            ' table exists, and then the table step is skipped.
            dtPalletStockDetails = CType(Me.Tables("PalletStockDetails"), clsDbPalletStockDetails.clsDtPalletStockDetails)
            If (initTable = True) Then
                If (Not (dtPalletStockDetails) Is Nothing) Then
                    dtPalletStockDetails.InitVars()
                End If
            End If
        End Sub

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitClass()
            ' Sets the DataSet name, empty prefix, XML namespace, constraint checking and schema
            ' mode before the single typed table is created and added.
            Me.DataSetName = "PalletStockDetails"
            Me.Prefix = ""
            Me.Namespace = "http://tempuri.org/PalletStockDetails.xsd"
            Me.EnforceConstraints = True
            Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
            dtPalletStockDetails = New clsDbPalletStockDetails.clsDtPalletStockDetails()
            Tables.Add(dtPalletStockDetails)
        End Sub

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Function ShouldSerializePalletStockDetails() As Boolean
            ' False stops designers from serialising the PalletStockDetails property on its own.
            Return False
        End Function

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
            ' Only removals need a refresh; InitVars then sets the cached field to Nothing if the
            ' table is gone.
            If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
                Me.InitVars()
            End If
        End Sub

        <System.Diagnostics.DebuggerStepThrough()> _
        Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
            Dim ds As clsDsPalletStockDetails = New clsDsPalletStockDetails()
            Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
            Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
            any.Namespace = ds.Namespace
            sequence.Items.Add(any)
            type.Particle = sequence
            Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
                Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
                Try
                    Dim schema As System.Xml.Schema.XmlSchema = Nothing
                    ' s1 holds this schema's bytes once; s2 is cleared and refilled for each
                    ' candidate schema in the set.
                    dsSchema.Write(s1)
                    Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        ' Schemas of different lengths cannot match, so the byte comparison runs
                        ' only when the lengths are equal.
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0

                            ' Advances both streams while their bytes agree. For two 100-byte
                            ' schemas that differ at the 41st byte, the loop stops with
                            ' s1.Position at 41, not 100, so the next candidate is tried.
                            Do While ((s1.Position <> s1.Length) _
                                        AndAlso (s1.ReadByte = s2.ReadByte))

                            Loop
                            ' Reaching the end of s1 means every byte matched, so the schema is
                            ' already present and is not added again.
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If

                    Loop
                Finally
                    ' The streams are closed even when a comparison returns early or throws.
                    If (Not (s1) Is Nothing) Then
                        s1.Close()
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close()
                    End If
                End Try
            End If
            ' Reached when the namespace is new or no stored schema matched byte for byte.
            xs.Add(dsSchema)
            Return type
        End Function

        Public Delegate Sub PalletStockDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbPalletStockDetails.clsDtPalletStockDetailsRowChangeEventArgs)
    End Class
