' Defines the typed DataTable that holds MSAUOSS rows as clsDrMSAUOSS objects. It is named
' "MSAUOSS", the same name the Fill methods load into, and it adds column accessors, a row count
' and an integer indexer.
Option Strict Off
Option Explicit On

Partial Friend Class clsDbMSAUOSS

    ' Represents the strongly named DataTable class.
    <Serializable()> _
    Partial Friend Class clsDtMSAUOSS
        Inherits TypedTableBase(Of clsDrMSAUOSS)

#Region " Constructor - Destructor "

        Public Sub New()
            MyBase.New()
            Me.TableName = "MSAUOSS"
            ' BeginInit and EndInit bracket InitClass, so the setup that InitClass performs is
            ' completed as one unit.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            ' Settings are copied only where they differ from the source table's DataSet;
            ' table.DataSet must not be Nothing.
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

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            ' Called once the base constructor has restored the serialized table, in place of the
            ' InitClass call that the default constructor makes.
            Me.InitVars()
        End Sub

#End Region

#Region " Columns "

        Public ReadOnly Property fldMSAUOSSColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAUOSS
            End Get
        End Property

        Public ReadOnly Property fldMSAOSSCColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAOSSC
            End Get
        End Property

#End Region

#Region " Row Count "

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

#End Region

#Region " Indexer "

        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrMSAUOSS
            Get
                ' An out-of-range index throws from Rows, and the cast expects every row to be a
                ' clsDrMSAUOSS.
                Return CType(Me.Rows(index), clsDrMSAUOSS)
            End Get
        End Property

#End Region

    End Class

End Class
