' Provides typed access to delivery data: a row class over a delivery table, event arguments for
' row changes, and a DataSet subclass that holds a single table named "Delivery". Row properties
' read and write cells through column objects exposed by the table held in m_dtDelivery, turning
' DBNull into typed errors or explicit null checks. The DataSet caches its typed table in a field
' and must rebind it through InitVars whenever the table set is rebuilt: after deserialization,
' cloning, XML reads or removal of a table. Construction runs BeginInit, InitClass, handler
' registration and EndInit in that order.
Partial Friend NotInheritable Class clsDbDelivery

    Partial Friend Class clsDrDelivery
        Inherits DataRow

        ''' <summary>
        ''' A DBNull cell makes the String cast throw InvalidCastException, which is rethrown as
        ''' StrongTypingException with the cast error as inner exception. Callers that can meet null
        ''' values should call IsfldDeliveryNoteNull first.
        ''' </summary>
        Public Property fldDeliveryNote() As String
            Get
                Try
                    Return CType(Me(Me.m_dtDelivery.fldDeliveryNoteColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException _
                        ("The value for column 'fldDeliveryNote' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtDelivery.fldDeliveryNoteColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Tests the same column the property reads, so a True result means the getter would throw.
        ''' </summary>
        Public Function IsfldDeliveryNoteNull() As Boolean
            Return Me.IsNull(Me.m_dtDelivery.fldDeliveryNoteColumn)
        End Function

        ''' <summary>
        ''' Stores DBNull rather than Nothing, which is the state IsfldDeliveryNoteNull detects.
        ''' </summary>
        Public Sub SetfldDeliveryNoteNull()
            Me(Me.m_dtDelivery.fldDeliveryNoteColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' This column has no null test or null setter here; a DBNull cell makes the DateTime cast
        ''' throw InvalidCastException straight to the caller.
        ''' </summary>
        Public Property fldDeliveryDespatchDate() As DateTime
            Get
                Return CType(Me(Me.m_dtDelivery.fldDeliveryDespatchDateColumn), DateTime)
            End Get
            Set(ByVal value As DateTime)
                Me(Me.m_dtDelivery.fldDeliveryDespatchDateColumn) = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Carries a row and the DataRowAction that happened to it, both fixed at construction and
    ''' exposed read-only; it is the argument type of the delegate declared at the end of
    ''' clsDsDelivery.
    ''' </summary>
    Friend Class clsDtDeliveryRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrDelivery
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrDelivery, ByVal action As DataRowAction)
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrDelivery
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

    Friend Class clsDsDelivery
        Inherits DataSet

        ''' <summary>
        ''' Cached typed table; InitVars refreshes it by looking up "Delivery" in the table
        ''' collection, and it is Nothing when no such table exists.
        ''' </summary>
        Private dtDelivery As clsDbDelivery.clsDtDelivery

        <System.Diagnostics.DebuggerStepThrough()> _
        Public Sub New()
            MyBase.New()
            Me.BeginInit()
            Me.InitClass()
            Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
            Me.EndInit()
        End Sub

        <System.Diagnostics.DebuggerStepThrough()> _
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context, False)
            If (Me.IsBinarySerialized(info, context) = True) Then
                Me.InitVars(False)
                Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
                AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
                AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
                Return
            End If
            ' For XML input the schema text is stored under the "XmlSchema" key. With
            ' IncludeSchema it is loaded into a plain DataSet, its "Delivery" table is wrapped in
            ' the typed table class, the DataSet settings are copied, and the rest is merged with
            ' MissingSchemaAction.Add.
            Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
            If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
                Dim ds As System.Data.DataSet = New DataSet
                ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
                If (Not (ds.Tables("Delivery")) Is Nothing) Then
                    Me.Tables.Add(New clsDbDelivery.clsDtDelivery(ds.Tables("Delivery")))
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
                Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            End If
            ' Row data is loaded only after the schema is in place, since the rows need the typed
            ' tables to exist.
            Me.GetSerializationData(info, context)
            Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        End Sub

        <System.ComponentModel.Browsable(False), _
         System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
        Public ReadOnly Property Delivery() As clsDbDelivery.clsDtDelivery
            Get
                Return Me.dtDelivery
            End Get
        End Property

        <System.ComponentModel.BrowsableAttribute(True), _
         System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
        Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
            Get
                ' Backed by a field that starts as IncludeSchema; the deserialization paths above
                ' branch on this mode.
                Return Me._schemaSerializationMode
            End Get
            Set(ByVal value As System.Data.SchemaSerializationMode)
                Me._schemaSerializationMode = value
            End Set
        End Property
        Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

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
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        <System.Diagnostics.DebuggerStepThrough()> _
        Public Overrides Function Clone() As System.Data.DataSet
            ' The base copy has its own table collection, so InitVars rebinds the clone's field to
            ' its own "Delivery" table, and the mode is copied so the clone serializes the same
            ' way.
            Dim cln As clsDsDelivery = CType(MyBase.Clone, clsDsDelivery)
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
            If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
                Me.Reset()
                Dim ds As System.Data.DataSet = New DataSet
                ds.ReadXml(reader)
                If (Not (ds.Tables("Delivery")) Is Nothing) Then
                    Me.Tables.Add(New clsDbDelivery.clsDtDelivery(ds.Tables("Delivery")))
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
            Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream
            Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
            ' The writer leaves the stream at its end, so it is rewound to 0 before the schema is
            ' parsed back.
            stream.Position = 0
            Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
        End Function

        <System.Diagnostics.DebuggerStepThrough()> _
        Friend Overloads Sub InitVars()
            Me.InitVars(True)
        End Sub

        <System.Diagnostics.DebuggerStepThrough()> _
        Friend Overloads Sub InitVars(ByVal initTable As Boolean)
            Me.dtDelivery = CType(MyBase.Tables("Delivery"), clsDbDelivery.clsDtDelivery)
            If initTable Then
                If (Not (Me.dtDelivery) Is Nothing) Then
                    Me.dtDelivery.InitVars()
                End If
            End If

        End Sub

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitClass()
            ' Sets the DataSet's name, prefix, namespace and constraint enforcement, then creates
            ' the typed table and registers it so InitVars can later find it under "Delivery".
            Me.DataSetName = "Delivery"
            Me.Prefix = ""
            Me.Namespace = "http://tempuri.org/Delivery.xsd"
            Me.EnforceConstraints = True
            Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
            Me.dtDelivery = New clsDbDelivery.clsDtDelivery
            Me.Tables.Add(Me.dtDelivery)
        End Sub

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Function ShouldSerializeDelivery() As Boolean
            Return False
        End Function

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
            ' Only removals rebind the field; an added table is not picked up until InitVars runs.
            If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
                Me.InitVars()
            End If
        End Sub

        <System.Diagnostics.DebuggerStepThrough()> _
        Public Overloads Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
            Dim ds As clsDsDelivery = New clsDsDelivery
            Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType
            Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence
            Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny
            any.Namespace = ds.Namespace
            sequence.Items.Add(any)
            type.Particle = sequence
            Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream
                Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream
                Try
                    Dim schema As System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        ' Schemas of different serialized length cannot match, so only
                        ' equal-length ones are compared byte by byte.
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0

                            ' Both streams advance in step and the loop stops at the first unequal
                            ' byte. For two 100-byte schemas that differ at byte 40 it stops at
                            ' Position 40, so only reaching Length means every byte matched.
                            Do While ((s1.Position <> s1.Length) _
                                        AndAlso (s1.ReadByte = s2.ReadByte))


                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If

                    Loop
                Finally
                    ' Runs on the early return as well as on exceptions, so both memory streams
                    ' are closed either way.
                    If (Not (s1) Is Nothing) Then
                        s1.Close()
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close()
                    End If
                End Try
            End If
            ' Reached when the namespace is new or no existing schema matched, so the schema is
            ' added once and the type is still returned.
            xs.Add(dsSchema)
            Return type
        End Function

        ''' <summary>
        ''' Signature for handlers of delivery row-change events, receiving the row and action
        ''' through clsDtDeliveryRowChangeEventArgs.
        ''' </summary>
        Public Delegate Sub DeliveryRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbDelivery.clsDtDeliveryRowChangeEventArgs)
    End Class
