' Defines a typed table for employee positions with three columns (an integer ID, a required name
' string and a nullable Boolean price-change flag), the typed row that reads and writes those
' columns, and the event-argument type carried by its row events. InitClass builds the columns for
' a new table, while InitVars rebinds the cached column fields to columns the table already holds,
' which Clone relies on after the base copy. NewRowFromBuilder makes the table create
' clsRalbetoDrEmployeePosition rows, so the casts in the Add and event methods hold. Row events
' first run the base DataTable handling, then re-raise a typed event only when a handler is
' attached.
Imports System
Imports System.Data
Imports System.ComponentModel

Partial Friend NotInheritable Class clsRalbetoDbEmployeePosition

    Partial Friend Class clsRalbetoDtEmployeePosition
        Inherits TypedTableBase(Of clsRalbetoDrEmployeePosition)

        ''' <summary>
        ''' Raised after the base RowChanged handling; handlers receive the row already cast to the
        ''' typed row, plus the DataRowAction (Add, Change, Commit and so on).
        ''' </summary>
        Public Event EmployeePositionRowChanged As EmployeePositionRowChangeEventHandler

        ''' <summary>
        ''' Raised before a row is marked deleted, while its values can still be read.
        ''' </summary>
        Public Event EmployeePositionRowDeleting As EmployeePositionRowChangeEventHandler

        ''' <summary>
        ''' Raised after a row is marked deleted; reading current values from that row then throws.
        ''' </summary>
        Public Event EmployeePositionRowDeleted As EmployeePositionRowChangeEventHandler

        ''' <summary>
        ''' The row should come from NewEmployeePositionRow on this table; Rows.Add throws if the
        ''' row already belongs to a table.
        ''' </summary>
        Public Overloads Sub AddEmployeePositionRow(ByVal row As clsRalbetoDrEmployeePosition)
            Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Fills all three columns positionally through ItemArray, so the array order must match
        ''' the column order set in InitClass: ID, name, flag. For example (7, "Foreman", True)
        ''' gives ID 7, name "Foreman" and flag True, and the row is added and returned in one step.
        ''' </summary>
        Public Overloads Function AddEmployeePositionRow(ByVal EmployeePositionID As Integer, ByVal EmployeePosition As String, ByVal EmployeePositionIsAllowPriceChange As Boolean) As clsRalbetoDrEmployeePosition
            Dim rowclsRalbetoDrEmployeePosition As clsRalbetoDrEmployeePosition = CType(NewRow, clsRalbetoDrEmployeePosition)
            Dim columnValuesArray() As Object = New Object() {EmployeePositionID, EmployeePosition, EmployeePositionIsAllowPriceChange}
            rowclsRalbetoDrEmployeePosition.ItemArray = columnValuesArray
            Rows.Add(rowclsRalbetoDrEmployeePosition)
            Return rowclsRalbetoDrEmployeePosition
        End Function

        ''' <summary>
        ''' The base Clone builds the copy through CreateInstance and copies the columns; InitVars
        ''' then points the copy's cached column fields at its own columns so typed row accessors
        ''' read the copy, not the source.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsRalbetoDtEmployeePosition = CType(MyBase.Clone, clsRalbetoDtEmployeePosition)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Makes base copy operations produce this typed table instead of a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsRalbetoDtEmployeePosition
        End Function

        ''' <summary>
        ''' Looks columns up by name, so it suits a table whose schema already exists (a clone or a
        ''' loaded table); a name that is not found leaves its field Nothing.
        ''' </summary>
        Friend Sub InitVars()
            m_dcEmployeePositionID = Columns(FieldNameEmployeePositionID)
            m_dcEmployeePosition = Columns(FieldNameEmployeePosition)
            m_dcEmployeePositionIsAllowPriceChange = Columns(FieldNameEmployeePositionIsAllowPriceChange)
        End Sub

        ''' <summary>
        ''' ID and name reject DBNull while the flag accepts it, which is why the row offers
        ''' null-check and set-null helpers only for the flag.
        ''' </summary>
        Private Sub InitClass()
            m_dcEmployeePositionID = New DataColumn(FieldNameEmployeePositionID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcEmployeePositionID.AllowDBNull = False
            Columns.Add(m_dcEmployeePositionID)
            m_dcEmployeePosition = New DataColumn(FieldNameEmployeePosition, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcEmployeePosition.AllowDBNull = False
            Columns.Add(m_dcEmployeePosition)
            m_dcEmployeePositionIsAllowPriceChange = New DataColumn(FieldNameEmployeePositionIsAllowPriceChange, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcEmployeePositionIsAllowPriceChange.AllowDBNull = True
            Columns.Add(m_dcEmployeePositionIsAllowPriceChange)
        End Sub

        ''' <summary>
        ''' Returns a detached typed row with this table's schema; it is not in Rows until added.
        ''' </summary>
        Public Function NewEmployeePositionRow() As clsRalbetoDrEmployeePosition
            Return CType(NewRow, clsRalbetoDrEmployeePosition)
        End Function

        ''' <summary>
        ''' The base NewRow calls this factory; returning the typed row here is what lets the CType
        ''' casts in this class succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsRalbetoDrEmployeePosition(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsRalbetoDrEmployeePosition)
        End Function

        ''' <summary>
        ''' Base handling runs first, so the untyped RowChanged event fires before the typed one;
        ''' the Nothing check skips building event args when no handler is attached.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (EmployeePositionRowChangedEvent) Is Nothing) Then
                RaiseEvent EmployeePositionRowChanged(Me, New clsRalbetoDtEmployeePositionRowChangeEventArgs(CType(e.Row, clsRalbetoDrEmployeePosition), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (EmployeePositionRowChangingEvent) Is Nothing) Then
                RaiseEvent EmployeePositionRowChanging(Me, New clsRalbetoDtEmployeePositionRowChangeEventArgs(CType(e.Row, clsRalbetoDrEmployeePosition), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (EmployeePositionRowDeletedEvent) Is Nothing) Then
                RaiseEvent EmployeePositionRowDeleted(Me, New clsRalbetoDtEmployeePositionRowChangeEventArgs(CType(e.Row, clsRalbetoDrEmployeePosition), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (EmployeePositionRowDeletingEvent) Is Nothing) Then
                RaiseEvent EmployeePositionRowDeleting(Me, New clsRalbetoDtEmployeePositionRowChangeEventArgs(CType(e.Row, clsRalbetoDrEmployeePosition), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection outright instead of marking it Deleted.
        ''' </summary>
        Public Sub RemoveEmployeePositionRow(ByVal row As clsRalbetoDrEmployeePosition)
            Rows.Remove(row)
        End Sub

        Public Delegate Sub EmployeePositionRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtEmployeePositionRowChangeEventArgs)

    End Class

    Friend Class clsRalbetoDrEmployeePosition
        Inherits DataRow

        Private m_dtEmployeePosition As clsRalbetoDtEmployeePosition

        ''' <summary>
        ''' Caches the owning table as the typed table so the property accessors can reach its
        ''' column fields.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            m_dtEmployeePosition = CType(Me.Table, clsRalbetoDtEmployeePosition)
        End Sub

        Public Property EmployeePositionID() As Integer
            Get
                Return CType(Me(m_dtEmployeePosition.EmployeePositionIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(m_dtEmployeePosition.EmployeePositionIDColumn) = value
            End Set
        End Property

        Public Property EmployeePosition() As String
            Get
                Return CType(Me(m_dtEmployeePosition.EmployeePositionColumn), String)
            End Get
            Set(ByVal value As String)
                Me(m_dtEmployeePosition.EmployeePositionColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' A DBNull flag makes the cast throw InvalidCastException, rethrown as
        ''' StrongTypingException; callers should test IsEmployeePositionIsAllowPriceChangeNull
        ''' first.
        ''' </summary>
        Public Property EmployeePositionIsAllowPriceChange() As Boolean
            Get
                Try
                    Return CType(Me(m_dtEmployeePosition.EmployeePositionIsAllowPriceChangeColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'EmployeePositionIsAllowPriceChange' in table 'dtDataTable' is " & _
                            "DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(m_dtEmployeePosition.EmployeePositionIsAllowPriceChangeColumn) = value
            End Set
        End Property

        Public Function IsEmployeePositionIsAllowPriceChangeNull() As Boolean
            Return Me.IsNull(m_dtEmployeePosition.EmployeePositionIsAllowPriceChangeColumn)
        End Function

        ''' <summary>
        ''' Stores DBNull, which InitClass permits for this column only.
        ''' </summary>
        Public Sub SetEmployeePositionIsAllowPriceChangeNull()
            Me(m_dtEmployeePosition.EmployeePositionIsAllowPriceChangeColumn) = System.Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Carries the typed row and the action of one row event to the typed handlers.
    ''' </summary>
    Friend Class clsRalbetoDtEmployeePositionRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsRalbetoDrEmployeePosition

        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrEmployeePosition, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrEmployeePosition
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
