' Provides database support for Pricing records. Shared helpers turn optional decimal values into
' typed SQL parameters, and a nested strongly typed DataTable holds clsDrPricing rows with one
' DataColumn per pricing field. Each parameter helper stands alone and returns a new SqlParameter
' for the caller to attach to a command, so the helpers can be called in any order. The table
' keeps every column in a private field and exposes it through a read-only property, so callers
' reach columns by reference rather than by name. Rows are added either as a ready clsDrPricing or
' as a full set of values packed by position into ItemArray, which ties the order of those values
' to the table's column order. The parameterless constructor, the deserialization constructor and
' Clone all call InitClass or InitVars before the instance is used.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPricing

    Friend Shared Function ParamfldPricingMinWeightUnit7(ByVal decfldPricingMinWeightUnit7 As Nullable(Of Decimal)) As SqlParameter
        Dim prmfldPricingMinWeightUnit7 As New SqlParameter()
        prmfldPricingMinWeightUnit7.ParameterName = "@fldPricingMinWeightUnit7"
        prmfldPricingMinWeightUnit7.SqlDbType = SqlDbType.Decimal
        ' The Nullable(Of Decimal) is tested with Is Nothing because HasValue is False exactly in
        ' that case. Only a value that is present reaches the Else branch.
        If decfldPricingMinWeightUnit7 Is Nothing Then
            prmfldPricingMinWeightUnit7.Value = DBNull.Value
        Else
            ' Assigning the Nullable to an Object boxes the underlying Decimal, so Value holds a
            ' plain Decimal, not a Nullable wrapper.
            prmfldPricingMinWeightUnit7.Value = decfldPricingMinWeightUnit7
        End If
        Return prmfldPricingMinWeightUnit7
    End Function

    Friend Shared Function ParamfldPricingWeightPenalty7(ByVal decfldPricingWeightPenalty7 As Nullable(Of Decimal)) As SqlParameter
        Dim prmfldPricingWeightPenalty7 As New SqlParameter()
        prmfldPricingWeightPenalty7.ParameterName = "@fldPricingWeightPenalty7"
        prmfldPricingWeightPenalty7.SqlDbType = SqlDbType.Decimal
        If decfldPricingWeightPenalty7 Is Nothing Then
            prmfldPricingWeightPenalty7.Value = DBNull.Value
        Else
            prmfldPricingWeightPenalty7.Value = decfldPricingWeightPenalty7
        End If
        Return prmfldPricingWeightPenalty7
    End Function

    Friend Shared Function ParamfldPricingMaxWeight7(ByVal decfldPricingMaxWeight7 As Nullable(Of Decimal)) As SqlParameter
        Dim prmfldPricingMaxWeight7 As New SqlParameter()
        prmfldPricingMaxWeight7.ParameterName = "@fldPricingMaxWeight7"
        prmfldPricingMaxWeight7.SqlDbType = SqlDbType.Decimal
        If decfldPricingMaxWeight7 Is Nothing Then
            prmfldPricingMaxWeight7.Value = DBNull.Value
        Else
            prmfldPricingMaxWeight7.Value = decfldPricingMaxWeight7
        End If
        Return prmfldPricingMaxWeight7
    End Function

    Friend Shared Function ParamfldPricingMaxWeightUnit7(ByVal decfldPricingMaxWeightUnit7 As Nullable(Of Decimal)) As SqlParameter
        Dim prmfldPricingMaxWeightUnit7 As New SqlParameter()
        prmfldPricingMaxWeightUnit7.ParameterName = "@fldPricingMaxWeightUnit7"
        prmfldPricingMaxWeightUnit7.SqlDbType = SqlDbType.Decimal
        If decfldPricingMaxWeightUnit7 Is Nothing Then
            prmfldPricingMaxWeightUnit7.Value = DBNull.Value
        Else
            prmfldPricingMaxWeightUnit7.Value = decfldPricingMaxWeightUnit7
        End If
        Return prmfldPricingMaxWeightUnit7
    End Function

    Friend Partial Class clsDtPricing
        Inherits Global.System.Data.TypedTableBase(Of clsDrPricing)

        ''' <summary>
        ''' Each column field is exposed unchanged by a matching read-only property further down.
        ''' None of the constructors shown assigns these fields directly. The parameterless
        ''' constructor relies on InitClass, and the deserialization constructor and Clone rely on
        ''' InitVars.
        ''' </summary>
        Private m_dcfldPricingCode As Global.System.Data.DataColumn

        Private m_dcfldPricingName As Global.System.Data.DataColumn

        Private m_dcfldPricingMinWeight As Global.System.Data.DataColumn

        Private m_dcfldPricingMaxWeightUnit As Global.System.Data.DataColumn

        Private m_dcfldPricingMinFat As Global.System.Data.DataColumn

        Private m_dcfldPricingMinFatPenalty As Global.System.Data.DataColumn

        Private m_dcfldPricingMinWeightUnit As Global.System.Data.DataColumn

        Private m_dcfldPricingMSAPenalty As Global.System.Data.DataColumn

        Private m_dcfldPricingDentureThreshold As Global.System.Data.DataColumn

        Private m_dcfldPricingDentureThersholdPenalty As Global.System.Data.DataColumn

        Private m_dcfldPricingDentureThresholdUnit As Global.System.Data.DataColumn

        Private m_dcfldPricingDentureLevel1 As Global.System.Data.DataColumn

        Private m_dcfldPricingDentureLevel1Penalty As Global.System.Data.DataColumn

        Private m_dcfldPricingDentureLevel2 As Global.System.Data.DataColumn

        Private m_dcfldPricingDentureLevel2Penalty As Global.System.Data.DataColumn

        ''' <summary>
        ''' The numbered weight fields (2 to 7) repeat the same set of minimum, maximum, unit and
        ''' penalty fields for each weight band. The first band's fields have no number.
        ''' </summary>
        Private m_dcfldPricingMinWeight2 As Global.System.Data.DataColumn

        Private m_dcfldPricingMaxWeight2 As Global.System.Data.DataColumn

        Private m_dcfldPricingMinWeightUnit2 As Global.System.Data.DataColumn

        Private m_dcfldPricingMaxWeightUnit2 As Global.System.Data.DataColumn

        ''' <summary>
        ''' The fat bands 1 to 5 each have a minimum, a maximum and a penalty field, declared here
        ''' in mixed order. Declaration order does not matter for fields, but it does matter for the
        ''' value array in AddPricingRow.
        ''' </summary>
        Private m_dcfldPricingFat1Min As Global.System.Data.DataColumn

        Private m_dcfldPricingFat1Penalty As Global.System.Data.DataColumn

        Private m_dcfldPricingFat2Penalty As Global.System.Data.DataColumn

        Private m_dcfldPricingFat1Max As Global.System.Data.DataColumn

        Private m_dcfldPricingFat2Max As Global.System.Data.DataColumn

        Private m_dcfldPricingFat2Min As Global.System.Data.DataColumn

        Private m_dcfldPricingFat3Min As Global.System.Data.DataColumn

        Private m_dcfldPricingFat3Max As Global.System.Data.DataColumn

        Private m_dcfldPricingFat3Penalty As Global.System.Data.DataColumn

        Private m_dcfldPricingFat4Min As Global.System.Data.DataColumn

        Private m_dcfldPricingFat4Max As Global.System.Data.DataColumn

        Private m_dcfldPricingFat4Penalty As Global.System.Data.DataColumn

        Private m_dcfldPricingFat5Min As Global.System.Data.DataColumn

        Private m_dcfldPricingFat5Max As Global.System.Data.DataColumn

        Private m_dcfldPricingFat5Penalty As Global.System.Data.DataColumn

        Private m_dcfldPricingMaxWeight As Global.System.Data.DataColumn

        Private m_dcfldPricingMinWeight3 As Global.System.Data.DataColumn

        Private m_dcfldPricingMinWeightUnit3 As Global.System.Data.DataColumn

        Private m_dcfldPricingMaxWeight3 As Global.System.Data.DataColumn

        Private m_dcfldPricingMaxWeightUnit3 As Global.System.Data.DataColumn

        Private m_dcfldPricingMinWeight4 As Global.System.Data.DataColumn

        Private m_dcfldPricingMinWeightUnit4 As Global.System.Data.DataColumn

        Private m_dcfldPricingMaxWeightUnit4 As Global.System.Data.DataColumn

        Private m_dcfldPricingMaxWeight4 As Global.System.Data.DataColumn

        Private m_dcfldPricingWeightPenalty As Global.System.Data.DataColumn

        Private m_dcfldPricingWeightPenalty2 As Global.System.Data.DataColumn

        Private m_dcfldPricingWeightPenalty3 As Global.System.Data.DataColumn

        Private m_dcfldPricingWeightPenalty4 As Global.System.Data.DataColumn

        Private m_dcfldPricingMinWeight5 As Global.System.Data.DataColumn

        Private m_dcfldPricingMinWeightUnit5 As Global.System.Data.DataColumn

        Private m_dcfldPricingWeightPenalty5 As Global.System.Data.DataColumn

        Private m_dcfldPricingMaxWeight5 As Global.System.Data.DataColumn

        Private m_dcfldPricingMaxWeightUnit5 As Global.System.Data.DataColumn

        Private m_dcfldPricingMinWeight6 As Global.System.Data.DataColumn

        Private m_dcfldPricingMinWeightUnit6 As Global.System.Data.DataColumn

        Private m_dcfldPricingWeightPenalty6 As Global.System.Data.DataColumn

        Private m_dcfldPricingMaxWeight6 As Global.System.Data.DataColumn

        Private m_dcfldPricingMaxWeightUnit6 As Global.System.Data.DataColumn

        Private m_dcfldPricingMinWeight7 As Global.System.Data.DataColumn

        Private m_dcfldPricingMinWeightUnit7 As Global.System.Data.DataColumn

        Private m_dcfldPricingWeightPenalty7 As Global.System.Data.DataColumn

        Private m_dcfldPricingMaxWeight7 As Global.System.Data.DataColumn

        Private m_dcfldPricingMaxWeightUnit7 As Global.System.Data.DataColumn

        ''' <summary>
        ''' Runs InitClass between BeginInit and EndInit so that column and schema setup is treated
        ''' as one initialization step. TableName is set first, so it is already "Pricing" while
        ''' setup runs.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "Pricing"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from an existing DataTable into a new, empty instance. It
        ''' builds no columns and copies no rows. The table passed in must belong to a DataSet,
        ''' because table.DataSet is read without a check and would throw NullReferenceException if
        ''' it were Nothing.
        ''' </summary>
        Friend Sub New(table As Global.System.Data.DataTable)
            MyBase.New()
            Me.TableName = table.TableName

            ' CaseSensitive is copied only when it differs from the DataSet's setting. Leaving it
            ' unset lets the property keep following the DataSet's value; setting it explicitly
            ' would pin it.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If

            ' Locales are compared by their culture name strings, so two CultureInfo objects for
            ' the same culture count as equal. In that case Locale is not set explicitly.
            If (table.Locale.ToString() <> table.DataSet.Locale.ToString()) Then
                Me.Locale = table.Locale
            End If

            ' Namespace follows the same rule. It is copied only when the source table overrides
            ' the DataSet's namespace, so that otherwise it is still inherited.
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If

            ' Prefix and MinimumCapacity are copied unconditionally, because neither is compared
            ' with a DataSet value here.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' Used when an instance is rebuilt from serialized data. The base constructor restores the
        ''' table's contents from info, but it does not set this class's private column fields, so
        ''' InitVars is called next.
        ''' </summary>
        Protected Sub New(
            info As Global.System.Runtime.Serialization.SerializationInfo,
            context As Global.System.Runtime.Serialization.StreamingContext)

            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' The column accessors return the cached field instead of looking the column up in Columns
        ''' by name. Renaming a column therefore does not affect them, but they return whatever the
        ''' field was last set to.
        ''' </summary>
        Public ReadOnly Property fldPricingCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingCode
            End Get
        End Property

        Public ReadOnly Property fldPricingNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingName
            End Get
        End Property

        Public ReadOnly Property fldPricingMinWeightColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingMinWeight
            End Get
        End Property

        Public ReadOnly Property fldPricingMaxWeightUnitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingMaxWeightUnit
            End Get
        End Property

        Public ReadOnly Property fldPricingMinFatColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingMinFat
            End Get
        End Property

        Public ReadOnly Property fldPricingMinFatPenaltyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingMinFatPenalty
            End Get
        End Property

        Public ReadOnly Property fldPricingMinWeightUnitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingMinWeightUnit
            End Get
        End Property

        Public ReadOnly Property fldPricingMSAPenaltyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingMSAPenalty
            End Get
        End Property

        Public ReadOnly Property fldPricingDentureThresholdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingDentureThreshold
            End Get
        End Property

        ''' <summary>
        ''' The "Thershold" spelling matches the field and the AddPricingRow parameter. Callers must
        ''' use this exact name; a correctly spelled variant does not exist.
        ''' </summary>
        Public ReadOnly Property fldPricingDentureThersholdPenaltyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingDentureThersholdPenalty
            End Get
        End Property

        Public ReadOnly Property fldPricingDentureThresholdUnitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingDentureThresholdUnit
            End Get
        End Property

        Public ReadOnly Property fldPricingDentureLevel1Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingDentureLevel1
            End Get
        End Property

        Public ReadOnly Property fldPricingDentureLevel1PenaltyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingDentureLevel1Penalty
            End Get
        End Property

        Public ReadOnly Property fldPricingDentureLevel2Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingDentureLevel2
            End Get
        End Property

        Public ReadOnly Property fldPricingDentureLevel2PenaltyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingDentureLevel2Penalty
            End Get
        End Property

        Public ReadOnly Property fldPricingMinWeight2Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingMinWeight2
            End Get
        End Property

        Public ReadOnly Property fldPricingMaxWeight2Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingMaxWeight2
            End Get
        End Property

        Public ReadOnly Property fldPricingMinWeightUnit2Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingMinWeightUnit2
            End Get
        End Property

        Public ReadOnly Property fldPricingMaxWeightUnit2Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingMaxWeightUnit2
            End Get
        End Property

        ''' <summary>
        ''' Fat-band accessors appear in the same mixed order as the fields (Fat2Penalty comes
        ''' before Fat1Max). Property order has no effect on column order.
        ''' </summary>
        Public ReadOnly Property fldPricingFat1MinColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingFat1Min
            End Get
        End Property

        Public ReadOnly Property fldPricingFat1PenaltyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingFat1Penalty
            End Get
        End Property

        Public ReadOnly Property fldPricingFat2PenaltyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingFat2Penalty
            End Get
        End Property

        Public ReadOnly Property fldPricingFat1MaxColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingFat1Max
            End Get
        End Property

        Public ReadOnly Property fldPricingFat2MaxColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingFat2Max
            End Get
        End Property

        Public ReadOnly Property fldPricingFat2MinColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingFat2Min
            End Get
        End Property

        Public ReadOnly Property fldPricingFat3MinColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingFat3Min
            End Get
        End Property

        Public ReadOnly Property fldPricingFat3MaxColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingFat3Max
            End Get
        End Property

        Public ReadOnly Property fldPricingFat3PenaltyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingFat3Penalty
            End Get
        End Property

        Public ReadOnly Property fldPricingFat4MinColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingFat4Min
            End Get
        End Property

        Public ReadOnly Property fldPricingFat4MaxColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingFat4Max
            End Get
        End Property

        Public ReadOnly Property fldPricingFat4PenaltyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingFat4Penalty
            End Get
        End Property

        Public ReadOnly Property fldPricingFat5MinColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingFat5Min
            End Get
        End Property

        Public ReadOnly Property fldPricingFat5MaxColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingFat5Max
            End Get
        End Property

        Public ReadOnly Property fldPricingFat5PenaltyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingFat5Penalty
            End Get
        End Property

        ''' <summary>
        ''' The band-1 maximum weight accessor sits after the fat bands, mirroring where
        ''' fldPricingMaxWeight falls in AddPricingRow's value list. Any reordering must be made in
        ''' that array, not here.
        ''' </summary>
        Public ReadOnly Property fldPricingMaxWeightColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingMaxWeight
            End Get
        End Property

        Public ReadOnly Property fldPricingMinWeight3Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingMinWeight3
            End Get
        End Property

        Public ReadOnly Property fldPricingMinWeightUnit3Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingMinWeightUnit3
            End Get
        End Property

        Public ReadOnly Property fldPricingMaxWeight3Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingMaxWeight3
            End Get
        End Property

        Public ReadOnly Property fldPricingMaxWeightUnit3Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingMaxWeightUnit3
            End Get
        End Property

        Public ReadOnly Property fldPricingMinWeight4Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingMinWeight4
            End Get
        End Property

        Public ReadOnly Property fldPricingMinWeightUnit4Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingMinWeightUnit4
            End Get
        End Property

        Public ReadOnly Property fldPricingMaxWeightUnit4Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingMaxWeightUnit4
            End Get
        End Property

        Public ReadOnly Property fldPricingMaxWeight4Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingMaxWeight4
            End Get
        End Property

        Public ReadOnly Property fldPricingWeightPenaltyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingWeightPenalty
            End Get
        End Property

        Public ReadOnly Property fldPricingWeightPenalty2Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingWeightPenalty2
            End Get
        End Property

        Public ReadOnly Property fldPricingWeightPenalty3Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingWeightPenalty3
            End Get
        End Property

        Public ReadOnly Property fldPricingWeightPenalty4Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingWeightPenalty4
            End Get
        End Property

        Public ReadOnly Property fldPricingMinWeight5Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingMinWeight5
            End Get
        End Property

        Public ReadOnly Property fldPricingMinWeightUnit5Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingMinWeightUnit5
            End Get
        End Property

        Public ReadOnly Property fldPricingWeightPenalty5Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingWeightPenalty5
            End Get
        End Property

        Public ReadOnly Property fldPricingMaxWeight5Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingMaxWeight5
            End Get
        End Property

        Public ReadOnly Property fldPricingMaxWeightUnit5Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingMaxWeightUnit5
            End Get
        End Property

        Public ReadOnly Property fldPricingMinWeight6Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingMinWeight6
            End Get
        End Property

        Public ReadOnly Property fldPricingMinWeightUnit6Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingMinWeightUnit6
            End Get
        End Property

        Public ReadOnly Property fldPricingWeightPenalty6Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingWeightPenalty6
            End Get
        End Property

        Public ReadOnly Property fldPricingMaxWeight6Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingMaxWeight6
            End Get
        End Property

        Public ReadOnly Property fldPricingMaxWeightUnit6Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingMaxWeightUnit6
            End Get
        End Property

        ''' <summary>
        ''' Band-7 accessors. The shared parameter builders at the top of the class create
        ''' parameters named after four of these fields.
        ''' </summary>
        Public ReadOnly Property fldPricingMinWeight7Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingMinWeight7
            End Get
        End Property

        Public ReadOnly Property fldPricingMinWeightUnit7Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingMinWeightUnit7
            End Get
        End Property

        Public ReadOnly Property fldPricingWeightPenalty7Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingWeightPenalty7
            End Get
        End Property

        Public ReadOnly Property fldPricingMaxWeight7Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingMaxWeight7
            End Get
        End Property

        Public ReadOnly Property fldPricingMaxWeightUnit7Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPricingMaxWeightUnit7
            End Get
        End Property

        ''' <summary>
        ''' Counts the rows in the Rows collection, including rows marked Deleted that have not yet
        ''' been accepted, because Rows keeps them until AcceptChanges.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes by row position and casts to clsDrPricing. An index outside 0 to Count-1 throws
        ''' IndexOutOfRangeException. A row of any other type would make the CType throw
        ''' InvalidCastException.
        ''' </summary>
        Default Public ReadOnly Property Item(index As Integer) As clsDrPricing
            Get
                Return CType(Me.Rows(index), clsDrPricing)
            End Get
        End Property

        ''' <summary>
        ''' The four row events share the PricingRowChangeEventHandler signature, so a single
        ''' handler can serve changing, changed, deleting and deleted notifications.
        ''' </summary>
        Public Event PricingRowChanging As PricingRowChangeEventHandler

        Public Event PricingRowChanged As PricingRowChangeEventHandler

        Public Event PricingRowDeleting As PricingRowChangeEventHandler

        Public Event PricingRowDeleted As PricingRowChangeEventHandler

        ''' <summary>
        ''' Adds a row that was already built, normally from this table's NewRow. Rows.Add rejects a
        ''' row that belongs to another table or is already in this one by throwing
        ''' ArgumentException.
        ''' </summary>
        Public Overloads Sub AddPricingRow(row As clsDrPricing)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Creates and adds a row in one call from a value for every column. All parameters are
        ''' non-nullable, so this overload cannot store DBNull; to leave a field empty, build the
        ''' row yourself and use the other overload.
        ''' </summary>
        Public Overloads Function AddPricingRow(
            fldPricingCode As String,
            fldPricingName As String,
            fldPricingMinWeight As Decimal,
            fldPricingMaxWeightUnit As Decimal,
            fldPricingMinFat As Integer,
            fldPricingMinFatPenalty As Decimal,
            fldPricingMinWeightUnit As Decimal,
            fldPricingMSAPenalty As Decimal,
            fldPricingDentureThreshold As Decimal,
            fldPricingDentureThersholdPenalty As Decimal,
            fldPricingDentureThresholdUnit As Integer,
            fldPricingDentureLevel1 As Integer,
            fldPricingDentureLevel1Penalty As Decimal,
            fldPricingDentureLevel2 As Integer,
            fldPricingDentureLevel2Penalty As Decimal,
            fldPricingMinWeight2 As Decimal,
            fldPricingMaxWeight2 As Decimal,
            fldPricingMinWeightUnit2 As Decimal,
            fldPricingMaxWeightUnit2 As Decimal,
            fldPricingFat1Min As Integer,
            fldPricingFat1Penalty As Decimal,
            fldPricingFat2Penalty As Decimal,
            fldPricingFat1Max As Integer,
            fldPricingFat2Max As Integer,
            fldPricingFat2Min As Integer,
            fldPricingFat3Min As Integer,
            fldPricingFat3Max As Integer,
            fldPricingFat3Penalty As Decimal,
            fldPricingFat4Min As Integer,
            fldPricingFat4Max As Integer,
            fldPricingFat4Penalty As Decimal,
            fldPricingFat5Min As Integer,
            fldPricingFat5Max As Integer,
            fldPricingFat5Penalty As Decimal,
            fldPricingMaxWeight As Decimal,
            fldPricingMinWeight3 As Decimal,
            fldPricingMinWeightUnit3 As Decimal,
            fldPricingMaxWeight3 As Decimal,
            fldPricingMaxWeightUnit3 As Decimal,
            fldPricingMinWeight4 As Decimal,
            fldPricingMinWeightUnit4 As Decimal,
            fldPricingMaxWeightUnit4 As Decimal,
            fldPricingMaxWeight4 As Decimal,
            fldPricingWeightPenalty As Decimal,
            fldPricingWeightPenalty2 As Decimal,
            fldPricingWeightPenalty3 As Decimal,
            fldPricingWeightPenalty4 As Decimal,
            fldPricingMinWeight5 As Decimal,
            fldPricingMinWeightUnit5 As Decimal,
            fldPricingWeightPenalty5 As Decimal,
            fldPricingMaxWeight5 As Decimal,
            fldPricingMaxWeightUnit5 As Decimal,
            fldPricingMinWeight6 As Decimal,
            fldPricingMinWeightUnit6 As Decimal,
            fldPricingWeightPenalty6 As Decimal,
            fldPricingMaxWeight6 As Decimal,
            fldPricingMaxWeightUnit6 As Decimal,
            fldPricingMinWeight7 As Decimal,
            fldPricingMinWeightUnit7 As Decimal,
            fldPricingWeightPenalty7 As Decimal,
            fldPricingMaxWeight7 As Decimal,
            fldPricingMaxWeightUnit7 As Decimal) As clsDrPricing

            ' Relies on NewRow returning a clsDrPricing for this table. The new row is detached
            ' until Rows.Add, so constraints are checked only when it is added.
            Dim rowclsDrPricing As clsDrPricing = CType(Me.NewRow(), clsDrPricing)
            ' Values map to columns by position, not by name, so this array's order must match the
            ' order in which the columns exist in the table. For example, the third element,
            ' fldPricingMinWeight, lands in column index 2. Swapping two Decimal entries, such as
            ' Fat1Penalty and Fat2Penalty, would compile and silently store each value in the
            ' other's column.
            Dim columnValuesArray() As Object = New Object() {
                    fldPricingCode,
                    fldPricingName,
                    fldPricingMinWeight,
                    fldPricingMaxWeightUnit,
                    fldPricingMinFat,
                    fldPricingMinFatPenalty,
                    fldPricingMinWeightUnit,
                    fldPricingMSAPenalty,
                    fldPricingDentureThreshold,
                    fldPricingDentureThersholdPenalty,
                    fldPricingDentureThresholdUnit,
                    fldPricingDentureLevel1,
                    fldPricingDentureLevel1Penalty,
                    fldPricingDentureLevel2,
                    fldPricingDentureLevel2Penalty,
                    fldPricingMinWeight2,
                    fldPricingMaxWeight2,
                    fldPricingMinWeightUnit2,
                    fldPricingMaxWeightUnit2,
                    fldPricingFat1Min,
                    fldPricingFat1Penalty,
                    fldPricingFat2Penalty,
                    fldPricingFat1Max,
                    fldPricingFat2Max,
                    fldPricingFat2Min,
                    fldPricingFat3Min,
                    fldPricingFat3Max,
                    fldPricingFat3Penalty,
                    fldPricingFat4Min,
                    fldPricingFat4Max,
                    fldPricingFat4Penalty,
                    fldPricingFat5Min,
                    fldPricingFat5Max,
                    fldPricingFat5Penalty,
                    fldPricingMaxWeight,
                    fldPricingMinWeight3,
                    fldPricingMinWeightUnit3,
                    fldPricingMaxWeight3,
                    fldPricingMaxWeightUnit3,
                    fldPricingMinWeight4,
                    fldPricingMinWeightUnit4,
                    fldPricingMaxWeightUnit4,
                    fldPricingMaxWeight4,
                    fldPricingWeightPenalty,
                    fldPricingWeightPenalty2,
                    fldPricingWeightPenalty3,
                    fldPricingWeightPenalty4,
                    fldPricingMinWeight5,
                    fldPricingMinWeightUnit5,
                    fldPricingWeightPenalty5,
                    fldPricingMaxWeight5,
                    fldPricingMaxWeightUnit5,
                    fldPricingMinWeight6,
                    fldPricingMinWeightUnit6,
                    fldPricingWeightPenalty6,
                    fldPricingMaxWeight6,
                    fldPricingMaxWeightUnit6,
                    fldPricingMinWeight7,
                    fldPricingMinWeightUnit7,
                    fldPricingWeightPenalty7,
                    fldPricingMaxWeight7,
                    fldPricingMaxWeightUnit7}
            ' ItemArray converts each boxed value to its column's DataType. Integer arguments such
            ' as fldPricingMinFat are boxed as Integer. A value that cannot be converted, or an
            ' array longer than the column count, throws ArgumentException.
            rowclsDrPricing.ItemArray = columnValuesArray
            ' The row is added only after every value is set, so a failure in ItemArray leaves the
            ' table unchanged.
            Me.Rows.Add(rowclsDrPricing)
            ' The returned row is the same object now held in Rows, so later edits to it change
            ' the table's row.
            Return rowclsDrPricing
        End Function

        ''' <summary>
        ''' The base Clone copies the schema without rows into a new instance obtained through
        ''' CreateInstance. InitVars is then called on that copy so its column fields are set before
        ''' the copy is handed out.
        ''' </summary>
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As clsDtPricing = CType(MyBase.Clone(), clsDtPricing)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Overridden so that the base DataTable machinery, including Clone, creates a clsDtPricing
        ''' rather than a plain DataTable. This is what makes the CType in Clone valid.
        ''' </summary>
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New clsDtPricing()
        End Function

    End Class

End Class
