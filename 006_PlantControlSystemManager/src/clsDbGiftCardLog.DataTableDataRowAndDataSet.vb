' Defines a strongly typed ADO.NET table, row, event-argument class and data set for gift card log
' entries. Each entry records a card, a UTC timestamp, an operation, optional added and deducted
' amounts, and the resulting balance. The table builds its seven columns in InitClass and caches
' them in fields, which InitVars re-reads by name after cloning or deserialisation. Rows come from
' the base NewRow, which calls NewRowFromBuilder, so they are the typed row class and keep a
' reference back to their table. The data set owns one such table named GiftCardLog and rebinds
' its field to it when a table or relation is removed, when it is cloned, and when it is rebuilt
' from a binary or XML stream.
Option Explicit On
Option Strict On

Partial Friend NotInheritable Class clsDbGiftCardLog

#Region "Typed DataTable Wrappers"
    Partial Friend Class clsDtGiftCardLog
        Inherits TypedTableBase(Of clsDrGiftCardLog)

        ''' <summary>
        ''' Typed counterparts of the base row events, raised from the On... overrides below after
        ''' the base event has run.
        ''' </summary>
        Public Event GiftCardLogRowChanging As GiftCardLogRowChangeEventHandler
        Public Event GiftCardLogRowChanged As GiftCardLogRowChangeEventHandler
        Public Event GiftCardLogRowDeleting As GiftCardLogRowChangeEventHandler
        Public Event GiftCardLogRowDeleted As GiftCardLogRowChangeEventHandler

        Public Delegate Sub GiftCardLogRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtGiftCardLogRowChangeEventArgs)

        ''' <summary>
        ''' The row must come from this table, for example from NewGiftCardLogRow; the base
        ''' collection throws if the row already belongs to a table.
        ''' </summary>
        Public Overloads Sub AddGiftCardLogRow(ByVal row As clsDrGiftCardLog)
            Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Values are assigned by position through ItemArray, so their order must match the column
        ''' order built in InitClass. Both amounts are Decimal here, so this overload can never
        ''' leave them DBNull; for an entry with an empty amount, use NewGiftCardLogRow, then
        ''' SetAmountAddedNull or SetAmountDeductedNull, then the other overload.
        ''' </summary>
        Public Overloads Function AddGiftCardLogRow(ByVal GiftCardLogID As System.Guid, ByVal GiftCardID As Integer, ByVal TimestampUTC As Date, ByVal Operation As String, ByVal AmountAdded As Decimal, ByVal AmountDeducted As Decimal, ByVal NewBalance As Decimal) As clsDrGiftCardLog
            Dim rowclsDrGiftCardLog As clsDrGiftCardLog = CType(NewRow, clsDrGiftCardLog)
            Dim columnValuesArray() As Object = New Object() {GiftCardLogID, GiftCardID, TimestampUTC, Operation, AmountAdded, AmountDeducted, NewBalance}
            rowclsDrGiftCardLog.ItemArray = columnValuesArray
            ' Adding runs the AllowDBNull checks and raises the changing and changed events with
            ' Action Add.
            Rows.Add(rowclsDrGiftCardLog)
            Return rowclsDrGiftCardLog
        End Function

        ''' <summary>
        ''' The base Clone copies the schema into a new instance from CreateInstance, but that
        ''' copy's cached column fields are not yet set, so InitVars looks them up by name in the
        ''' copy.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtGiftCardLog = CType(MyBase.Clone, clsDtGiftCardLog)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Returning the derived type lets the base Clone and Copy produce a clsDtGiftCardLog,
        ''' which the CType in Clone relies on.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtGiftCardLog()
        End Function

        ''' <summary>
        ''' A field stays Nothing if no column of that name exists, since the collection's name
        ''' indexer returns Nothing rather than throwing.
        ''' </summary>
        Friend Sub InitVars()
            m_dcGiftCardLogID = Columns(FieldNameGiftCardLogID)
            m_dcGiftCardID = Columns(FieldNameGiftCardID)
            m_dcTimestampUTC = Columns(FieldNameTimestampUTC)
            m_dcOperation = Columns(FieldNameOperation)
            m_dcAmountAdded = Columns(FieldNameAmountAdded)
            m_dcAmountDeducted = Columns(FieldNameAmountDeducted)
            m_dcNewBalance = Columns(FieldNameNewBalance)
        End Sub

        ''' <summary>
        ''' Builds the schema from scratch. The ID, card, timestamp, operation and new-balance
        ''' columns reject DBNull, while either amount may be left empty; this order fixes the
        ''' ItemArray order used by AddGiftCardLogRow.
        ''' </summary>
        Private Sub InitClass()
            m_dcGiftCardLogID = New DataColumn(FieldNameGiftCardLogID, GetType(System.Guid), Nothing, System.Data.MappingType.Element)
            m_dcGiftCardLogID.AllowDBNull = False
            Columns.Add(m_dcGiftCardLogID)
            m_dcGiftCardID = New DataColumn(FieldNameGiftCardID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcGiftCardID.AllowDBNull = False
            Columns.Add(m_dcGiftCardID)
            m_dcTimestampUTC = New DataColumn(FieldNameTimestampUTC, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            m_dcTimestampUTC.AllowDBNull = False
            Columns.Add(m_dcTimestampUTC)
            m_dcOperation = New DataColumn(FieldNameOperation, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcOperation.AllowDBNull = False
            Columns.Add(m_dcOperation)
            m_dcAmountAdded = New DataColumn(FieldNameAmountAdded, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcAmountAdded.AllowDBNull = True
            Columns.Add(m_dcAmountAdded)
            m_dcAmountDeducted = New DataColumn(FieldNameAmountDeducted, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcAmountDeducted.AllowDBNull = True
            Columns.Add(m_dcAmountDeducted)
            m_dcNewBalance = New DataColumn(FieldNameNewBalance, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcNewBalance.AllowDBNull = False
            Columns.Add(m_dcNewBalance)
        End Sub

        ''' <summary>
        ''' None of the columns has a default value, so every field of the returned detached row
        ''' holds DBNull until it is assigned.
        ''' </summary>
        Public Function NewGiftCardLogRow() As clsDrGiftCardLog
            Return CType(NewRow, clsDrGiftCardLog)
        End Function

        ''' <summary>
        ''' Called by the base NewRow; because every row passes through here, the CType casts to
        ''' clsDrGiftCardLog in this file hold.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrGiftCardLog(builder)
        End Function

        ''' <summary>
        ''' Tells the base table which element type to use when it creates arrays of rows, such as
        ''' the results of Select.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrGiftCardLog)
        End Function

        ''' <summary>
        ''' The base handlers run first; the typed event is raised only when a handler is attached,
        ''' so no argument object is built otherwise.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (GiftCardLogRowChangedEvent) Is Nothing) Then
                RaiseEvent GiftCardLogRowChanged(Me, New clsDtGiftCardLogRowChangeEventArgs(CType(e.Row, clsDrGiftCardLog), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Runs before the change is committed, and an exception thrown by a handler propagates out
        ''' of the edit that caused it.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (GiftCardLogRowChangingEvent) Is Nothing) Then
                RaiseEvent GiftCardLogRowChanging(Me, New clsDtGiftCardLogRowChangeEventArgs(CType(e.Row, clsDrGiftCardLog), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' The row passed on is already in the Deleted state, so reading its current values through
        ''' the typed properties throws.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (GiftCardLogRowDeletedEvent) Is Nothing) Then
                RaiseEvent GiftCardLogRowDeleted(Me, New clsDtGiftCardLogRowChangeEventArgs(CType(e.Row, clsDrGiftCardLog), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before the row is marked deleted, while its values can still be read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (GiftCardLogRowDeletingEvent) Is Nothing) Then
                RaiseEvent GiftCardLogRowDeleting(Me, New clsDtGiftCardLogRowChangeEventArgs(CType(e.Row, clsDrGiftCardLog), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' The base Remove deletes the row and accepts the change at once, so, unlike
        ''' DataRow.Delete, no Deleted row is left for a later update to send.
        ''' </summary>
        Public Sub RemoveGiftCardLogRow(ByVal row As clsDrGiftCardLog)
            Rows.Remove(row)
        End Sub

    End Class

    ''' <summary>
    '''Row event argument class
    ''' </summary>
    Friend Class clsDtGiftCardLogRowChangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Copied from the base DataRowChangeEventArgs so handlers get the typed row without
        ''' casting.
        ''' </summary>
        Private eventRow As clsDrGiftCardLog
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrGiftCardLog, ByVal action As DataRowAction)
            eventRow = row
            eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrGiftCardLog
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

    Friend Class clsDrGiftCardLog
        Inherits DataRow

        ''' <summary>
        ''' Cached in the constructor so each property reaches its column object directly rather
        ''' than looking it up by name.
        ''' </summary>
        Private m_dtGiftCardLog As clsDtGiftCardLog

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The builder has already attached the row to its table, and that table is always the
            ' clsDtGiftCardLog that called NewRowFromBuilder.
            m_dtGiftCardLog = CType(Me.Table, clsDtGiftCardLog)
        End Sub

        Public Property GiftCardLogID() As System.Guid
            Get
                Dim returnValue As Object
                returnValue = Me(m_dtGiftCardLog.GiftCardLogIDColumn)
                If (returnValue Is Nothing) Then
                    Return Nothing
                Else
                    Return CType(returnValue, System.Guid)
                End If
            End Get
            Set(ByVal value As System.Guid)
                Me(m_dtGiftCardLog.GiftCardLogIDColumn) = value
            End Set
        End Property

        Public Property GiftCardID() As Integer
            Get
                ' The column has no null handling here; reading it on a row whose card was never
                ' set casts DBNull and throws InvalidCastException.
                Return CType(Me(m_dtGiftCardLog.GiftCardIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(m_dtGiftCardLog.GiftCardIDColumn) = value
            End Set
        End Property

        Public Property TimestampUTC() As Date
            Get
                Return CType(Me(m_dtGiftCardLog.TimestampUTCColumn), Date)
            End Get
            Set(ByVal value As Date)
                Me(m_dtGiftCardLog.TimestampUTCColumn) = value
            End Set
        End Property

        Public Property Operation() As String
            Get
                Return CType(Me(m_dtGiftCardLog.OperationColumn), String)
            End Get
            Set(ByVal value As String)
                Me(m_dtGiftCardLog.OperationColumn) = value
            End Set
        End Property

        Public Property AmountAdded() As Decimal
            Get
                ' A DBNull value makes the cast throw InvalidCastException, which is rethrown as
                ' StrongTypingException; call IsAmountAddedNull first when the amount may be
                ' empty.
                Try
                    Return CType(Me(m_dtGiftCardLog.AmountAddedColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'AmountAdded' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(m_dtGiftCardLog.AmountAddedColumn) = value
            End Set
        End Property

        Public Function IsAmountAddedNull() As Boolean
            ' This is the only reliable way to tell an empty amount from zero, because the getter
            ' throws on DBNull.
            Return Me.IsNull(m_dtGiftCardLog.AmountAddedColumn)
        End Function

        Public Sub SetAmountAddedNull()
            ' Assigning DBNull is a normal edit, so it raises the row change events and marks the
            ' row modified.
            Me(m_dtGiftCardLog.AmountAddedColumn) = System.Convert.DBNull
        End Sub

        Public Property AmountDeducted() As Decimal
            Get
                Try
                    ' Same pattern as AmountAdded: DBNull gives InvalidCastException, rethrown as
                    ' StrongTypingException; check IsAmountDeductedNull first.
                    Return CType(Me(m_dtGiftCardLog.AmountDeductedColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'AmountDeducted' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(m_dtGiftCardLog.AmountDeductedColumn) = value
            End Set
        End Property

        Public Function IsAmountDeductedNull() As Boolean
            Return Me.IsNull(m_dtGiftCardLog.AmountDeductedColumn)
        End Function

        Public Sub SetAmountDeductedNull()
            Me(m_dtGiftCardLog.AmountDeductedColumn) = System.Convert.DBNull
        End Sub

        Public Property NewBalance() As Decimal
            Get
                ' The column rejects DBNull once the row is added, but a detached row whose
                ' balance was never set still throws InvalidCastException here.
                Return CType(Me(m_dtGiftCardLog.NewBalanceColumn), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me(m_dtGiftCardLog.NewBalanceColumn) = value
            End Set
        End Property

    End Class

#End Region

End Class

''' <summary>
''' Typed data set whose one built-in table is the gift card log, reached through the GiftCardLog
''' property.
''' </summary>
Friend Class clsDsGiftCardLog
    Inherits DataSet

    Private dtGiftCardLog As clsDbGiftCardLog.clsDtGiftCardLog
    ''' <summary>
    ''' Starts as IncludeSchema, so serialised data carries its full schema unless the caller
    ''' changes the mode.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' BeginInit and EndInit bracket the schema build; the removal handlers are attached before
        ' EndInit so they are live once construction ends.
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
        ' In binary form the base has already restored the tables, so only the table field is
        ' rebound, without re-reading the columns.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The schema travels as an XML string stored under the key XmlSchema.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            Dim schemaReader As System.Xml.XmlTextReader = New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema))
            ' With no resolver, the reader does not fetch external documents referenced from the
            ' schema text.
            schemaReader.XmlResolver = Nothing
            ds.ReadXmlSchema(schemaReader)
            ' The typed table is built around the table read from the schema, so a stream without
            ' a GiftCardLog table leaves dtGiftCardLog Nothing after InitVars.
            If (Not (ds.Tables("GiftCardLog")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbGiftCardLog.clsDtGiftCardLog(ds.Tables("GiftCardLog")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merging with MissingSchemaAction.Add brings in any further tables, columns or
            ' relations in the schema that the typed table does not hold.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Dim schemaReader As System.Xml.XmlTextReader = New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema))
            schemaReader.XmlResolver = Nothing
            Me.ReadXmlSchema(schemaReader)
        End If
        ' Loads the row data into the schema prepared above, so it must come after those steps.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property GiftCardLog() As clsDbGiftCardLog.clsDtGiftCardLog
        Get
            ' Returns the cached field, which is Nothing after the GiftCardLog table has been
            ' removed.
            Return Me.dtGiftCardLog
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Hidden from designer serialisation, together with ShouldSerializeTables returning False, so
    ''' designers do not write the collection out item by item.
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
    Public Overrides Function Clone() As DataSet
        ' The clone's table field is not yet bound after the base Clone, so InitVars binds it and
        ' its columns; the schema mode is then copied across.
        Dim cln As clsDsGiftCardLog = CType(MyBase.Clone, clsDsGiftCardLog)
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
        ' Reset clears the current tables and relations first, so the typed table read from the
        ' stream replaces the old one; the removals also trigger SchemaChanged.
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("GiftCardLog")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbGiftCardLog.clsDtGiftCardLog(ds.Tables("GiftCardLog")))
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
            ' Without an embedded schema, the XML is read into the existing typed schema and the
            ' table field is then rebound.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        ' Rewinds the stream after writing; otherwise XmlSchema.Read would start at the end and
        ' find nothing to read.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        ' The parameterless form also refreshes the table's cached columns.
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' CType of Nothing yields Nothing when no GiftCardLog table exists, which the check below
        ' allows for; a table of that name that is not the typed class makes the cast throw.
        Me.dtGiftCardLog = CType(MyBase.Tables("GiftCardLog"), clsDbGiftCardLog.clsDtGiftCardLog)
        If (initTable = True) Then
            If (Not (Me.dtGiftCardLog) Is Nothing) Then
                Me.dtGiftCardLog.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        ' The set name and namespace set here are what GetTypedDataSetSchema places in the schema
        ' it publishes.
        Me.DataSetName = "GiftCardLog"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/GiftCardLog.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtGiftCardLog = New clsDbGiftCardLog.clsDtGiftCardLog()
        MyBase.Tables.Add(Me.dtGiftCardLog)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeGiftCardLog() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals need a rebind, because a removed table or relation may be the one the
        ' field points at; added tables are not picked up here.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsGiftCardLog = New clsDsGiftCardLog()
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Only schemas with the same target namespace can be duplicates, so the byte comparison
        ' runs only when xs already holds that namespace.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    ' s2 is truncated and reused for each candidate schema; s1 holds the
                    ' serialised schema of this set for every comparison.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Schemas of different byte length cannot match, so the byte loop is skipped
                    ' for them.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Stops at the first differing byte; reaching the end of s1 means every
                        ' byte matched, so the existing schema is kept and nothing is added.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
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
        ' Reached when the namespace is new or no registered schema matched byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function

    Public Delegate Sub GiftCardLogRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbGiftCardLog.clsDtGiftCardLogRowChangeEventArgs)

End Class
