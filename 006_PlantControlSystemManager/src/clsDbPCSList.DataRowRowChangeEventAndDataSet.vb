' Typed ADO.NET code for a producer list: a strongly typed row exposes its columns as properties,
' and nullable columns also get paired Is...Null and Set...Null methods. An event-args class
' carries a typed row and its DataRowAction to row-change handlers. The dataset class owns one
' table named "PCSList", which it builds in InitClass and keeps in a cached field. InitVars
' re-binds that field whenever tables are removed or cloned, or the dataset is rebuilt from binary
' or XML serialization. GetTypedDataSetSchema adds the dataset's XML schema to a schema set only
' when no byte-identical schema already exists for the same target namespace.
Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsDbPCSList
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Friend Class clsDrPCSList
        Inherits DataRow
        
        ''' <summary>
        ''' Storing DBNull marks the cell null, so IsfldProducerFaxNull returns True and the typed
        ''' getter for this column throws until a value is set again.
        ''' </summary>
        Public Sub SetfldProducerFaxNull()
            Me(Me.m_dtPCSList.fldProducerFaxColumn) = System.Convert.DBNull
        End Sub
        
        Public Property fldPRoducerEmail() As String
            Get
                ' When the cell holds DBNull the cast raises InvalidCastException, which is
                ' rethrown as StrongTypingException with the original as the inner exception;
                ' callers should test IsfldPRoducerEmailNull before reading.
                Try 
                    Return CType(Me(Me.m_dtPCSList.fldPRoducerEmailColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPRoducerEmail' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                ' Any string is stored as given; to clear the column use SetfldPRoducerEmailNull
                ' rather than assigning Nothing.
                Me(Me.m_dtPCSList.fldPRoducerEmailColumn) = value
            End Set
        End Property
        
        Public Function IsfldPRoducerEmailNull() As Boolean
            ' Tests for null through the owning table's column object, without the cast that would
            ' throw in the getter.
            Return Me.IsNull(Me.m_dtPCSList.fldPRoducerEmailColumn)
        End Function
        
        Public Sub SetfldPRoducerEmailNull()
            Me(Me.m_dtPCSList.fldPRoducerEmailColumn) = System.Convert.DBNull
        End Sub
        
        Public Property fldProducerWeb() As String
            Get
                Try 
                    ' Same pattern as the email property: a DBNull cell surfaces as
                    ' StrongTypingException instead of a bare InvalidCastException.
                    Return CType(Me(Me.m_dtPCSList.fldProducerWebColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProducerWeb' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtPCSList.fldProducerWebColumn) = value
            End Set
        End Property
        
        Public Function IsfldProducerWebNull() As Boolean
            Return Me.IsNull(Me.m_dtPCSList.fldProducerWebColumn)
        End Function
        
        Public Sub SetfldProducerWebNull()
            Me(Me.m_dtPCSList.fldProducerWebColumn) = System.Convert.DBNull
        End Sub
        
        Public Property fldProducerContact1() As String
            Get
                Try 
                    ' A DBNull cell makes this cast fail, and the catch converts that failure into
                    ' StrongTypingException.
                    Return CType(Me(Me.m_dtPCSList.fldProducerContact1Column),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProducerContact1' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtPCSList.fldProducerContact1Column) = value
            End Set
        End Property
        
        Public Function IsfldProducerContact1Null() As Boolean
            Return Me.IsNull(Me.m_dtPCSList.fldProducerContact1Column)
        End Function
        
        Public Sub SetfldProducerContact1Null()
            Me(Me.m_dtPCSList.fldProducerContact1Column) = System.Convert.DBNull
        End Sub
        
        Public Property fldProducerContact2() As String
            Get
                Try 
                    ' Same read pattern as the first contact column; check
                    ' IsfldProducerContact2Null first to avoid the exception.
                    Return CType(Me(Me.m_dtPCSList.fldProducerContact2Column),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProducerContact2' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtPCSList.fldProducerContact2Column) = value
            End Set
        End Property
        
        Public Function IsfldProducerContact2Null() As Boolean
            Return Me.IsNull(Me.m_dtPCSList.fldProducerContact2Column)
        End Function
        
        Public Sub SetfldProducerContact2Null()
            Me(Me.m_dtPCSList.fldProducerContact2Column) = System.Convert.DBNull
        End Sub
        
        Public Property fldProducerActive() As Boolean
            Get
                ' This column has no Try block and no Is/Set null pair, so a DBNull cell reaches
                ' the Boolean cast and raises InvalidCastException directly.
                Return CType(Me(Me.m_dtPCSList.fldProducerActiveColumn),Boolean)
            End Get
            Set
                Me(Me.m_dtPCSList.fldProducerActiveColumn) = value
            End Set
        End Property
        
        Public Property fldProducerABN() As String
            Get
                Try 
                    ' If the cell is DBNull, reading it throws StrongTypingException; call
                    ' IsfldProducerABNNull first when the value may be absent.
                    Return CType(Me(Me.m_dtPCSList.fldProducerABNColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProducerABN' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtPCSList.fldProducerABNColumn) = value
            End Set
        End Property
        
        Public Function IsfldProducerABNNull() As Boolean
            Return Me.IsNull(Me.m_dtPCSList.fldProducerABNColumn)
        End Function
        
        Public Sub SetfldProducerABNNull()
            Me(Me.m_dtPCSList.fldProducerABNColumn) = System.Convert.DBNull
        End Sub
        
        Public Property fldProducerAttacheCode() As String
            Get
                Try 
                    ' Same guarded cast as the other string columns: only a DBNull cell leads to
                    ' the StrongTypingException.
                    Return CType(Me(Me.m_dtPCSList.fldProducerAttacheCodeColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProducerAttacheCode' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtPCSList.fldProducerAttacheCodeColumn) = value
            End Set
        End Property
        
        Public Function IsfldProducerAttacheCodeNull() As Boolean
            Return Me.IsNull(Me.m_dtPCSList.fldProducerAttacheCodeColumn)
        End Function
        
        Public Sub SetfldProducerAttacheCodeNull()
            Me(Me.m_dtPCSList.fldProducerAttacheCodeColumn) = System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDtPCSListRowChangeEventArgs
        Inherits EventArgs
        
        ''' <summary>
        ''' Both fields are set once in the constructor and exposed only through read-only
        ''' properties, so handlers see a fixed row and action.
        ''' </summary>
        Private eventRow As clsDrPCSList
        
        Private eventAction As DataRowAction
        
        Public Sub New(ByVal row As clsDrPCSList, ByVal action As DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As clsDrPCSList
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

Friend Class clsDsPCSList
    Inherits DataSet
    
    ''' <summary>
    ''' This cached reference backs the PCSList property and must be re-resolved through InitVars
    ''' whenever the Tables collection changes, or it goes on pointing at a table the dataset no
    ''' longer holds.
    ''' </summary>
    Private dtPCSList As clsDbPCSList.clsDtPCSList
    
    ''' <summary>
    ''' Defaults to IncludeSchema; the overridden SchemaSerializationMode property reads and writes
    ''' only this field.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Sub New()
        MyBase.New
        ' BeginInit and EndInit bracket the table build in InitClass.
        Me.BeginInit
        Me.InitClass
        ' The handler is attached after the table is added, and it reacts only to removals.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Passing False to the base constructor skips its own schema construction, so each branch
        ' below must supply the schema itself.
        MyBase.New(info, context, false)
        ' On the binary path the tables are already present, so the cached field only needs
        ' re-binding; passing False skips the table's own InitVars.
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The XML path takes the schema text stored under the "XmlSchema" entry.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        ' With IncludeSchema, the schema is loaded into a scratch DataSet. Its PCSList table is
        ' wrapped in the typed table class, the dataset-level settings are copied, and the
        ' remaining schema is merged with MissingSchemaAction.Add before the cached field is
        ' re-bound.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("PCSList")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbPCSList.clsDtPCSList(ds.Tables("PCSList")))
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
            ' Otherwise the schema is read straight into this instance.
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema exists, because it needs the tables and columns
        ' in place.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property PCSList As clsDbPCSList.clsDtPCSList
        Get
            ' Holds Nothing when InitVars finds no table named "PCSList".
            Return Me.dtPCSList
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    ''' <summary>
    ''' Shadowing only hides the collection from designer serialization; it returns the same base
    ''' collection.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        ' Repeats the constructor's table build but does not attach the SchemaChanged handlers.
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As DataSet
        ' The base clone is cast back to this type. InitVars then binds the cached field to the
        ' clone's own table.
        Dim cln As clsDsPCSList = CType(MyBase.Clone,clsDsPCSList)
        cln.InitVars
        ' The mode lives in a private field here, so it is copied explicitly.
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning False keeps the Tables collection from being persisted as a separate item.
        Return false
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset clears the current tables and relations first, so adding the typed table below
            ' does not collide with an existing "PCSList" table.
            Me.Reset
            Dim ds As DataSet = New DataSet
            ' Unlike the serialization constructor, this path reads both schema and data from the
            ' reader into the scratch DataSet, then merges them in.
            ds.ReadXml(reader)
            If (Not (ds.Tables("PCSList")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbPCSList.clsDtPCSList(ds.Tables("PCSList")))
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
            ' Without an embedded schema the XML is read directly, and InitVars re-binds the field
            ' to whatever table results.
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        ' Rewinding is required because writing leaves the stream at its end, and XmlSchema.Read
        ' would otherwise find nothing to parse.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars()
        ' Passing True also refreshes the table's own column references.
        Me.InitVars(true)
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' Tables("PCSList") yields Nothing when the table is absent, which is why the null check
        ' comes before calling the table's InitVars.
        Me.dtPCSList = CType(MyBase.Tables("PCSList"),clsDbPCSList.clsDtPCSList)
        If (initTable = true) Then
            If (Not (Me.dtPCSList) Is Nothing) Then
                Me.dtPCSList.InitVars
            End If
        End If
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        ' Sets the dataset name, namespace and constraint setting, then creates the single typed
        ' table and adds it to the collection.
        Me.DataSetName = "PCSList"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/PCSList.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtPCSList = New clsDbPCSList.clsDtPCSList
        MyBase.Tables.Add(Me.dtPCSList)
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Function ShouldSerializePCSList() As Boolean
        ' Returning False keeps the PCSList property out of serialization.
        Return false
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals trigger re-binding; for example, after the "PCSList" table is removed the
        ' cached field becomes Nothing rather than pointing at the detached table.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        ' Builds a complex type whose sequence holds an xs:any restricted to the dataset's
        ' namespace. The dataset's full schema is registered in xs separately.
        Dim ds As clsDsPCSList = New clsDsPCSList
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' A duplicate is only possible when xs already holds a schema for the same target
        ' namespace.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream
            Try 
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current,System.Xml.Schema.XmlSchema)
                    ' s2 is reused for each candidate, so it is truncated before the next schema
                    ' is written into it.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Schemas of different serialized length cannot match, so only same-length
                    ' ones get the byte-by-byte check.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0
                        
                        ' Each ReadByte advances both streams together. The loop stops at the
                        ' first differing byte or at the end of s1.
                        Do While ((s1.Position <> s1.Length)  _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
                            
                            
                        Loop
                        ' If the loop stopped at the end of s1, every byte matched. The schema is
                        ' already present, so it returns without adding it again. For example, two
                        ' 500-byte schemas that differ at byte 200 leave Position at 200, not 500,
                        ' and the search moves on.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If
                    
                Loop
            Finally
                ' The Finally block closes both streams on every exit, including the early Return
                ' on a match.
                If (Not (s1) Is Nothing) Then
                    s1.Close
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close
                End If
            End Try
        End If
        ' Reached when no identical schema was found, so the dataset's schema is added to the set.
        xs.Add(dsSchema)
        Return type
    End Function
    
    ''' <summary>
    ''' Signature for handlers that receive the typed row-change arguments defined above.
    ''' </summary>
    Public Delegate Sub PCSListRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbPCSList.clsDtPCSListRowChangeEventArgs)
End Class
