' Typed in-memory table for MSABoning group rows: it defines twenty columns, none of which allows
' nulls, and keeps a field for each so callers reach columns without name lookups. Every row it
' creates is a clsDrMSABoning. The default constructor builds the columns through InitClass. The
' serialization constructor and Clone instead let the base class supply the columns and then call
' InitVars to bind the fields to them by name. The positional ItemArray in AddMSABoningRow depends
' on the column order set in InitClass, so the two must change together.
Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsDbMSABoning
    Partial Friend Class clsDtMSABoning
        Inherits TypedTableBase(Of clsDrMSABoning)

#Region "Fields"
        ''' <summary>
        ''' Each field holds the DataColumn for one column. InitClass fills them when it builds the
        ''' table, and InitVars refills them by name after a clone or deserialization, so they stay
        ''' Nothing until one of those has run.
        ''' </summary>
        Private m_dcfldMSABoningGroupID As DataColumn
        Private m_dcfldMSABoningGroupMCMin As DataColumn
        Private m_dcfldMSABoningGroupMCMax As DataColumn
        Private m_dcfldMSABoningGroupPHMin As DataColumn
        Private m_dcfldMSABoningGroupPHMax As DataColumn
        Private m_dcfldMSABoningGroupRFTMin As DataColumn
        Private m_dcfldMSABoningGroupRFTMax As DataColumn
        Private m_dcfldMSABoningGroupOSSMin As DataColumn
        Private m_dcfldMSABoningGroupOSSMax As DataColumn
        Private m_dcfldMSABoningGroupMinWeight As DataColumn
        Private m_dcfldMSABoningGroupMaxWeight As DataColumn
        Private m_dcfldMSABoningGroupEMAMin As DataColumn
        Private m_dcfldMSABoningGroupEMAMAx As DataColumn
        Private m_dcfldMSABoningGroupEQSRef As DataColumn
        Private m_dcfldMSABoningGroupDescription As DataColumn
        Private m_dcfldMSABoningGroupLoinTempMin As DataColumn
        Private m_dcfldMSABoningGroupLoinTempMax As DataColumn
        Private m_dcfldMSABoningGroupActive As DataColumn
        Private m_dcfldMSABoningGroupNo As DataColumn
        Private m_dcfldMSABoningGroupBrand As DataColumn
#End Region

#Region "Constructors"
        ''' <summary>
        ''' TableName is set before the columns are built, and BeginInit/EndInit bracket InitClass
        ''' so the column setup is treated as one initialization step.
        ''' </summary>
        Public Sub New()
            TableName = "MSABoning"
            BeginInit()
            InitClass()
            EndInit()
        End Sub
        ''' <summary>
        ''' Copies only table-level settings from an existing table; it does not copy columns or
        ''' rows and does not call InitClass or InitVars.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            TableName = table.TableName
            ' The settings here are copied only when they differ from the source's DataSet, so
            ' matching values stay inherited. table.DataSet must not be Nothing, or this
            ' comparison throws NullReferenceException.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then CaseSensitive = table.CaseSensitive
            ' Locales are compared by culture name, so a table in en-GB inside a DataSet in en-US
            ' counts as different and its locale is copied.
            If table.Locale.ToString() <> table.DataSet.Locale.ToString() Then Locale = table.Locale
            If table.Namespace <> table.DataSet.Namespace Then Me.Namespace = table.Namespace
            Prefix = table.Prefix
            MinimumCapacity = table.MinimumCapacity
        End Sub
        ''' <summary>
        ''' Runs when the table is deserialized. The base constructor restores the columns from the
        ''' stream, and InitVars then points the typed fields at them; without that call the column
        ''' properties would return Nothing.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub
#End Region

#Region "Properties"
        ''' <summary>
        ''' The column properties return the cached fields, so they reflect whichever column objects
        ''' InitClass or InitVars last stored.
        ''' </summary>
        Public ReadOnly Property fldMSABoningGroupIDColumn() As DataColumn
            Get
                Return m_dcfldMSABoningGroupID
            End Get
        End Property
        Public ReadOnly Property fldMSABoningGroupMCMinColumn() As DataColumn
            Get
                Return m_dcfldMSABoningGroupMCMin
            End Get
        End Property
        Public ReadOnly Property fldMSABoningGroupMCMaxColumn() As DataColumn
            Get
                Return m_dcfldMSABoningGroupMCMax
            End Get
        End Property
        Public ReadOnly Property fldMSABoningGroupPHMinColumn() As DataColumn
            Get
                Return m_dcfldMSABoningGroupPHMin
            End Get
        End Property
        Public ReadOnly Property fldMSABoningGroupPHMaxColumn() As DataColumn
            Get
                Return m_dcfldMSABoningGroupPHMax
            End Get
        End Property
        Public ReadOnly Property fldMSABoningGroupRFTMinColumn() As DataColumn
            Get
                Return m_dcfldMSABoningGroupRFTMin
            End Get
        End Property
        Public ReadOnly Property fldMSABoningGroupRFTMaxColumn() As DataColumn
            Get
                Return m_dcfldMSABoningGroupRFTMax
            End Get
        End Property
        Public ReadOnly Property fldMSABoningGroupOSSMinColumn() As DataColumn
            Get
                Return m_dcfldMSABoningGroupOSSMin
            End Get
        End Property
        Public ReadOnly Property fldMSABoningGroupOSSMaxColumn() As DataColumn
            Get
                Return m_dcfldMSABoningGroupOSSMax
            End Get
        End Property
        Public ReadOnly Property fldMSABoningGroupMinWeightColumn() As DataColumn
            Get
                Return m_dcfldMSABoningGroupMinWeight
            End Get
        End Property
        Public ReadOnly Property fldMSABoningGroupMaxWeightColumn() As DataColumn
            Get
                Return m_dcfldMSABoningGroupMaxWeight
            End Get
        End Property
        Public ReadOnly Property fldMSABoningGroupEMAMinColumn() As DataColumn
            Get
                Return m_dcfldMSABoningGroupEMAMin
            End Get
        End Property
        Public ReadOnly Property fldMSABoningGroupEMAMAxColumn() As DataColumn
            Get
                Return m_dcfldMSABoningGroupEMAMAx
            End Get
        End Property
        Public ReadOnly Property fldMSABoningGroupEQSRefColumn() As DataColumn
            Get
                Return m_dcfldMSABoningGroupEQSRef
            End Get
        End Property
        Public ReadOnly Property fldMSABoningGroupDescriptionColumn() As DataColumn
            Get
                Return m_dcfldMSABoningGroupDescription
            End Get
        End Property
        Public ReadOnly Property fldMSABoningGroupLoinTempMinColumn() As DataColumn
            Get
                Return m_dcfldMSABoningGroupLoinTempMin
            End Get
        End Property
        Public ReadOnly Property fldMSABoningGroupLoinTempMaxColumn() As DataColumn
            Get
                Return m_dcfldMSABoningGroupLoinTempMax
            End Get
        End Property
        Public ReadOnly Property fldMSABoningGroupActiveColumn() As DataColumn
            Get
                Return m_dcfldMSABoningGroupActive
            End Get
        End Property
        Public ReadOnly Property fldMSABoningGroupNoColumn() As DataColumn
            Get
                Return m_dcfldMSABoningGroupNo
            End Get
        End Property
        Public ReadOnly Property fldMSABoningGroupBrandColumn() As DataColumn
            Get
                Return m_dcfldMSABoningGroupBrand
            End Get
        End Property

        ''' <summary>
        ''' Counts everything in Rows, which includes rows marked Deleted until AcceptChanges
        ''' removes them.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Rows.Count
            End Get
        End Property
        ''' <summary>
        ''' Returns the row at a zero-based position in Rows. The cast holds because
        ''' NewRowFromBuilder creates every row as clsDrMSABoning, and an index outside 0 to Count-1
        ''' throws from the Rows indexer.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrMSABoning
            Get
                Return DirectCast(Rows(index), clsDrMSABoning)
            End Get
        End Property
#End Region

#Region "Events"
        Public Event MSABoningRowChanging As MSABoningRowChangeEventHandler
        Public Event MSABoningRowChanged As MSABoningRowChangeEventHandler
        Public Event MSABoningRowDeleting As MSABoningRowChangeEventHandler
        Public Event MSABoningRowDeleted As MSABoningRowChangeEventHandler
#End Region

#Region "Add"
        ''' <summary>
        ''' Expects a row made by NewMSABoningRow. DataRowCollection rejects a row that belongs to
        ''' another table or is already in this one, and Add throws if any of the non-null columns
        ''' is still unset.
        ''' </summary>
        Public Overloads Sub AddMSABoningRow(ByVal row As clsDrMSABoning)
            Rows.Add(row)
        End Sub
        ''' <summary>
        ''' Creates, fills and adds a row in one call, then returns it so the caller can keep
        ''' working with it.
        ''' </summary>
        Public Overloads Function AddMSABoningRow(ByVal fldMSABoningGroupID As Integer, ByVal fldMSABoningGroupMCMin As Decimal, ByVal fldMSABoningGroupMCMax As Decimal, ByVal fldMSABoningGroupPHMin As Decimal, ByVal fldMSABoningGroupPHMax As Decimal, ByVal fldMSABoningGroupRFTMin As Decimal, ByVal fldMSABoningGroupRFTMax As Decimal, ByVal fldMSABoningGroupOSSMin As Decimal, ByVal fldMSABoningGroupOSSMax As Decimal, ByVal fldMSABoningGroupMinWeight As Decimal, ByVal fldMSABoningGroupMaxWeight As Decimal, ByVal fldMSABoningGroupEMAMin As Decimal, ByVal fldMSABoningGroupEMAMAx As Decimal, ByVal fldMSABoningGroupEQSRef As Boolean, ByVal fldMSABoningGroupDescription As String, ByVal fldMSABoningGroupLoinTempMin As Decimal, ByVal fldMSABoningGroupLoinTempMax As Decimal, ByVal fldMSABoningGroupActive As Boolean, ByVal fldMSABoningGroupNo As String, ByVal fldMSABoningGroupBrand As Boolean) As clsDrMSABoning
            Dim drReturn As clsDrMSABoning = DirectCast(NewRow(), clsDrMSABoning)
            ' ItemArray assigns by position, so this order must match the Columns.Add order in
            ' InitClass: element 0 goes to the ID column, element 14 to Description and element 19
            ' to Brand. Swapping two Decimal arguments would put values in the wrong columns
            ' without any type error.
            Dim ItemArray() As Object = {fldMSABoningGroupID, fldMSABoningGroupMCMin, fldMSABoningGroupMCMax, fldMSABoningGroupPHMin, fldMSABoningGroupPHMax, fldMSABoningGroupRFTMin, fldMSABoningGroupRFTMax, fldMSABoningGroupOSSMin, fldMSABoningGroupOSSMax, fldMSABoningGroupMinWeight, fldMSABoningGroupMaxWeight, fldMSABoningGroupEMAMin, fldMSABoningGroupEMAMAx, fldMSABoningGroupEQSRef, fldMSABoningGroupDescription, fldMSABoningGroupLoinTempMin, fldMSABoningGroupLoinTempMax, fldMSABoningGroupActive, fldMSABoningGroupNo, fldMSABoningGroupBrand}
            drReturn.ItemArray = ItemArray
            ' Adding the row checks the non-null rules and raises DataTable's RowChanging and
            ' RowChanged. No unique constraint is defined, so a duplicate ID is accepted.
            Rows.Add(drReturn)
            Return drReturn
        End Function
#End Region

        ''' <summary>
        ''' The base Clone builds the new table through CreateInstance and copies the schema.
        ''' InitVars then rebinds the clone's fields by name to the columns the clone actually
        ''' holds, so its column properties never refer to this table's columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtMSABoning = DirectCast(MyBase.Clone(), clsDtMSABoning)
            cln.InitVars()
            Return cln
        End Function
        ''' <summary>
        ''' The base class calls this whenever it needs a new empty table of this type, as in Clone,
        ''' so copies stay clsDtMSABoning and do not fall back to a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtMSABoning()
        End Function
        ''' <summary>
        ''' Looks each column up by its FieldName constant. A name that is not in Columns gives
        ''' Nothing rather than an error, so a schema lacking one of these columns leaves that field
        ''' Nothing.
        ''' </summary>
        Friend Sub InitVars()
            m_dcfldMSABoningGroupID = Columns(FieldNamefldMSABoningGroupID)
            m_dcfldMSABoningGroupMCMin = Columns(FieldNamefldMSABoningGroupMCMin)
            m_dcfldMSABoningGroupMCMax = Columns(FieldNamefldMSABoningGroupMCMax)
            m_dcfldMSABoningGroupPHMin = Columns(FieldNamefldMSABoningGroupPHMin)
            m_dcfldMSABoningGroupPHMax = Columns(FieldNamefldMSABoningGroupPHMax)
            m_dcfldMSABoningGroupRFTMin = Columns(FieldNamefldMSABoningGroupRFTMin)
            m_dcfldMSABoningGroupRFTMax = Columns(FieldNamefldMSABoningGroupRFTMax)
            m_dcfldMSABoningGroupOSSMin = Columns(FieldNamefldMSABoningGroupOSSMin)
            m_dcfldMSABoningGroupOSSMax = Columns(FieldNamefldMSABoningGroupOSSMax)
            m_dcfldMSABoningGroupMinWeight = Columns(FieldNamefldMSABoningGroupMinWeight)
            m_dcfldMSABoningGroupMaxWeight = Columns(FieldNamefldMSABoningGroupMaxWeight)
            m_dcfldMSABoningGroupEMAMin = Columns(FieldNamefldMSABoningGroupEMAMin)
            m_dcfldMSABoningGroupEMAMAx = Columns(FieldNamefldMSABoningGroupEMAMAx)
            m_dcfldMSABoningGroupEQSRef = Columns(FieldNamefldMSABoningGroupEQSRef)
            m_dcfldMSABoningGroupDescription = Columns(FieldNamefldMSABoningGroupDescription)
            m_dcfldMSABoningGroupLoinTempMin = Columns(FieldNamefldMSABoningGroupLoinTempMin)
            m_dcfldMSABoningGroupLoinTempMax = Columns(FieldNamefldMSABoningGroupLoinTempMax)
            m_dcfldMSABoningGroupActive = Columns(FieldNamefldMSABoningGroupActive)
            m_dcfldMSABoningGroupNo = Columns(FieldNamefldMSABoningGroupNo)
            m_dcfldMSABoningGroupBrand = Columns(FieldNamefldMSABoningGroupBrand)
        End Sub
        ''' <summary>
        ''' Creates the columns in a fixed order and sets AllowDBNull to False on each, so a row
        ''' needs a value in every column before it can be added; no primary key is set.
        ''' </summary>
        Private Sub InitClass()

            ' MappingType.Element writes each column as an XML element when the table is written
            ' to or read from XML.
            m_dcfldMSABoningGroupID = New DataColumn(FieldNamefldMSABoningGroupID, GetType(Int32), Nothing, MappingType.Element)
            m_dcfldMSABoningGroupID.AllowDBNull = False
            Columns.Add(m_dcfldMSABoningGroupID)

            m_dcfldMSABoningGroupMCMin = New DataColumn(FieldNamefldMSABoningGroupMCMin, GetType(System.Decimal), Nothing, MappingType.Element)
            m_dcfldMSABoningGroupMCMin.AllowDBNull = False
            Columns.Add(m_dcfldMSABoningGroupMCMin)

            m_dcfldMSABoningGroupMCMax = New DataColumn(FieldNamefldMSABoningGroupMCMax, GetType(System.Decimal), Nothing, MappingType.Element)
            m_dcfldMSABoningGroupMCMax.AllowDBNull = False
            Columns.Add(m_dcfldMSABoningGroupMCMax)

            m_dcfldMSABoningGroupPHMin = New DataColumn(FieldNamefldMSABoningGroupPHMin, GetType(System.Decimal), Nothing, MappingType.Element)
            m_dcfldMSABoningGroupPHMin.AllowDBNull = False
            Columns.Add(m_dcfldMSABoningGroupPHMin)

            m_dcfldMSABoningGroupPHMax = New DataColumn(FieldNamefldMSABoningGroupPHMax, GetType(System.Decimal), Nothing, MappingType.Element)
            m_dcfldMSABoningGroupPHMax.AllowDBNull = False
            Columns.Add(m_dcfldMSABoningGroupPHMax)

            m_dcfldMSABoningGroupRFTMin = New DataColumn(FieldNamefldMSABoningGroupRFTMin, GetType(System.Decimal), Nothing, MappingType.Element)
            m_dcfldMSABoningGroupRFTMin.AllowDBNull = False
            Columns.Add(m_dcfldMSABoningGroupRFTMin)

            m_dcfldMSABoningGroupRFTMax = New DataColumn(FieldNamefldMSABoningGroupRFTMax, GetType(System.Decimal), Nothing, MappingType.Element)
            m_dcfldMSABoningGroupRFTMax.AllowDBNull = False
            Columns.Add(m_dcfldMSABoningGroupRFTMax)

            m_dcfldMSABoningGroupOSSMin = New DataColumn(FieldNamefldMSABoningGroupOSSMin, GetType(System.Decimal), Nothing, MappingType.Element)
            m_dcfldMSABoningGroupOSSMin.AllowDBNull = False
            Columns.Add(m_dcfldMSABoningGroupOSSMin)

            m_dcfldMSABoningGroupOSSMax = New DataColumn(FieldNamefldMSABoningGroupOSSMax, GetType(System.Decimal), Nothing, MappingType.Element)
            m_dcfldMSABoningGroupOSSMax.AllowDBNull = False
            Columns.Add(m_dcfldMSABoningGroupOSSMax)

            m_dcfldMSABoningGroupMinWeight = New DataColumn(FieldNamefldMSABoningGroupMinWeight, GetType(System.Decimal), Nothing, MappingType.Element)
            m_dcfldMSABoningGroupMinWeight.AllowDBNull = False
            Columns.Add(m_dcfldMSABoningGroupMinWeight)

            m_dcfldMSABoningGroupMaxWeight = New DataColumn(FieldNamefldMSABoningGroupMaxWeight, GetType(System.Decimal), Nothing, MappingType.Element)
            m_dcfldMSABoningGroupMaxWeight.AllowDBNull = False
            Columns.Add(m_dcfldMSABoningGroupMaxWeight)

            m_dcfldMSABoningGroupEMAMin = New DataColumn(FieldNamefldMSABoningGroupEMAMin, GetType(System.Decimal), Nothing, MappingType.Element)
            m_dcfldMSABoningGroupEMAMin.AllowDBNull = False
            Columns.Add(m_dcfldMSABoningGroupEMAMin)

            m_dcfldMSABoningGroupEMAMAx = New DataColumn(FieldNamefldMSABoningGroupEMAMAx, GetType(System.Decimal), Nothing, MappingType.Element)
            m_dcfldMSABoningGroupEMAMAx.AllowDBNull = False
            Columns.Add(m_dcfldMSABoningGroupEMAMAx)

            m_dcfldMSABoningGroupEQSRef = New DataColumn(FieldNamefldMSABoningGroupEQSRef, GetType(System.Boolean), Nothing, MappingType.Element)
            m_dcfldMSABoningGroupEQSRef.AllowDBNull = False
            Columns.Add(m_dcfldMSABoningGroupEQSRef)

            ' No MaxLength is set, so the table does not limit string length, and an empty string
            ' passes the non-null rule.
            m_dcfldMSABoningGroupDescription = New DataColumn(FieldNamefldMSABoningGroupDescription, GetType(System.String), Nothing, MappingType.Element)
            m_dcfldMSABoningGroupDescription.AllowDBNull = False
            Columns.Add(m_dcfldMSABoningGroupDescription)

            m_dcfldMSABoningGroupLoinTempMin = New DataColumn(FieldNamefldMSABoningGroupLoinTempMin, GetType(System.Decimal), Nothing, MappingType.Element)
            m_dcfldMSABoningGroupLoinTempMin.AllowDBNull = False
            Columns.Add(m_dcfldMSABoningGroupLoinTempMin)

            m_dcfldMSABoningGroupLoinTempMax = New DataColumn(FieldNamefldMSABoningGroupLoinTempMax, GetType(System.Decimal), Nothing, MappingType.Element)
            m_dcfldMSABoningGroupLoinTempMax.AllowDBNull = False
            Columns.Add(m_dcfldMSABoningGroupLoinTempMax)

            m_dcfldMSABoningGroupActive = New DataColumn(FieldNamefldMSABoningGroupActive, GetType(System.Boolean), Nothing, MappingType.Element)
            m_dcfldMSABoningGroupActive.AllowDBNull = False
            Columns.Add(m_dcfldMSABoningGroupActive)

            m_dcfldMSABoningGroupNo = New DataColumn(FieldNamefldMSABoningGroupNo, GetType(System.String), Nothing, MappingType.Element)
            m_dcfldMSABoningGroupNo.AllowDBNull = False
            Columns.Add(m_dcfldMSABoningGroupNo)

            m_dcfldMSABoningGroupBrand = New DataColumn(FieldNamefldMSABoningGroupBrand, GetType(System.Boolean), Nothing, MappingType.Element)
            m_dcfldMSABoningGroupBrand.AllowDBNull = False
            Columns.Add(m_dcfldMSABoningGroupBrand)

        End Sub
#Region "New Row"
        ''' <summary>
        ''' Returns a detached row with this table's schema; it is not in Rows until it is passed to
        ''' AddMSABoningRow.
        ''' </summary>
        Public Function NewMSABoningRow() As clsDrMSABoning
            Return DirectCast(NewRow(), clsDrMSABoning)
        End Function
        ''' <summary>
        ''' The base DataTable calls this for every row it creates, including rows from NewRow and
        ''' rows loaded from data. This is what makes the DirectCasts to clsDrMSABoning elsewhere
        ''' hold.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrMSABoning(builder)
        End Function
        ''' <summary>
        ''' Gives the base class the row type, which it uses when it builds typed row arrays, for
        ''' example the arrays returned by Select.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrMSABoning)
        End Function
#End Region

    End Class
End Class
