' Builds the SQL Server parameter for the tenth weight tier's price, and defines the typed
' in-memory table that holds HideCompany rows. The table caches one DataColumn reference per
' column. InitVars resolves those references by the names kept as FieldName constants on the outer
' class, and Clone and the deserialization constructor both call it. Rows are added either as
' ready-made clsDrHideCompany objects or from a full list of 43 values copied by position into a
' new row. Count and the default Item property read straight from the underlying Rows collection.
Imports System.Data.OleDb
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbHideCompany

    ''' <summary>
    ''' Builds the input parameter for the tenth tier's price. The type is fixed to Money instead of
    ''' being inferred from the value, so a Nothing argument still yields a correctly typed
    ''' parameter.
    ''' </summary>
    Friend Shared Function ParamfldHideCompanyWeight10Price(ByVal decfldHideCompanyWeight10Price As Nullable(Of Decimal)) As SqlClient.SqlParameter
        Dim ParamObject As New SqlClient.SqlParameter
        With ParamObject
            .ParameterName = "@fldHideCompanyWeight10Price"
            ' Money is a fixed-point type with four decimal places and a smaller range than
            ' Decimal, so a price is carried to at most four decimal places and must fit within
            ' Money's range.
            .SqlDbType = SqlDbType.Money
            ' A Nullable with no value maps to DBNull.Value, which ADO.NET sends as SQL NULL.
            ' Leaving Nothing in Value would instead mean that no value was supplied for the
            ' parameter at all.
            If Not decfldHideCompanyWeight10Price.HasValue Then
                .Value = DBNull.Value
            Else
                ' Assigning a Nullable that has a value boxes the underlying Decimal, so an
                ' argument of 12.5 arrives as a plain Decimal 12.5, not as a Nullable wrapper.
                .Value = decfldHideCompanyWeight10Price
            End If
        End With
        Return ParamObject
    End Function
    Partial Friend Class clsDtHideCompany
        Inherits TypedTableBase(Of clsDrHideCompany)
        ''' <summary>
        ''' Typed table over clsDrHideCompany rows. Each m_dc field caches one DataColumn so the
        ''' column properties return it without a name lookup. The fields are Nothing until InitVars
        ''' resolves them, and they must be resolved again whenever the table's columns are
        ''' replaced.
        ''' </summary>
        Private m_dcfldHideCompanyID As DataColumn
        Private m_dcfldHideCompanyCode As DataColumn
        Private m_dcfldHideCompanyName As DataColumn
        Private m_dcfldHideCompanyAddress As DataColumn
        Private m_dcfldHideCompanyCity As DataColumn
        Private m_dcfldHideCompanyState As DataColumn
        Private m_dcfldHideCompanyPostcode As DataColumn
        Private m_dcfldHideCompanyTel As DataColumn
        Private m_dcfldHideCompanyFax As DataColumn
        Private m_dcfldHideCompanyEmail As DataColumn
        Private m_dcfldHideCompanyWeb As DataColumn
        Private m_dcfldHideCompanyABN As DataColumn
        Private m_dcfldHideCompanyContact1 As DataColumn
        Private m_dcfldHideCompanyContact2 As DataColumn
        Private m_dcfldHideCompanyActive As DataColumn
        ''' <summary>
        ''' Weight tiers 2 to 9 each have Min, Max and Price columns, while tiers 1 and 10 have only
        ''' Min and Price here. That gives 43 columns in all: 15 company columns plus 28 tier
        ''' columns.
        ''' </summary>
        Private m_dcfldHideCompanyWeight1Min As DataColumn
        Private m_dcfldHideCompanyWeight1Price As DataColumn
        Private m_dcfldHideCompanyWeight2Min As DataColumn
        Private m_dcfldHideCompanyWeight2Max As DataColumn
        Private m_dcfldHideCompanyWeight2Price As DataColumn
        Private m_dcfldHideCompanyWeight3Min As DataColumn
        Private m_dcfldHideCompanyWeight3Max As DataColumn
        Private m_dcfldHideCompanyWeight3Price As DataColumn
        Private m_dcfldHideCompanyWeight4Min As DataColumn
        Private m_dcfldHideCompanyWeight4Max As DataColumn
        Private m_dcfldHideCompanyWeight4Price As DataColumn
        Private m_dcfldHideCompanyWeight5Min As DataColumn
        Private m_dcfldHideCompanyWeight5Max As DataColumn
        Private m_dcfldHideCompanyWeight5Price As DataColumn
        Private m_dcfldHideCompanyWeight6Min As DataColumn
        Private m_dcfldHideCompanyWeight6Max As DataColumn
        Private m_dcfldHideCompanyWeight6Price As DataColumn
        Private m_dcfldHideCompanyWeight7Min As DataColumn
        Private m_dcfldHideCompanyWeight7Max As DataColumn
        Private m_dcfldHideCompanyWeight7Price As DataColumn
        Private m_dcfldHideCompanyWeight8Min As DataColumn
        Private m_dcfldHideCompanyWeight8Max As DataColumn
        Private m_dcfldHideCompanyWeight8Price As DataColumn
        Private m_dcfldHideCompanyWeight9Min As DataColumn
        Private m_dcfldHideCompanyWeight9Max As DataColumn
        Private m_dcfldHideCompanyWeight9Price As DataColumn
        Private m_dcfldHideCompanyWeight10Min As DataColumn
        Private m_dcfldHideCompanyWeight10Price As DataColumn
        ''' <summary>
        ''' Creates an empty table named HideCompany. InitClass runs between BeginInit and EndInit,
        ''' so whatever it configures takes effect together when EndInit completes the table's
        ''' initialization.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "HideCompany"
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub
        ''' <summary>
        ''' Copies only table-level settings from an existing table. No columns or rows are taken
        ''' over and InitVars is not called, so the column properties return Nothing until InitVars
        ''' runs on this instance.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            ' The source table must belong to a DataSet, because table.DataSet is dereferenced
            ' here and a standalone table throws NullReferenceException. A setting is copied only
            ' when it differs from the DataSet's, so an unchanged setting goes on following
            ' whichever DataSet this table joins.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their culture names, so two separate CultureInfo objects for
            ' the same culture count as equal and nothing is copied.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix and MinimumCapacity are copied without any comparison against the DataSet.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        ''' <summary>
        ''' Runs when the table is deserialized. The base constructor restores the schema and rows
        ''' from the serialization data, and InitVars then binds the cached fields to the restored
        ''' columns, which are new objects.
        ''' </summary>
        Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub
        ''' <summary>
        ''' Each column property returns the reference cached by InitVars. It is Nothing if InitVars
        ''' has not run yet or if the named column was absent when it did.
        ''' </summary>
        Public ReadOnly Property fldHideCompanyIDColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyID
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyCodeColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyCode
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyNameColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyName
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyAddressColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyAddress
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyCityColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyCity
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyStateColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyState
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyPostcodeColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyPostcode
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyTelColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyTel
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyFaxColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyFax
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyEmailColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyEmail
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyWebColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyWeb
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyABNColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyABN
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyContact1Column() As DataColumn
            Get
                Return m_dcfldHideCompanyContact1
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyContact2Column() As DataColumn
            Get
                Return m_dcfldHideCompanyContact2
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyActiveColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyActive
            End Get
        End Property
        ''' <summary>
        ''' The tier properties come in Min, Max, Price order for each tier. This matches the
        ''' positions those values take in the value array built by AddHideCompanyRow.
        ''' </summary>
        Public ReadOnly Property fldHideCompanyWeight1MinColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyWeight1Min
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyWeight1PriceColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyWeight1Price
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyWeight2MinColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyWeight2Min
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyWeight2MaxColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyWeight2Max
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyWeight2PriceColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyWeight2Price
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyWeight3MinColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyWeight3Min
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyWeight3MaxColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyWeight3Max
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyWeight3PriceColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyWeight3Price
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyWeight4MinColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyWeight4Min
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyWeight4MaxColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyWeight4Max
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyWeight4PriceColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyWeight4Price
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyWeight5MinColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyWeight5Min
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyWeight5MaxColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyWeight5Max
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyWeight5PriceColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyWeight5Price
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyWeight6MinColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyWeight6Min
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyWeight6MaxColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyWeight6Max
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyWeight6PriceColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyWeight6Price
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyWeight7MinColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyWeight7Min
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyWeight7MaxColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyWeight7Max
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyWeight7PriceColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyWeight7Price
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyWeight8MinColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyWeight8Min
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyWeight8MaxColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyWeight8Max
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyWeight8PriceColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyWeight8Price
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyWeight9MinColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyWeight9Min
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyWeight9MaxColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyWeight9Max
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyWeight9PriceColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyWeight9Price
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyWeight10MinColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyWeight10Min
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyWeight10PriceColumn() As DataColumn
            Get
                Return m_dcfldHideCompanyWeight10Price
            End Get
        End Property
        ''' <summary>
        ''' Reads Rows.Count directly, so an empty table gives 0 and the valid indexes for Item run
        ''' from 0 to Count - 1.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        ''' <summary>
        ''' Default property, so table(i) returns the row at position i typed as clsDrHideCompany.
        ''' An index outside 0 to Count - 1 makes Rows(index) throw IndexOutOfRangeException, and
        ''' the CType throws InvalidCastException for any row that is not a clsDrHideCompany.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrHideCompany
            Get
                Return CType(Me.Rows(index), clsDrHideCompany)
            End Get
        End Property
        ''' <summary>
        ''' Row-change events declared with the handler delegate type nested in this class, grouped
        ''' as Changing/Changed and Deleting/Deleted pairs, so listeners can work with
        ''' clsDrHideCompany rows instead of plain DataRow arguments.
        ''' </summary>
        Public Event HideCompanyRowChanging As clsDtHideCompany.HideCompanyRowChangeEventHandler
        Public Event HideCompanyRowChanged As clsDtHideCompany.HideCompanyRowChangeEventHandler
        Public Event HideCompanyRowDeleting As clsDtHideCompany.HideCompanyRowChangeEventHandler
        Public Event HideCompanyRowDeleted As clsDtHideCompany.HideCompanyRowChangeEventHandler
        ''' <summary>
        ''' Appends a row the caller has already built. Rows.Add throws ArgumentException if the row
        ''' already belongs to a table, and ConstraintException if it breaks a unique or primary-key
        ''' constraint.
        ''' </summary>
        Public Overloads Sub AddHideCompanyRow(ByVal row As clsDrHideCompany)

            Me.Rows.Add(row)

        End Sub
        ''' <summary>
        ''' Creates, fills and appends a row in one call, then returns it so the caller can keep a
        ''' reference. Every column must be given, and because the ID, the Active flag and all tier
        ''' figures are non-nullable value types, this overload cannot store DBNull in them.
        ''' </summary>
        Public Overloads Function AddHideCompanyRow(ByVal fldHideCompanyID As Long, _
                ByVal fldHideCompanyCode As String, _
                ByVal fldHideCompanyName As String, _
                ByVal fldHideCompanyAddress As String, _
                ByVal fldHideCompanyCity As String, _
                ByVal fldHideCompanyState As String, _
                ByVal fldHideCompanyPostcode As String, _
                ByVal fldHideCompanyTel As String, _
                ByVal fldHideCompanyFax As String, _
                ByVal fldHideCompanyEmail As String, _
                ByVal fldHideCompanyWeb As String, _
                ByVal fldHideCompanyABN As String, _
                ByVal fldHideCompanyContact1 As String, _
                ByVal fldHideCompanyContact2 As String, _
                ByVal fldHideCompanyActive As Boolean, _
                ByVal fldHideCompanyWeight1Min As Decimal, _
                ByVal fldHideCompanyWeight1Price As Decimal, _
                ByVal fldHideCompanyWeight2Min As Decimal, _
                ByVal fldHideCompanyWeight2Max As Decimal, _
                ByVal fldHideCompanyWeight2Price As Decimal, _
                ByVal fldHideCompanyWeight3Min As Decimal, _
                ByVal fldHideCompanyWeight3Max As Decimal, _
                ByVal fldHideCompanyWeight3Price As Decimal, _
                ByVal fldHideCompanyWeight4Min As Decimal, _
                ByVal fldHideCompanyWeight4Max As Decimal, _
                ByVal fldHideCompanyWeight4Price As Decimal, _
                ByVal fldHideCompanyWeight5Min As Decimal, _
                ByVal fldHideCompanyWeight5Max As Decimal, _
                ByVal fldHideCompanyWeight5Price As Decimal, _
                ByVal fldHideCompanyWeight6Min As Decimal, _
                ByVal fldHideCompanyWeight6Max As Decimal, _
                ByVal fldHideCompanyWeight6Price As Decimal, _
                ByVal fldHideCompanyWeight7Min As Decimal, _
                ByVal fldHideCompanyWeight7Max As Decimal, _
                ByVal fldHideCompanyWeight7Price As Decimal, _
                ByVal fldHideCompanyWeight8Min As Decimal, _
                ByVal fldHideCompanyWeight8Max As Decimal, _
                ByVal fldHideCompanyWeight8Price As Decimal, _
                ByVal fldHideCompanyWeight9Min As Decimal, _
                ByVal fldHideCompanyWeight9Max As Decimal, _
                ByVal fldHideCompanyWeight9Price As Decimal, _
                ByVal fldHideCompanyWeight10Min As Decimal, _
                ByVal fldHideCompanyWeight10Price As Decimal) As clsDrHideCompany
            ' NewRow gives a detached row that has this table's schema and column defaults. The
            ' CType expects this table to produce clsDrHideCompany rows.
            Dim rowclsDrHideCompany As clsDrHideCompany = CType(Me.NewRow, clsDrHideCompany)
            ' Values are positional: element 0 goes to the first column, element 14 (the Active
            ' flag) to the fifteenth, and the tier values fill columns 16 to 43 in Min, Max, Price
            ' order. Reordering the parameters or the columns without changing the other puts
            ' values in the wrong columns or fails the type conversion.
            Dim columnValuesArray() As Object = New Object() {fldHideCompanyID, _
                        fldHideCompanyCode, _
                        fldHideCompanyName, _
                        fldHideCompanyAddress, _
                        fldHideCompanyCity, _
                        fldHideCompanyState, _
                        fldHideCompanyPostcode, _
                        fldHideCompanyTel, _
                        fldHideCompanyFax, _
                        fldHideCompanyEmail, _
                        fldHideCompanyWeb, _
                        fldHideCompanyABN, _
                        fldHideCompanyContact1, _
                        fldHideCompanyContact2, _
                        fldHideCompanyActive, _
                        fldHideCompanyWeight1Min, _
                        fldHideCompanyWeight1Price, _
                        fldHideCompanyWeight2Min, _
                        fldHideCompanyWeight2Max, _
                        fldHideCompanyWeight2Price, _
                        fldHideCompanyWeight3Min, _
                        fldHideCompanyWeight3Max, _
                        fldHideCompanyWeight3Price, _
                        fldHideCompanyWeight4Min, _
                        fldHideCompanyWeight4Max, _
                        fldHideCompanyWeight4Price, _
                        fldHideCompanyWeight5Min, _
                        fldHideCompanyWeight5Max, _
                        fldHideCompanyWeight5Price, _
                        fldHideCompanyWeight6Min, _
                        fldHideCompanyWeight6Max, _
                        fldHideCompanyWeight6Price, _
                        fldHideCompanyWeight7Min, _
                        fldHideCompanyWeight7Max, _
                        fldHideCompanyWeight7Price, _
                        fldHideCompanyWeight8Min, _
                        fldHideCompanyWeight8Max, _
                        fldHideCompanyWeight8Price, _
                        fldHideCompanyWeight9Min, _
                        fldHideCompanyWeight9Max, _
                        fldHideCompanyWeight9Price, _
                        fldHideCompanyWeight10Min, _
                        fldHideCompanyWeight10Price}
            ' ItemArray assigns all the values at once. An array longer than the column count
            ' throws ArgumentException, and so does a value that cannot be converted to its
            ' column's type, in both cases before the row is added.
            rowclsDrHideCompany.ItemArray = columnValuesArray
            ' The row joins the table only at this point, so a constraint failure on Add leaves
            ' the row detached and the exception reaches the caller instead of a returned row.
            Me.Rows.Add(rowclsDrHideCompany)
            Return rowclsDrHideCompany
        End Function
        ''' <summary>
        ''' The base Clone copies the schema without rows into an instance obtained through
        ''' CreateInstance, which is why the cast to clsDtHideCompany succeeds. InitVars then
        ''' resolves the clone's cached fields by name against the clone's own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtHideCompany = CType(MyBase.Clone, clsDtHideCompany)
            cln.InitVars()
            Return cln
        End Function
        ''' <summary>
        ''' Base methods that make new tables, such as Clone, call this method, so they yield a
        ''' clsDtHideCompany instead of a plain DataTable. Without this override, the CType in Clone
        ''' would fail.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtHideCompany()
        End Function
        ''' <summary>
        ''' Resolves every cached column field by the names held on clsDbHideCompany. The Columns
        ''' lookup returns Nothing for a name the table lacks, so a missing or renamed column shows
        ''' up later as Nothing from its property, not as an error here. Call it after the column
        ''' set changes, as Clone and the deserialization constructor do.
        ''' </summary>
        Friend Sub InitVars()
            m_dcfldHideCompanyID = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyID)
            m_dcfldHideCompanyCode = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyCode)
            m_dcfldHideCompanyName = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyName)
            m_dcfldHideCompanyAddress = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyAddress)
            m_dcfldHideCompanyCity = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyCity)
            m_dcfldHideCompanyState = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyState)
            m_dcfldHideCompanyPostcode = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyPostcode)
            m_dcfldHideCompanyTel = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyTel)
            m_dcfldHideCompanyFax = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyFax)
            m_dcfldHideCompanyEmail = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyEmail)
            m_dcfldHideCompanyWeb = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyWeb)
            m_dcfldHideCompanyABN = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyABN)
            m_dcfldHideCompanyContact1 = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyContact1)
            m_dcfldHideCompanyContact2 = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyContact2)
            m_dcfldHideCompanyActive = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyActive)
            m_dcfldHideCompanyWeight1Min = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyWeight1Min)
            m_dcfldHideCompanyWeight1Price = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyWeight1Price)
            m_dcfldHideCompanyWeight2Min = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyWeight2Min)
            m_dcfldHideCompanyWeight2Max = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyWeight2Max)
            m_dcfldHideCompanyWeight2Price = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyWeight2Price)
            m_dcfldHideCompanyWeight3Min = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyWeight3Min)
            m_dcfldHideCompanyWeight3Max = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyWeight3Max)
            m_dcfldHideCompanyWeight3Price = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyWeight3Price)
            m_dcfldHideCompanyWeight4Min = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyWeight4Min)
            m_dcfldHideCompanyWeight4Max = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyWeight4Max)
            m_dcfldHideCompanyWeight4Price = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyWeight4Price)
            m_dcfldHideCompanyWeight5Min = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyWeight5Min)
            m_dcfldHideCompanyWeight5Max = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyWeight5Max)
            m_dcfldHideCompanyWeight5Price = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyWeight5Price)
            m_dcfldHideCompanyWeight6Min = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyWeight6Min)
            m_dcfldHideCompanyWeight6Max = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyWeight6Max)
            m_dcfldHideCompanyWeight6Price = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyWeight6Price)
            m_dcfldHideCompanyWeight7Min = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyWeight7Min)
            m_dcfldHideCompanyWeight7Max = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyWeight7Max)
            m_dcfldHideCompanyWeight7Price = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyWeight7Price)
            m_dcfldHideCompanyWeight8Min = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyWeight8Min)
            m_dcfldHideCompanyWeight8Max = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyWeight8Max)
            m_dcfldHideCompanyWeight8Price = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyWeight8Price)
            m_dcfldHideCompanyWeight9Min = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyWeight9Min)
            m_dcfldHideCompanyWeight9Max = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyWeight9Max)
            m_dcfldHideCompanyWeight9Price = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyWeight9Price)
            m_dcfldHideCompanyWeight10Min = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyWeight10Min)
            m_dcfldHideCompanyWeight10Price = MyBase.Columns(clsDbHideCompany.FieldNamefldHideCompanyWeight10Price)
        End Sub
    End Class
End Class
