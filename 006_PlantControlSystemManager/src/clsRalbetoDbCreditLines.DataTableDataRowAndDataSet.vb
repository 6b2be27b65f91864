' Defines a strongly typed ADO.NET model for credit lines: a table type with seven columns, a row
' type whose properties read and write those columns as Int32 or Decimal, an event-argument type
' carrying a typed row with its action, and a DataSet type that hosts the table. The table's
' NewRowFromBuilder override makes each row it creates the typed row class, and each row caches
' its owning table to reach the column objects. The DataSet builds its table in InitClass and
' re-binds its dtCreditLines field through InitVars after cloning, deserializing or a table
' removal. When reading serialized data it can rebuild the typed table from an embedded XML schema
' before merging the rows in.
Partial Friend NotInheritable Class clsRalbetoDbCreditLines
    Partial Friend Class clsRalbetoDtCreditLines
        Inherits TypedTableBase(Of clsRalbetoDrCreditLines)

        ''' <summary>
        ''' Column objects kept by InitClass so the typed row accessors can index rows by DataColumn
        ''' instead of looking columns up by name.
        ''' </summary>
        Private m_dcCreditLineID As DataColumn
        Private m_dcCreditID As DataColumn
        Private m_dcProductID As DataColumn
        Private m_dcRequestedQuantity As DataColumn
        Private m_dcRequestedLineTotalExTax As DataColumn
        Private m_dcAcceptedQuantity As DataColumn
        Private m_dcAcceptedLineTotalExTax As DataColumn

        ''' <summary>
        ''' Adds the columns in a fixed order: three non-null Int32 columns, two non-null Decimal
        ''' requested values, then two nullable Decimal accepted values. The order of the Add calls
        ''' sets each column's ordinal, so reordering them shifts every later index. It must run
        ''' once per table instance, because a second run would add duplicate column names, which
        ''' DataColumnCollection rejects.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcCreditLineID = New DataColumn(FieldNameCreditLineID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            Me.m_dcCreditLineID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcCreditLineID)
            Me.m_dcCreditID = New DataColumn(FieldNameCreditID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            Me.m_dcCreditID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcCreditID)
            Me.m_dcProductID = New DataColumn(FieldNameProductID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            Me.m_dcProductID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcProductID)
            Me.m_dcRequestedQuantity = New DataColumn(FieldNameRequestedQuantity, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcRequestedQuantity.AllowDBNull = False
            Me.Columns.Add(Me.m_dcRequestedQuantity)
            Me.m_dcRequestedLineTotalExTax = New DataColumn(FieldNameRequestedLineTotalExTax, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcRequestedLineTotalExTax.AllowDBNull = False
            Me.Columns.Add(Me.m_dcRequestedLineTotalExTax)
            Me.m_dcAcceptedQuantity = New DataColumn(FieldNameAcceptedQuantity, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            ' These last two columns are the only ones allowed to hold DBNull, and they are the
            ' only ones whose row properties have Is...Null and Set...Null helpers.
            Me.m_dcAcceptedQuantity.AllowDBNull = True
            Me.Columns.Add(Me.m_dcAcceptedQuantity)
            Me.m_dcAcceptedLineTotalExTax = New DataColumn(FieldNameAcceptedLineTotalExTax, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcAcceptedLineTotalExTax.AllowDBNull = True
            Me.Columns.Add(Me.m_dcAcceptedLineTotalExTax)
        End Sub

        ''' <summary>
        ''' Typed counterparts of the base row events, raised from the overrides below once the base
        ''' notification has run.
        ''' </summary>
        Public Event CreditLinesRowChanging As CreditLinesRowChangeEventHandler
        Public Event CreditLinesRowChanged As CreditLinesRowChangeEventHandler
        Public Event CreditLinesRowDeleting As CreditLinesRowChangeEventHandler
        Public Event CreditLinesRowDeleted As CreditLinesRowChangeEventHandler

        ''' <summary>
        ''' NewRow goes through NewRowFromBuilder, so this cast succeeds. The returned row is
        ''' detached until it is added to Rows.
        ''' </summary>
        Public Overloads Function NewCreditLinesRow() As clsRalbetoDrCreditLines
            Return CType(Me.NewRow, clsRalbetoDrCreditLines)
        End Function

        ''' <summary>
        ''' DataTable calls this hook whenever it needs a row, so returning the typed row here is
        ''' what lets each row in this table be cast to clsRalbetoDrCreditLines.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
            Return New clsRalbetoDrCreditLines(builder)
        End Function

        ''' <summary>
        ''' Reports the same row type that NewRowFromBuilder constructs, keeping the base table's
        ''' expectations consistent with the rows it receives.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsRalbetoDrCreditLines)
        End Function

        ''' <summary>
        ''' The base event fires first. The check on CreditLinesRowChangedEvent reads the event's
        ''' backing delegate, so no event arguments are allocated when nobody listens.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.CreditLinesRowChangedEvent) Is Nothing) Then
                RaiseEvent CreditLinesRowChanged(Me, New clsRalbetoDtCreditLinesRowChangeEventArgs(CType(e.Row, clsRalbetoDrCreditLines), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Same pattern as OnRowChanged but raised before the change takes effect. e.Action tells
        ''' handlers which kind of change is pending.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.CreditLinesRowChangingEvent) Is Nothing) Then
                RaiseEvent CreditLinesRowChanging(Me, New clsRalbetoDtCreditLinesRowChangeEventArgs(CType(e.Row, clsRalbetoDrCreditLines), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised after a row is marked deleted. The typed row is still passed, so handlers reading
        ''' column values must allow for its deleted state.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.CreditLinesRowDeletedEvent) Is Nothing) Then
                RaiseEvent CreditLinesRowDeleted(Me, New clsRalbetoDtCreditLinesRowChangeEventArgs(CType(e.Row, clsRalbetoDrCreditLines), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before the delete takes effect, following the same listener check as the other
        ''' overrides.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.CreditLinesRowDeletingEvent) Is Nothing) Then
                RaiseEvent CreditLinesRowDeleting(Me, New clsRalbetoDtCreditLinesRowChangeEventArgs(CType(e.Row, clsRalbetoDrCreditLines), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection entirely instead of only marking it
        ''' Deleted, so no deleted-state row stays behind for later change tracking.
        ''' </summary>
        Public Sub RemoveCreditLinesRow(ByVal row As clsRalbetoDrCreditLines)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Signature shared by the four typed events. e carries the typed row and the DataRowAction
        ''' that triggered the event.
        ''' </summary>
        Public Delegate Sub CreditLinesRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbCreditLines.clsRalbetoDtCreditLinesRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' Typed row built by the table's NewRowFromBuilder. Its properties convert the boxed column
    ''' values to their declared types.
    ''' </summary>
    Friend Class clsRalbetoDrCreditLines
        Inherits DataRow

        ''' <summary>
        ''' Owning table, taken from Me.Table at construction and used to reach each column object.
        ''' </summary>
        Private m_dtCreditLines As clsRalbetoDtCreditLines

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtCreditLines = CType(Me.Table, clsRalbetoDtCreditLines)
        End Sub

        ''' <summary>
        ''' The non-null columns cast the stored value directly. Reading one on a new row before it
        ''' is set hits DBNull and throws InvalidCastException, not StrongTypingException.
        ''' </summary>
        Public Property CreditLineID() As Int32
            Get
                Return CType(Me(Me.m_dtCreditLines.CreditLineIDColumn), Int32)
            End Get
            Set(ByVal value As Int32)
                Me(Me.m_dtCreditLines.CreditLineIDColumn) = value
            End Set
        End Property

        Public Property CreditID() As Int32
            Get
                Return CType(Me(Me.m_dtCreditLines.CreditIDColumn), Int32)
            End Get
            Set(ByVal value As Int32)
                Me(Me.m_dtCreditLines.CreditIDColumn) = value
            End Set
        End Property

        Public Property ProductID() As Int32
            Get
                Return CType(Me(Me.m_dtCreditLines.ProductIDColumn), Int32)
            End Get
            Set(ByVal value As Int32)
                Me(Me.m_dtCreditLines.ProductIDColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Quantities and totals are Decimal, so fractional amounts such as 2.5 units at 1.10 each
        ''' stay exact with no binary floating-point rounding.
        ''' </summary>
        Public Property RequestedQuantity() As Decimal
            Get
                Return CType(Me(Me.m_dtCreditLines.RequestedQuantityColumn), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtCreditLines.RequestedQuantityColumn) = value
            End Set
        End Property

        Public Property RequestedLineTotalExTax() As Decimal
            Get
                Return CType(Me(Me.m_dtCreditLines.RequestedLineTotalExTaxColumn), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtCreditLines.RequestedLineTotalExTaxColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Nullable column: casting a DBNull value throws InvalidCastException, which is rethrown
        ''' as StrongTypingException with the cast error as its inner exception. Callers should test
        ''' IsAcceptedQuantityNull before reading.
        ''' </summary>
        Public Property AcceptedQuantity() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtCreditLines.AcceptedQuantityColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'AcceptedQuantity' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtCreditLines.AcceptedQuantityColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' True when the stored value is DBNull, for example on a new row where this column was
        ''' never assigned, since it has no default value.
        ''' </summary>
        Public Function IsAcceptedQuantityNull() As Boolean
            Return Me.IsNull(Me.m_dtCreditLines.AcceptedQuantityColumn)
        End Function

        ''' <summary>
        ''' Writes DBNull explicitly. Passing Nothing to the Decimal setter would not clear the
        ''' value, because Nothing converts to 0D there.
        ''' </summary>
        Public Sub SetAcceptedQuantityNull()
            Me(Me.m_dtCreditLines.AcceptedQuantityColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same null handling as AcceptedQuantity: a DBNull value surfaces as
        ''' StrongTypingException, so check IsAcceptedLineTotalExTaxNull first.
        ''' </summary>
        Public Property AcceptedLineTotalExTax() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtCreditLines.AcceptedLineTotalExTaxColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'AcceptedLineTotalExTax' in table 'dtDataTable' is DBNull."& _ 
                            "", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtCreditLines.AcceptedLineTotalExTaxColumn) = value
            End Set
        End Property

        Public Function IsAcceptedLineTotalExTaxNull() As Boolean
            Return Me.IsNull(Me.m_dtCreditLines.AcceptedLineTotalExTaxColumn)
        End Function

        ''' <summary>
        ''' Clears the accepted total back to DBNull, the only way to store null in this Decimal
        ''' column.
        ''' </summary>
        Public Sub SetAcceptedLineTotalExTaxNull()
            Me(Me.m_dtCreditLines.AcceptedLineTotalExTaxColumn) = System.Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Carries the row and action to the typed table events. Both are set once in the constructor
    ''' and exposed read-only.
    ''' </summary>
    Friend Class clsRalbetoDtCreditLinesRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsRalbetoDrCreditLines
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrCreditLines, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrCreditLines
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
''' Typed DataSet holding the CreditLines table. dtCreditLines mirrors MyBase.Tables("CreditLines")
''' and is refreshed by InitVars.
''' </summary>
Friend Class clsRalbetoDsCreditLines
       Inherits DataSet

    Private dtCreditLines As clsRalbetoDbCreditLines.clsRalbetoDtCreditLines
    ''' <summary>
    ''' Defaults to IncludeSchema so serialized output carries the schema needed to rebuild the
    ''' typed table on the reading side.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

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

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, False)
        ' For binary serialization the tables already exist, so only the field is re-bound.
        ' InitVars(False) skips re-initialising the table's own fields.
        If Me.IsBinarySerialized(info, context) = True Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The schema travels as a string under the "XmlSchema" entry of the serialization info.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema Then
            Dim ds As New DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("CreditLines")) Is Nothing) Then
                ' Wraps the plain table from the scratch DataSet in the typed table class so that
                ' rows merged into it become typed rows.
                MyBase.Tables.Add(New clsRalbetoDbCreditLines.clsRalbetoDtCreditLines(ds.Tables("CreditLines")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merge with MissingSchemaAction.Add brings in any tables or relations from the
            ' scratch set that are not yet present. InitVars then points the field at the typed
            ' table.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' Without an included schema, the schema string is read straight into this instance.
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Loads the serialized row data. It runs after the schema exists so the rows have columns
        ' to fill.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    ''' <summary>
    ''' Returns the cached field, which is Nothing after the CreditLines table is removed, since
    ''' SchemaChanged then re-runs InitVars and the name lookup finds nothing.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property CreditLines() As clsRalbetoDbCreditLines.clsRalbetoDtCreditLines
        Get
            Return Me.dtCreditLines
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Shadowed only to change designer serialization visibility. Both properties return the base
    ''' collections unchanged.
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As clsRalbetoDsCreditLines = CType(MyBase.Clone, clsRalbetoDsCreditLines)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        If Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema Then
            Me.Reset()
            Dim ds As New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("CreditLines")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbCreditLines.clsRalbetoDtCreditLines(ds.Tables("CreditLines")))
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As New System.IO.MemoryStream()
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.dtCreditLines = CType(MyBase.Tables("CreditLines"), clsRalbetoDbCreditLines.clsRalbetoDtCreditLines)
        If (Not (Me.dtCreditLines) Is Nothing) AndAlso initTable = True Then
            Me.dtCreditLines.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "CreditLines"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/CreditLines.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtCreditLines = New clsRalbetoDbCreditLines.clsRalbetoDtCreditLines()
        MyBase.Tables.Add(Me.dtCreditLines)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeCreditLines() As Boolean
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
        Dim ds As New clsRalbetoDsCreditLines()
        Dim type As New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As New System.Xml.Schema.XmlSchemaSequence()
        Dim any As New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As New System.IO.MemoryStream()
            Dim s2 As New System.IO.MemoryStream()
            Try
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    If s1.Length = s2.Length Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Reads one byte from each stream per pass and stops at the first mismatch
                        ' or at the end. For two 5-byte streams that differ at the third byte, the
                        ' loop exits with Position 3, not 5, so the next schema is tried.
                        Do While s1.Position <> s1.Length _
                            AndAlso s1.ReadByte() = s2.ReadByte()


                        Loop
                        If s1.Position = s1.Length Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                If (s1 IsNot Nothing) Then
                    s1.Close()
                End If
                If (s2 IsNot Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when xs has no schema for the namespace or none matches byte for byte, so the
        ' schema is added even if others share its target namespace.
        xs.Add(dsSchema)
        Return type
    End Function
    Public Delegate Sub CreditLinesRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbCreditLines.clsRalbetoDtCreditLinesRowChangeEventArgs)

End Class
