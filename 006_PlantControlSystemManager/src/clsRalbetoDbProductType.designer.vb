Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsRalbetoDbProductType

    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtProductType, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtProductType

        Dim dlstFilters As New List(Of String)

        Dim prmFilter As SqlClient.SqlParameter
        Dim drResults() As clsRalbetoDrProductType
        Dim drSingle As clsRalbetoDrProductType
        Dim dtResult As clsRalbetoDtProductType

        Try
            dtResult = New clsRalbetoDtProductType

            ' Build the select parameters into a string array
            For Each prmFilter In aspParams

                ' Check leading @
                If prmFilter.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmFilter.ParameterName)

                If TypeOf (prmFilter.Value) Is String Then
                    dlstFilters.Add(prmFilter.ParameterName.Substring(1) & " = '" & CStr(prmFilter.Value).Replace("'", "''") & "'")
                ElseIf TypeOf (prmFilter.Value) Is Boolean Then
                    dlstFilters.Add(prmFilter.ParameterName.Substring(1) & " = '" & CStr(CBool(prmFilter.Value)) & "'")
                ElseIf TypeOf (prmFilter.Value) Is DateTime Then
                    dlstFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, prmFilter.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", prmFilter.Value))
                ElseIf IsNumeric(prmFilter.Value) Then
                    dlstFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, prmFilter.ParameterName.Substring(1) & " = {0}", prmFilter.Value))
                ElseIf TypeOf (prmFilter.Value) Is System.Guid Then
                    dlstFilters.Add(prmFilter.ParameterName.Substring(1) & " = '" & DirectCast(prmFilter.Value, System.Guid).ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & prmFilter.Value.GetType.ToString & "' on field [" & prmFilter.ParameterName.Substring(1) & "]")
                End If

            Next

            ' Do the select
            drResults = DirectCast(dtTable.Select(String.Join(" AND ", dlstFilters.ToArray)), clsRalbetoDrProductType())

            ' Import these rows into the new table
            If Not drResults Is Nothing Then
                For Each drSingle In drResults
                    dtResult.ImportRow(drSingle)
                Next
            End If

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.LookupDataTableFromTable: Error filtering data in table ""ProductType"": " & ex.Message, ex)
        End Try

        Return dtResult

    End Function

    ' Parameter factory
    Friend Shared Function ParamProductTypeID(ByVal intProductTypeID As Int32) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With {.ParameterName = "@ProductTypeID", .SqlDbType = SqlDbType.Int, .Value = intProductTypeID}

    End Function
    Friend Shared Function ParamProductType(ByVal strProductType As String) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With {.ParameterName = "@ProductType", .SqlDbType = SqlDbType.VarChar, .Value = strProductType}

    End Function

    ' Replace '%' with '[%]' to ensure contained '%' is treated as a literal, not a wildcard. Wrap whole clause with '%%'.
    Friend Shared Function LikeParamProductType(ByVal strProductType As String) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With {.ParameterName = "@ProductType", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strProductType) & "%"}

    End Function

    Friend Class clsRalbetoDtProductType
        Inherits TypedTableBase(Of clsRalbetoDrProductType)

        Private m_dcProductTypeID As DataColumn
        Private m_dcProductType As DataColumn

        Public Sub New()

            MyBase.New()

            Me.TableName = FieldNameProductType

            Me.BeginInit()
            InitClass()
            Me.EndInit()

        End Sub

        Friend Sub New(ByVal table As DataTable)

            MyBase.New()

            Me.TableName = table.TableName
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then Me.CaseSensitive = table.CaseSensitive
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then Me.Locale = table.Locale
            If table.Namespace <> table.DataSet.Namespace Then Me.Namespace = table.Namespace
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity

        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

            MyBase.new(info, context)

            Me.InitVars()

        End Sub

        Public ReadOnly Property ProductTypeIDColumn() As DataColumn
            Get
                Return m_dcProductTypeID
            End Get
        End Property

        Public ReadOnly Property ProductTypeColumn() As DataColumn
            Get
                Return m_dcProductType
            End Get
        End Property

        Public ReadOnly Property Count() As Int32

            Get
                Return Me.Rows.Count
            End Get

        End Property

        Default Public ReadOnly Property Item(ByVal index As Int32) As clsRalbetoDrProductType

            Get
                Return DirectCast(Me.Rows(index), clsRalbetoDrProductType)
            End Get

        End Property

        Public Event ProductTypeRowChanging As ProductTypeRowChangeEventHandler
        Public Event ProductTypeRowChanged As ProductTypeRowChangeEventHandler
        Public Event ProductTypeRowDeleting As ProductTypeRowChangeEventHandler
        Public Event ProductTypeRowDeleted As ProductTypeRowChangeEventHandler

        Public Sub AddProductTypeRow(ByVal row As clsRalbetoDrProductType)

            Me.Rows.Add(row)

        End Sub

        Public Function AddProductTypeRow(ByVal ProductTypeID As Int32, ByVal ProductType As String) As clsRalbetoDrProductType

            Dim rowProductTypeRow As clsRalbetoDrProductType = DirectCast(Me.NewRow, clsRalbetoDrProductType)
            Dim columnValuesArray() As Object = {ProductTypeID, ProductType}
            rowProductTypeRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowProductTypeRow)

            Return rowProductTypeRow

        End Function

        Public Overrides Function Clone() As DataTable

            Dim cln As clsRalbetoDtProductType = DirectCast(MyBase.Clone, clsRalbetoDtProductType)
            cln.InitVars()
            Return cln

        End Function

        Protected Overrides Function CreateInstance() As DataTable

            Return New clsRalbetoDtProductType

        End Function

        Friend Sub InitVars()

            Me.m_dcProductTypeID = Me.Columns(FieldNameProductTypeID)
            Me.m_dcProductType = Me.Columns(FieldNameProductType)

        End Sub

        Private Sub InitClass()

            Me.m_dcProductTypeID = New DataColumn(FieldNameProductTypeID, GetType(Int32), Nothing, MappingType.Element)
            Me.m_dcProductTypeID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcProductTypeID)
            Me.m_dcProductType = New DataColumn(FieldNameProductType, GetType(String), Nothing, MappingType.Element)
            Me.m_dcProductType.AllowDBNull = False
            Me.Columns.Add(Me.m_dcProductType)

        End Sub

        Public Function NewProductTypeRow() As clsRalbetoDrProductType

            Return DirectCast(Me.NewRow, clsRalbetoDrProductType)

        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow

            Return New clsRalbetoDrProductType(builder)

        End Function

        Protected Overrides Function GetRowType() As System.Type

            Return GetType(clsRalbetoDrProductType)

        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)

            MyBase.OnRowChanged(e)
            If (Not (Me.ProductTypeRowChangedEvent) Is Nothing) Then
                RaiseEvent ProductTypeRowChanged(Me, New clsRalbetoDtProductTypeRowChangeEventArgs(DirectCast(e.Row, clsRalbetoDrProductType), e.Action))
            End If

        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)

            MyBase.OnRowChanging(e)
            If (Not (Me.ProductTypeRowChangingEvent) Is Nothing) Then
                RaiseEvent ProductTypeRowChanging(Me, New clsRalbetoDtProductTypeRowChangeEventArgs(DirectCast(e.Row, clsRalbetoDrProductType), e.Action))
            End If

        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)

            MyBase.OnRowDeleted(e)
            If (Not (Me.ProductTypeRowDeletedEvent) Is Nothing) Then
                RaiseEvent ProductTypeRowDeleted(Me, New clsRalbetoDtProductTypeRowChangeEventArgs(DirectCast(e.Row, clsRalbetoDrProductType), e.Action))
            End If

        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)

            MyBase.OnRowDeleting(e)
            If (Not (Me.ProductTypeRowDeletingEvent) Is Nothing) Then
                RaiseEvent ProductTypeRowDeleting(Me, New clsRalbetoDtProductTypeRowChangeEventArgs(DirectCast(e.Row, clsRalbetoDrProductType), e.Action))
            End If

        End Sub

        Public Sub RemoveProductTypeRow(ByVal row As clsRalbetoDrProductType)

            Me.Rows.Remove(row)

        End Sub

        Public Delegate Sub ProductTypeRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtProductTypeRowChangeEventArgs)

    End Class

    Friend Class clsRalbetoDrProductType
        Inherits DataRow

        Private m_dtProductType As clsRalbetoDtProductType

        Friend Sub New(ByVal rb As DataRowBuilder)

            MyBase.New(rb)
            Me.m_dtProductType = DirectCast(Me.Table, clsRalbetoDtProductType)

        End Sub

        Public Property ProductTypeID() As Int32

            Get
                Return CInt(Me(Me.m_dtProductType.ProductTypeIDColumn))
            End Get
            Set(ByVal value As Int32)
                Me(Me.m_dtProductType.ProductTypeIDColumn) = value
            End Set

        End Property

        Public Property ProductType() As String

            Get
                Return CStr(Me(Me.m_dtProductType.ProductTypeColumn))
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtProductType.ProductTypeColumn) = value
            End Set

        End Property

    End Class

    Friend Class clsRalbetoDtProductTypeRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsRalbetoDrProductType
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrProductType, ByVal action As DataRowAction)

            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action

        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrProductType

            Get
                Return Me.eventRow
            End Get

        End Property

        Public ReadOnly Property Action() As DataRowAction

            Get
                Return Me.eventAction
            End Get

        End Property

    End Class

End Class
