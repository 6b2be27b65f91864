' Defines the typed DataTable for BatchProductTemplate, nested in clsDbBatchProductTemplate, with
' seven columns and rows of type clsDrBatchProductTemplate. The parameterless constructor builds
' the columns in InitClass and caches each one in a field. After deserialization or cloning,
' InitVars re-reads those fields from the existing columns by name. Rows come from
' NewRowFromBuilder, and GetRowType reports the same type, which is what lets the lookup functions
' in the enclosing class cast rows and row arrays to clsDrBatchProductTemplate.
Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class clsDbBatchProductTemplate

    ''' <summary>
    ''' Represents the strongly named DataTable class for table "BatchProductTemplate".
    ''' </summary>
    Partial Friend Class clsDtBatchProductTemplate
        Inherits TypedTableBase(Of clsDrBatchProductTemplate)

        ''' <summary>
        ''' These cached column references are set by InitClass for a new table or by InitVars for
        ''' an existing one. They stay Nothing until one of those runs.
        ''' </summary>
        Private m_dcfldBatchProductTemplateID As DataColumn
        Private m_dcfldBatchProductTemplateName As DataColumn
        Private m_dcfldBatchProductTemplateActive As DataColumn
        Private m_dcfldBatchProductTemplateProductCode As DataColumn
        Private m_dcBatchProductTemplateButtonOrder As DataColumn
        Private m_dcBatchProductTemplateTotal As DataColumn
        Private m_dcBatchProductTemplatePerKilo As DataColumn

        Public Sub New()

            MyBase.New()

            Me.TableName = "BatchProductTemplate"
            ' The column setup is wrapped in BeginInit and EndInit, so the table is in
            ' initialization mode while the columns are added.
            Me.BeginInit()
            InitClass()
            Me.EndInit()

        End Sub

        ''' <summary>
        ''' Copies table-level settings from table but creates no columns and sets none of the
        ''' column fields. table.DataSet must not be Nothing, or the comparisons below throw.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)

            Me.TableName = table.TableName
            ' The case, locale and namespace settings are copied only where the source table's
            ' value differs from its DataSet's value.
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

        Protected Sub New( _
            ByVal info As Runtime.Serialization.SerializationInfo, _
            ByVal context As Runtime.Serialization.StreamingContext _
        )

            MyBase.New(info, context)
            ' The base constructor restores the columns from info, and InitVars then points the
            ' fields at them.
            InitVars()

        End Sub

        Public ReadOnly Property fldBatchProductTemplateIDColumn() As DataColumn
            Get
                Return m_dcfldBatchProductTemplateID
            End Get
        End Property

        Public ReadOnly Property fldBatchProductTemplateNameColumn() As DataColumn
            Get
                Return m_dcfldBatchProductTemplateName
            End Get
        End Property

        Public ReadOnly Property fldBatchProductTemplateActiveColumn() As DataColumn
            Get
                Return m_dcfldBatchProductTemplateActive
            End Get
        End Property

        Public ReadOnly Property fldBatchProductTemplateProductCodeColumn() As DataColumn
            Get
                Return m_dcfldBatchProductTemplateProductCode
            End Get
        End Property

        Public ReadOnly Property BatchProductTemplateButtonOrderColumn() As DataColumn
            Get
                Return m_dcBatchProductTemplateButtonOrder
            End Get
        End Property

        Public ReadOnly Property BatchProductTemplateTotalColumn() As DataColumn
            Get
                Return m_dcBatchProductTemplateTotal
            End Get
        End Property

        Public ReadOnly Property BatchProductTemplatePerKiloColumn() As DataColumn
            Get
                Return m_dcBatchProductTemplatePerKilo
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                ' Rows.Count includes rows marked Deleted until their changes are accepted.
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrBatchProductTemplate
            Get
                ' The index is zero-based. An index outside the range throws from Rows.
                Return CType(Me.Rows(index), clsDrBatchProductTemplate)
            End Get
        End Property

        Public Overloads Sub AddBatchProductTemplateRow( _
            ByVal row As clsDrBatchProductTemplate _
        )

            ' The row must have been made by this table, for example through
            ' NewBatchProductTemplateRow. Rows.Add rejects a row that belongs to another table.
            Me.Rows.Add(row)

        End Sub

        Public Overloads Function AddBatchProductTemplateRow( _
            ByVal fldBatchProductTemplateID As Int64, _
            ByVal fldBatchProductTemplateName As String, _
            ByVal fldBatchProductTemplateActive As Boolean, _
            ByVal fldBatchProductTemplateProductCode As String, _
            ByVal BatchProductTemplateButtonOrder As Int32, _
            ByVal BatchProductTemplateTotal As Decimal, _
            ByVal BatchProductTemplatePerKilo As Decimal _
        ) As clsDrBatchProductTemplate

            Dim drBatchProductTemplate As clsDrBatchProductTemplate = CType(Me.NewRow(), clsDrBatchProductTemplate)

            ' The order must match the column order in InitClass: ID, name, active, product code,
            ' button order, total, per kilo, at positions 0 to 6. Because the last three
            ' parameters are non-nullable types, this overload cannot store NULL in those columns.
            Dim columnValuesArray() As Object = New Object() { _
                    fldBatchProductTemplateID, _
                    fldBatchProductTemplateName, _
                    fldBatchProductTemplateActive, _
                    fldBatchProductTemplateProductCode, _
                    BatchProductTemplateButtonOrder, _
                    BatchProductTemplateTotal, _
                    BatchProductTemplatePerKilo}

            drBatchProductTemplate.ItemArray = columnValuesArray
            Me.Rows.Add(drBatchProductTemplate)
            Return drBatchProductTemplate

        End Function

        Public Overrides Function Clone() As DataTable

            Dim dtClone As clsDtBatchProductTemplate = CType(MyBase.Clone(), clsDtBatchProductTemplate)
            ' The fields are re-read by name so that they refer to the clone's columns.
            dtClone.InitVars()
            Return dtClone

        End Function

        Protected Overrides Function CreateInstance() As DataTable

            ' Used by the base class when it clones or copies, so the new table is a
            ' clsDtBatchProductTemplate.
            Return New clsDtBatchProductTemplate()

        End Function

        Friend Sub InitVars()

            ' The lookups are by column name. A name that the columns collection doesn't contain
            ' leaves that field Nothing.
            m_dcfldBatchProductTemplateID = MyBase.Columns(FieldNamefldBatchProductTemplateID)
            m_dcfldBatchProductTemplateName = MyBase.Columns(FieldNamefldBatchProductTemplateName)
            m_dcfldBatchProductTemplateActive = MyBase.Columns(FieldNamefldBatchProductTemplateActive)
            m_dcfldBatchProductTemplateProductCode = MyBase.Columns(FieldNamefldBatchProductTemplateProductCode)
            m_dcBatchProductTemplateButtonOrder = MyBase.Columns(FieldNameBatchProductTemplateButtonOrder)
            m_dcBatchProductTemplateTotal = MyBase.Columns(FieldNameBatchProductTemplateTotal)
            m_dcBatchProductTemplatePerKilo = MyBase.Columns(FieldNameBatchProductTemplatePerKilo)

        End Sub

        Private Sub InitClass()

            ' The order in which columns are added here fixes their ItemArray positions. The first
            ' four columns reject nulls, while button order, total and per kilo allow them.
            m_dcfldBatchProductTemplateID = New DataColumn(FieldNamefldBatchProductTemplateID, GetType(Int64), Nothing, MappingType.Element)
            m_dcfldBatchProductTemplateID.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldBatchProductTemplateID)
            m_dcfldBatchProductTemplateName = New DataColumn(FieldNamefldBatchProductTemplateName, GetType(String), Nothing, MappingType.Element)
            m_dcfldBatchProductTemplateName.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldBatchProductTemplateName)
            m_dcfldBatchProductTemplateActive = New DataColumn(FieldNamefldBatchProductTemplateActive, GetType(Boolean), Nothing, MappingType.Element)
            m_dcfldBatchProductTemplateActive.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldBatchProductTemplateActive)
            m_dcfldBatchProductTemplateProductCode = New DataColumn(FieldNamefldBatchProductTemplateProductCode, GetType(String), Nothing, MappingType.Element)
            m_dcfldBatchProductTemplateProductCode.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldBatchProductTemplateProductCode)
            m_dcBatchProductTemplateButtonOrder = New DataColumn(FieldNameBatchProductTemplateButtonOrder, GetType(Int32), Nothing, MappingType.Element)
            m_dcBatchProductTemplateButtonOrder.AllowDBNull = True
            MyBase.Columns.Add(m_dcBatchProductTemplateButtonOrder)
            m_dcBatchProductTemplateTotal = New DataColumn(FieldNameBatchProductTemplateTotal, GetType(Decimal), Nothing, MappingType.Element)
            m_dcBatchProductTemplateTotal.AllowDBNull = True
            MyBase.Columns.Add(m_dcBatchProductTemplateTotal)
            m_dcBatchProductTemplatePerKilo = New DataColumn(FieldNameBatchProductTemplatePerKilo, GetType(Decimal), Nothing, MappingType.Element)
            m_dcBatchProductTemplatePerKilo.AllowDBNull = True
            MyBase.Columns.Add(m_dcBatchProductTemplatePerKilo)

        End Sub

        Public Function NewBatchProductTemplateRow() As clsDrBatchProductTemplate

            ' NewRow goes through NewRowFromBuilder, so this cast succeeds.
            Return CType(Me.NewRow(), clsDrBatchProductTemplate)

        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow

            ' This is how NewRow yields a clsDrBatchProductTemplate rather than a plain DataRow.
            Return New clsDrBatchProductTemplate(builder)

        End Function

        Protected Overrides Function GetRowType() As System.Type

            ' The base class uses this type when it creates row arrays. That is why Select results
            ' in the lookup functions can be cast to clsDrBatchProductTemplate().
            Return GetType(clsDrBatchProductTemplate)

        End Function

    End Class

End Class
