' Deletes ProductType rows, looks rows up in an already loaded ProductType table, builds SQL
' parameters for its columns, and defines the typed DataTable and DataRow classes for that data.
' The Param functions return SqlParameters whose names are '@' plus a column name. Delete turns
' those names into a parameterized WHERE clause and runs it on the caller's connection and
' transaction. The lookup methods turn the same parameters into a DataTable.Select filter that
' holds literal values. clsDtProductType keeps its six columns in fields that the clsDrProductType
' properties read, so those fields must be rebound whenever the table is cloned or deserialized.
Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsDbProductType

#Region " Delete Methods "

    ''' <summary>
    ''' Removes every row whose key equals the given ID, within the caller's connection and
    ''' transaction. The caller must pass an open connection and a transaction that belongs to it,
    ''' and decides whether to commit. If no row matches, nothing is deleted and no error is raised.
    ''' </summary>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intfldProductTypeID As Integer)
        Try

            Dim strSQL As String = "DELETE FROM [ProductType] WHERE [fldProductTypeID] = @fldProductTypeID"
            Using cmdDB As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Limits the command to 30 seconds; a timeout surfaces as a SqlException and is
                ' rewrapped below.
                cmdDB.CommandTimeout = 30
                cmdDB.Parameters.AddWithValue("@fldProductTypeID", intfldProductTypeID)
                cmdDB.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so it is not hidden inside the
            ' ApplicationException below.
            Throw
        Catch ex As Exception
            ' Any other failure is rethrown with the method and table named, and the original
            ' exception kept as InnerException.
            Throw New ApplicationException("clsDbProductType.Delete: Error deleting data from table ""ProductType"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim arrFilters As List(Of String) = New List(Of String)
            Dim strSQL As String = "DELETE FROM [ProductType]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Rejects a name without '@' before any SQL is built; the catch below wraps this
                ' error like any other.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim("@"c) strips '@' from both ends of the name to form the bracketed column
                ' name.
                arrFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With no parameters no WHERE clause is added, so every row in ProductType is deleted.
            If arrFilters.Count > 0 Then strSQL &= " WHERE " & Join(arrFilters.ToArray, " AND ")

            Using cmdDB As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdDB.CommandTimeout = 30
                ' The same parameter objects are bound, so the names written into the clause
                ' resolve to their values.
                cmdDB.Parameters.AddRange(aspParams)
                cmdDB.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.Delete: Error deleting data from table ""ProductType"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " Select Methods "

#Region " LookupDataRowFromTable "

    ''' <summary>
    ''' Filters the given in-memory table and returns the first matching row, or Nothing when none
    ''' match. No database call is made; each parameter's value is written into the filter as a
    ''' literal, chosen by its runtime type.
    ''' </summary>
    Friend Overloads Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtProductType, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrProductType
        Dim arrFilters As New Generic.List(Of String)
        Dim arrResults() As clsDrProductType

        Try
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' The name without '@' must be a column of dtTable, or Select fails and the error
                ' is wrapped below.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Quotes are doubled so the text stays one literal: "Bolt's" becomes
                ' fldProductTypeDescription = 'Bolt''s'.
                If TypeOf spParam.Value Is String Then
                    arrFilters.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    arrFilters.Add(spParam.ParameterName.Substring(1) & " = " & CType(CType(spParam.Value, Boolean), String))
                ElseIf TypeOf spParam.Value Is Date Then
                    arrFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    arrFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    arrFilters.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If

            Next

            ' With no parameters the filter string is empty, and Select then returns all rows, so
            ' the first row of the table is returned.
            arrResults = dtTable.Select(String.Join(" AND ", arrFilters.ToArray))
            ' An empty result returns Nothing rather than raising an error, so callers must test
            ' for Nothing.
            If arrResults Is Nothing OrElse arrResults.Length = 0 Then Return Nothing

            Return arrResults(0)

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.LookupDataRowFromTable: Error filtering data in table ""ProductType"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " LookupDataTableFromTable "

    ''' <summary>
    ''' Works like LookupDataRowFromTable, but returns every match as copies in a new table; the new
    ''' table is empty when nothing matches.
    ''' </summary>
    Friend Overloads Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtProductType, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtProductType
        Dim arrFilters As New Generic.List(Of String)
        Dim arrResults() As clsDrProductType

        Try
            ' Built with the public constructor, so the table already has the six columns that
            ' ImportRow fills.
            Dim dtReturn As New clsDtProductType

            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    arrFilters.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    arrFilters.Add(spParam.ParameterName.Substring(1) & " = " & CType(CType(spParam.Value, Boolean), String))
                ElseIf TypeOf spParam.Value Is Date Then
                    arrFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    arrFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    arrFilters.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If

            Next


            arrResults = dtTable.Select(String.Join(" AND ", arrFilters.ToArray))

            If arrResults IsNot Nothing Then
                For Each drRow As clsDrProductType In arrResults
                    ' ImportRow copies each row's values and row state, so edits to the returned
                    ' rows do not affect dtTable.
                    dtReturn.ImportRow(drRow)
                Next
            End If

            Return dtReturn

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.LookupDataTableFromTable: Error filtering data in table ""ProductType"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#End Region

#Region " Param_ Methods "

    ''' <summary>
    ''' Each Param builder sets the '@'-prefixed column name and SQL type that Delete and the lookup
    ''' methods depend on.
    ''' </summary>
    Friend Shared Function ParamfldProductTypeID(ByVal intfldProductTypeID As Integer) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldProductTypeID", .SqlDbType = SqlDbType.Int, .Value = intfldProductTypeID}
    End Function

    Friend Shared Function ParamfldProductTypeDescription(ByVal strfldProductTypeDescription As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldProductTypeDescription", .SqlDbType = SqlDbType.VarChar, .Value = strfldProductTypeDescription}
    End Function

    ''' <summary>
    ''' This parameter shares its name with the exact-match builder, so Delete and the lookups treat
    ''' it as an equality test on the wrapped value.
    ''' </summary>
    Friend Shared Function LikeParamfldProductTypeDescription(ByVal strfldProductTypeDescription As String) As SqlClient.SqlParameter
        ' The value is wrapped in % for a contains match, and a literal %, _ or [ is
        ' escaped: "50%" becomes "%50[%]%". Passing Nothing throws here.
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldProductTypeDescription", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldProductTypeDescription) & "%"}
    End Function

    Friend Shared Function ParamfldProductTypeActive(ByVal blnfldProductTypeActive As Boolean) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldProductTypeActive", .SqlDbType = SqlDbType.Bit, .Value = blnfldProductTypeActive}
    End Function

    ''' <summary>
    ''' A missing value becomes DBNull.Value so the command sends SQL NULL; the lookup methods
    ''' reject such a parameter.
    ''' </summary>
    Friend Shared Function ParamfldProductTypeOrder(ByVal intfldProductTypeOrder As Nullable(Of Integer)) As SqlClient.SqlParameter
        Dim prmReturn As New SqlClient.SqlParameter
        prmReturn.ParameterName = "@fldProductTypeOrder"
        prmReturn.SqlDbType = SqlDbType.Int
        If intfldProductTypeOrder.HasValue = False Then
            prmReturn.Value = DBNull.Value
        Else
            prmReturn.Value = intfldProductTypeOrder
        End If
        Return prmReturn
    End Function

    Friend Shared Function ParamfldProductTypeIsSubOp(ByVal blnfldProductTypeIsSubOp As Nullable(Of Boolean)) As SqlClient.SqlParameter
        Dim prmReturn As New SqlClient.SqlParameter
        prmReturn.ParameterName = "@fldProductTypeIsSubOp"
        prmReturn.SqlDbType = SqlDbType.Bit
        If blnfldProductTypeIsSubOp.HasValue = False Then
            prmReturn.Value = DBNull.Value
        Else
            prmReturn.Value = blnfldProductTypeIsSubOp
        End If
        Return prmReturn
    End Function

    Friend Shared Function ParamProductExoGroupID(ByVal intProductExoGroupID As Nullable(Of Integer)) As SqlClient.SqlParameter
        Dim prmReturn As New SqlClient.SqlParameter
        prmReturn.ParameterName = "@ProductExoGroupID"
        prmReturn.SqlDbType = SqlDbType.Int

        If intProductExoGroupID.HasValue = False Then
            prmReturn.Value = DBNull.Value
        Else
            prmReturn.Value = intProductExoGroupID
        End If

        Return prmReturn
    End Function

#End Region

#Region " DataTable "

    ''' <summary>
    ''' Typed table whose columns are created in InitClass, and whose rows are clsDrProductType
    ''' instances through NewRowFromBuilder.
    ''' </summary>
    Friend Class clsDtProductType
        Inherits TypedTableBase(Of clsDrProductType)

        'Columns.
        Private m_dcfldProductTypeID As DataColumn
        ''' <summary>
        ''' These fields hold the table's own column objects; InitClass sets them for a new table
        ''' and InitVars looks them up by name otherwise.
        ''' </summary>
        Private m_dcfldProductTypeDescription As DataColumn
        Private m_dcfldProductTypeActive As DataColumn
        Private m_dcfldProductTypeOrder As DataColumn
        Private m_dcfldProductTypeIsSubOp As DataColumn
        Private m_dcProductExoGroupID As DataColumn

        ''' <summary>
        ''' BeginInit and EndInit bracket the column setup so the table is initialized as a single
        ''' step.
        ''' </summary>
        Public Sub New()
            Me.TableName = "ProductType"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings, not columns. The source table must belong to a
        ''' DataSet, because its settings are compared with the DataSet's; a table without one fails
        ''' on that comparison.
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
        ''' The base constructor restores the columns from the stream, and InitVars then binds the
        ''' column fields to them.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property fldProductTypeIDColumn() As DataColumn
            Get
                Return Me.m_dcfldProductTypeID
            End Get
        End Property

        Public ReadOnly Property fldProductTypeDescriptionColumn() As DataColumn
            Get
                Return Me.m_dcfldProductTypeDescription
            End Get
        End Property

        Public ReadOnly Property fldProductTypeActiveColumn() As DataColumn
            Get
                Return Me.m_dcfldProductTypeActive
            End Get
        End Property

        Public ReadOnly Property fldProductTypeOrderColumn() As DataColumn
            Get
                Return Me.m_dcfldProductTypeOrder
            End Get
        End Property

        Public ReadOnly Property fldProductTypeIsSubOpColumn() As DataColumn
            Get
                Return Me.m_dcfldProductTypeIsSubOp
            End Get
        End Property


        Public ReadOnly Property ProductExoGroupIDColumn() As DataColumn
            Get
                Return m_dcProductExoGroupID
            End Get
        End Property


        ''' <summary>
        ''' Number of rows in the table, including rows marked as deleted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at the given position; an index outside the rows throws.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrProductType
            Get
                Return CType(Me.Rows(index), clsDrProductType)
            End Get
        End Property


        ''' <summary>
        ''' These typed events are raised from the On... overrides below, after the base handlers
        ''' have run.
        ''' </summary>
        Public Event ProductTypeRowChanging As ProductTypeRowChangeEventHandler

        Public Event ProductTypeRowChanged As ProductTypeRowChangeEventHandler

        Public Event ProductTypeRowDeleting As ProductTypeRowChangeEventHandler

        Public Event ProductTypeRowDeleted As ProductTypeRowChangeEventHandler

        Public Overloads Sub AddProductTypeRow(ByVal row As clsDrProductType)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Values are placed by column order (ID, Description, Active, Order, IsSubOp, ExoGroupID),
        ''' so this array must follow InitClass. These parameters cannot be Nothing, so the nullable
        ''' columns always receive a value through this overload.
        ''' </summary>
        Public Overloads Function AddProductTypeRow(ByVal fldProductTypeID As Integer, ByVal fldProductTypeDescription As String, ByVal fldProductTypeActive As Boolean, ByVal fldProductTypeOrder As Integer, ByVal fldProductTypeIsSubOp As Boolean, ByVal ProductExoGroupID As Integer) As clsDrProductType
            Dim rowProductTypeRow As clsDrProductType = CType(Me.NewRow, clsDrProductType)
            Dim columnValuesArray() As Object = New Object() {fldProductTypeID, fldProductTypeDescription, fldProductTypeActive, fldProductTypeOrder, fldProductTypeIsSubOp, ProductExoGroupID}
            rowProductTypeRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowProductTypeRow)
            Return rowProductTypeRow
        End Function

        ''' <summary>
        ''' The clone has its own column objects; InitVars points the clone's fields at them by
        ''' name.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtProductType = CType(MyBase.Clone, clsDtProductType)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Lets the base class create clsDtProductType instances, so Clone and copies of this table
        ''' keep the typed class.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtProductType
        End Function

        ''' <summary>
        ''' Each column must exist under its FieldName constant, or its field is left as Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcfldProductTypeID = MyBase.Columns(clsDbProductType.FieldNamefldProductTypeID)
            Me.m_dcfldProductTypeDescription = MyBase.Columns(clsDbProductType.FieldNamefldProductTypeDescription)
            Me.m_dcfldProductTypeActive = MyBase.Columns(clsDbProductType.FieldNamefldProductTypeActive)
            Me.m_dcfldProductTypeOrder = MyBase.Columns(clsDbProductType.FieldNamefldProductTypeOrder)
            Me.m_dcfldProductTypeIsSubOp = MyBase.Columns(clsDbProductType.FieldNamefldProductTypeIsSubOp)
            Me.m_dcProductExoGroupID = MyBase.Columns(clsDbProductType.FieldNameProductExoGroupID)
        End Sub

        ''' <summary>
        ''' The ID, Description and Active columns refuse DBNull; the Order, IsSubOp and ExoGroupID
        ''' columns allow it.
        ''' </summary>
        Private Sub InitClass()

            Me.m_dcfldProductTypeID = New DataColumn(clsDbProductType.FieldNamefldProductTypeID, GetType(Int32), Nothing, MappingType.Element)
            Me.m_dcfldProductTypeID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldProductTypeID)

            Me.m_dcfldProductTypeDescription = New DataColumn(clsDbProductType.FieldNamefldProductTypeDescription, GetType(String), Nothing, MappingType.Element)
            Me.m_dcfldProductTypeDescription.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldProductTypeDescription)

            Me.m_dcfldProductTypeActive = New DataColumn(clsDbProductType.FieldNamefldProductTypeActive, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcfldProductTypeActive.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldProductTypeActive)

            Me.m_dcfldProductTypeOrder = New DataColumn(clsDbProductType.FieldNamefldProductTypeOrder, GetType(Int32), Nothing, MappingType.Element)
            Me.m_dcfldProductTypeOrder.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldProductTypeOrder)

            Me.m_dcfldProductTypeIsSubOp = New DataColumn(clsDbProductType.FieldNamefldProductTypeIsSubOp, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcfldProductTypeIsSubOp.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldProductTypeIsSubOp)

            m_dcProductExoGroupID = New DataColumn(clsDbProductType.FieldNameProductExoGroupID, GetType(Int32), Nothing, MappingType.Element)
            m_dcProductExoGroupID.AllowDBNull = True
            MyBase.Columns.Add(m_dcProductExoGroupID)


        End Sub

        Public Function NewProductTypeRow() As clsDrProductType
            Return CType(Me.NewRow, clsDrProductType)
        End Function

        ''' <summary>
        ''' NewRow goes through this override, which is what makes the casts to clsDrProductType
        ''' elsewhere succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrProductType(builder)
        End Function

        ''' <summary>
        ''' Reports the row class to the base table, which uses it when it creates arrays of rows.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrProductType)
        End Function

        ''' <summary>
        ''' Each override calls the base first, then raises the typed event with the row cast to
        ''' clsDrProductType.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ProductTypeRowChanged(Me, New clsDtProductTypeRowChangeEventArgs(CType(e.Row, clsDrProductType), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ProductTypeRowChanging(Me, New clsDtProductTypeRowChangeEventArgs(CType(e.Row, clsDrProductType), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent ProductTypeRowDeleted(Me, New clsDtProductTypeRowChangeEventArgs(CType(e.Row, clsDrProductType), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ProductTypeRowDeleting(Me, New clsDtProductTypeRowChangeEventArgs(CType(e.Row, clsDrProductType), e.Action))
        End Sub

        ''' <summary>
        ''' Removes the row from the table outright rather than marking it deleted.
        ''' </summary>
        Public Sub RemoveProductTypeRow(ByVal row As clsDrProductType)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub ProductTypeRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtProductTypeRowChangeEventArgs)

    End Class

#End Region

#Region " DataRow "

    Partial Friend Class clsDrProductType
        Inherits DataRow

        Private m_dtProductType As clsDtProductType

        ''' <summary>
        ''' Keeps a reference to the owning table so the properties can reach its column objects.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtProductType = CType(Me.Table, clsDtProductType)
        End Sub

        Public Property fldProductTypeID() As Integer
            Get
                Return CType(Me(Me.m_dtProductType.fldProductTypeIDColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.m_dtProductType.fldProductTypeIDColumn) = Value
            End Set
        End Property

        Public Property fldProductTypeDescription() As String
            Get
                Return CType(Me(Me.m_dtProductType.fldProductTypeDescriptionColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtProductType.fldProductTypeDescriptionColumn) = Value
            End Set
        End Property

        Public Property fldProductTypeActive() As Boolean
            Get
                Return CType(Me(Me.m_dtProductType.fldProductTypeActiveColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtProductType.fldProductTypeActiveColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Reading this property while the column holds DBNull raises StrongTypingException; call
        ''' IsfldProductTypeOrderNull first.
        ''' </summary>
        Public Property fldProductTypeOrder() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtProductType.fldProductTypeOrderColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductTypeOrder' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.m_dtProductType.fldProductTypeOrderColumn) = Value
            End Set
        End Property

        Public Function IsfldProductTypeOrderNull() As Boolean
            Return Me.IsNull(Me.m_dtProductType.fldProductTypeOrderColumn)
        End Function

        ''' <summary>
        ''' The property setter accepts only an Integer, so this method is the only way shown to
        ''' store DBNull in this column.
        ''' </summary>
        Public Sub SetfldProductTypeOrderNull()
            Me(Me.m_dtProductType.fldProductTypeOrderColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Reading this property while the column holds DBNull raises StrongTypingException; call
        ''' IsfldProductTypeIsSubOpNull first.
        ''' </summary>
        Public Property fldProductTypeIsSubOp() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtProductType.fldProductTypeIsSubOpColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductTypeIsSubOp' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtProductType.fldProductTypeIsSubOpColumn) = Value
            End Set
        End Property

        Public Function IsfldProductTypeIsSubOpNull() As Boolean
            Return Me.IsNull(Me.m_dtProductType.fldProductTypeIsSubOpColumn)
        End Function


    End Class

#End Region

End Class
