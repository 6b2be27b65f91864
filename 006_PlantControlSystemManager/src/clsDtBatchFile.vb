' Typed DataTable for BatchFile rows, nested in clsDbBatchFile and returned by its lookup methods,
' exposing the five columns and rows typed as clsDrBatchFile. The parameterless constructor builds
' the table through InitClass between BeginInit and EndInit. The deserialization constructor calls
' InitVars instead.
Imports System.Runtime.Serialization

Partial Friend Class clsDbBatchFile
	Partial Friend Class clsDtBatchFile
		Inherits System.Data.TypedTableBase(Of clsDrBatchFile)

#Region "Standard variables"
		''' <summary>
		''' Column references handed out by the ...Column properties; they stay Nothing until
		''' assigned.
		''' </summary>
		Private m_dcfldBatchFileID As DataColumn
		Private m_dcfldBatchID As DataColumn
		Private m_dcfldBatchFileName As DataColumn
		Private m_dcfldBatchFileActive As DataColumn
		Private m_dcfldBatchFileDescription As DataColumn
#End Region ' Standard variables

#Region "Custom variables"
#End Region ' Custom variables

#Region "Constructors"
		Public Sub New()
			MyBase.New
			Me.TableName = "BatchFile"
			Me.BeginInit
			Me.InitClass
			Me.EndInit
		End Sub

		''' <summary>
		''' Copies only table-level settings, not columns or rows. The source must belong to a
		''' DataSet, because each setting is read from the DataSet for comparison. CaseSensitive,
		''' Locale and Namespace are copied only when they differ from the DataSet's values.
		''' </summary>
		Friend Sub New(ByVal table As DataTable)
			MyBase.New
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
		''' The base class restores the serialized table, and InitVars then runs on the restored
		''' table.
		''' </summary>
		Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
			Me.InitVars
		End Sub
#End Region ' Constructors

#Region "Properties"
		Public ReadOnly Property fldBatchFileIDColumn() As DataColumn
			Get
				Return Me.m_dcfldBatchFileID
			End Get
		End Property

		Public ReadOnly Property fldBatchIDColumn() As DataColumn
			Get
				Return Me.m_dcfldBatchID
			End Get
		End Property

		Public ReadOnly Property fldBatchFileNameColumn() As DataColumn
			Get
				Return Me.m_dcfldBatchFileName
			End Get
		End Property

		Public ReadOnly Property fldBatchFileActiveColumn() As DataColumn
			Get
				Return Me.m_dcfldBatchFileActive
			End Get
		End Property

		Public ReadOnly Property fldBatchFileDescriptionColumn() As DataColumn
			Get
				Return Me.m_dcfldBatchFileDescription
			End Get
		End Property

		''' <summary>
		''' Same value as Rows.Count.
		''' </summary>
		Public ReadOnly Property Count() As Integer
			Get
				Return Me.Rows.Count
			End Get
		End Property

		''' <summary>
		''' Casts the row at index to clsDrBatchFile; an index out of range fails in Rows.
		''' </summary>
		Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrBatchFile
			Get
				Return CType(Me.Rows(index), clsDrBatchFile)
			End Get
		End Property
#End Region ' Properties

#Region "Events"
		Public Event BatchFileRowChanging As BatchFileRowChangeEventHandler

		Public Event BatchFileRowChanged As BatchFileRowChangeEventHandler

		Public Event BatchFileRowDeleting As BatchFileRowChangeEventHandler

		Public Event BatchFileRowDeleted As BatchFileRowChangeEventHandler

#End Region ' Events
	End Class 'BatchFile
End Class
