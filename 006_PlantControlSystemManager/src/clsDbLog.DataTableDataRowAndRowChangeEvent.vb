' Defines a strongly typed log table, its row type and the arguments for its row-change events,
' nested in clsDbLog. The table builds five typed columns. Because it overrides NewRowFromBuilder
' and GetRowType, every row that NewRow or NewLogRow creates is a clsDrLog bound to that table.
' Each row property reads or writes its cell through the table's column objects and converts the
' stored Object to the property's type. The four row-change overrides first run the base DataTable
' handling, then raise the change again as a typed event carrying the clsDrLog and its
' DataRowAction.
Partial Friend NotInheritable Class clsDbLog

    Partial Friend Class clsDtLog
        Inherits Global.System.Data.TypedTableBase(Of clsDrLog)

        ''' <summary>
        ''' Column objects created by InitClass and kept for the table's lifetime; each of the five
        ''' matches one typed property on clsDrLog.
        ''' </summary>
        Private m_dcfldLogID As Global.System.Data.DataColumn

        Private m_dcfldLogDateTime As Global.System.Data.DataColumn

        Private m_dcfldOperatorCode As Global.System.Data.DataColumn

        Private m_dcfldLogDescription As Global.System.Data.DataColumn

        Private m_dcfldLogTypeID As Global.System.Data.DataColumn

        ''' <summary>
        ''' Typed counterparts of the base row events, raised only from the overrides below after
        ''' the base handler has run.
        ''' </summary>
        Public Event LogRowChanging As LogRowChangeEventHandler

        Public Event LogRowChanged As LogRowChangeEventHandler

        Public Event LogRowDeleting As LogRowChangeEventHandler

        Public Event LogRowDeleted As LogRowChangeEventHandler

        ''' <summary>
        ''' Creates the columns in a fixed order (LogID, LogDateTime, OperatorCode, LogDescription,
        ''' LogTypeID), so ordinal 0 is the ID and ordinal 4 is the type. Only LogDescription
        ''' accepts DBNull, and no column is given a default value. A fresh row therefore holds
        ''' DBNull in all five cells, and the four non-nullable ones must be set before the row is
        ''' added to Rows, or the add fails on the null constraint.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcfldLogID = New Global.System.Data.DataColumn(FieldNamefldLogID, GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldLogID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldLogID)
            Me.m_dcfldLogDateTime = New Global.System.Data.DataColumn(FieldNamefldLogDateTime, GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldLogDateTime.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldLogDateTime)
            Me.m_dcfldOperatorCode = New Global.System.Data.DataColumn(FieldNamefldOperatorCode, GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldOperatorCode.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldOperatorCode)
            Me.m_dcfldLogDescription = New Global.System.Data.DataColumn(FieldNamefldLogDescription, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldLogDescription.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldLogDescription)
            Me.m_dcfldLogTypeID = New Global.System.Data.DataColumn(FieldNamefldLogTypeID, GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldLogTypeID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldLogTypeID)
        End Sub

        ''' <summary>
        ''' Returns a detached row with this table's schema that is not in Rows until the caller
        ''' adds it; the cast holds because NewRowFromBuilder always builds a clsDrLog.
        ''' </summary>
        Public Function NewLogRow() As clsDrLog
            Return CType(Me.NewRow, clsDrLog)
        End Function

        ''' <summary>
        ''' The base DataTable calls this whenever it creates a row, so rows that are loaded or
        ''' imported are also clsDrLog.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New clsDrLog(builder)
        End Function

        ''' <summary>
        ''' Tells the base class which row type to use when it creates arrays of rows.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(clsDrLog)
        End Function

        ''' <summary>
        ''' Base processing runs first, so the row's state is already updated. The typed event is
        ''' raised only when a handler is attached, which avoids building event arguments otherwise.
        ''' LogRowChangedEvent is the hidden field Visual Basic creates for the event.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.LogRowChangedEvent) Is Nothing) Then
                RaiseEvent LogRowChanged(Me, New clsDtLogRowChangeEventArgs(CType(e.Row, clsDrLog), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.LogRowChangingEvent) Is Nothing) Then
                RaiseEvent LogRowChanging(Me, New clsDtLogRowChangeEventArgs(CType(e.Row, clsDrLog), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.LogRowDeletedEvent) Is Nothing) Then
                RaiseEvent LogRowDeleted(Me, New clsDtLogRowChangeEventArgs(CType(e.Row, clsDrLog), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Follows the same pattern: the base handler runs first, then the typed event fires only
        ''' if it has subscribers.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.LogRowDeletingEvent) Is Nothing) Then
                RaiseEvent LogRowDeleting(Me, New clsDtLogRowChangeEventArgs(CType(e.Row, clsDrLog), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Removes the row from Rows outright rather than only marking it Deleted.
        ''' </summary>
        Public Sub RemoveLogRow(ByVal row As clsDrLog)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub LogRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtLogRowChangeEventArgs)

    End Class

    Friend Class clsDrLog
        Inherits Global.System.Data.DataRow

        Private m_dtLog As clsDtLog

        ''' <summary>
        ''' Caches the owning table as clsDtLog so each property can reach the typed columns without
        ''' casting again.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtLog = CType(Me.Table, clsDtLog)
        End Sub

        ''' <summary>
        ''' The getter casts the stored Object. On a row whose ID was never set, the cell is DBNull
        ''' and the cast throws an InvalidCastException, which is not wrapped as it is in
        ''' fldLogDescription.
        ''' </summary>
        Public Property fldLogID() As Long
            Get
                Return CType(Me(Me.m_dtLog.fldLogIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtLog.fldLogIDColumn) = value
            End Set
        End Property

        Public Property fldLogDateTime() As Date
            Get
                Return CType(Me(Me.m_dtLog.fldLogDateTimeColumn), Date)
            End Get
            Set(ByVal value As Date)
                Me(Me.m_dtLog.fldLogDateTimeColumn) = value
            End Set
        End Property

        Public Property fldOperatorCode() As Short
            Get
                Return CType(Me(Me.m_dtLog.fldOperatorCodeColumn), Short)
            End Get
            Set(ByVal value As Short)
                Me(Me.m_dtLog.fldOperatorCodeColumn) = value
            End Set
        End Property

        Public Property fldLogDescription() As String
            Get
                ' DBNull cannot be cast to String, so a null description surfaces as a
                ' StrongTypingException; call IsfldLogDescriptionNull first to avoid it.
                Try
                    Return CType(Me(Me.m_dtLog.fldLogDescriptionColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'fldLogDescription' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtLog.fldLogDescriptionColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' True when the description cell holds DBNull, which only this column of the table can
        ''' hold.
        ''' </summary>
        Public Function IsfldLogDescriptionNull() As Boolean
            Return Me.IsNull(Me.m_dtLog.fldLogDescriptionColumn)
        End Function

        ''' <summary>
        ''' Stores DBNull, which is allowed because this column alone accepts it; afterwards
        ''' IsfldLogDescriptionNull returns True and the getter throws.
        ''' </summary>
        Public Sub SetfldLogDescriptionNull()
            Me(Me.m_dtLog.fldLogDescriptionColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property fldLogTypeID() As Long
            Get
                Return CType(Me(Me.m_dtLog.fldLogTypeIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtLog.fldLogTypeIDColumn) = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Carries the row and action passed to each typed event; the table builds a fresh instance
    ''' every time it raises one, and both values are read-only afterwards.
    ''' </summary>
    Friend Class clsDtLogRowChangeEventArgs
        Inherits Global.System.EventArgs

        Private eventRow As clsDrLog

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As clsDrLog, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrLog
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
