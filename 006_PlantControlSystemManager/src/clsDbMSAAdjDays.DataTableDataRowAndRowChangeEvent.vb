' Defines a strongly typed table that pairs integer days with decimal values, along with its row
' type and the argument object passed to its row events. The parameterless constructor builds the
' table's two non-nullable columns once. When a table comes from cloning, schema copying or
' deserialization instead, InitVars rebinds the cached column references by name. Each row caches
' its owning table when it is built, so its typed properties read and write through that table's
' column accessors. Base row notifications are rewrapped in the typed argument class and raised
' again only when a handler is attached.
Partial Friend NotInheritable Class clsDbMSAAdjDays
    Partial Friend Class clsDtMSAAdjDays
        Inherits Global.System.Data.TypedTableBase(Of clsDrMSAAdjDays)
        
        ''' <summary>
        ''' BeginInit and EndInit bracket InitClass, so the columns are created as one
        ''' initialization batch before the table is used.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.TableName = "MSAAdjDays"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        ''' <summary>
        ''' Copies only names and capacity from a plain table read from a schema; no columns are
        ''' created here, so InitVars must bind them after the data set merges them in. Case
        ''' sensitivity, locale and namespace are copied only when they differ from the source's
        ''' data set, and table.DataSet must not be Nothing or these comparisons throw.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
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
        
        ''' <summary>
        ''' The base constructor restores the columns from the stream, so only the cached column
        ''' references need rebinding.
        ''' </summary>
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        Public ReadOnly Property fldMSAAdjDayColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldMSAAdjDay
            End Get
        End Property
        
        Public ReadOnly Property fldMSAAdjValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldMSAAdjValue
            End Get
        End Property
        
        ''' <summary>
        ''' Rows marked deleted but not yet accepted still count, because they stay in the Rows
        ''' collection.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrMSAAdjDays
            Get
                ' The cast holds for rows created by this table, because NewRowFromBuilder makes
                ' each of them a clsDrMSAAdjDays.
                Return CType(Me.Rows(index),clsDrMSAAdjDays)
            End Get
        End Property
        
        Public Overloads Sub AddMSAAdjDaysRow(ByVal row As clsDrMSAAdjDays)
            Me.Rows.Add(row)
        End Sub
        
        ''' <summary>
        ''' ItemArray is positional, so the array must follow the column order from InitClass. For
        ''' example, AddMSAAdjDaysRow(3, 1.5D) builds a row with day 3 and value 1.5 and appends it
        ''' at once.
        ''' </summary>
        Public Overloads Function AddMSAAdjDaysRow(ByVal fldMSAAdjDay As Integer, ByVal fldMSAAdjValue As Decimal) As clsDrMSAAdjDays
            Dim rowclsDrMSAAdjDays As clsDrMSAAdjDays = CType(Me.NewRow,clsDrMSAAdjDays)
            Dim columnValuesArray() As Object = New Object() {fldMSAAdjDay, fldMSAAdjValue}
            rowclsDrMSAAdjDays.ItemArray = columnValuesArray
            Me.Rows.Add(rowclsDrMSAAdjDays)
            Return rowclsDrMSAAdjDays
        End Function
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            ' The clone's columns are separate objects from this table's, so InitVars rebinds the
            ' clone's fields to the columns it actually holds; otherwise they would point at the
            ' source table's columns.
            Dim cln As clsDtMSAAdjDays = CType(MyBase.Clone,clsDtMSAAdjDays)
            cln.InitVars
            Return cln
        End Function
        
        ''' <summary>
        ''' Lets base cloning produce this typed table rather than a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New clsDtMSAAdjDays()
        End Function
        
        ''' <summary>
        ''' Lookup by name returns Nothing for a missing column, so this only works after the
        ''' columns exist, as in Clone and the data set's InitVars.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcfldMSAAdjDay = MyBase.Columns(FieldNamefldMSAAdjDay)
            Me.m_dcfldMSAAdjValue = MyBase.Columns(FieldNamefldMSAAdjValue)
        End Sub
        
        ''' <summary>
        ''' Both columns forbid nulls, so adding a row that lacks either a day or a value fails at
        ''' insertion.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcfldMSAAdjDay = New Global.System.Data.DataColumn(FieldNamefldMSAAdjDay, GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldMSAAdjDay.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcfldMSAAdjDay)
            Me.m_dcfldMSAAdjValue = New Global.System.Data.DataColumn(FieldNamefldMSAAdjValue, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldMSAAdjValue.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcfldMSAAdjValue)
        End Sub
        
        ''' <summary>
        ''' The row is detached and its fields hold DBNull until they are set; it joins the table
        ''' only through AddMSAAdjDaysRow(row).
        ''' </summary>
        Public Function NewMSAAdjDaysRow() As clsDrMSAAdjDays
            Return CType(Me.NewRow,clsDrMSAAdjDays)
        End Function
        
        ''' <summary>
        ''' The base NewRow calls this, so every row the table creates is the typed row class that
        ''' the casts in this file depend on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New clsDrMSAAdjDays(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(clsDrMSAAdjDays)
        End Function
        
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' Base handlers run first; the typed argument object is allocated only when a
            ' subscriber exists.
            MyBase.OnRowChanged(e)
            If (Not (Me.MSAAdjDaysRowChangedEvent) Is Nothing) Then
                RaiseEvent MSAAdjDaysRowChanged(Me, New clsDtMSAAdjDaysRowChangeEventArgs(CType(e.Row,clsDrMSAAdjDays), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.MSAAdjDaysRowChangingEvent) Is Nothing) Then
                RaiseEvent MSAAdjDaysRowChanging(Me, New clsDtMSAAdjDaysRowChangeEventArgs(CType(e.Row,clsDrMSAAdjDays), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' The current values of a deleted row can no longer be read, so handlers of the
            ' deleted event should not read the typed properties.
            MyBase.OnRowDeleted(e)
            If (Not (Me.MSAAdjDaysRowDeletedEvent) Is Nothing) Then
                RaiseEvent MSAAdjDaysRowDeleted(Me, New clsDtMSAAdjDaysRowChangeEventArgs(CType(e.Row,clsDrMSAAdjDays), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.MSAAdjDaysRowDeletingEvent) Is Nothing) Then
                RaiseEvent MSAAdjDaysRowDeleting(Me, New clsDtMSAAdjDaysRowChangeEventArgs(CType(e.Row,clsDrMSAAdjDays), e.Action))
            End If
        End Sub
        
        Public Sub RemoveMSAAdjDaysRow(ByVal row As clsDrMSAAdjDays)
            ' Rows.Remove deletes the row and accepts the change, so the row leaves the table
            ' outright rather than staying marked deleted.
            Me.Rows.Remove(row)
        End Sub
        
        Public Delegate Sub MSAAdjDaysRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtMSAAdjDaysRowChangeEventArgs)
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Friend Class clsDrMSAAdjDays
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' Set once from Me.Table, so the property accessors reach column objects directly instead
        ''' of looking them up by name.
        ''' </summary>
        Private m_dtMSAAdjDays As clsDtMSAAdjDays
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtMSAAdjDays = CType(Me.Table,clsDtMSAAdjDays)
        End Sub
        
        Public Property fldMSAAdjDay() As Integer
            Get
                ' Reading a fresh row before this field is set fails the cast, because the field
                ' still holds DBNull.
                Return CType(Me(Me.m_dtMSAAdjDays.fldMSAAdjDayColumn),Integer)
            End Get
            Set
                Me(Me.m_dtMSAAdjDays.fldMSAAdjDayColumn) = value
            End Set
        End Property
        
        Public Property fldMSAAdjValue() As Decimal
            Get
                Return CType(Me(Me.m_dtMSAAdjDays.fldMSAAdjValueColumn),Decimal)
            End Get
            Set
                Me(Me.m_dtMSAAdjDays.fldMSAAdjValueColumn) = value
            End Set
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDtMSAAdjDaysRowChangeEventArgs
        Inherits Global.System.EventArgs
        
        Private eventRow As clsDrMSAAdjDays
        
        Private eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' Handlers get the already-cast row together with the action that triggered the event.
        ''' </summary>
        Public Sub New(ByVal row As clsDrMSAAdjDays, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As clsDrMSAAdjDays
            Get
                Return Me.eventRow
            End Get
        End Property
        
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
End Class
