' Filters a typed SpecialsCompany table in memory and returns the matching rows as a new typed
' table. It also builds SqlParameters for SpecialID and CompanyID, and defines the typed table,
' row and event-argument classes. LookupDataTableFromTable turns parameter name/value pairs into a
' DataTable.Select expression and imports each match into a fresh table. The table creates its two
' Integer columns in InitClass, or rebinds its column fields by name in InitVars after cloning or
' deserialization. Each row keeps its owning table and reads values through that table's column
' fields. Base row change and delete notifications are re-raised as typed events.
Imports System.Data.SqlClient
Imports System.Globalization

Partial Friend NotInheritable Class clsRalbetoDbSpecialsCompany

#Region "LookupDataTableFromTable"

    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtSpecialsCompany, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpecialsCompany
        ' This function filters a DataTable and returns a DataTable

        Dim aFilters As New List(Of String)
        Dim sFilter As String
        Dim drFilter() As clsRalbetoDrSpecialsCompany
        Dim dr As clsRalbetoDrSpecialsCompany
        Dim dtReturn As clsRalbetoDtSpecialsCompany

        ' Any failure is rethrown as an ApplicationException that names the table, including an
        ' unknown column or a bad expression rejected by Select.
        Try
            'create a new DataTable
            dtReturn = New clsRalbetoDtSpecialsCompany

            'build the filter
            For Each sqlparameter As SqlParameter In aspParams
                ' The column name is the parameter name minus its first character, so the '@' must
                ' be there or the real name would lose a letter.
                If sqlparameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlparameter.ParameterName)
                End If
                If TypeOf sqlparameter.Value Is String Then
                    ' Single quotes inside the value are doubled so the literal stays closed: it's
                    ' becomes 'it''s'.
                    aFilters.Add(sqlparameter.ParameterName.Substring(1) & " = '" & CStr(sqlparameter.Value).Replace("'", "''") & "'")
                ElseIf TypeOf sqlparameter.Value Is Boolean Then
                    ' CStr gives "True" or "False", and the value is compared as a quoted literal,
                    ' for example Active = 'True'.
                    aFilters.Add(sqlparameter.ParameterName.Substring(1) & " = '" & CStr(CBool(sqlparameter.Value)) & "'")
                ElseIf TypeOf sqlparameter.Value Is Date Then
                    ' Invariant culture and # delimiters keep the date independent of the current
                    ' culture's day and month order. Seven fractional digits carry full tick
                    ' precision, so exact timestamps can still match.
                    aFilters.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, sqlparameter.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", sqlparameter.Value))
                ElseIf IsNumeric(sqlparameter.Value) = True Then
                    ' The invariant number format writes decimals with '.', so 1.5 stays "1.5" in
                    ' any locale.
                    aFilters.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, sqlparameter.ParameterName.Substring(1) & " = {0}", sqlparameter.Value))
                ElseIf TypeOf sqlparameter.Value Is Guid Then
                    ' A Guid is compared through its string form in quotes.
                    aFilters.Add(sqlparameter.ParameterName.Substring(1) & " = '" & sqlparameter.Value.ToString & "'")
                Else
                    ' Every other value type lands here, including DBNull.
                    Throw New ApplicationException("Cannot select by data type '" & sqlparameter.Value.GetType.ToString & "' on field [" & sqlparameter.ParameterName.Substring(1) & "]")
                End If
            Next

            'apply the filter
            sFilter = String.Join(" AND ", aFilters.ToArray)
            ' The cast needs every selected row to be a clsRalbetoDrSpecialsCompany, which holds for
            ' rows this typed table creates.
            drFilter = CType(dtTable.Select(sFilter), clsRalbetoDrSpecialsCompany())

            'import the selected rows in to our new DataTable
            If drFilter IsNot Nothing Then
                ' Each selected row is imported into dtReturn, which already has the same two
                ' columns from its constructor.
                For Each dr In drFilter
                    dtReturn.ImportRow(dr)
                Next
            End If

        Catch ex2 As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so the general handler below does not wrap it.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.LookupDataTableFromTable: Error filtering data in table ""SpecialsCompany"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function

#End Region

#Region "Parameters"

    ''' <summary>
    ''' Builds a <see cref="System.Data.SqlClient.SqlParameter" /> for column [SpecialsCompany].[SpecialID]. 
    ''' </summary>
    Friend Shared Function ParamSpecialID(ByVal intSpecialID As Integer) As SqlParameter

        ' The name carries the leading '@' that LookupDataTableFromTable requires. The type is
        ' Int, matching the Integer column.
        Dim prmCount As New SqlParameter

        prmCount.ParameterName = "@SpecialID"
        prmCount.SqlDbType = SqlDbType.Int
        prmCount.Value = intSpecialID

        Return prmCount
    End Function

    ''' <summary>
    ''' Builds a <see cref="System.Data.SqlClient.SqlParameter" /> for column [SpecialsCompany].[CompanyID]. 
    ''' </summary>
    Friend Shared Function ParamCompanyID(ByVal intCompanyID As Integer) As SqlParameter

        ' Built the same way as ParamSpecialID, for the CompanyID column.
        Dim prmCount As New SqlParameter

        prmCount.ParameterName = "@CompanyID"
        prmCount.SqlDbType = SqlDbType.Int
        prmCount.Value = intCompanyID

        Return prmCount
    End Function

#End Region

    ''' <summary>
    ''' Typed DataTable whose rows are clsRalbetoDrSpecialsCompany. The casts in this file rely on
    ''' NewRowFromBuilder producing that row type.
    ''' </summary>
    Friend Class clsRalbetoDtSpecialsCompany
        Inherits TypedTableBase(Of clsRalbetoDrSpecialsCompany)

        ' columns
        Private m_dcSpecialID As DataColumn
        Private m_dcCompanyID As DataColumn

#Region "Constructors"

        ''' <summary>
        ''' InitClass runs between BeginInit and EndInit, so the columns are added while the table
        ''' is initialising.
        ''' </summary>
        Public Sub New()
            Me.TableName = "SpecialsCompany"
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies only the name, prefix, capacity and any settings that differ from the owning
        ''' DataSet. It creates no columns.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then Me.CaseSensitive = table.CaseSensitive
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then Me.Locale = table.Locale
            If (table.Namespace <> table.DataSet.Namespace) Then Me.Namespace = table.Namespace
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns from the stream, and InitVars then points the
        ''' column fields at them.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub


#End Region

#Region "Dynamic Properties"


        Public ReadOnly Property SpecialIDColumn() As DataColumn
            Get
                Return m_dcSpecialID
            End Get
        End Property

        Public ReadOnly Property CompanyIDColumn() As DataColumn
            Get
                Return m_dcCompanyID
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The cast holds for rows this table creates through NewRowFromBuilder.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrSpecialsCompany
            Get
                Return CType(Me.Rows(index), clsRalbetoDrSpecialsCompany)
            End Get
        End Property

#End Region

#Region "Events"

        Public Event SpecialsCompanyRowChanging As SpecialsCompanyRowChangeEventHandler
        Public Event SpecialsCompanyRowChanged As SpecialsCompanyRowChangeEventHandler
        Public Event SpecialsCompanyRowDeleting As SpecialsCompanyRowChangeEventHandler
        Public Event SpecialsCompanyRowDeleted As SpecialsCompanyRowChangeEventHandler

#End Region

        Public Delegate Sub SpecialsCompanyRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtSpecialsCompanyRowChangeEventArgs)

#Region "Public CRUD Methods"

        Public Overloads Sub AddSpecialsCompanyRow(ByVal row As clsRalbetoDrSpecialsCompany)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' ItemArray is positional, so the values must follow the column order set in InitClass:
        ''' SpecialID first, then CompanyID.
        ''' </summary>
        Public Overloads Function AddSpecialsCompanyRow( _
                    ByVal SpecialID As Integer, _
                     ByVal CompanyID As Integer) As clsRalbetoDrSpecialsCompany

            Dim rowSpecialsCompany As clsRalbetoDrSpecialsCompany = CType(Me.NewRow, clsRalbetoDrSpecialsCompany)

            Dim columnValuesArray() As Object = New Object() {SpecialID, CompanyID}
            rowSpecialsCompany.ItemArray = columnValuesArray
            Me.Rows.Add(rowSpecialsCompany)
            Return rowSpecialsCompany
        End Function

        ''' <summary>
        ''' The clone gets its own columns. InitVars rebinds the fields to the clone's columns by
        ''' name, so they do not point at the source table's columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable

            Dim cln As clsRalbetoDtSpecialsCompany = CType(MyBase.Clone, clsRalbetoDtSpecialsCompany)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New clsRalbetoDtSpecialsCompany
        End Function

        ''' <summary>
        ''' Columns are found by name. If a name is not present, the indexer yields Nothing and the
        ''' matching property getter fails later.
        ''' </summary>
        Friend Sub InitVars()
            m_dcSpecialID = MyBase.Columns(FieldNameSpecialID)
            m_dcCompanyID = MyBase.Columns(FieldNameCompanyID)
        End Sub

        Private Sub InitClass()
            ' Both columns reject DBNull, so every row added to the table must have both values.
            m_dcSpecialID = New DataColumn(FieldNameSpecialID, GetType(Integer), Nothing, System.Data.MappingType.Element)
            m_dcSpecialID.AllowDBNull = False
            MyBase.Columns.Add(m_dcSpecialID)
            m_dcCompanyID = New DataColumn(FieldNameCompanyID, GetType(Integer), Nothing, System.Data.MappingType.Element)
            m_dcCompanyID.AllowDBNull = False
            MyBase.Columns.Add(m_dcCompanyID)
        End Sub

        Public Function NewSpecialsCompanyRow() As clsRalbetoDrSpecialsCompany
            Return CType(Me.NewRow, clsRalbetoDrSpecialsCompany)
        End Function

        ''' <summary>
        ''' This makes NewRow return the typed row class, which the CType casts in Item,
        ''' NewSpecialsCompanyRow and AddSpecialsCompanyRow depend on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder( _
                    ByVal builder As System.Data.DataRowBuilder) _
                    As System.Data.DataRow

            Return New clsRalbetoDrSpecialsCompany(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsRalbetoDrSpecialsCompany)
        End Function

        ''' <summary>
        ''' The base handler runs first. The typed event is raised only when a handler is attached,
        ''' and it carries the row cast to the typed class.
        ''' </summary>
        Protected Overrides Sub OnRowChanged( _
                    ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowChanged(e)
            If (Not SpecialsCompanyRowChangedEvent Is Nothing) Then
                RaiseEvent SpecialsCompanyRowChanged( _
                    Me, _
                    New clsRalbetoDtSpecialsCompanyRowChangeEventArgs( _
                        CType(e.Row, clsRalbetoDrSpecialsCompany), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Runs before a change is committed. It follows the same order as OnRowChanged: the base
        ''' handler first, then the typed event when subscribed.
        ''' </summary>
        Protected Overrides Sub OnRowChanging( _
                    ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowChanging(e)
            If (Not SpecialsCompanyRowChangingEvent Is Nothing) Then
                RaiseEvent SpecialsCompanyRowChanging( _
                    Me, _
                    New clsRalbetoDtSpecialsCompanyRowChangeEventArgs( _
                        CType(e.Row, clsRalbetoDrSpecialsCompany), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Runs after a row is deleted. It follows the same pattern, passing the typed row and the
        ''' action.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted( _
                    ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowDeleted(e)
            If (Not SpecialsCompanyRowDeletedEvent Is Nothing) Then
                RaiseEvent SpecialsCompanyRowDeleted( _
                    Me, _
                    New clsRalbetoDtSpecialsCompanyRowChangeEventArgs( _
                        CType(e.Row, clsRalbetoDrSpecialsCompany), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Runs before a row is deleted. Handlers attached to SpecialsCompanyRowDeleting see the
        ''' row while it is still in place.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting( _
                    ByVal e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowDeleting(e)
            If (Not SpecialsCompanyRowDeletingEvent Is Nothing) Then
                RaiseEvent SpecialsCompanyRowDeleting( _
                    Me, _
                    New clsRalbetoDtSpecialsCompanyRowChangeEventArgs( _
                        CType(e.Row, clsRalbetoDrSpecialsCompany), e.Action))
            End If
        End Sub

        Public Sub RemoveSpecialsCompanyRow(ByVal row As clsRalbetoDrSpecialsCompany)
            Me.Rows.Remove(row)
        End Sub


#End Region

    End Class

    ''' <summary>
    ''' Typed row. Each property reads or writes through the owning table's column fields rather
    ''' than by column name.
    ''' </summary>
    Friend Class clsRalbetoDrSpecialsCompany
        Inherits DataRow

        Private m_dtSpecialsCompany As clsRalbetoDtSpecialsCompany

#Region "Constructor"

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The owning table is captured once at construction. This needs the builder's table to
            ' be a clsRalbetoDtSpecialsCompany.
            m_dtSpecialsCompany = CType(Me.Table, clsRalbetoDtSpecialsCompany)
        End Sub

#End Region

#Region "Dynamic Properties"


        Public Property SpecialID() As Integer
            Get
                ' The stored value is converted to Integer with CType.
                Return CType(Me(m_dtSpecialsCompany.SpecialIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(m_dtSpecialsCompany.SpecialIDColumn) = value
            End Set
        End Property

        Public Property CompanyID() As Integer
            Get
                Return CType(Me(m_dtSpecialsCompany.CompanyIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(m_dtSpecialsCompany.CompanyIDColumn) = value
            End Set
        End Property


#End Region

    End Class

    ''' <summary>
    ''' Holds the row and action passed at construction. Both are exposed read-only and cannot
    ''' change after the event is raised.
    ''' </summary>
    Friend Class clsRalbetoDtSpecialsCompanyRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsRalbetoDrSpecialsCompany
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrSpecialsCompany, ByVal action As DataRowAction)
            MyBase.New()
            eventRow = row
            eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrSpecialsCompany
            Get
                Return eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return eventAction
            End Get
        End Property
    End Class

End Class
