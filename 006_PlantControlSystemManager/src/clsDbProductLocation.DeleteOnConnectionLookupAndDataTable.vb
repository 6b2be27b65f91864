' Deletes rows from the ProductLocation table over a caller-supplied SqlConnection, filters
' in-memory copies of that table, and defines the strongly typed DataTable, DataRow and
' event-argument classes those filters work on. The Delete overloads and the lookup helpers take
' SqlParameter objects whose names, minus the leading '@', double as column names, so the Param
' factory methods are the usual way to build their arguments. Delete turns each parameter into a
' parameterized SQL equality test. The lookups instead render each value as literal text in a
' DataTable.Select filter expression. The caller owns the connection and any transaction, and
' nothing here opens, commits or closes them.
Option Strict On
Option Explicit On
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbProductLocation
#Region "SQL CRUD Methods"

    ''' <summary>
    ''' Delete records from the database
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Deletes every row that matches all the supplied parameters, with no transaction. The
        ' connection must already be open, and a connection with a pending local transaction needs
        ' the transaction overload, because SqlClient rejects commands that leave it unset.
        Try
            Dim strSQL As String
            Dim lstrWhere As New List(Of String)

            strSQL = "DELETE FROM [ProductLocation]"

            For Each spParam As SqlParameter In aspParams
                ' Names must start with '@' because one name supplies both the column and the
                ' placeholder. The check fails before any SQL is sent.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' For example, a parameter named @fldProductLocationActive yields
                ' [fldProductLocationActive] = @fldProductLocationActive, so only the value
                ' travels as data.
                lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' Tests are combined with AND. With no parameters no WHERE clause is added, and the
            ' statement deletes every row in the table.
            If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            Using cmdThis As New SqlCommand(strSQL, scConnection)
                cmdThis.CommandTimeout = 30
                ' The same parameter objects named in the WHERE text are attached, so each
                ' placeholder finds its value.
                cmdThis.Parameters.AddRange(aspParams)
                cmdThis.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown untouched so they are not wrapped in the
            ' ApplicationException below.
            Throw
        Catch ex As Exception
            ' Any other failure, including the '@' check above, is wrapped with the table name,
            ' and the original stays as InnerException.
            Throw New ApplicationException("clsDbProductLocation.Delete: Error deleting data from table ""ProductLocation"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Delete records from the database
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldProductLocationID As Long)
        ' Deletes the single row whose key equals the given ID, enlisted in the caller's
        ' transaction so it commits or rolls back with the caller's other work.
        Try
            Dim strSQL As String = "DELETE FROM [ProductLocation] WHERE [fldProductLocationID] = @fldProductLocationID"

            Using cmdThis As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdThis.CommandTimeout = 30
                ' AddWithValue infers BigInt from the Long argument, which matches the type
                ' ParamfldProductLocationID sets explicitly.
                cmdThis.Parameters.AddWithValue("@fldProductLocationID", lngfldProductLocationID)
                cmdThis.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.Delete: Error deleting data from table ""ProductLocation"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Delete records from the database
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' Builds the filter the same way as the first overload, but the command joins the caller's
        ' transaction.
        Try
            Dim strSQL As String
            Dim lstrWhere As New List(Of String)

            strSQL = "DELETE FROM [ProductLocation]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            Using cmdThis As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdThis.CommandTimeout = 30
                cmdThis.Parameters.AddRange(aspParams)
                cmdThis.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.Delete: Error deleting data from table ""ProductLocation"": " & ex.Message, ex)
        End Try
    End Sub


#End Region


#Region "Select Helper Methods"


    ' Select data from dataTable passed in, based on params
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtProductLocation, ByVal ParamArray aspParams() As SqlParameter) As clsDrProductLocation
        ' Returns the first row of dtTable that matches every parameter, or Nothing when none
        ' match. The database is not queried.
        Dim drReturn As clsDrProductLocation
        Dim lstrWhere As New List(Of String)

        Try
            ' Each value is written into the filter expression as a literal, so its runtime type
            ' decides the quoting below.
            For Each spThis As SqlParameter In aspParams
                If Not spThis.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)

                ' Strings are tested before IsNumeric, which is also true for numeric text such as
                ' "12", so they stay quoted. Embedded quotes are doubled, so it's becomes 'it''s'.
                If TypeOf spThis.Value Is String Then
                    lstrWhere.Add(spThis.ParameterName.Substring(1) & " = '" & CStr(spThis.Value).Replace("'", "''") & "'")

                ElseIf TypeOf spThis.Value Is Boolean Then
                    ' Booleans must come before IsNumeric, which also returns True for Boolean
                    ' values. True renders as, for example, fldProductLocationActive = True.
                    lstrWhere.Add(spThis.ParameterName.Substring(1) & " = " & CStr(CBool(spThis.Value)))

                ElseIf TypeOf spThis.Value Is Date Then
                    ' Dates use the # delimiters of DataTable expressions and an invariant
                    ' month-first pattern with seven fraction digits, so the current culture
                    ' cannot reorder day and month.
                    lstrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spThis.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spThis.Value))

                ElseIf IsNumeric(spThis.Value) Then
                    ' Invariant formatting keeps a period as the decimal separator. For example,
                    ' Long 42 on @fldProductLocationID gives fldProductLocationID = 42.
                    lstrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spThis.ParameterName.Substring(1) & " = {0}", spThis.Value))

                ElseIf TypeOf spThis.Value Is Guid Then
                    lstrWhere.Add(spThis.ParameterName.Substring(1) & " = '" & spThis.Value.ToString & "'")

                Else
                    ' Every other type, including DBNull, is rejected here. A value of Nothing
                    ' fails inside GetType instead and is wrapped by the outer catch.
                    Throw New ApplicationException("Cannot select by data type '" & spThis.Value.GetType.ToString & "' on field [" & spThis.ParameterName.Substring(1) & "]")

                End If
            Next
            ' DataTable.Select builds its result array from GetRowType, so the array really is
            ' clsDrProductLocation() and the DirectCast holds. With no parameters the filter is
            ' empty and every row is selected.
            Dim drArray() As clsDrProductLocation = DirectCast(dtTable.Select(String.Join(" AND ", lstrWhere.ToArray)), clsDrProductLocation())
            If drArray Is Nothing OrElse drArray.Length = 0 Then Return Nothing

            ' Only the first match is kept. When several rows match, which one comes first is
            ' whatever order Select returns.
            drReturn = drArray(0)

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.LookupDataRowFromTable: Error filtering data in table ""ProductLocation"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function


    ' Select data from dataTable passed in, based on params
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtProductLocation, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductLocation
        Dim lstrWhere As New List(Of String)
        Dim drThis() As clsDrProductLocation
        Dim drThat As clsDrProductLocation
        Dim dtReturn As clsDtProductLocation

        Try
            ' Builds a fresh table with its own typed columns, so matching rows can be copied out
            ' and the result stays separate from dtTable.
            dtReturn = New clsDtProductLocation
            ' Select the rows requested from the table passed in
            For Each spThis As SqlParameter In aspParams
                If Not spThis.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)

                ' Follows the same value-to-literal rules and branch order as
                ' LookupDataRowFromTable.
                If TypeOf spThis.Value Is String Then
                    lstrWhere.Add(spThis.ParameterName.Substring(1) & " = '" & CStr(spThis.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spThis.Value Is Boolean Then
                    lstrWhere.Add(spThis.ParameterName.Substring(1) & " = " & CStr(CBool(spThis.Value)))
                ElseIf TypeOf spThis.Value Is Date Then
                    lstrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spThis.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spThis.Value))
                ElseIf IsNumeric(spThis.Value) Then
                    lstrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spThis.ParameterName.Substring(1) & " = {0}", spThis.Value))
                ElseIf TypeOf spThis.Value Is Guid Then
                    lstrWhere.Add(spThis.ParameterName.Substring(1) & " = '" & spThis.Value.ToString() & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spThis.Value.GetType.ToString & "' on field [" & spThis.ParameterName.Substring(1) & "]")
                End If
            Next
            ' As above, the cast relies on GetRowType. No parameters means every row is copied.
            drThis = DirectCast(dtTable.Select(String.Join(" AND ", lstrWhere.ToArray)), clsDrProductLocation())
            If Not drThis Is Nothing Then
                For Each drThat In drThis
                    ' ImportRow copies values and row state by column name, so later edits to the
                    ' result do not touch rows in dtTable. When nothing matches, an empty table is
                    ' returned, never Nothing.
                    dtReturn.ImportRow(drThat)
                Next
            End If
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.LookupDataTableFromTable: Error filtering data in table ""ProductLocation"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function

#End Region


#Region "SqlParameter Creation Methods"


    Friend Shared Function ParamfldProductLocationID(ByVal lngfldProductLocationID As Long) As SqlParameter
        ' Builds a BigInt parameter whose name maps to the fldProductLocationID column in the
        ' Delete and Lookup helpers.
        Return New SqlParameter With {.ParameterName = "@fldProductLocationID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldProductLocationID}
    End Function


    Friend Shared Function ParamfldProductLocationDescription(ByVal strfldProductLocationDescription As String) As SqlParameter
        ' No Size is set, so SqlClient infers it from the value.
        Return New SqlParameter With {.ParameterName = "@fldProductLocationDescription", .SqlDbType = SqlDbType.VarChar, .Value = strfldProductLocationDescription}
    End Function
    Friend Shared Function LikeParamfldProductLocationDescription(ByVal strfldProductLocationDescription As String) As SqlParameter
        ' Passes the text through EscapeLikeWildcards and then adds % on both sides, so a LIKE
        ' test matches it anywhere. It keeps the same name as the exact-match parameter.
        Return New SqlParameter With {.ParameterName = "@fldProductLocationDescription", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldProductLocationDescription) & "%"}
    End Function


    Friend Shared Function ParamfldProductLocationActive(ByVal blnfldProductLocationActive As Boolean) As SqlParameter
        ' Bit carries the Boolean to the database column.
        Return New SqlParameter With {.ParameterName = "@fldProductLocationActive", .SqlDbType = SqlDbType.Bit, .Value = blnfldProductLocationActive}
    End Function


#End Region


#Region "Data Access Class"

    ''' <summary>
    ''' Represents a strongly typed in-memory cache of data.
    ''' </summary>
    Friend Class clsDtProductLocation
        Inherits System.Data.TypedTableBase(Of clsDrProductLocation)

        ''' <summary>
        ''' Column references are cached so the row class and callers reach columns without name
        ''' lookups. InitClass creates them, and InitVars rebinds them to columns that already
        ''' exist.
        ''' </summary>
        Private m_dcfldProductLocationID As DataColumn

        Private m_dcfldProductLocationDescription As DataColumn

        Private m_dcfldProductLocationActive As DataColumn

        Public Sub New()
            MyBase.New()
            ' The parameterless constructor names the table and then builds its three columns
            ' between BeginInit and EndInit.
            Me.TableName = "ProductLocation"
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            ' Copies naming and capacity settings from an existing table. Case sensitivity, locale
            ' and namespace are copied only where the table's value differs from its DataSet's.
            ' This constructor creates no columns.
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

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            ' Deserialization restores the columns, so InitVars only has to rebind the cached
            ' fields to them.
            InitVars()
        End Sub

        Public ReadOnly Property fldProductLocationIDColumn() As DataColumn
            Get
                Return m_dcfldProductLocationID
            End Get
        End Property

        Public ReadOnly Property fldProductLocationDescriptionColumn() As DataColumn
            Get
                Return m_dcfldProductLocationDescription
            End Get
        End Property

        Public ReadOnly Property fldProductLocationActiveColumn() As DataColumn
            Get
                Return m_dcfldProductLocationActive
            End Get
        End Property


        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public Default ReadOnly Property Items(ByVal index As Integer) As clsDrProductLocation
            Get
                ' The cast relies on NewRowFromBuilder having created rows of the typed class.
                Return CType(Me.Rows(index), clsDrProductLocation)
            End Get
        End Property

        Public Event ProductLocationRowChanging As ProductLocationRowChangeEventHandler

        Public Event ProductLocationRowChanged As ProductLocationRowChangeEventHandler

        Public Event ProductLocationRowDeleting As ProductLocationRowChangeEventHandler

        Public Event ProductLocationRowDeleted As ProductLocationRowChangeEventHandler

        Overloads Public Sub AddProductLocationRow(ByVal row As clsDrProductLocation)
            Me.Rows.Add(row)
        End Sub

        Overloads Public Function AddProductLocationRow( _
            ByVal fldProductLocationID As Long, _
            ByVal fldProductLocationDescription As String, _
            ByVal fldProductLocationActive As Boolean) As clsDrProductLocation
            ' NewRow goes through NewRowFromBuilder, so the cast to the typed row succeeds.
            Dim rowProductLocationRow As clsDrProductLocation = CType(Me.NewRow, clsDrProductLocation)
            ' Values are assigned by position, so this order must match the column order in
            ' InitClass: ID, description, active.
            Dim columnValuesArray() As Object = New Object() {fldProductLocationID, fldProductLocationDescription, fldProductLocationActive}
            rowProductLocationRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowProductLocationRow)
            Return rowProductLocationRow
        End Function

        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtProductLocation = CType(MyBase.Clone, clsDtProductLocation)
            ' InitVars rebinds the cached column fields by name to the clone's own Columns
            ' collection, so the clone's typed properties read its own columns.
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtProductLocation
        End Function

        Friend Sub InitVars()
            ' Columns are looked up by their FieldName constants, and a name that is not found
            ' leaves the field Nothing.
            m_dcfldProductLocationID = MyBase.Columns(FieldNamefldProductLocationID)
            m_dcfldProductLocationDescription = MyBase.Columns(FieldNamefldProductLocationDescription)
            m_dcfldProductLocationActive = MyBase.Columns(FieldNamefldProductLocationActive)
        End Sub

        Private Sub InitClass()
            m_dcfldProductLocationID = New DataColumn(FieldNamefldProductLocationID, GetType(Long), Nothing, System.Data.MappingType.Element)
            ' Each column disallows DBNull, which lets the typed row getters convert values
            ' without null checks.
            m_dcfldProductLocationID.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldProductLocationID)
            m_dcfldProductLocationDescription = New DataColumn(FieldNamefldProductLocationDescription, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldProductLocationDescription.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldProductLocationDescription)
            m_dcfldProductLocationActive = New DataColumn(FieldNamefldProductLocationActive, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            m_dcfldProductLocationActive.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldProductLocationActive)
        End Sub

        Public Function NewProductLocationRow() As clsDrProductLocation
            Return CType(Me.NewRow, clsDrProductLocation)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' Rows created through NewRow come out as the typed row class here.
            Return New clsDrProductLocation(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            ' DataTable uses this type to create row arrays, such as the one Select returns.
            Return GetType(clsDrProductLocation)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            ' Base handling runs first, and then the typed event is raised with the row and action
            ' only when a handler is attached.
            MyBase.OnRowChanged(e)
            If (Not (Me.ProductLocationRowChangedEvent) Is Nothing) Then
                RaiseEvent ProductLocationRowChanged(Me, New clsDtProductLocationRowChangeEventArgs(CType(e.Row, clsDrProductLocation), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            ' Same pattern as OnRowChanged, raised before the change is applied.
            MyBase.OnRowChanging(e)
            If (Not (Me.ProductLocationRowChangingEvent) Is Nothing) Then
                RaiseEvent ProductLocationRowChanging(Me, New clsDtProductLocationRowChangeEventArgs(CType(e.Row, clsDrProductLocation), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            ' Same pattern, raised after a row has been deleted.
            MyBase.OnRowDeleted(e)
            If (Not (Me.ProductLocationRowDeletedEvent) Is Nothing) Then
                RaiseEvent ProductLocationRowDeleted(Me, New clsDtProductLocationRowChangeEventArgs(CType(e.Row, clsDrProductLocation), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            ' Same pattern, raised before a row is deleted.
            MyBase.OnRowDeleting(e)
            If (Not (Me.ProductLocationRowDeletingEvent) Is Nothing) Then
                RaiseEvent ProductLocationRowDeleting(Me, New clsDtProductLocationRowChangeEventArgs(CType(e.Row, clsDrProductLocation), e.Action))
            End If
        End Sub

        Public Sub RemoveProductLocationRow(ByVal row As clsDrProductLocation)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub ProductLocationRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtProductLocationRowChangeEventArgs)

    End Class


    ''' <summary>
    ''' Represents strongly named DataRow class.
    ''' </summary>
    Friend Class clsDrProductLocation
        Inherits DataRow

        Private m_dtProductLocation As clsDtProductLocation

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The owning table is cached to reach its typed column fields, so the row must belong
            ' to a clsDtProductLocation or this cast fails.
            m_dtProductLocation = CType(Me.Table, clsDtProductLocation)
        End Sub

        Public Property fldProductLocationID() As Long
            Get
                ' CLng relies on the column disallowing DBNull. Reading a deleted row throws from
                ' the DataRow indexer.
                Return CLng(Me(m_dtProductLocation.fldProductLocationIDColumn))
            End Get
            Set(ByVal Value As Long)
                ' Setting goes through the DataRow indexer, so column typing and the table's
                ' change events apply.
                Me(m_dtProductLocation.fldProductLocationIDColumn) = Value
            End Set
        End Property

        Public Property fldProductLocationDescription() As String
            Get
                Return CStr(Me(m_dtProductLocation.fldProductLocationDescriptionColumn))
            End Get
            Set(ByVal Value As String)
                Me(m_dtProductLocation.fldProductLocationDescriptionColumn) = Value
            End Set
        End Property

        Public Property fldProductLocationActive() As Boolean
            Get
                Return CBool(Me(m_dtProductLocation.fldProductLocationActiveColumn))
            End Get
            Set(ByVal Value As Boolean)
                Me(m_dtProductLocation.fldProductLocationActiveColumn) = Value
            End Set
        End Property


    End Class


    ''' <summary>
    ''' Row event argument class
    ''' </summary>
    Friend Class clsDtProductLocationRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrProductLocation

        Private eventAction As DataRowAction

        ''' <summary>
        ''' Carries the typed row and the DataRowAction that the table's row events pass to
        ''' handlers.
        ''' </summary>
        Public Sub New(ByVal row As clsDrProductLocation, ByVal action As DataRowAction)
            MyBase.New()
            eventRow = row
            eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrProductLocation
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
