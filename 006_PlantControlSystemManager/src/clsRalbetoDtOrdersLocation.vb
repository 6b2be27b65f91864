Option Explicit On
Option Strict On

Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsRalbetoDbOrdersLocation

    ''' <summary>
    '''     Typed DataTable for the table [OrdersLocation].
    ''' </summary>
    Partial Friend Class clsRalbetoDtOrdersLocation
        Inherits TypedTableBase(Of clsRalbetoDrOrdersLocation)

#Region "Members"

#End Region

#Region "Constructors"

        Public Sub New()

            MyBase.New()

            TableName = "OrdersLocation"

            ' Column setup runs between BeginInit and EndInit, after TableName has been set.
            BeginInit()
            InitClass()
            EndInit()

        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New()

            ' No columns are copied here and InitVars is not called, so the column properties
            ' return Nothing for a table built this way.
            TableName = table.TableName

            ' Only settings that differ from the source table's DataSet are copied, so the
            ' rest keep their defaults. table.DataSet must not be Nothing.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then CaseSensitive = table.CaseSensitive
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then Locale = table.Locale
            If table.Namespace <> table.DataSet.Namespace Then [Namespace] = table.Namespace
            Prefix = table.Prefix
            MinimumCapacity = table.MinimumCapacity


        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)

            ' The base constructor restores the columns from the serialized data, and InitVars
            ' then binds the column fields to them.
            InitVars()

        End Sub
#End Region

#Region "Properties and Indexers"

        ''' <summary>
        '''     Provides direct access to the column for field [OrdersLocationID].
        ''' </summary>
        Public ReadOnly Property OrdersLocationIDColumn As DataColumn

            Get

                Return m_dcOrdersLocationID

            End Get

        End Property

        ''' <summary>
        '''     Provides direct access to the column for field [OrdersLocationDescription].
        ''' </summary>
        Public ReadOnly Property OrdersLocationDescriptionColumn As DataColumn

            Get

                Return m_dcOrdersLocationDescription

            End Get

        End Property

        ''' <summary>
        '''     Provides direct access to the column for field [OrdersLocationActive].
        ''' </summary>
        Public ReadOnly Property OrdersLocationActiveColumn As DataColumn

            Get

                Return m_dcOrdersLocationActive

            End Get

        End Property

        ''' <summary>
        '''     Gets the number of rows in the table.
        ''' </summary>
        ''' <returns>Current number of rows in the table.</returns>
        Public ReadOnly Property Count As Integer

            Get

                ' Rows.Count includes rows marked Deleted until AcceptChanges removes them.
                Return Rows.Count

            End Get

        End Property

        ''' <summary>
        '''     Direct access to the typed <seealso cref="clsRalbetoDrOrdersLocation"/> at the specified index.
        ''' </summary>
        ''' <param name="index">Index of the desired row.</param>
        ''' <returns>The <seealso cref="clsRalbetoDrOrdersLocation"/> at the specified index.</returns>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrOrdersLocation

            Get

                ' A bad index throws IndexOutOfRangeException, and a row that is not a
                ' clsRalbetoDrOrdersLocation throws InvalidCastException.
                Return CType(Rows(index), clsRalbetoDrOrdersLocation)

            End Get

        End Property

#End Region

#Region "Events"

#End Region

#Region "Row Manipulation"

        ''' <summary>
        '''     Adds a <seealso cref="clsRalbetoDrOrdersLocation"/> object to the table.
        ''' </summary>
        ''' <param name="row">The row to add.</param>
        Public Overloads Sub AddOrdersLocationRow(ByVal row As clsRalbetoDrOrdersLocation)

            ' The row must come from this table's NewRow and not already belong to a table,
            ' otherwise Rows.Add throws ArgumentException.
            Rows.Add(row)

        End Sub

        ''' <summary>
        '''     Creates and adds a <seealso cref="clsRalbetoDrOrdersLocation"/> object to the table.
        ''' </summary>
        ''' <returns>The added row.</returns>
        Public Overloads Function AddOrdersLocationRow(
                                    ByVal OrdersLocationID As Integer,
                                    ByVal OrdersLocationDescription As String,
                                    ByVal OrdersLocationActive As Boolean) As clsRalbetoDrOrdersLocation

            Dim drRow As clsRalbetoDrOrdersLocation = CType(NewRow(), clsRalbetoDrOrdersLocation)

            ' Values are assigned by position, so this array must keep the column order: ID,
            ' description, active.
            Dim cells As Object() = {OrdersLocationID, OrdersLocationDescription, OrdersLocationActive}

            drRow.ItemArray = cells
            Rows.Add(drRow)

            Return drRow

        End Function

#End Region

#Region "Data Access"

        ''' <summary>
        '''     Copies the <seealso cref="clsRalbetoDtOrdersLocation"/> instance and its structure.
        ''' </summary>
        ''' <returns>A clone of this instance with copied data.</returns>
        Public Overrides Function Clone() As DataTable

            ' DataTable.Clone copies the schema and constraints but not the rows.
            Dim dtClone As clsRalbetoDtOrdersLocation =
                CType(MyBase.Clone(),
                      clsRalbetoDtOrdersLocation)

            ' InitVars binds the clone's column fields to its own columns, so its typed column
            ' properties never return this table's columns.
            dtClone.InitVars()

            Return dtClone

        End Function

        ''' <summary>
        '''     Creates a new instance of the DataTable class.
        ''' </summary>
        ''' <returns>An instance of <seealso cref="clsRalbetoDtOrdersLocation"/>.</returns>
        Protected Overrides Function CreateInstance() As DataTable

            Return New clsRalbetoDtOrdersLocation

        End Function

        ''' <summary>
        '''     Initializes class members for access to fields.
        ''' </summary>
        Friend Sub InitVars()

            ' Columns(name) returns Nothing for a missing name, so a missing column leaves its
            ' field Nothing instead of throwing.
            m_dcOrdersLocationID = MyBase.Columns(FieldNameOrdersLocationID)
            m_dcOrdersLocationDescription = MyBase.Columns(FieldNameOrdersLocationDescription)
            m_dcOrdersLocationActive = MyBase.Columns(FieldNameOrdersLocationActive)

        End Sub

#End Region

    End Class

End Class
