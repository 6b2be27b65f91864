Option Explicit On
Option Infer Off
Option Strict On

Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsDbOperator

#Region " Typed DataTable for Table Operator "

    ''' <summary>
    ''' A typed table over Operator. Code, name, master and active are required; the other columns
    ''' may be DBNull, which the IsNull and SetNull helpers of the row test and set.
    ''' </summary>
    Friend Class clsDtOperator
        Inherits TypedTableBase(Of clsDrOperator)

        ''' <summary>
        ''' Cached column references that every typed row accessor reads through. InitClass fills
        ''' them when the table builds its own schema, and InitVars fills them for a cloned or
        ''' deserialized table. Each one must point at a column actually in Columns, or the row
        ''' properties will read the wrong column or fail.
        ''' </summary>
        Private m_dcfldOperatorCode As DataColumn
        Private m_dcfldOperatorName As DataColumn
        Private m_dcfldOperatorPassword As DataColumn
        Private m_dcfldOperatorMaster As DataColumn
        Private m_dcfldOperatorActive As DataColumn
        Private m_dcfldOperatorDomainUser As DataColumn
        Private m_dcfldOperatorMSAGraderCode As DataColumn
        Private m_dcfldOperatorDomainIdentifier As DataColumn
        Private m_dcfldOperatorTimeoutMinutes As DataColumn
        Private m_dcOperatorPreviledge As DataColumn

        ''' <summary>
        ''' Builds the schema from scratch. The table name is fixed to "Operator", and InitClass
        ''' runs between BeginInit and EndInit so the ten columns are added as one initialization
        ''' batch.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            TableName = "Operator"
            BeginInit()
            InitClass()
            EndInit()
        End Sub
        ''' <summary>
        ''' Copies only table-level settings from an existing table, not its columns or rows. No
        ''' column is created or cached here, so the column properties return Nothing until columns
        ''' exist and InitVars has run. The source table must belong to a DataSet, because
        ''' table.DataSet is read without a check. CaseSensitive, Locale and Namespace are copied
        ''' only when they differ from that DataSet's values; otherwise they stay as this table's
        ''' defaults.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            TableName = table.TableName
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                CaseSensitive = table.CaseSensitive
            End If
            If table.Locale.ToString() <> table.DataSet.Locale.ToString() Then
                Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            Prefix = table.Prefix
            MinimumCapacity = table.MinimumCapacity
        End Sub
        ''' <summary>
        ''' The base constructor restores columns and rows from the serialized data. InitVars then
        ''' rebinds the cached column fields to those restored columns by name, which InitClass
        ''' cannot do because it would add a second set of columns.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub
        ''' <summary>
        ''' Returns the cached column, which is Nothing before InitClass or InitVars has run. The
        ''' typed row properties pass this column to the row indexer.
        ''' </summary>
        Public ReadOnly Property fldOperatorCodeColumn() As DataColumn
            Get
                Return m_dcfldOperatorCode
            End Get
        End Property
        Public ReadOnly Property fldOperatorNameColumn() As DataColumn
            Get
                Return m_dcfldOperatorName
            End Get
        End Property
        Public ReadOnly Property fldOperatorPasswordColumn() As DataColumn
            Get
                Return m_dcfldOperatorPassword
            End Get
        End Property
        Public ReadOnly Property fldOperatorMasterColumn() As DataColumn
            Get
                Return m_dcfldOperatorMaster
            End Get
        End Property
        Public ReadOnly Property fldOperatorActiveColumn() As DataColumn
            Get
                Return m_dcfldOperatorActive
            End Get
        End Property
        Public ReadOnly Property fldOperatorDomainUserColumn() As DataColumn
            Get
                Return m_dcfldOperatorDomainUser
            End Get
        End Property
        Public ReadOnly Property fldOperatorMSAGraderCodeColumn() As DataColumn
            Get
                Return m_dcfldOperatorMSAGraderCode
            End Get
        End Property
        Public ReadOnly Property fldOperatorDomainIdentifierColumn() As DataColumn
            Get
                Return m_dcfldOperatorDomainIdentifier
            End Get
        End Property
        Public ReadOnly Property fldOperatorTimeoutMinutesColumn() As DataColumn
            Get
                Return m_dcfldOperatorTimeoutMinutes
            End Get
        End Property
        Public ReadOnly Property OperatorPreviledgeColumn() As DataColumn
            Get
                Return m_dcOperatorPreviledge
            End Get
        End Property
        ''' <summary>
        ''' Mirrors Rows.Count, so rows marked Deleted but not yet accepted are still counted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Rows.Count
            End Get
        End Property
        ''' <summary>
        ''' The DirectCast holds because NewRowFromBuilder makes every row of this table a
        ''' clsDrOperator. An index outside 0 to Count-1 fails inside Rows.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrOperator
            Get
                Return DirectCast(Rows(index), clsDrOperator)
            End Get
        End Property
        ''' <summary>
        ''' These events are raised by the four On... overrides below, after the base DataTable
        ''' events for the same change.
        ''' </summary>
        Public Event OperatorRowChanging As OperatorRowChangeEventHandler
        Public Event OperatorRowChanged As OperatorRowChangeEventHandler
        Public Event OperatorRowDeleting As OperatorRowChangeEventHandler
        Public Event OperatorRowDeleted As OperatorRowChangeEventHandler
        ''' <summary>
        ''' Adds a row that is usually built with NewOperatorRow. Rows.Add rejects it if it already
        ''' belongs to a table, or if code, name, master or active is still DBNull.
        ''' </summary>
        Public Overloads Sub AddOperatorRow(ByVal row As clsDrOperator)
            Rows.Add(row)
        End Sub
        ''' <summary>
        ''' Creates, fills and adds a row in one call. Timeout minutes and the Guid are value types,
        ''' so this overload always stores a number and a Guid in them. To leave them DBNull, build
        ''' the row with NewOperatorRow and the SetNull helpers. Example: passing 7 as the code puts
        ''' 7 in ordinal 0, fldOperatorCode.
        ''' </summary>
        Public Overloads Function AddOperatorRow(ByVal fldOperatorCode As Int16, ByVal fldOperatorName As String, ByVal fldOperatorPassword As String, ByVal fldOperatorMaster As Boolean, ByVal fldOperatorActive As Boolean, ByVal fldOperatorDomainUser As String, ByVal fldOperatorMSAGraderCode As String, ByVal fldOperatorDomainIdentifier As String, ByVal fldOperatorTimeoutMinutes As Integer, ByVal OperatorPreviledge As Guid) As clsDrOperator
            Dim adrowNew As clsDrOperator = DirectCast(NewRow(), clsDrOperator)
            ' The values must follow the column order set up in InitClass.
            adrowNew.ItemArray = New Object() {fldOperatorCode, fldOperatorName, fldOperatorPassword, fldOperatorMaster, fldOperatorActive, fldOperatorDomainUser, fldOperatorMSAGraderCode, fldOperatorDomainIdentifier, fldOperatorTimeoutMinutes, OperatorPreviledge}
            Rows.Add(adrowNew)
            Return adrowNew
        End Function
        ''' <summary>
        ''' The base Clone copies the schema into a new clsDtOperator obtained from CreateInstance.
        ''' InitVars then points the clone's cached fields at the columns the clone actually holds,
        ''' looked up by name.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtOperator = DirectCast(MyBase.Clone(), clsDtOperator)
            cln.InitVars()
            Return cln
        End Function
        ''' <summary>
        ''' Lets base operations such as Clone produce this typed table instead of a plain
        ''' DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtOperator()
        End Function
        ''' <summary>
        ''' Looks up every column by the same name InitClass used. A name the Columns indexer does
        ''' not find yields Nothing, which leaves that field Nothing, and the matching row property
        ''' fails when used.
        ''' </summary>
        Friend Sub InitVars()
            m_dcfldOperatorCode = Columns(FieldNamefldOperatorCode)
            m_dcfldOperatorName = Columns(FieldNamefldOperatorName)
            m_dcfldOperatorPassword = Columns(FieldNamefldOperatorPassword)
            m_dcfldOperatorMaster = Columns(FieldNamefldOperatorMaster)
            m_dcfldOperatorActive = Columns(FieldNamefldOperatorActive)
            m_dcfldOperatorDomainUser = Columns(FieldNamefldOperatorDomainUser)
            m_dcfldOperatorMSAGraderCode = Columns(FieldNamefldOperatorMSAGraderCode)
            m_dcfldOperatorDomainIdentifier = Columns(FieldNamefldOperatorDomainIdentifier)
            m_dcfldOperatorTimeoutMinutes = Columns(FieldNamefldOperatorTimeoutMinutes)
            m_dcOperatorPreviledge = Columns(FieldNameOperatorPreviledge)
        End Sub
        ''' <summary>
        ''' Defines the schema. The order of Columns.Add fixes the column ordinals, and
        ''' AddOperatorRow's ItemArray depends on that order. Code, name, master and active reject
        ''' DBNull; the other six allow it. No primary key or unique constraint is declared, so two
        ''' rows may hold the same code.
        ''' </summary>
        Private Sub InitClass()
            ' Int16 limits codes to the range -32768 to 32767, matching the Int16 parameter of
            ' AddOperatorRow and the property setter.
            m_dcfldOperatorCode = New DataColumn(FieldNamefldOperatorCode, GetType(System.Int16), Nothing, System.Data.MappingType.Element)
            m_dcfldOperatorCode.AllowDBNull = False
            Columns.Add(m_dcfldOperatorCode)
            m_dcfldOperatorName = New DataColumn(FieldNamefldOperatorName, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldOperatorName.AllowDBNull = False
            Columns.Add(m_dcfldOperatorName)
            m_dcfldOperatorPassword = New DataColumn(FieldNamefldOperatorPassword, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldOperatorPassword.AllowDBNull = True
            Columns.Add(m_dcfldOperatorPassword)
            m_dcfldOperatorMaster = New DataColumn(FieldNamefldOperatorMaster, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcfldOperatorMaster.AllowDBNull = False
            Columns.Add(m_dcfldOperatorMaster)
            m_dcfldOperatorActive = New DataColumn(FieldNamefldOperatorActive, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcfldOperatorActive.AllowDBNull = False
            Columns.Add(m_dcfldOperatorActive)
            m_dcfldOperatorDomainUser = New DataColumn(FieldNamefldOperatorDomainUser, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldOperatorDomainUser.AllowDBNull = True
            Columns.Add(m_dcfldOperatorDomainUser)
            m_dcfldOperatorMSAGraderCode = New DataColumn(FieldNamefldOperatorMSAGraderCode, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldOperatorMSAGraderCode.AllowDBNull = True
            Columns.Add(m_dcfldOperatorMSAGraderCode)
            m_dcfldOperatorDomainIdentifier = New DataColumn(FieldNamefldOperatorDomainIdentifier, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldOperatorDomainIdentifier.AllowDBNull = True
            Columns.Add(m_dcfldOperatorDomainIdentifier)
            ' Int32 column that allows DBNull. This is why the fldOperatorTimeoutMinutes getter
            ' needs its StrongTypingException wrapper, unlike the required columns.
            m_dcfldOperatorTimeoutMinutes = New DataColumn(FieldNamefldOperatorTimeoutMinutes, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcfldOperatorTimeoutMinutes.AllowDBNull = True
            Columns.Add(m_dcfldOperatorTimeoutMinutes)
            ' Guid column that allows DBNull. Its getter and SetNull helper work like the string
            ' ones.
            m_dcOperatorPreviledge = New DataColumn(FieldNameOperatorPreviledge, GetType(System.Guid), Nothing, System.Data.MappingType.Element)
            m_dcOperatorPreviledge.AllowDBNull = True
            Columns.Add(m_dcOperatorPreviledge)
        End Sub
        ''' <summary>
        ''' Returns a detached row with this table's schema. It is not in Rows until
        ''' AddOperatorRow(row) or Rows.Add is called. No default values are set, so code, name,
        ''' master and active start as DBNull and must be assigned before adding.
        ''' </summary>
        Public Function NewOperatorRow() As clsDrOperator
            Return DirectCast(NewRow(), clsDrOperator)
        End Function
        ''' <summary>
        ''' The base DataTable calls this factory for every new row. That is why the casts to
        ''' clsDrOperator in Item, NewOperatorRow and the event overrides hold.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrOperator(builder)
        End Function
        ''' <summary>
        ''' Tells the base class the row type, so typed access over Rows agrees with
        ''' NewRowFromBuilder.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrOperator)
        End Function
        ''' <summary>
        ''' The base handlers run first, so handlers of the untyped RowChanged event see the change
        ''' before the typed OperatorRowChanged handlers. The row and action are passed through
        ''' unchanged.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent OperatorRowChanged(Me, New clsDtOperatorRowChangeEventArgs(DirectCast(e.Row, clsDrOperator), e.Action))
        End Sub
        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent OperatorRowChanging(Me, New clsDtOperatorRowChangeEventArgs(DirectCast(e.Row, clsDrOperator), e.Action))
        End Sub
        ''' <summary>
        ''' Raised after the row is marked Deleted. Its current values can no longer be read, so
        ''' handlers that call the typed getters on e.Row get an exception.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent OperatorRowDeleted(Me, New clsDtOperatorRowChangeEventArgs(DirectCast(e.Row, clsDrOperator), e.Action))
        End Sub
        ''' <summary>
        ''' Raised before the delete takes effect, while the row's current values can still be read
        ''' through the typed properties.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent OperatorRowDeleting(Me, New clsDtOperatorRowChangeEventArgs(DirectCast(e.Row, clsDrOperator), e.Action))
        End Sub
        ''' <summary>
        ''' Rows.Remove takes the row out of the collection instead of only marking it Deleted, so
        ''' no delete stays pending on this table for a later update. The deleting and deleted
        ''' events above still fire.
        ''' </summary>
        Public Sub RemoveOperatorRow(ByVal row As clsDrOperator)
            Rows.Remove(row)
        End Sub
        Public Delegate Sub OperatorRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtOperatorRowChangeEventArgs)
    End Class

    ''' <summary>
    ''' Typed row whose properties convert each column value to its typed form. It only works inside
    ''' a clsDtOperator, because every accessor reads that table's cached columns.
    ''' </summary>
    Friend Class clsDrOperator
        Inherits DataRow

        ''' <summary>
        ''' Owning table, cast once so each accessor can reach the cached columns without casting
        ''' Table again.
        ''' </summary>
        Private m_dtOperator As clsDtOperator

        ''' <summary>
        ''' Reached through NewRowFromBuilder, where Table is a clsDtOperator, so the CType
        ''' succeeds.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            m_dtOperator = CType(Table, clsDtOperator)
        End Sub

        ''' <summary>
        ''' The required-column getters have no Try block. On a detached row whose code is still
        ''' DBNull, the cast throws a plain InvalidCastException, not a StrongTypingException.
        ''' </summary>
        Public Property fldOperatorCode() As Int16
            Get
                Return CType(Me(m_dtOperator.fldOperatorCodeColumn), System.Int16)
            End Get
            Set(ByVal value As Int16)
                Me(m_dtOperator.fldOperatorCodeColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' The name column rejects DBNull only once the row is in the table. A new detached row can
        ''' still fail this cast.
        ''' </summary>
        Public Property fldOperatorName() As String
            Get
                Return CType(Me(m_dtOperator.fldOperatorNameColumn), System.String)
            End Get
            Set(ByVal value As String)
                Me(m_dtOperator.fldOperatorNameColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Nullable-column getters catch the cast failure and throw a StrongTypingException that
        ''' names the column. The original exception is kept as the inner exception.
        ''' </summary>
        Public Property fldOperatorPassword() As String
            Get
                Try
                    ' A DBNull value fails the cast. Call IsfldOperatorPasswordNull first to avoid the
                    ' StrongTypingException.
                    Return CType(Me(m_dtOperator.fldOperatorPasswordColumn), System.String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldOperatorPassword' in table 'Operator' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(m_dtOperator.fldOperatorPasswordColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Master and active are Boolean columns without DBNull, so these getters return True or
        ''' False for any row already in the table.
        ''' </summary>
        Public Property fldOperatorMaster() As Boolean
            Get
                Return CType(Me(m_dtOperator.fldOperatorMasterColumn), System.Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(m_dtOperator.fldOperatorMasterColumn) = value
            End Set
        End Property

        Public Property fldOperatorActive() As Boolean
            Get
                Return CType(Me(m_dtOperator.fldOperatorActiveColumn), System.Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(m_dtOperator.fldOperatorActiveColumn) = value
            End Set
        End Property

        Public Property fldOperatorDomainUser() As String
            Get
                Try
                    ' A DBNull value fails the cast. Call IsfldOperatorDomainUserNull first to avoid the
                    ' StrongTypingException.
                    Return CType(Me(m_dtOperator.fldOperatorDomainUserColumn), System.String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldOperatorDomainUser' in table 'Operator' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(m_dtOperator.fldOperatorDomainUserColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Works the same way as the password getter: a stored string is returned as is, and DBNull
        ''' becomes a StrongTypingException.
        ''' </summary>
        Public Property fldOperatorMSAGraderCode() As String
            Get
                Try
                    ' A DBNull value fails the cast. Call IsfldOperatorMSAGraderCodeNull first to avoid the
                    ' StrongTypingException.
                    Return CType(Me(m_dtOperator.fldOperatorMSAGraderCodeColumn), System.String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldOperatorMSAGraderCode' in table 'Operator' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(m_dtOperator.fldOperatorMSAGraderCodeColumn) = value
            End Set
        End Property

        Public Property fldOperatorDomainIdentifier() As String
            Get
                Try
                    ' A DBNull value fails the cast. Call IsfldOperatorDomainIdentifierNull first to avoid the
                    ' StrongTypingException.
                    Return CType(Me(m_dtOperator.fldOperatorDomainIdentifierColumn), System.String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldOperatorDomainIdentifier' in table 'Operator' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(m_dtOperator.fldOperatorDomainIdentifierColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the stored Int32; for example, a stored 15 returns 15. DBNull throws, so test
        ''' IsfldOperatorTimeoutMinutesNull first when the value may be missing.
        ''' </summary>
        Public Property fldOperatorTimeoutMinutes() As Integer
            Get
                Try
                    ' A DBNull value fails the cast. Call IsfldOperatorTimeoutMinutesNull first to avoid the
                    ' StrongTypingException.
                    Return CType(Me(m_dtOperator.fldOperatorTimeoutMinutesColumn), System.Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldOperatorTimeoutMinutes' in table 'Operator' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(m_dtOperator.fldOperatorTimeoutMinutesColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Unboxes the stored Guid. DBNull throws the wrapped exception, and a default Guid is
        ''' never returned in place of a missing one.
        ''' </summary>
        Public Property OperatorPreviledge() As Guid
            Get
                Try
                    ' A DBNull value fails the cast. Call IsOperatorPreviledgeNull first to avoid the
                    ' StrongTypingException.
                    Return CType(Me(m_dtOperator.OperatorPreviledgeColumn), System.Guid)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OperatorPreviledge' in table 'Operator' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Guid)
                Me(m_dtOperator.OperatorPreviledgeColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Tests the current value only. Callers use it as the guard before the matching getter.
        ''' </summary>
        Public Function IsfldOperatorPasswordNull() As Boolean
            Return IsNull(m_dtOperator.fldOperatorPasswordColumn)
        End Function

        ''' <summary>
        ''' Writes Convert.DBNull through the indexer, which raises the row change events like any
        ''' other assignment. Only the six nullable columns have these helpers. Writing DBNull into
        ''' code, name, master or active of a row in the table throws NoNullAllowedException.
        ''' </summary>
        Public Sub SetfldOperatorPasswordNull()
            Me(m_dtOperator.fldOperatorPasswordColumn) = System.Convert.DBNull
        End Sub

        Public Function IsfldOperatorDomainUserNull() As Boolean
            Return IsNull(m_dtOperator.fldOperatorDomainUserColumn)
        End Function

        Public Sub SetfldOperatorDomainUserNull()
            Me(m_dtOperator.fldOperatorDomainUserColumn) = System.Convert.DBNull
        End Sub

        Public Function IsfldOperatorMSAGraderCodeNull() As Boolean
            Return IsNull(m_dtOperator.fldOperatorMSAGraderCodeColumn)
        End Function

        Public Sub SetfldOperatorMSAGraderCodeNull()
            Me(m_dtOperator.fldOperatorMSAGraderCodeColumn) = System.Convert.DBNull
        End Sub

        Public Function IsfldOperatorDomainIdentifierNull() As Boolean
            Return IsNull(m_dtOperator.fldOperatorDomainIdentifierColumn)
        End Function

        Public Sub SetfldOperatorDomainIdentifierNull()
            Me(m_dtOperator.fldOperatorDomainIdentifierColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Guards fldOperatorTimeoutMinutes. A False result means the getter returns a number
        ''' without throwing.
        ''' </summary>
        Public Function IsfldOperatorTimeoutMinutesNull() As Boolean
            Return IsNull(m_dtOperator.fldOperatorTimeoutMinutesColumn)
        End Function

        ''' <summary>
        ''' Clears the timeout back to DBNull. This is the only typed way to do so, since the
        ''' Integer setter cannot take a missing value.
        ''' </summary>
        Public Sub SetfldOperatorTimeoutMinutesNull()
            Me(m_dtOperator.fldOperatorTimeoutMinutesColumn) = System.Convert.DBNull
        End Sub

        Public Function IsOperatorPreviledgeNull() As Boolean
            Return IsNull(m_dtOperator.OperatorPreviledgeColumn)
        End Function

        ''' <summary>
        ''' Clears the Guid back to DBNull, for the same reason as the timeout helper.
        ''' </summary>
        Public Sub SetOperatorPreviledgeNull()
            Me(m_dtOperator.OperatorPreviledgeColumn) = System.Convert.DBNull
        End Sub
    End Class

    ''' <summary>
    ''' Carries the typed row and the DataRowAction to the handlers of the four typed events.
    ''' </summary>
    Friend Class clsDtOperatorRowChangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Holds the live row object, not a copy of its values, so a handler that keeps it sees
        ''' later edits.
        ''' </summary>
        Private eventRow As clsDrOperator
        Private eventAction As DataRowAction

        ''' <summary>
        ''' Stores both values unchanged. The table builds a new instance for each event it raises.
        ''' </summary>
        Public Sub New(ByVal row As clsDrOperator, ByVal action As DataRowAction)
            MyBase.New()
            eventRow = row
            eventAction = action
        End Sub
        Public ReadOnly Property Row() As clsDrOperator
            Get
                Return eventRow
            End Get
        End Property
        ''' <summary>
        ''' The DataRowAction of the base event, for example Add, Change or Delete, chosen by the
        ''' DataTable that raised it.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return eventAction
            End Get
        End Property
    End Class

#End Region

End Class
