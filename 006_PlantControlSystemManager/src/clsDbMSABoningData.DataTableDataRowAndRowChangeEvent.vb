' Typed data-table support for a boning-data table, in three parts. The table class removes rows
' and passes row-deleting notices on as a typed event. The row class exposes each column as a
' typed property, and the event-args class carries a row and its action to handlers. Every row
' property finds its column through the owning table that the row caches when it is built, so rows
' must come from this table class. The nullable integer columns must be checked with their
' Is...Null function before reading, because reading a DBNull value throws.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data


Partial Friend NotInheritable Class clsDbMSABoningData

    Partial Friend Class clsDtMSABoningData
        Inherits TypedTableBase(Of clsDrMSABoningData)

        ''' <summary>
        ''' The base call runs first, so the untyped RowDeleting event reaches its handlers before
        ''' the typed one. The typed event is raised only when something has subscribed, so no
        ''' event-args object is built otherwise.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.MSABoningDataRowDeletingEvent) Is Nothing) Then
                ' The cast of e.Row assumes every row in this table is the typed row class, which
                ' holds when rows are created through this table.
                RaiseEvent MSABoningDataRowDeleting(Me, New clsDtMSABoningDataRowChangeEventArgs(CType(e.Row, clsDrMSABoningData), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' DataRowCollection.Remove acts as Delete followed by AcceptChanges, so the row leaves the
        ''' table at once and no pending deletion is left for a data adapter to send to the
        ''' database.
        ''' </summary>
        Public Sub RemoveMSABoningDataRow(ByVal row As clsDrMSABoningData)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Handlers for the typed deleting event take this signature, so they get the row already
        ''' cast instead of a plain DataRow.
        ''' </summary>
        Public Delegate Sub MSABoningDataRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtMSABoningDataRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' Strongly typed row: each property reads or writes one column of the underlying DataRow by
    ''' the column object held on the owning table.
    ''' </summary>
    Friend Class clsDrMSABoningData
        Inherits DataRow

        ''' <summary>
        ''' Set once in the constructor and read by every property and null helper. Without it, each
        ''' access would have to cast Me.Table again.
        ''' </summary>
        Private m_dtMSABoningData As clsDtMSABoningData

        ''' <summary>
        ''' DataTable supplies the DataRowBuilder when it creates a row, so callers get rows through
        ''' the table rather than by calling this constructor.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' If the row belongs to a table that is not this typed table class, this cast throws
            ' and the row cannot be built.
            Me.m_dtMSABoningData = CType(Me.Table, clsDtMSABoningData)
        End Sub

        ''' <summary>
        ''' This property and the two string properties below have no Try/Catch and no null helpers,
        ''' so any failed conversion reaches the caller as it is, not as StrongTypingException.
        ''' </summary>
        Public Property fldMSABoningGroupID() As Integer
            Get
                Return CType(Me(Me.m_dtMSABoningData.fldMSABoningGroupIDColumn), Integer)
            End Get
            Set
                Me(Me.m_dtMSABoningData.fldMSABoningGroupIDColumn) = Value
            End Set
        End Property

        Public Property fldMSAMuscleCode() As String
            Get
                Return CType(Me(Me.m_dtMSABoningData.fldMSAMuscleCodeColumn), String)
            End Get
            Set
                Me(Me.m_dtMSABoningData.fldMSAMuscleCodeColumn) = Value
            End Set
        End Property

        Public Property fldMSAMuscleHangType() As String
            Get
                Return CType(Me(Me.m_dtMSABoningData.fldMSAMuscleHangTypeColumn), String)
            End Get
            Set
                Me(Me.m_dtMSABoningData.fldMSAMuscleHangTypeColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' The pattern used by all eight nullable integer columns from here to the end: the getter
        ''' unboxes the stored value, and a DBNull value makes the cast fail. The catch turns that
        ''' failure into StrongTypingException and keeps the original as the inner exception. For
        ''' example, if a row is loaded with this column empty, IsfldMSABoningDataMuscleGRLNull
        ''' returns True and reading this property throws.
        ''' </summary>
        Public Property fldMSABoningDataMuscleGRL() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtMSABoningData.fldMSABoningDataMuscleGRLColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSABoningDataMuscleGRL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                ' The setter can only store an Integer. SetfldMSABoningDataMuscleGRLNull is the
                ' way to put DBNull back.
                Me(Me.m_dtMSABoningData.fldMSABoningDataMuscleGRLColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Call this before reading the property to avoid the exception thrown for a DBNull value.
        ''' </summary>
        Public Function IsfldMSABoningDataMuscleGRLNull() As Boolean
            Return Me.IsNull(Me.m_dtMSABoningData.fldMSABoningDataMuscleGRLColumn)
        End Function

        Public Sub SetfldMSABoningDataMuscleGRLNull()
            ' Convert.DBNull is the same object as DBNull.Value, which DataRow uses to mark an
            ' empty column.
            Me(Me.m_dtMSABoningData.fldMSABoningDataMuscleGRLColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same read, write and null-check pattern as GRL. Only the column differs.
        ''' </summary>
        Public Property fldMSABoningDataMuscleRST() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtMSABoningData.fldMSABoningDataMuscleRSTColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSABoningDataMuscleRST' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtMSABoningData.fldMSABoningDataMuscleRSTColumn) = Value
            End Set
        End Property

        Public Function IsfldMSABoningDataMuscleRSTNull() As Boolean
            Return Me.IsNull(Me.m_dtMSABoningData.fldMSABoningDataMuscleRSTColumn)
        End Function

        Public Sub SetfldMSABoningDataMuscleRSTNull()
            Me(Me.m_dtMSABoningData.fldMSABoningDataMuscleRSTColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same pattern again. The exception message names the column, so a caller can tell which
        ''' field was empty.
        ''' </summary>
        Public Property fldMSABoningDataMuscleSFR() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtMSABoningData.fldMSABoningDataMuscleSFRColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSABoningDataMuscleSFR' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtMSABoningData.fldMSABoningDataMuscleSFRColumn) = Value
            End Set
        End Property

        Public Function IsfldMSABoningDataMuscleSFRNull() As Boolean
            Return Me.IsNull(Me.m_dtMSABoningData.fldMSABoningDataMuscleSFRColumn)
        End Function

        Public Sub SetfldMSABoningDataMuscleSFRNull()
            Me(Me.m_dtMSABoningData.fldMSABoningDataMuscleSFRColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same nullable integer pattern, with its own Is...Null and Set...Null helpers below.
        ''' </summary>
        Public Property fldMSABoningDataMuscleTSL() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtMSABoningData.fldMSABoningDataMuscleTSLColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSABoningDataMuscleTSL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtMSABoningData.fldMSABoningDataMuscleTSLColumn) = Value
            End Set
        End Property

        Public Function IsfldMSABoningDataMuscleTSLNull() As Boolean
            Return Me.IsNull(Me.m_dtMSABoningData.fldMSABoningDataMuscleTSLColumn)
        End Function

        Public Sub SetfldMSABoningDataMuscleTSLNull()
            Me(Me.m_dtMSABoningData.fldMSABoningDataMuscleTSLColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same nullable integer pattern as the columns above.
        ''' </summary>
        Public Property fldMSABoningDataMuscleSC() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtMSABoningData.fldMSABoningDataMuscleSCColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSABoningDataMuscleSC' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtMSABoningData.fldMSABoningDataMuscleSCColumn) = Value
            End Set
        End Property

        Public Function IsfldMSABoningDataMuscleSCNull() As Boolean
            Return Me.IsNull(Me.m_dtMSABoningData.fldMSABoningDataMuscleSCColumn)
        End Function

        Public Sub SetfldMSABoningDataMuscleSCNull()
            Me(Me.m_dtMSABoningData.fldMSABoningDataMuscleSCColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same nullable integer pattern as the columns above.
        ''' </summary>
        Public Property fldMSABoningDataMuscleCN() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtMSABoningData.fldMSABoningDataMuscleCNColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSABoningDataMuscleCN' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtMSABoningData.fldMSABoningDataMuscleCNColumn) = Value
            End Set
        End Property

        Public Function IsfldMSABoningDataMuscleCNNull() As Boolean
            Return Me.IsNull(Me.m_dtMSABoningData.fldMSABoningDataMuscleCNColumn)
        End Function

        Public Sub SetfldMSABoningDataMuscleCNNull()
            Me(Me.m_dtMSABoningData.fldMSABoningDataMuscleCNColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same nullable integer pattern as the columns above.
        ''' </summary>
        Public Property fldMSABoningDataMuscleSSB() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtMSABoningData.fldMSABoningDataMuscleSSBColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSABoningDataMuscleSSB' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtMSABoningData.fldMSABoningDataMuscleSSBColumn) = Value
            End Set
        End Property

        Public Function IsfldMSABoningDataMuscleSSBNull() As Boolean
            Return Me.IsNull(Me.m_dtMSABoningData.fldMSABoningDataMuscleSSBColumn)
        End Function

        Public Sub SetfldMSABoningDataMuscleSSBNull()
            Me(Me.m_dtMSABoningData.fldMSABoningDataMuscleSSBColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' The last nullable integer column. It follows the same getter, setter and null-helper
        ''' pattern.
        ''' </summary>
        Public Property fldMSABoningDataMuscleYAK() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtMSABoningData.fldMSABoningDataMuscleYAKColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSABoningDataMuscleYAK' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtMSABoningData.fldMSABoningDataMuscleYAKColumn) = Value
            End Set
        End Property

        Public Function IsfldMSABoningDataMuscleYAKNull() As Boolean
            Return Me.IsNull(Me.m_dtMSABoningData.fldMSABoningDataMuscleYAKColumn)
        End Function

        Public Sub SetfldMSABoningDataMuscleYAKNull()
            Me(Me.m_dtMSABoningData.fldMSABoningDataMuscleYAKColumn) = System.Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Carries the row and action to typed event handlers. Both values are fixed at construction
    ''' and exposed read-only.
    ''' </summary>
    Friend Class clsDtMSABoningDataRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrMSABoningData
        Private eventAction As DataRowAction

        ''' <summary>
        ''' OnRowDeleting builds this from the base event arguments, passing the cast row and the
        ''' base action unchanged.
        ''' </summary>
        Public Sub New(ByVal row As clsDrMSABoningData, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrMSABoningData
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' The DataRowAction comes straight from the DataRowChangeEventArgs received by
        ''' OnRowDeleting, so it matches what the untyped event reported.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class

End Class
