' Defines the typed DataTable, nested in clsDbPricingOtherData, whose rows are
' clsDrPricingOtherData; the Lookup functions filter it and copy rows from it. The default
' constructor names the table "PricingOtherData", the name the Fill methods load into. The other
' constructors copy settings from an existing table or restore one from serialized data.
Partial Friend NotInheritable Class clsDbPricingOtherData

	#Region "clsDtPricingOtherData"
	Partial Friend Class clsDtPricingOtherData
		Inherits TypedTableBase(Of clsDrPricingOtherData)

#Region " Column Variable Declarations "
#End Region ' Column Variable Declarations

#Region " Public Events "
#End Region ' Public Events

#Region " Constructors "
		''' <summary>
		''' The name is set before BeginInit, InitClass and EndInit, so the table carries the name
		''' the Fill methods write to.
		''' </summary>
		Public Sub New()
			MyBase.New()

			'set table name
			TableName = "PricingOtherData"

			'initialize table
			BeginInit()
			InitClass()
			EndInit()
		End Sub

		Friend Sub New(ByVal table As DataTable)
			'set table name and namespace
			TableName = table.TableName
			' Only settings that differ from the owning DataSet are copied, so matching ones keep
			' following the DataSet.
			If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
				CaseSensitive = table.CaseSensitive
			End If
			If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
				Locale = table.Locale
			End If
			If (table.Namespace <> table.DataSet.Namespace) Then
				Me.Namespace = table.Namespace
			End If

			'inherit prefix
			Prefix = table.Prefix

			'inherit minimum capacity
			MinimumCapacity = table.MinimumCapacity
		End Sub

		''' <summary>
		''' After the base class restores the table from serialized data, InitVars is called again.
		''' </summary>
		Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)

			'initialize variables
			InitVars()
		End Sub
#End Region ' Constructors

#Region " Public Properties "
		Public ReadOnly Property fldPricingOtherCodeColumn() As DataColumn
			Get
				Return m_dcfldPricingOtherCode
			End Get
		End Property
		Public ReadOnly Property fldPricingOtherMinFatColumn() As DataColumn
			Get
				Return m_dcfldPricingOtherMinFat
			End Get
		End Property
		Public ReadOnly Property fldPricingOtherMaxFatColumn() As DataColumn
			Get
				Return m_dcfldPricingOtherMaxFat
			End Get
		End Property
		Public ReadOnly Property fldPricingOtherMinWeightColumn() As DataColumn
			Get
				Return m_dcfldPricingOtherMinWeight
			End Get
		End Property
		Public ReadOnly Property fldPricingOtherMaxWeightColumn() As DataColumn
			Get
				Return m_dcfldPricingOtherMaxWeight
			End Get
		End Property
		Public ReadOnly Property fldPricingOtherPenaltyColumn() As DataColumn
			Get
				Return m_dcfldPricingOtherPenalty
			End Get
		End Property
		''' <summary>
		''' Returns the current number of rows, including rows marked deleted but not yet accepted.
		''' </summary>
		Public ReadOnly Property Count() As Integer
			Get
				Return Rows.Count
			End Get
		End Property
#End Region ' Public Properties

	End Class
	#End Region

End Class
