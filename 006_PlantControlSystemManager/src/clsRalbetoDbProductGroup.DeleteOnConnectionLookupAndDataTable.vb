' Deletes rows from the ProductGroup SQL table and filters rows of an in-memory ProductGroup
' table, with typed DataTable, DataRow and event-argument classes nested inside it. The Delete
' overloads and both Lookup functions turn SqlParameter objects into conditions, taking each
' column name from a parameter name by stripping its '@'. The Param functions build those
' parameters with the matching names and SQL types. Database failures are rethrown as
' ApplicationException with the original as inner exception, while ThreadAbortException passes
' through unwrapped. The typed table, row and event args share state through column references
' that InitClass or InitVars set before any row accessor is used.
Partial Friend NotInheritable Class clsRalbetoDbProductGroup

#Region " Delete Methods "
    ''' <summary>
    ''' Removes at most the row whose key equals intProductGroupID; the connection must already be
    ''' open, and no error is raised when no row matches.
    ''' </summary>
    Friend Overloads Shared Sub Delete( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal intProductGroupID As Integer)

        Try
            Dim strSqlDelete As String = "DELETE FROM [ProductGroup] " & _
                "WHERE [ProductGroupID] = @ProductGroupID"

            Using sccCommand As New SqlClient.SqlCommand(strSqlDelete, scConnection)
                ' Timeout is in seconds, so a delete blocked for more than 15 seconds fails and
                ' reaches the caller wrapped by the Catch below.
                sccCommand.CommandTimeout = 15
                sccCommand.Parameters.AddWithValue("@ProductGroupID", intProductGroupID)
                sccCommand.ExecuteNonQuery()
            End Using
        Catch Exception As System.Threading.ThreadAbortException
            ' Rethrowing keeps a thread abort from being turned into an ApplicationException by
            ' the general handler that follows.
            Throw
        Catch e As Exception
            ' The message names the table and repeats the inner message, and the original
            ' exception is kept as InnerException for its stack trace.
            Throw New ApplicationException("clsRalbetoDbProductGroup.Delete: Error deleting data from table ""ProductGroup"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Builds an AND of equality tests, one per parameter, so a row is deleted only if it matches
    ''' every value supplied.
    ''' </summary>
    Friend Overloads Shared Sub Delete( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSqlDelete As String = "DELETE FROM [ProductGroup]"
            Dim lstrWhere As New List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Each name must carry the '@' because the same text is used both as the SQL
                ' placeholder and, once stripped, as the column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example "@ProductGroupActive" gives "[ProductGroupActive] =
                ' @ProductGroupActive"; Trim strips '@' from both ends of the name.
                lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' WHERE clause
            If lstrWhere.Count > 0 Then
                ' With no parameters no WHERE clause is added, and the statement removes every row
                ' of ProductGroup.
                strSqlDelete += " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            Using sccCommand As New SqlClient.SqlCommand(strSqlDelete, scConnection)
                sccCommand.CommandTimeout = 15
                ' The caller's SqlParameter objects are attached to this command, and a
                ' SqlParameter cannot be in two collections at once, so each call needs fresh
                ' instances such as those the Param functions return.
                sccCommand.Parameters.AddRange(aspParams)
                sccCommand.ExecuteNonQuery()
            End Using
        Catch Exception As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbProductGroup.Delete: Error deleting data from table ""ProductGroup"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Same key delete as the first overload, but enlisted in stTransaction, so the row comes back
    ''' if the caller rolls the transaction back.
    ''' </summary>
    Friend Overloads Shared Sub Delete( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal intProductGroupID As Integer)
        Try
            Dim strSqlDelete As String = "DELETE FROM [ProductGroup] " & _
                "WHERE [ProductGroupID] = @ProductGroupID"

            ' SqlClient rejects a command run on a connection that has a pending transaction
            ' unless that transaction is assigned to the command, as it is here.
            Using sccCommand As New SqlClient.SqlCommand(strSqlDelete, scConnection, stTransaction)
                sccCommand.CommandTimeout = 15
                sccCommand.Parameters.AddWithValue("@ProductGroupID", intProductGroupID)
                sccCommand.ExecuteNonQuery()
            End Using
        Catch Exception As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbProductGroup.Delete: Error deleting data from table ""ProductGroup"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional form of the parameter-list delete; building the WHERE clause and handling an
    ''' empty list work exactly as in the non-transactional overload.
    ''' </summary>
    Friend Overloads Shared Sub Delete( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSqlDelete As String = "DELETE FROM [ProductGroup]"
            Dim lstrWhere As New List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' WHERE clause
            If lstrWhere.Count > 0 Then
                strSqlDelete += " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If
            Using sccCommand As New SqlClient.SqlCommand(strSqlDelete, scConnection, stTransaction)
                sccCommand.CommandTimeout = 15
                sccCommand.Parameters.AddRange(aspParams)
                sccCommand.ExecuteNonQuery()
            End Using
        Catch Exception As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbProductGroup.Delete: Error deleting data from table ""ProductGroup"": " & e.Message, e)
        End Try
    End Sub
#End Region

#Region " SelectSingleDataRow "

    ''' <summary>
    ''' Filters rows already loaded into dtTable, not the database, and returns the first match or
    ''' Nothing; values are written into a DataTable.Select expression as literals because Select
    ''' takes no parameters.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable( _
            ByVal dtTable As clsRalbetoDtProductGroup, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrProductGroup

        Dim lstrWhere As New List(Of String)
        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' String is tested first, so a numeric-looking string such as "12" is still
                ' compared as quoted text.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    ' Quotes are doubled so the value stays one literal, e.g. O'Neil becomes
                    ' ProductGroupDescription = 'O''Neil'.
                    lstrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & _
                            CType(spParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' The Boolean is concatenated as True or False, which the Select expression
                    ' syntax reads as Boolean literals.
                    lstrWhere.Add(spParam.ParameterName.Substring(1) & " = " & _
                            CBool(spParam.Value))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    ' Select date literals use #...# in month/day/year order; the invariant
                    ' culture keeps the separators fixed, e.g. #03/05/2020 14:30:00.0000000#.
                    lstrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                            spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' Invariant formatting keeps a decimal point rather than a local comma, so 1.5
                    ' is written 1.5 whatever the thread culture.
                    lstrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                            spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    ' A Guid is written as its quoted text form.
                    lstrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & _
                            spParam.Value.ToString & "'")
                Else
                    ' Any other value type stops the lookup; the exception is wrapped again by the
                    ' Catch below with the lookup's own message.
                    Throw New ApplicationException("Cannot select by data type '" & _
                            spParam.Value.GetType.ToString & "' on field [" & _
                            spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' The DirectCast depends on Select returning an array of the row type GetRowType
            ' reports; with no parameters the filter is empty and Select returns all rows.
            Dim aDrs() As clsRalbetoDrProductGroup = DirectCast(dtTable.Select(String.Join(" AND ", lstrWhere.ToArray())), clsRalbetoDrProductGroup())
            ' No match yields Nothing, not an exception, so callers must test the result before
            ' using it.
            If aDrs Is Nothing OrElse aDrs.Length = 0 Then Return Nothing
            ' When several rows match, the first in Select's result order is returned and the rest
            ' are ignored.
            Return aDrs(0)
        Catch Exception As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbProductGroup.LookupDataRowFromTable: Error filtering data in table ""ProductGroup"": " & e.Message, e)
        End Try
    End Function
#End Region

#Region " Filter Tables "
    ''' <summary>
    ''' Same expression building as LookupDataRowFromTable, but every match is returned in a
    ''' separate table.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable( _
            ByVal dtTable As clsRalbetoDtProductGroup, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtProductGroup

        Dim lstrWhere As New List(Of String)
        Try
            ' A new instance runs InitClass, so the result has the same three columns as the
            ' source table.
            Dim dtFiltered As New clsRalbetoDtProductGroup
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    lstrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & _
                            CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    lstrWhere.Add(spParam.ParameterName.Substring(1) & " = " & _
                             CBool(spParam.Value))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    lstrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                            spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    lstrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                            spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    lstrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & _
                            spParam.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & _
                            spParam.Value.GetType.ToString & "' on field [" & _
                            spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            Dim aDrs() As clsRalbetoDrProductGroup = DirectCast(dtTable.Select(String.Join(" AND ", lstrWhere.ToArray())), clsRalbetoDrProductGroup())
            ' ImportRow copies each row's values and row state, so changes to the returned table
            ' do not reach dtTable.
            If Not aDrs Is Nothing Then
                For Each drProductGroup As clsRalbetoDrProductGroup In aDrs
                    dtFiltered.ImportRow(drProductGroup)
                Next
            End If
            ' When nothing matches, an empty table with the full column set is returned instead of
            ' Nothing.
            Return dtFiltered
        Catch Exception As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbProductGroup.LookupDataTableFromTable: Error filtering data in table ""ProductGroup"": " & e.Message, e)
        End Try
    End Function
#End Region

#Region " Param Functions "

    ''' <summary>
    ''' Each call returns a new parameter, which lets the same value be passed to several commands
    ''' without sharing one instance.
    ''' </summary>
    Friend Shared Function ParamProductGroupID(ByVal intProductGroupID As Integer) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter() With _
            { _
            .ParameterName = "@ProductGroupID", _
            .SqlDbType = SqlDbType.Int, _
            .Value = intProductGroupID _
            }
    End Function

    ''' <summary>
    ''' The description is sent as VarChar, and the Lookup functions quote and escape it as a string
    ''' literal.
    ''' </summary>
    Friend Shared Function ParamProductGroupDescription(ByVal strProductGroupDescription As String) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter() With _
            { _
            .ParameterName = "@ProductGroupDescription", _
            .SqlDbType = SqlDbType.VarChar, _
            .Value = strProductGroupDescription _
            }
    End Function
    Friend Shared Function LikeParamProductGroupDescription(ByVal strProductGroupDescription As String) As SqlClient.SqlParameter

        ' Wraps the text in '%' for a contains match and turns a literal '%', '_' or '[' into
        ' "[%]", "[_]" or "[[]", so "50%" becomes "%50[%]%". This only has meaning in a LIKE
        ' comparison, not with the "=" built by Delete.
        Return New SqlClient.SqlParameter() With _
            { _
            .ParameterName = "@ProductGroupDescription", _
            .SqlDbType = SqlDbType.VarChar, _
            .Value = "%" & EscapeLikeWildcards(strProductGroupDescription) & "%" _
            }
    End Function

    ''' <summary>
    ''' Typed as Bit for SQL; the Lookup functions render the Boolean value as True or False.
    ''' </summary>
    Friend Shared Function ParamProductGroupActive(ByVal blnProductGroupActive As Boolean) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter() With _
            { _
            .ParameterName = "@ProductGroupActive", _
            .SqlDbType = SqlDbType.Bit, _
            .Value = blnProductGroupActive _
            }
    End Function


#End Region

#Region " Typed Table "
    ''' <summary>
    ''' Typed table whose three non-null columns are fixed by InitClass; the column fields must be
    ''' set before any typed row reads a value.
    ''' </summary>
    Friend Class clsRalbetoDtProductGroup
        Inherits TypedTableBase(Of clsRalbetoDrProductGroup)

        ''' <summary>
        ''' References to the columns that the typed row properties index by; InitClass creates them
        ''' and InitVars looks them up again by name.
        ''' </summary>
        Private m_dcProductGroupID As DataColumn
        Private m_dcProductGroupDescription As DataColumn
        Private m_dcProductGroupActive As DataColumn

        ''' <summary>
        ''' Typed versions of the base row events, raised from the On... overrides below after the
        ''' base events.
        ''' </summary>
        Public Event ProductGroupRowChanging As ProductGroupRowChangeEventHandler
        Public Event ProductGroupRowChanged As ProductGroupRowChangeEventHandler
        Public Event ProductGroupRowDeleting As ProductGroupRowChangeEventHandler
        Public Event ProductGroupRowDeleted As ProductGroupRowChangeEventHandler

        Public Delegate Sub ProductGroupRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtProductGroupRowChangeEventArgs)

        ''' <summary>
        ''' BeginInit and EndInit bracket the column setup so the table treats it as one
        ''' initialization.
        ''' </summary>
        Public Sub New()
            Me.TableName = "ProductGroup"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies table-level settings only where the source differs from its DataSet; it creates
        ''' no columns and does not set the column fields.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            Me.TableName = table.TableName
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If table.Locale.ToString() <> table.DataSet.Locale.ToString() Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns from serialized data, so InitVars must run
        ''' next to rebind the column fields by name.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property ProductGroupIDColumn() As DataColumn
            Get
                Return m_dcProductGroupID
            End Get
        End Property

        Public ReadOnly Property ProductGroupDescriptionColumn() As DataColumn
            Get
                Return m_dcProductGroupDescription
            End Get
        End Property

        Public ReadOnly Property ProductGroupActiveColumn() As DataColumn
            Get
                Return m_dcProductGroupActive
            End Get
        End Property

        ''' <summary>
        ''' Row count includes rows marked as deleted that have not been accepted yet.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The cast succeeds because NewRowFromBuilder makes every row a clsRalbetoDrProductGroup.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrProductGroup
            Get
                Return CType(Me.Rows(index), clsRalbetoDrProductGroup)
            End Get
        End Property

        Public Overloads Sub AddProductGroupRow(ByVal row As clsRalbetoDrProductGroup)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Creates, fills and adds the row in one step; constraints such as the non-null columns
        ''' are checked when the row is added.
        ''' </summary>
        Public Overloads Function AddProductGroupRow(ByVal ProductGroupID As Integer, ByVal ProductGroupDescription As String, ByVal ProductGroupActive As Boolean) As clsRalbetoDrProductGroup
            Dim drProductGroup As clsRalbetoDrProductGroup = CType(Me.NewRow(), clsRalbetoDrProductGroup)
            ' Values follow column order from InitClass, e.g. (7, "Pumps", True) sets ID 7,
            ' description "Pumps" and active True.
            Dim aobjValues() As Object = New Object() {ProductGroupID, ProductGroupDescription, ProductGroupActive}
            drProductGroup.ItemArray = aobjValues
            Me.Rows.Add(drProductGroup)
            Return drProductGroup
        End Function

        ''' <summary>
        ''' After the base clone copies the schema, InitVars points the fields at the clone's own
        ''' columns so its accessors don't return the source table's.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim dtClone As clsRalbetoDtProductGroup = CType(MyBase.Clone(), clsRalbetoDtProductGroup)
            dtClone.InitVars()
            Return dtClone
        End Function

        ''' <summary>
        ''' The base class calls this when it needs a new table, as Clone does, so the copy is also
        ''' typed.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsRalbetoDtProductGroup()
        End Function

        ''' <summary>
        ''' Lookup is by the FieldName constants, so those names must match the columns that
        ''' InitClass added.
        ''' </summary>
        Friend Sub InitVars()
            m_dcProductGroupID = Me.Columns(FieldNameProductGroupID)
            m_dcProductGroupDescription = Me.Columns(FieldNameProductGroupDescription)
            m_dcProductGroupActive = Me.Columns(FieldNameProductGroupActive)
        End Sub

        ''' <summary>
        ''' All three columns reject DBNull, so a new row must have every value set before it can be
        ''' added.
        ''' </summary>
        Private Sub InitClass()
            m_dcProductGroupID = New DataColumn(FieldNameProductGroupID, GetType(Integer), Nothing, MappingType.Element)
            m_dcProductGroupID.AllowDBNull = False
            Me.Columns.Add(m_dcProductGroupID)
            m_dcProductGroupDescription = New DataColumn(FieldNameProductGroupDescription, GetType(String), Nothing, MappingType.Element)
            m_dcProductGroupDescription.AllowDBNull = False
            Me.Columns.Add(m_dcProductGroupDescription)
            m_dcProductGroupActive = New DataColumn(FieldNameProductGroupActive, GetType(Boolean), Nothing, MappingType.Element)
            m_dcProductGroupActive.AllowDBNull = False
            Me.Columns.Add(m_dcProductGroupActive)
        End Sub

        Public Function NewProductGroupRow() As clsRalbetoDrProductGroup
            Return CType(Me.NewRow(), clsRalbetoDrProductGroup)
        End Function

        ''' <summary>
        ''' Makes NewRow and Select produce clsRalbetoDrProductGroup instances, which the casts in this
        ''' class depend on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsRalbetoDrProductGroup(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(clsRalbetoDrProductGroup)
        End Function

        ''' <summary>
        ''' ProductGroupRowChangedEvent is the hidden field VB creates for the event; it is Nothing
        ''' when no handler is attached, so the event-args object is then not created.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If Not ProductGroupRowChangedEvent Is Nothing Then
                RaiseEvent ProductGroupRowChanged(Me, New clsRalbetoDtProductGroupRowChangeEventArgs(CType(e.Row, clsRalbetoDrProductGroup), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If Not ProductGroupRowChangingEvent Is Nothing Then
                RaiseEvent ProductGroupRowChanging(Me, New clsRalbetoDtProductGroupRowChangeEventArgs(CType(e.Row, clsRalbetoDrProductGroup), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If Not ProductGroupRowDeletedEvent Is Nothing Then
                RaiseEvent ProductGroupRowDeleted(Me, New clsRalbetoDtProductGroupRowChangeEventArgs(CType(e.Row, clsRalbetoDrProductGroup), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If Not ProductGroupRowDeletingEvent Is Nothing Then
                RaiseEvent ProductGroupRowDeleting(Me, New clsRalbetoDtProductGroupRowChangeEventArgs(CType(e.Row, clsRalbetoDrProductGroup), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove detaches the row at once instead of marking it Deleted, so no delete is kept
        ''' in the table's change set.
        ''' </summary>
        Public Sub RemoveProductGroupRow(ByVal row As clsRalbetoDrProductGroup)
            Me.Rows.Remove(row)
        End Sub
    End Class
#End Region

#Region " Typed Row "
    ''' <summary>
    ''' Typed row whose properties read and write through the column references held by its table.
    ''' </summary>
    Friend Class clsRalbetoDrProductGroup
        Inherits DataRow

        Private m_dtProductGroup As clsRalbetoDtProductGroup

        ''' <summary>
        ''' The owning table is cached once; its column fields must already be set, since every
        ''' property indexes by them.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            m_dtProductGroup = CType(Me.Table, clsRalbetoDtProductGroup)
        End Sub

        ''' <summary>
        ''' Getters convert the stored object with CInt, CStr and CBool; AllowDBNull is False on
        ''' each column, so a row in the table holds a value.
        ''' </summary>
        Public Property ProductGroupID() As Integer
            Get
                Return CInt(MyBase.Item(m_dtProductGroup.ProductGroupIDColumn))
            End Get
            Set(ByVal value As Integer)
                MyBase.Item(m_dtProductGroup.ProductGroupIDColumn) = value
            End Set
        End Property

        Public Property ProductGroupDescription() As String
            Get
                Return CStr(MyBase.Item(m_dtProductGroup.ProductGroupDescriptionColumn))
            End Get
            Set(ByVal value As String)
                MyBase.Item(m_dtProductGroup.ProductGroupDescriptionColumn) = value
            End Set
        End Property

        Public Property ProductGroupActive() As Boolean
            Get
                Return CBool(MyBase.Item(m_dtProductGroup.ProductGroupActiveColumn))
            End Get
            Set(ByVal value As Boolean)
                MyBase.Item(m_dtProductGroup.ProductGroupActiveColumn) = value
            End Set
        End Property
    End Class
#End Region

#Region " Row Change Event Args "
    ''' <summary>
    ''' Carries the typed row and the DataRowAction from the base event to handlers of the typed
    ''' events.
    ''' </summary>
    Friend Class clsRalbetoDtProductGroupRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsRalbetoDrProductGroup
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrProductGroup, ByVal action As DataRowAction)
            eventRow = row
            eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrProductGroup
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
#End Region

End Class
