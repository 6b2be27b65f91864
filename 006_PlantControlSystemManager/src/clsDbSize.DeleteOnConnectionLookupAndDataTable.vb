' Builds and runs parameterised DELETE statements against the SQL Server table [Size], and filters
' in-memory copies of that table through a strongly typed DataTable (clsDtSize) whose rows are
' clsDrSize. Callers build SqlParameter objects with the Param* factories, whose names are "@"
' plus a column name; Delete and the two Lookup functions turn each parameter name back into a
' column name, so a parameter's name decides which column it filters. Delete sends the filter to
' the server, while the Lookup functions turn the same parameters into a DataTable.Select
' expression over rows already loaded. clsDtSize raises typed row events carrying
' clsDtSizeRowChangeEventArgs.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbSize

    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSql = "DELETE FROM [Size]"
            For Each spParam In aspParams
                ' The leading "@" is required because the column name is taken from the parameter
                ' name; a name without it is rejected before any SQL runs.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes "@" from both ends, so "@fldSizeActive" yields "[fldSizeActive] =
                ' @fldSizeActive". Two parameters give "DELETE FROM [Size] WHERE [fldSizeID] =
                ' @fldSizeID AND [fldSizeActive] = @fldSizeActive".
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The caller's own SqlParameter objects are added, and a SqlParameter can belong
                ' to only one parameter collection. Pass fresh instances, such as those the Param*
                ' functions return, on each call rather than reusing an array across calls.
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As ThreadAbortException
            ' Rethrown unchanged so a thread abort is not wrapped by the general handler below.
            Throw
        Catch ex As Exception
            ' Every other failure, including the missing-"@" check above, is rewrapped with the
            ' table name, keeping the original as InnerException.
            Throw New ApplicationException("clsDbSize.Delete: Error deleting data from table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the single row whose key equals lngfldSizeID, inside stTransaction; the transaction
    ''' must belong to scConnection. Zero matching rows is not an error.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldSizeID As Long)
        Try
            Dim strSql As String = "DELETE FROM [Size] WHERE [fldSizeID] = @fldSizeID"
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long, which is bigint, the same type
                ' ParamfldSizeID sets explicitly.
                scCommand.Parameters.AddWithValue("@fldSizeID", lngfldSizeID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.Delete: Error deleting data from table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same WHERE building as the overload without a transaction, but the command is enlisted in
    ''' stTransaction, so the delete commits or rolls back with it. With no parameters it still
    ''' deletes every row of [Size].
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSql = "DELETE FROM [Size]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.Delete: Error deleting data from table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the first row in dtTable matching all parameters, without touching the database. Each
    ''' parameter becomes a DataTable expression term "column = literal", joined with AND. Returns
    ''' Nothing when nothing matches. Any failure, including an unsupported value type, is rewrapped
    ''' as ApplicationException.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtSize, ByVal ParamArray aspParams() As SqlParameter) As clsDrSize
        Dim lstFilter As New List(Of String)
        Try
            Dim spParam As SqlParameter
            Dim adrRows() As clsDrSize
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Branch order matters. String comes first so a numeric-looking string such as
                ' "12" is still quoted. Boolean comes before IsNumeric because IsNumeric returns
                ' True for Boolean values, which would otherwise be written as a number.
                If TypeOf spParam.Value Is String Then
                    ' Single quotes are doubled for the expression parser, so a value of 10' pipe
                    ' becomes fldSizeDescription = '10'' pipe'.
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' CStr of a Boolean gives "True" or "False", which the DataTable expression
                    ' parser reads as boolean literals.
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is Date Then
                    ' DataTable expressions take dates between # signs in invariant month/day/year
                    ' form. The seven fraction digits keep the full tick precision, so equality
                    ' matches only an identical value.
                    lstFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", New Object() {spParam.Value}))
                ElseIf IsNumeric(spParam.Value) Then
                    ' The invariant culture keeps a decimal point regardless of the thread's
                    ' culture, so 1.5 is written "fldSizeValue = 1.5", not "1,5".
                    lstFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", New Object() {spParam.Value}))
                ElseIf TypeOf spParam.Value Is Guid Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
                Else
                    ' DBNull values, such as one from ParamfldSizeValue(Nothing), also land here
                    ' and are rejected, so a null column cannot be searched this way.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            ' With no parameters the filter string is empty, and Select then returns every row.
            adrRows = CType(dtTable.Select(String.Join(" AND ", lstFilter.ToArray())), clsDrSize())
            If adrRows Is Nothing OrElse adrRows.Length = 0 Then
                Return Nothing
            End If
            ' Only the first match in the order Select returns is used; any further matches are
            ' ignored.
            Return adrRows(0)
        Catch exThreadAbort As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.LookupDataRowFromTable: Error filtering data in table ""Size"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same filter building as LookupDataRowFromTable, but every match is copied into a new
    ''' clsDtSize, so the result never holds the source table's row objects. No match, or an empty
    ''' source table, gives an empty table rather than Nothing.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtSize, ByVal ParamArray aspParams() As SqlParameter) As clsDtSize
        Dim lstFilter As New List(Of String)
        Dim spParam As SqlParameter
        Dim adrRows() As clsDrSize
        Dim drRow As clsDrSize
        Dim dtResult As clsDtSize
        Try
            dtResult = New clsDtSize()
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is Date Then
                    lstFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", New Object() {spParam.Value}))
                ElseIf IsNumeric(spParam.Value) Then
                    lstFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", New Object() {spParam.Value}))
                ElseIf TypeOf spParam.Value Is Guid Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            adrRows = CType(dtTable.Select(String.Join(" AND ", lstFilter.ToArray())), clsDrSize())
            If adrRows IsNot Nothing Then
                For Each drRow In adrRows
                    ' ImportRow copies values and RowState into dtResult. Changing the copies
                    ' leaves dtTable unchanged.
                    dtResult.ImportRow(drRow)
                Next
            End If
        Catch exThreadAbort As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.LookupDataTableFromTable: Error filtering data in table ""Size"": " & ex.Message, ex)
        End Try
        ' Returned after the Try block; an exception inside leaves this line unreached, so callers
        ' never get a partially filled table.
        Return dtResult
    End Function

    ''' <summary>
    ''' Each Param* factory uses "@" plus the exact column name, which is what Delete and the Lookup
    ''' functions rely on to derive the column.
    ''' </summary>
    Friend Shared Function ParamfldSizeID(ByVal lngfldSizeID As Long) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldSizeID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldSizeID}
    End Function

    Friend Shared Function ParamfldSizeDescription(ByVal strfldSizeDescription As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldSizeDescription", .SqlDbType = SqlDbType.VarChar, .Value = strfldSizeDescription}
    End Function

    ''' <summary>
    ''' Makes a contains-match pattern and escapes "%", "_" and "[" so they are matched literally.
    ''' For example, "10%" becomes "%10[%]%". A Nothing argument fails on Replace. The pattern
    ''' only works where the SQL uses LIKE; Delete compares with "=", so there the pattern would
    ''' be matched as literal text.
    ''' </summary>
    Friend Shared Function LikeParamfldSizeDescription(ByVal strfldSizeDescription As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldSizeDescription", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldSizeDescription) & "%"}
    End Function

    Friend Shared Function ParamfldSizeActive(ByVal blnfldSizeActive As Boolean) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldSizeActive", .SqlDbType = SqlDbType.Bit, .Value = blnfldSizeActive}
    End Function

    ''' <summary>
    ''' Nothing becomes DBNull.Value because SqlParameter needs DBNull, not a null Nullable, to send
    ''' SQL NULL. The column is typed as money.
    ''' </summary>
    Friend Shared Function ParamfldSizeValue(ByVal decfldSizeValue As Decimal?) As SqlParameter
        Dim spParam As New SqlParameter()
        spParam.ParameterName = "@fldSizeValue"
        spParam.SqlDbType = SqlDbType.Money
        If Not decfldSizeValue.HasValue Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = decfldSizeValue
        End If
        Return spParam
    End Function

    ''' <summary>
    ''' Typed DataTable for [Size] with four columns: ID, description, active flag and an optional
    ''' value. The m_dc* fields cache the column objects so the row properties need no name lookup.
    ''' Every constructor or copy path must leave them pointing at this table's own columns, which
    ''' is why InitClass or InitVars runs on each path.
    ''' </summary>
    Friend Class clsDtSize
        Inherits Global.System.Data.TypedTableBase(Of clsDrSize)

        Private m_dcfldSizeID As Global.System.Data.DataColumn
        Private m_dcfldSizeDescription As Global.System.Data.DataColumn
        Private m_dcfldSizeActive As Global.System.Data.DataColumn
        Private m_dcfldSizeValue As Global.System.Data.DataColumn

        ''' <summary>
        ''' BeginInit/EndInit bracket the column creation in InitClass, so the schema is built as a
        ''' single initialisation.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "Size"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings from an existing table, with no columns, and it reads
        ''' table.DataSet, so the source table must belong to a DataSet. The m_dc* fields stay
        ''' Nothing until columns are added and InitVars is called.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString() <> table.DataSet.Locale.ToString()) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' Deserialisation restores the columns through the base constructor. InitVars then binds
        ''' the cached fields to them by name.
        ''' </summary>
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property fldSizeIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldSizeID
            End Get
        End Property

        Public ReadOnly Property fldSizeDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldSizeDescription
            End Get
        End Property

        Public ReadOnly Property fldSizeActiveColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldSizeActive
            End Get
        End Property

        Public ReadOnly Property fldSizeValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldSizeValue
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrSize
            Get
                Return CType(Me.Rows(index), clsDrSize)
            End Get
        End Property

        Public Event SizeRowChanging As SizeRowChangeEventHandler

        Public Event SizeRowChanged As SizeRowChangeEventHandler

        Public Event SizeRowDeleting As SizeRowChangeEventHandler

        Public Event SizeRowDeleted As SizeRowChangeEventHandler

        Public Overloads Sub AddSizeRow(ByVal row As clsDrSize)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Values go into ItemArray in column order (ID, description, active, value), which must
        ''' stay in step with the order InitClass adds the columns. fldSizeValue is a non-nullable
        ''' Decimal here; call SetfldSizeValueNull afterwards to store NULL.
        ''' </summary>
        Public Overloads Function AddSizeRow(ByVal fldSizeID As Long, ByVal fldSizeDescription As String, ByVal fldSizeActive As Boolean, ByVal fldSizeValue As Decimal) As clsDrSize
            Dim rowclsDrSize As clsDrSize = CType(Me.NewRow, clsDrSize)
            Dim columnValuesArray() As Object = New Object() {fldSizeID, fldSizeDescription, fldSizeActive, fldSizeValue}
            rowclsDrSize.ItemArray = columnValuesArray
            Me.Rows.Add(rowclsDrSize)
            Return rowclsDrSize
        End Function

        ''' <summary>
        ''' The base Clone builds the copy through CreateInstance. InitVars re-reads the column
        ''' fields from the clone's own Columns so its typed accessors do not point at this table's
        ''' columns.
        ''' </summary>
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As clsDtSize = CType(MyBase.Clone, clsDtSize)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New clsDtSize()
        End Function

        ''' <summary>
        ''' Looks up each column by its FieldName constant. A missing column leaves its field
        ''' Nothing, and row accessors for it then fail.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcfldSizeID = MyBase.Columns(FieldNamefldSizeID)
            Me.m_dcfldSizeDescription = MyBase.Columns(FieldNamefldSizeDescription)
            Me.m_dcfldSizeActive = MyBase.Columns(FieldNamefldSizeActive)
            Me.m_dcfldSizeValue = MyBase.Columns(FieldNamefldSizeValue)
        End Sub

        ''' <summary>
        ''' Only fldSizeValue allows DBNull. The other three columns reject nulls, so new rows must
        ''' set them before being added.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcfldSizeID = New Global.System.Data.DataColumn(FieldNamefldSizeID, GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldSizeID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldSizeID)
            Me.m_dcfldSizeDescription = New Global.System.Data.DataColumn(FieldNamefldSizeDescription, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldSizeDescription.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldSizeDescription)
            Me.m_dcfldSizeActive = New Global.System.Data.DataColumn(FieldNamefldSizeActive, GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldSizeActive.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldSizeActive)
            Me.m_dcfldSizeValue = New Global.System.Data.DataColumn(FieldNamefldSizeValue, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldSizeValue.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldSizeValue)
        End Sub

        Public Function NewSizeRow() As clsDrSize
            Return CType(Me.NewRow, clsDrSize)
        End Function

        ''' <summary>
        ''' Called by NewRow, so every row this table creates is a clsDrSize, and the casts in Item
        ''' and NewSizeRow hold.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New clsDrSize(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(clsDrSize)
        End Function

        ''' <summary>
        ''' Each of the four overrides runs the base handler first, then raises the typed event with
        ''' the same row and action, cast to clsDrSize.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent SizeRowChanged(Me, New clsDtSizeRowChangeEventArgs(CType(e.Row, clsDrSize), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent SizeRowChanging(Me, New clsDtSizeRowChangeEventArgs(CType(e.Row, clsDrSize), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent SizeRowDeleted(Me, New clsDtSizeRowChangeEventArgs(CType(e.Row, clsDrSize), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent SizeRowDeleting(Me, New clsDtSizeRowChangeEventArgs(CType(e.Row, clsDrSize), e.Action))
        End Sub

        ''' <summary>
        ''' Rows.Remove detaches the row at once instead of marking it Deleted. No delete is left
        ''' pending for a later database update; use Delete for the database.
        ''' </summary>
        Public Sub RemoveSizeRow(ByVal row As clsDrSize)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub SizeRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtSizeRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' Typed row whose properties read and write through the column objects cached on its owning
    ''' clsDtSize.
    ''' </summary>
    Friend Class clsDrSize
        Inherits Global.System.Data.DataRow

        Private m_dtSize As clsDtSize

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' The owning table is captured once at construction. The property accessors then
            ' depend on that table's m_dc* fields being set.
            Me.m_dtSize = CType(Me.Table, clsDtSize)
        End Sub

        Public Property fldSizeID() As Long
            Get
                Return CType(Me(Me.m_dtSize.fldSizeIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtSize.fldSizeIDColumn) = value
            End Set
        End Property

        Public Property fldSizeDescription() As String
            Get
                Return CType(Me(Me.m_dtSize.fldSizeDescriptionColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtSize.fldSizeDescriptionColumn) = value
            End Set
        End Property

        Public Property fldSizeActive() As Boolean
            Get
                Return CType(Me(Me.m_dtSize.fldSizeActiveColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtSize.fldSizeActiveColumn) = value
            End Set
        End Property

        Public Property fldSizeValue() As Decimal
            Get
                ' A NULL value cannot be cast to Decimal, so reading it raises
                ' StrongTypingException. Call IsfldSizeValueNull first when the value may be
                ' missing.
                Try
                    Return CType(Me(Me.m_dtSize.fldSizeValueColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'fldSizeValue' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtSize.fldSizeValueColumn) = value
            End Set
        End Property

        Public Function IsfldSizeValueNull() As Boolean
            Return Me.IsNull(Me.m_dtSize.fldSizeValueColumn)
        End Function

        ''' <summary>
        ''' The only way to store NULL in this column through the typed row, since the fldSizeValue
        ''' setter takes a non-nullable Decimal.
        ''' </summary>
        Public Sub SetfldSizeValueNull()
            Me(Me.m_dtSize.fldSizeValueColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Carries the affected row and the DataRowAction into the typed SizeRow* events. Both values
    ''' are fixed when the object is created.
    ''' </summary>
    Friend Class clsDtSizeRowChangeEventArgs
        Inherits Global.System.EventArgs

        Private eventRow As clsDrSize

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As clsDrSize, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrSize
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

End Class
