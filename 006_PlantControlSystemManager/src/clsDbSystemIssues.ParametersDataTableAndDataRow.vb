' Builds SQL Server parameters for the SystemIssues fields and defines a strongly typed in-memory
' table and row for the same eight columns. The shared Param functions turn typed values into
' SqlParameters, and the Like variants turn text into a substring pattern. clsDtSystemIssues
' creates its columns in a fixed order and caches them in private fields. clsDrSystemIssues reads
' and writes each value through those cached columns, so the table's fields must be set before any
' row property is used. The table re-raises the standard row events as typed events whose
' arguments carry a clsDrSystemIssues.
Option Explicit On

Imports System.Data.SqlClient

Partial Class clsDbSystemIssues
#Region "Param Functions"

    ''' <summary>
    ''' Builds a "contains" match for LIKE. A literal %, _ or [ in the input is wrapped as [%], [_]
    ''' or [[] so it matches itself rather than acting as a wildcard, e.g. "50% done" becomes
    ''' "%50[%] done%". Nothing as input throws, because Replace is called on it.
    ''' </summary>
    Friend Shared Function LikeParamfldSystemIssuesDescription(strfldSystemIssuesDescription As String) As System.Data.SqlClient.SqlParameter
        ' The pattern grows by four characters for each escaped wildcard plus the two wrapping %:
        ' "50% done" has 8 characters and the sent value has 12. No Size is set, so SqlClient
        ' infers the VarChar length from the value.
        Return New System.Data.SqlClient.SqlParameter() With {
           .ParameterName = "@fldSystemIssuesDescription",
           .SqlDbType = Data.SqlDbType.VarChar,
            .Value = "%" & EscapeLikeWildcards(strfldSystemIssuesDescription) & "%"
        }
    End Function

    ''' <summary>
    ''' BigInt is the 64-bit SQL type, so every Long value fits without narrowing.
    ''' </summary>
    Friend Shared Function ParamfldSystemIssuesStateID(lngfldSystemIssuesStateID As Long) As System.Data.SqlClient.SqlParameter
        Return New System.Data.SqlClient.SqlParameter() With {
           .ParameterName = "@fldSystemIssuesStateID",
           .SqlDbType = Data.SqlDbType.BigInt,
            .Value = lngfldSystemIssuesStateID
        }
    End Function

    Friend Shared Function ParamfldSystemIssuesComments(strfldSystemIssuesComments As String) As System.Data.SqlClient.SqlParameter
        Return New System.Data.SqlClient.SqlParameter() With {
           .ParameterName = "@fldSystemIssuesComments",
           .SqlDbType = Data.SqlDbType.VarChar,
            .Value = strfldSystemIssuesComments
        }
    End Function

    Friend Shared Function LikeParamfldSystemIssuesComments(strfldSystemIssuesComments As String) As System.Data.SqlClient.SqlParameter
        Return New System.Data.SqlClient.SqlParameter() With {
           .ParameterName = "@fldSystemIssuesComments",
           .SqlDbType = Data.SqlDbType.VarChar,
            .Value = "%" & EscapeLikeWildcards(strfldSystemIssuesComments) & "%"
        }
    End Function

    ''' <summary>
    ''' Int is the 32-bit SQL type, matching the range of a VB Integer.
    ''' </summary>
    Friend Shared Function ParamfldSystemIssuesPriority(intfldSystemIssuesPriority As Integer) As System.Data.SqlClient.SqlParameter
        Return New System.Data.SqlClient.SqlParameter() With {
           .ParameterName = "@fldSystemIssuesPriority",
           .SqlDbType = Data.SqlDbType.Int,
            .Value = intfldSystemIssuesPriority
        }
    End Function

    ''' <summary>
    ''' SqlDbType.DateTime covers a narrower range than a .NET Date, so a Date left at its default
    ''' (Date.MinValue) falls outside it and fails when the command runs.
    ''' </summary>
    Friend Shared Function ParamfldSystemIssuesCompleteDate(dtfldSystemIssuesCompleteDate As Date) As System.Data.SqlClient.SqlParameter
        Return New System.Data.SqlClient.SqlParameter() With {
           .ParameterName = "@fldSystemIssuesCompleteDate",
           .SqlDbType = Data.SqlDbType.DateTime,
            .Value = dtfldSystemIssuesCompleteDate
        }
    End Function
#End Region

    ''' <summary>
    ''' Typed DataTable for SystemIssues: every row it creates is a clsDrSystemIssues, and it
    ''' exposes each column through a property backed by a cached field.
    ''' </summary>
    Friend Class clsDtSystemIssues
        Inherits TypedTableBase(Of clsDrSystemIssues)

        ''' <summary>
        ''' Each column field is set either by InitClass, which creates the column, or by InitVars,
        ''' which finds an existing column by name; until one of them runs, the field is Nothing.
        ''' </summary>
        Private m_dcfldSystemIssuesID As DataColumn

        Private m_dcfldSystemIssuesDate As DataColumn

        Private m_dcfldSystemIssuesRaisedBy As DataColumn

        Private m_dcfldSystemIssuesDescription As DataColumn

        Private m_dcfldSystemIssuesStateID As DataColumn

        Private m_dcfldSystemIssuesComments As DataColumn

        Private m_dcfldSystemIssuesPriority As DataColumn

        Private m_dcfldSystemIssuesCompleteDate As DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "SystemIssues"
            ' BeginInit and EndInit bracket the column setup so the table finishes initialisation
            ' once, after all eight columns are in place.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies naming and layout settings from another table. Case sensitivity, locale and
        ''' namespace are set only where the source table differs from its DataSet, so that
        ''' otherwise the values come from whichever DataSet holds this table. Neither InitClass nor
        ''' InitVars runs here.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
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
        ''' The base constructor restores the columns from the serialized data. InitVars then points
        ''' the cached fields at those restored columns; without that step, every row property would
        ''' read through a Nothing column.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property fldSystemIssuesIDColumn As DataColumn
            Get
                Return Me.m_dcfldSystemIssuesID
            End Get
        End Property

        Public ReadOnly Property fldSystemIssuesDateColumn As DataColumn
            Get
                Return Me.m_dcfldSystemIssuesDate
            End Get
        End Property

        Public ReadOnly Property fldSystemIssuesRaisedByColumn As DataColumn
            Get
                Return Me.m_dcfldSystemIssuesRaisedBy
            End Get
        End Property

        Public ReadOnly Property fldSystemIssuesDescriptionColumn As DataColumn
            Get
                Return Me.m_dcfldSystemIssuesDescription
            End Get
        End Property

        Public ReadOnly Property fldSystemIssuesStateIDColumn As DataColumn
            Get
                Return Me.m_dcfldSystemIssuesStateID
            End Get
        End Property

        Public ReadOnly Property fldSystemIssuesCommentsColumn As DataColumn
            Get
                Return Me.m_dcfldSystemIssuesComments
            End Get
        End Property

        Public ReadOnly Property fldSystemIssuesPriorityColumn As DataColumn
            Get
                Return Me.m_dcfldSystemIssuesPriority
            End Get
        End Property

        Public ReadOnly Property fldSystemIssuesCompleteDateColumn As DataColumn
            Get
                Return Me.m_dcfldSystemIssuesCompleteDate
            End Get
        End Property

        ''' <summary>
        ''' Same value as Rows.Count, including rows marked Deleted but not yet accepted.
        ''' </summary>
        Public ReadOnly Property Count As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Index-based access. An index outside 0 to Count-1 throws from the Rows collection. The
        ''' cast holds because NewRowFromBuilder makes every row of this table a clsDrSystemIssues.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrSystemIssues
            Get
                Return CType(Me.Rows(index), clsDrSystemIssues)
            End Get
        End Property

        ''' <summary>
        ''' Each of these typed events is raised after the matching base DataTable event handling,
        ''' and only when a handler is attached.
        ''' </summary>
        Public Event SystemIssuesRowChanging As SystemIssuesRowChangeEventHandler

        Public Event SystemIssuesRowChanged As SystemIssuesRowChangeEventHandler

        Public Event SystemIssuesRowDeleting As SystemIssuesRowChangeEventHandler

        Public Event SystemIssuesRowDeleted As SystemIssuesRowChangeEventHandler

        ''' <summary>
        ''' The row must come from this table's NewSystemIssuesRow. Every column disallows nulls and
        ''' has no default, so adding a row with any field unset throws NoNullAllowedException.
        ''' </summary>
        Public Overloads Sub AddSystemIssuesRow(ByVal row As clsDrSystemIssues)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Values are placed by position into ItemArray, so this argument order must match the
        ''' column order in InitClass. For example, fldSystemIssuesPriority = 3 lands in the seventh
        ''' column, Priority.
        ''' </summary>
        Public Overloads Function AddSystemIssuesRow(ByVal fldSystemIssuesID As Long,
                    ByVal fldSystemIssuesDate As Date,
                                            ByVal fldSystemIssuesRaisedBy As String,
                                            ByVal fldSystemIssuesDescription As String,
                    ByVal fldSystemIssuesStateID As Long,
                                            ByVal fldSystemIssuesComments As String,
                                            ByVal fldSystemIssuesPriority As Integer,
                                            ByVal fldSystemIssuesCompleteDate As Date) As clsDrSystemIssues
            Dim rowclsDrSystemIssues As clsDrSystemIssues = CType(Me.NewRow, clsDrSystemIssues)
            Dim columnValuesArray() As Object = New Object() {fldSystemIssuesID, fldSystemIssuesDate, fldSystemIssuesRaisedBy, fldSystemIssuesDescription, fldSystemIssuesStateID, fldSystemIssuesComments, fldSystemIssuesPriority, fldSystemIssuesCompleteDate}
            rowclsDrSystemIssues.ItemArray = columnValuesArray
            Me.Rows.Add(rowclsDrSystemIssues)
            Return rowclsDrSystemIssues
        End Function

        ''' <summary>
        ''' The base Clone builds the copy through CreateInstance. InitVars then re-points the
        ''' copy's cached fields at its own columns, so the clone's rows don't read through the
        ''' original table's columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtSystemIssues = CType(MyBase.Clone, clsDtSystemIssues)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtSystemIssues()
        End Function

        ''' <summary>
        ''' Looks up each column by its shared field-name constant. If a name is not among the
        ''' table's columns, the lookup returns Nothing and the matching property fails when first
        ''' used.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcfldSystemIssuesID = MyBase.Columns(clsDbSystemIssues.FieldNamefldSystemIssuesID)
            Me.m_dcfldSystemIssuesDate = MyBase.Columns(clsDbSystemIssues.FieldNamefldSystemIssuesDate)
            Me.m_dcfldSystemIssuesRaisedBy = MyBase.Columns(clsDbSystemIssues.FieldNamefldSystemIssuesRaisedBy)
            Me.m_dcfldSystemIssuesDescription = MyBase.Columns(clsDbSystemIssues.FieldNamefldSystemIssuesDescription)
            Me.m_dcfldSystemIssuesStateID = MyBase.Columns(clsDbSystemIssues.FieldNamefldSystemIssuesStateID)
            Me.m_dcfldSystemIssuesComments = MyBase.Columns(clsDbSystemIssues.FieldNamefldSystemIssuesComments)
            Me.m_dcfldSystemIssuesPriority = MyBase.Columns(clsDbSystemIssues.FieldNamefldSystemIssuesPriority)
            Me.m_dcfldSystemIssuesCompleteDate = MyBase.Columns(clsDbSystemIssues.FieldNamefldSystemIssuesCompleteDate)
        End Sub

        ''' <summary>
        ''' Creating the columns in this order fixes the ItemArray positions that AddSystemIssuesRow
        ''' relies on. Setting AllowDBNull to False on all eight columns means every field,
        ''' CompleteDate included, needs a value before a row can be added. MappingType.Element
        ''' writes each column as an XML element when the table is serialised.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcfldSystemIssuesID = New DataColumn(clsDbSystemIssues.FieldNamefldSystemIssuesID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSystemIssuesID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldSystemIssuesID)
            Me.m_dcfldSystemIssuesDate = New DataColumn(clsDbSystemIssues.FieldNamefldSystemIssuesDate, GetType(Date), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSystemIssuesDate.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldSystemIssuesDate)
            Me.m_dcfldSystemIssuesRaisedBy = New DataColumn(clsDbSystemIssues.FieldNamefldSystemIssuesRaisedBy, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSystemIssuesRaisedBy.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldSystemIssuesRaisedBy)
            Me.m_dcfldSystemIssuesDescription = New DataColumn(clsDbSystemIssues.FieldNamefldSystemIssuesDescription, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSystemIssuesDescription.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldSystemIssuesDescription)
            Me.m_dcfldSystemIssuesStateID = New DataColumn(clsDbSystemIssues.FieldNamefldSystemIssuesStateID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSystemIssuesStateID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldSystemIssuesStateID)
            Me.m_dcfldSystemIssuesComments = New DataColumn(clsDbSystemIssues.FieldNamefldSystemIssuesComments, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSystemIssuesComments.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldSystemIssuesComments)
            Me.m_dcfldSystemIssuesPriority = New DataColumn(clsDbSystemIssues.FieldNamefldSystemIssuesPriority, GetType(Integer), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSystemIssuesPriority.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldSystemIssuesPriority)
            Me.m_dcfldSystemIssuesCompleteDate = New DataColumn(clsDbSystemIssues.FieldNamefldSystemIssuesCompleteDate, GetType(Date), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSystemIssuesCompleteDate.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldSystemIssuesCompleteDate)
        End Sub

        ''' <summary>
        ''' NewRow goes through NewRowFromBuilder, so the cast always succeeds. The returned row is
        ''' detached until passed to AddSystemIssuesRow.
        ''' </summary>
        Public Function NewSystemIssuesRow() As clsDrSystemIssues
            Return CType(Me.NewRow, clsDrSystemIssues)
        End Function

        ''' <summary>
        ''' Overriding this makes every NewRow call, including internal ones during Clone, Merge or
        ''' deserialisation, produce the typed row class.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrSystemIssues(builder)
        End Function

        ''' <summary>
        ''' Tells the base DataTable which row type to use when it builds arrays of rows for this
        ''' table.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrSystemIssues)
        End Function

        ''' <summary>
        ''' The base handler runs first so the standard RowChanged subscribers are notified before
        ''' the typed ones. SystemIssuesRowChangedEvent is the hidden backing field VB declares for
        ''' the event, and checking it for Nothing avoids building the event arguments when nobody
        ''' listens.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.SystemIssuesRowChangedEvent) Is Nothing) Then
                RaiseEvent SystemIssuesRowChanged(Me, New clsDtSystemIssuesRowChangeEventArgs(CType(e.Row, clsDrSystemIssues), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.SystemIssuesRowChangingEvent) Is Nothing) Then
                RaiseEvent SystemIssuesRowChanging(Me, New clsDtSystemIssuesRowChangeEventArgs(CType(e.Row, clsDrSystemIssues), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.SystemIssuesRowDeletedEvent) Is Nothing) Then
                RaiseEvent SystemIssuesRowDeleted(Me, New clsDtSystemIssuesRowChangeEventArgs(CType(e.Row, clsDrSystemIssues), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.SystemIssuesRowDeletingEvent) Is Nothing) Then
                RaiseEvent SystemIssuesRowDeleting(Me, New clsDtSystemIssuesRowChangeEventArgs(CType(e.Row, clsDrSystemIssues), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove detaches the row at once rather than marking it Deleted, so a later adapter
        ''' update will not see it as a deletion.
        ''' </summary>
        Public Sub RemoveSystemIssuesRow(ByVal row As clsDrSystemIssues)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub SystemIssuesRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtSystemIssuesRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' Typed row giving each SystemIssues column its own property.
    ''' </summary>
    Friend Class clsDrSystemIssues
        Inherits DataRow

        ''' <summary>
        ''' Holds the owning table, so each property can reach its cached DataColumn without a name
        ''' lookup.
        ''' </summary>
        Private m_dtSystemIssues As clsDtSystemIssues

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' Me.Table is the clsDtSystemIssues whose NewRowFromBuilder created this row, so the
            ' cast holds for rows made by that table.
            Me.m_dtSystemIssues = CType(Me.Table, clsDtSystemIssues)
        End Sub

        ''' <summary>
        ''' Every getter casts the stored value to the column's type, and every setter goes through
        ''' the DataRow indexer. That indexer checks the column's type and null rule and raises the
        ''' table's Changing and Changed events, including the typed ones.
        ''' </summary>
        Public Property fldSystemIssuesID As Long
            Get
                Return CType(Me(Me.m_dtSystemIssues.fldSystemIssuesIDColumn), Long)
            End Get
            Set(value As Long)
                Me(Me.m_dtSystemIssues.fldSystemIssuesIDColumn) = value
            End Set
        End Property

        Public Property fldSystemIssuesDate As Date
            Get
                Return CType(Me(Me.m_dtSystemIssues.fldSystemIssuesDateColumn), Date)
            End Get
            Set(value As Date)
                Me(Me.m_dtSystemIssues.fldSystemIssuesDateColumn) = value
            End Set
        End Property

        Public Property fldSystemIssuesRaisedBy As String
            Get
                Return CType(Me(Me.m_dtSystemIssues.fldSystemIssuesRaisedByColumn), String)
            End Get
            Set(value As String)
                Me(Me.m_dtSystemIssues.fldSystemIssuesRaisedByColumn) = value
            End Set
        End Property
        Public Property fldSystemIssuesDescription As String
            Get
                Return CType(Me(Me.m_dtSystemIssues.fldSystemIssuesDescriptionColumn), String)
            End Get
            Set(value As String)
                Me(Me.m_dtSystemIssues.fldSystemIssuesDescriptionColumn) = value
            End Set
        End Property

        Public Property fldSystemIssuesStateID As Long
            Get
                Return CType(Me(Me.m_dtSystemIssues.fldSystemIssuesStateIDColumn), Long)
            End Get
            Set(value As Long)
                Me(Me.m_dtSystemIssues.fldSystemIssuesStateIDColumn) = value
            End Set
        End Property

        Public Property fldSystemIssuesComments As String
            Get
                Return CType(Me(Me.m_dtSystemIssues.fldSystemIssuesCommentsColumn), String)
            End Get
            Set(value As String)
                Me(Me.m_dtSystemIssues.fldSystemIssuesCommentsColumn) = value
            End Set
        End Property

        Public Property fldSystemIssuesPriority As Integer
            Get
                Return CType(Me(Me.m_dtSystemIssues.fldSystemIssuesPriorityColumn), Integer)
            End Get
            Set(value As Integer)
                Me(Me.m_dtSystemIssues.fldSystemIssuesPriorityColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Because the column disallows nulls, an issue with no completion date still needs a Date
        ''' here; the table itself has no way to store "not completed".
        ''' </summary>
        Public Property fldSystemIssuesCompleteDate As Date
            Get
                Return CType(Me(Me.m_dtSystemIssues.fldSystemIssuesCompleteDateColumn), Date)
            End Get
            Set(value As Date)
                Me(Me.m_dtSystemIssues.fldSystemIssuesCompleteDateColumn) = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Carries the typed row and the DataRowAction for the typed events. Both are fixed at
    ''' construction and exposed read-only.
    ''' </summary>
    Friend Class clsDtSystemIssuesRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrSystemIssues

        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrSystemIssues, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row As clsDrSystemIssues
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class
End Class
