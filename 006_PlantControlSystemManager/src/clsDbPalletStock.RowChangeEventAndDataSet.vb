' Defines the event data for a pallet stock row change and a typed DataSet whose only table is a
' PalletStock table. The dataset builds that table in InitClass and caches it in dtPalletStock.
' InitVars keeps the cache pointed at whatever table is named "PalletStock", and SchemaChanged
' calls it whenever a table or relation is removed. Both deserialization paths, the serialization
' constructor and ReadXmlSerializable, rebuild the typed table from a plain DataSet, copy its
' settings, merge the rest and then refresh the cache. GetTypedDataSetSchema hands out an xs:any
' complex type and adds the dataset schema to a schema set unless a byte-identical schema is
' already there.
Option Strict On
Option Explicit On

Imports System.Xml
Imports System.Xml.Schema
Imports System.Data
Imports System.Data.OleDb
Imports System.Collections
Imports System.ComponentModel
Imports Infragistics.Win

Partial Friend NotInheritable Class clsDbPalletStock

    Partial Friend Class clsDtPalletStockRowChangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Keeps the row and action exactly as given, so handlers of
        ''' PalletStockRowChangeEventHandler can read them back through Row and Action.
        ''' </summary>
        Public Sub New(ByVal row As clsDrPalletStock, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrPalletStock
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
''' The PalletStock property returns the dtPalletStock field, not a lookup, so every path that
''' replaces or removes the table must call InitVars afterwards or the property goes stale.
''' </summary>
Friend Class clsDsPalletStock
    Inherits DataSet

    ''' <summary>
    ''' Starts as IncludeSchema; InitClass sets the same value again and Clone copies it to the new
    ''' instance.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
    Private dtPalletStock As clsDbPalletStock.clsDtPalletStock

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()

        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        ' The handlers are attached only after InitClass has added the table, so they react to
        ' later schema changes only.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()

    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

        ' The False argument tells the base DataSet not to build the schema itself, so this
        ' constructor has to restore it.
        MyBase.New(info, context, False)
        ' In binary form the base has already restored the tables, so only the cached field is
        ' set; InitVars(False) skips the table's own InitVars.
        If (Me.IsBinarySerialized(info, context) = True) Then

            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return

        End If

        ' The schema arrives as an XSD string stored under the "XmlSchema" key.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then

            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            ' If the schema has no PalletStock table, no typed table is added and InitVars leaves
            ' dtPalletStock as Nothing.
            If (Not (ds.Tables("PalletStock")) Is Nothing) Then

                MyBase.Tables.Add(New clsDbPalletStock.clsDtPalletStock(ds.Tables("PalletStock")))

            End If

            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' With preserveChanges False and MissingSchemaAction.Add, any further tables or
            ' columns in ds are added to this dataset as well.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()

        Else

            Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))

        End If
        ' Row data is loaded only after the schema above exists to receive it.
        Me.GetSerializationData(info, context)

        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler

    End Sub

    ''' <summary>
    ''' Can be Nothing when deserialized data carried no PalletStock table.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property PalletStock() As clsDbPalletStock.clsDtPalletStock
        Get
            Return Me.dtPalletStock
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property
    ''' <summary>
    ''' Shadowed only to hide Tables and Relations from designer serialization; both return the base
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

    ''' <summary>
    ''' Called by the DataSet base when it needs the typed schema built; it repeats the
    ''' constructor's BeginInit, InitClass and EndInit steps but attaches no handlers.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        ' After the base copies the schema into a new clsDsPalletStock, InitVars points the
        ' clone's field at the clone's own table.
        Dim cln As clsDsPalletStock = CType(MyBase.Clone, clsDsPalletStock)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    ''' <summary>
    ''' Tables and Relations stay out of designer serialization because InitClass recreates them.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then

            ' Reset clears the existing tables, so the table InitClass made is replaced by a typed
            ' one built from the incoming XML.
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("PalletStock")) Is Nothing) Then

                MyBase.Tables.Add(New clsDbPalletStock.clsDtPalletStock(ds.Tables("PalletStock")))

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
            ' Without an embedded schema, the XML is read into the existing typed table and the
            ' cache is refreshed afterwards.
            Me.ReadXml(reader)
            Me.InitVars()
        End If

    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()

        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' The position must go back to 0, otherwise XmlSchema.Read would start at the end of the
        ' written schema.
        stream.Position = 0

        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()

        Me.InitVars(True)

    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars(ByVal initTable As Boolean)

        ' Gives Nothing when no table has that name; a table of another type under that name makes
        ' the CType throw.
        Me.dtPalletStock = CType(MyBase.Tables("PalletStock"), clsDbPalletStock.clsDtPalletStock)
        ' When initTable is False only the field is set, and the table's own InitVars is skipped.
        If (initTable = True) Then
            If (Not (Me.dtPalletStock) Is Nothing) Then
                Me.dtPalletStock.InitVars()
            End If

        End If

    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()

        Me.DataSetName = "PalletStock"
        Me.Prefix = ""
        ' This namespace becomes the TargetNamespace that GetTypedDataSetSchema looks up in the
        ' schema set.
        Me.Namespace = "http://tempuri.org/PalletStock.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

        Me.dtPalletStock = New clsDbPalletStock.clsDtPalletStock()
        MyBase.Tables.Add(Me.dtPalletStock)

    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializePalletStock() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals matter, because adding a table cannot invalidate the cached reference. If
        ' "PalletStock" itself is removed, dtPalletStock becomes Nothing.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then

            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        ' A throwaway instance, created only to produce the namespace and the serialized schema.
        Dim ds As clsDsPalletStock = New clsDsPalletStock
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New XmlSchemaComplexType
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New XmlSchemaSequence
        Dim any As System.Xml.Schema.XmlSchemaAny = New XmlSchemaAny

        ' The returned type is a sequence holding one xs:any in the dataset namespace, so the
        ' actual structure comes from the schema added to xs.
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence

        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Schemas already registered under the same namespace are written out and compared byte
        ' for byte with this one, so the same schema is not added twice.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream
            Dim s2 As System.IO.MemoryStream = New IO.MemoryStream

            Try
                Dim schema As XmlSchema = Nothing

                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)

                    ' A length mismatch rules out equality right away; for example, 900 bytes
                    ' against 905 moves straight on to the next schema.
                    If s1.Length = s2.Length Then
                        s1.Position = 0
                        s2.Position = 0

                        ' The loop stops at the first differing byte, so s1 reaches its end only
                        ' when every byte matched.
                        Do While s1.Position <> s1.Length AndAlso s1.ReadByte = s2.ReadByte

                        Loop
                        If s1.Position = s1.Length Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                If Not (s1 Is Nothing) Then
                    s1.Close()
                End If
                If Not (s2 Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when the namespace is absent or no registered schema matched exactly.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' The signature for row change events, carrying the row and action held in
    ''' clsDtPalletStockRowChangeEventArgs.
    ''' </summary>
    Public Delegate Sub PalletStockRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbPalletStock.clsDtPalletStockRowChangeEventArgs)


End Class
