' Builds SqlParameter objects for the Package columns and defines a typed DataTable and DataRow
' pair that holds Package rows in memory. LookupDataTableFromTable turns a set of those parameters
' into a DataTable.Select filter, with one equality clause per parameter joined by AND, and copies
' each matching row into a new clsDtPackage. The table creates its five columns in InitClass and
' caches them in fields. Each row caches its owning table so its typed properties can read and
' write through those cached columns. The table's row events are raised again as Package events
' carrying the typed row.
Imports System
Imports System.Data

Imports System.Data.SqlClient
Imports System.Collections.Generic


Partial Friend NotInheritable Class clsDbPackage

    ''' <summary>
    ''' Filters rows already held in memory rather than querying the server. The name of each
    ''' parameter, minus its leading "@", is used as the column name. Results go into a separate new
    ''' table, so the rows in dtTable are left where they are.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtPackage, ByVal ParamArray aspParams() As SqlParameter) As clsDtPackage
        ' Holds one "column = literal" clause per parameter, in parameter order.
        Dim arrLookupStrings As New List(Of String)
        Dim prmLoop As SqlParameter
        Dim drLookups() As clsDrPackage
        Dim drLookup As clsDrPackage
        Dim dtSearch As clsDtPackage

        Try

            dtSearch = New clsDtPackage

            For Each prmLoop In aspParams
                ' Substring(1) always drops the first character, so a name without "@" would lose
                ' a real letter of the column name.
                If prmLoop.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmLoop.ParameterName)
                End If

                ' Single quotes are doubled so the literal stays closed: a value of 10' box
                ' becomes '10'' box'.
                If TypeOf prmLoop.Value Is String Then
                    arrLookupStrings.Add(prmLoop.ParameterName.Substring(1) & " = '" & CStr(prmLoop.Value).Replace("'", "''") & "'")
                ElseIf TypeOf prmLoop.Value Is Boolean Then
                    ' CStr of a Boolean yields "True" or "False", which the filter compares as
                    ' quoted text.
                    arrLookupStrings.Add(prmLoop.ParameterName.Substring(1) & " = '" & CStr(CBool(prmLoop.Value)) & "'")
                ElseIf TypeOf prmLoop.Value Is DateTime Then
                    ' Filter expressions delimit dates with #, and the invariant culture with a
                    ' fixed pattern keeps the month-first order whatever the current culture is.
                    arrLookupStrings.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, prmLoop.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", prmLoop.Value))
                ElseIf IsNumeric(prmLoop.Value) Then
                    ' Invariant formatting keeps "." as the decimal separator, so a tare of 1.5
                    ' becomes "fldPackageTare = 1.5" even where the culture writes 1,5.
                    arrLookupStrings.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, prmLoop.ParameterName.Substring(1) & " = {0}", prmLoop.Value))
                ElseIf TypeOf prmLoop.Value Is Guid Then
                    arrLookupStrings.Add(prmLoop.ParameterName.Substring(1) & " = '" & prmLoop.Value.ToString & "'")
                Else
                    ' A value of any other type aborts the whole lookup; the catch block below
                    ' wraps this exception like any other.
                    Throw New ApplicationException("Cannot select by data type '" & prmLoop.Value.GetType().ToString & "' on field [" & prmLoop.ParameterName.Substring(1) & "]")
                End If
            Next

            ' The cast works because Select builds its array with the type GetRowType reports,
            ' which is clsDrPackage.
            drLookups = DirectCast(dtTable.Select(String.Join(" AND ", arrLookupStrings.ToArray)), clsDrPackage())

            If Not drLookups Is Nothing Then
                For Each drLookup In drLookups
                    ' ImportRow copies the values and the row state into dtSearch; the source row
                    ' stays in dtTable.
                    dtSearch.ImportRow(drLookup)
                Next
            End If

        Catch eTA As System.Threading.ThreadAbortException
            ' Rethrown unchanged so the general handler below does not wrap a thread abort.
            Throw

        Catch ex As Exception
            ' Covers bad parameters, unknown column names and invalid filter syntax, keeping the
            ' original as the inner exception.
            Throw New ApplicationException("clsDbPackage.LookupDataTableFromTable: Error filtering data in table ""Package"": " & ex.Message, ex)
        End Try

        Return dtSearch
    End Function

    ''' <summary>
    ''' Exact-match parameter; its "@" name is also in the form LookupDataTableFromTable requires.
    ''' </summary>
    Friend Shared Function ParamfldPackageCode(ByVal strfldPackageCode As String) As SqlParameter
        Dim objParam As New SqlParameter

        objParam.ParameterName = "@fldPackageCode"
        objParam.SqlDbType = SqlDbType.VarChar
        objParam.Value = strfldPackageCode

        Return objParam
    End Function

    ''' <summary>
    ''' Shares its name with ParamfldPackageCode, so either can fill the same placeholder. Passed to
    ''' LookupDataTableFromTable, the % marks would be compared as literal text.
    ''' </summary>
    Friend Shared Function LikeParamfldPackageCode(ByVal strfldPackageCode As String) As SqlParameter
        Dim objParam As New SqlParameter

        objParam.ParameterName = "@fldPackageCode"
        objParam.SqlDbType = SqlDbType.VarChar
        ' Surrounds the text with % for a contains match and turns a literal %, _ or [ into
        ' [%], [_] or [[] so SQL Server LIKE treats it as a character, so 10% becomes %10[%]%.
        objParam.Value = "%" & EscapeLikeWildcards(strfldPackageCode) & "%"

        Return objParam
    End Function

    ''' <summary>
    ''' Exact-match parameter for the description column, built the same way as ParamfldPackageCode.
    ''' </summary>
    Friend Shared Function ParamfldPackageDescription(ByVal strfldPackageDescription As String) As SqlParameter
        Dim objParam As New SqlParameter

        objParam.ParameterName = "@fldPackageDescription"
        objParam.SqlDbType = SqlDbType.VarChar
        objParam.Value = strfldPackageDescription

        Return objParam
    End Function

    ''' <summary>
    ''' Contains-match version of the description parameter, escaped and wrapped as in
    ''' LikeParamfldPackageCode.
    ''' </summary>
    Friend Shared Function LikeParamfldPackageDescription(ByVal strfldPackageDescription As String) As SqlParameter
        Dim objParam As New SqlParameter

        objParam.ParameterName = "@fldPackageDescription"
        objParam.SqlDbType = SqlDbType.VarChar
        objParam.Value = "%" & EscapeLikeWildcards(strfldPackageDescription) & "%"

        Return objParam
    End Function

    Friend Shared Function ParamfldPackageButtonSet(ByVal shtfldPackageButtonSet As Nullable(Of Short)) As SqlParameter
        Dim objParam As New SqlParameter

        objParam.ParameterName = "@fldPackageButtonSet"
        objParam.SqlDbType = SqlDbType.SmallInt
        ' An empty Nullable becomes DBNull.Value, so the server receives NULL; this matches
        ' AllowDBNull = True on the button set column.
        If Not shtfldPackageButtonSet.HasValue Then objParam.Value = System.DBNull.Value Else objParam.Value = shtfldPackageButtonSet

        Return objParam
    End Function

    ''' <summary>
    ''' Not nullable, matching the button set column's sibling fldPackageActive, which disallows
    ''' DBNull in InitClass.
    ''' </summary>
    Friend Shared Function ParamfldPackageActive(ByVal blnfldPackageActive As Boolean) As SqlParameter
        Dim objParam As New SqlParameter

        objParam.ParameterName = "@fldPackageActive"
        objParam.SqlDbType = SqlDbType.Bit
        objParam.Value = blnfldPackageActive

        Return objParam
    End Function

    Friend Shared Function ParamfldPackageTare(ByVal decfldPackageTare As Nullable(Of Decimal)) As SqlParameter
        Dim objParam As New SqlParameter

        objParam.ParameterName = "@fldPackageTare"
        objParam.SqlDbType = SqlDbType.Money
        ' Same null mapping as the button set parameter; Money holds the Decimal tare.
        If Not decfldPackageTare.HasValue Then objParam.Value = System.DBNull.Value Else objParam.Value = decfldPackageTare

        Return objParam
    End Function


    ' dtPackage
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Friend Class clsDtPackage
        Inherits TypedTableBase(Of clsDrPackage)


        ''' <summary>
        ''' Cached columns, set by InitClass on construction or by InitVars after cloning or
        ''' deserializing; the row properties read through them.
        ''' </summary>
        Private m_dcfldPackageCode As DataColumn
        Private m_dcfldPackageDescription As DataColumn
        Private m_dcfldPackageButtonSet As DataColumn
        Private m_dcfldPackageActive As DataColumn
        Private m_dcfldPackageTare As DataColumn


        Public Sub New()
            MyBase.New()

            Me.TableName = "Package"
            ' BeginInit and EndInit bracket the column setup in InitClass.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()

        End Sub


        ' Note: Trimmed down by code generation for clsDatabase
        '       Also removed WriteXmlSchema and ReadXmlSchema 
        '       since they were not/won't be used


        Friend Sub New(ByVal table As DataTable)
            ' Copies only table-level settings, not columns or rows. The source table must belong
            ' to a DataSet, because each comparison reads table.DataSet. A setting equal to the
            ' DataSet's is left unset here.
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


        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' The base constructor restores the columns from the serialized data, and InitVars
            ' then binds the cached fields to them.
            MyBase.New(info, context)
            Me.InitVars()
        End Sub


        Public ReadOnly Property fldPackageCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldPackageCode
            End Get
        End Property


        Public ReadOnly Property fldPackageDescriptionColumn() As DataColumn
            Get
                Return Me.m_dcfldPackageDescription
            End Get
        End Property


        Public ReadOnly Property fldPackageButtonSetColumn() As DataColumn
            Get
                Return Me.m_dcfldPackageButtonSet
            End Get
        End Property


        Public ReadOnly Property fldPackageActiveColumn() As DataColumn
            Get
                Return Me.m_dcfldPackageActive
            End Get
        End Property


        Public ReadOnly Property fldPackageTareColumn() As DataColumn
            Get
                Return Me.m_dcfldPackageTare
            End Get
        End Property


        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Count() As Integer
            Get
                ' Rows.Count includes rows marked Deleted until AcceptChanges removes them.
                Return Me.Rows.Count
            End Get
        End Property


        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrPackage
            Get
                ' Throws for an index outside 0 to Count - 1.
                Return CType(Me.Rows(index), clsDrPackage)
            End Get
        End Property


        ''' <summary>
        ''' These four events are raised only from the On* overrides below, and only when a handler
        ''' is attached.
        ''' </summary>
        Public Event PackageRowChanging As PackageRowChangeEventHandler


        Public Event PackageRowChanged As PackageRowChangeEventHandler


        Public Event PackageRowDeleting As PackageRowChangeEventHandler


        Public Event PackageRowDeleted As PackageRowChangeEventHandler


        Public Overloads Sub AddPackageRow(ByVal row As clsDrPackage)
            Me.Rows.Add(row)
        End Sub


        ''' <summary>
        ''' The array order must match the column order InitClass creates. Because the parameters
        ''' are a plain Short and Decimal, this overload cannot store a null button set or tare.
        ''' </summary>
        Public Overloads Function AddPackageRow(ByVal fldPackageCode As String, ByVal fldPackageDescription As String, ByVal fldPackageButtonSet As Short, ByVal fldPackageActive As Boolean, ByVal fldPackageTare As Decimal) As clsDrPackage
            Dim rowPackageRow As clsDrPackage = CType(Me.NewRow, clsDrPackage)
            Dim columnValuesArray() As Object = New Object() {fldPackageCode, fldPackageDescription, fldPackageButtonSet, fldPackageActive, fldPackageTare}
            rowPackageRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowPackageRow)
            Return rowPackageRow
        End Function


        Public Overrides Function Clone() As DataTable
            ' The base Clone creates the instance through CreateInstance and rebuilds its columns.
            ' InitVars then rebinds the cached fields to the clone's own columns; without that
            ' step, rows of the clone would read through the wrong columns.
            Dim cln As clsDtPackage = CType(MyBase.Clone, clsDtPackage)
            cln.InitVars()
            Return cln
        End Function


        Protected Overrides Function CreateInstance() As DataTable
            ' Lets base operations such as Clone produce a clsDtPackage instead of a plain
            ' DataTable.
            Return New clsDtPackage
        End Function


        Friend Sub InitVars()
            ' Looks up columns by the same names InitClass uses; a name that is not found leaves
            ' the field Nothing.
            Me.m_dcfldPackageCode = MyBase.Columns(FieldNamefldPackageCode)
            Me.m_dcfldPackageDescription = MyBase.Columns(FieldNamefldPackageDescription)
            Me.m_dcfldPackageButtonSet = MyBase.Columns(FieldNamefldPackageButtonSet)
            Me.m_dcfldPackageActive = MyBase.Columns(FieldNamefldPackageActive)
            Me.m_dcfldPackageTare = MyBase.Columns(FieldNamefldPackageTare)
        End Sub


        ''' <summary>
        ''' Column order here sets the ItemArray order: code, description, button set, active, tare.
        ''' Only button set and tare accept DBNull, matching the Nullable parameter builders.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcfldPackageCode = New DataColumn(FieldNamefldPackageCode, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldPackageCode.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldPackageCode)

            Me.m_dcfldPackageDescription = New DataColumn(FieldNamefldPackageDescription, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldPackageDescription.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldPackageDescription)

            Me.m_dcfldPackageButtonSet = New DataColumn(FieldNamefldPackageButtonSet, GetType(System.Int16), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldPackageButtonSet.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldPackageButtonSet)

            Me.m_dcfldPackageActive = New DataColumn(FieldNamefldPackageActive, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldPackageActive.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldPackageActive)

            Me.m_dcfldPackageTare = New DataColumn(FieldNamefldPackageTare, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldPackageTare.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldPackageTare)

        End Sub


        Public Function NewPackageRow() As clsDrPackage
            ' The new row is detached until it is passed to AddPackageRow.
            Return CType(Me.NewRow, clsDrPackage)
        End Function


        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' Makes NewRow and ImportRow create clsDrPackage rows, so the CType casts in this
            ' class succeed.
            Return New clsDrPackage(builder)
        End Function


        Protected Overrides Function GetRowType() As System.Type
            ' Used by the base table when it builds typed row arrays, such as the result of
            ' Select.
            Return GetType(clsDrPackage)
        End Function


        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            ' The base handlers run first, then the typed event.
            MyBase.OnRowChanged(e)
            ' PackageRowChangedEvent is the backing field Visual Basic creates for the event; it
            ' is Nothing when no handler is attached, so no event args are allocated.
            If (Not (Me.PackageRowChangedEvent) Is Nothing) Then
                RaiseEvent PackageRowChanged(Me, New clsDtPackageRowChangeEventArgs(CType(e.Row, clsDrPackage), e.Action))
            End If
        End Sub


        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.PackageRowChangingEvent) Is Nothing) Then
                ' Raised before the change is applied, so a handler sees e.Action while the row
                ' still holds its old values.
                RaiseEvent PackageRowChanging(Me, New clsDtPackageRowChangeEventArgs(CType(e.Row, clsDrPackage), e.Action))
            End If

        End Sub


        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.PackageRowDeletedEvent) Is Nothing) Then
                ' Same pattern for deletions: the base event first, then the typed one when a
                ' handler exists.
                RaiseEvent PackageRowDeleted(Me, New clsDtPackageRowChangeEventArgs(CType(e.Row, clsDrPackage), e.Action))
            End If
        End Sub


        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.PackageRowDeletingEvent) Is Nothing) Then
                RaiseEvent PackageRowDeleting(Me, New clsDtPackageRowChangeEventArgs(CType(e.Row, clsDrPackage), e.Action))
            End If
        End Sub


        Public Sub RemovePackageRow(ByVal row As clsDrPackage)
            ' Removes the row from the collection outright, instead of marking it Deleted as
            ' row.Delete would.
            Me.Rows.Remove(row)
        End Sub


        Public Delegate Sub PackageRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtPackageRowChangeEventArgs)


    End Class


    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Friend Class clsDrPackage
        Inherits DataRow

        ''' <summary>
        ''' Set once from the builder's table, which is always a clsDtPackage because only
        ''' NewRowFromBuilder creates these rows.
        ''' </summary>
        Private m_dtPackage As clsDtPackage


        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtPackage = CType(Me.Table, clsDtPackage)
        End Sub


        Public Property fldPackageCode() As String
            Get
            ' A direct cast is enough because the code column disallows DBNull.
            Return CType(Me(Me.m_dtPackage.fldPackageCodeColumn), String)
            End Get
            Set(ByVal value As String)
            Me(Me.m_dtPackage.fldPackageCodeColumn) = value
            End Set
        End Property


        Public Property fldPackageDescription() As String
            Get
            Return CType(Me(Me.m_dtPackage.fldPackageDescriptionColumn), String)
            End Get
            Set(ByVal value As String)
            Me(Me.m_dtPackage.fldPackageDescriptionColumn) = value
            End Set
        End Property


        Public Property fldPackageButtonSet() As Short
            Get
                Try 
                    ' Casting DBNull to Short throws InvalidCastException, which is turned into a
                    ' StrongTypingException; call IsfldPackageButtonSetNull first to avoid it.
                    Return CType(Me(Me.m_dtPackage.fldPackageButtonSetColumn), Short)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPackageButtonSet' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.m_dtPackage.fldPackageButtonSetColumn) = value
            End Set
        End Property


        Public Function IsfldPackageButtonSetNull() As Boolean
            Return Me.IsNull(Me.m_dtPackage.fldPackageButtonSetColumn)
        End Function


        Public Sub SetfldPackageButtonSetNull()
            ' Allowed only because the button set column has AllowDBNull = True.
            Me(Me.m_dtPackage.fldPackageButtonSetColumn) = System.Convert.DBNull
        End Sub


        Public Property fldPackageActive() As Boolean
            Get
            Return CType(Me(Me.m_dtPackage.fldPackageActiveColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
            Me(Me.m_dtPackage.fldPackageActiveColumn) = value
            End Set
        End Property


        Public Property fldPackageTare() As Decimal
            Get
                Try 
                    ' Same DBNull guard as fldPackageButtonSet; check IsfldPackageTareNull before
                    ' reading.
                    Return CType(Me(Me.m_dtPackage.fldPackageTareColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPackageTare' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPackage.fldPackageTareColumn) = value
            End Set
        End Property


        Public Function IsfldPackageTareNull() As Boolean
            Return Me.IsNull(Me.m_dtPackage.fldPackageTareColumn)
        End Function


        Public Sub SetfldPackageTareNull()
            Me(Me.m_dtPackage.fldPackageTareColumn) = System.Convert.DBNull
        End Sub


    End Class


    ' dtPackage
    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDtPackageRowChangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Set only by the constructor, so handlers receive a fixed row and action.
        ''' </summary>
        Private eventRow As clsDrPackage
        Private eventAction As DataRowAction


        Public Sub New(ByVal row As clsDrPackage, ByVal action As DataRowAction)
            Me.eventRow = row
            Me.eventAction = action
        End Sub


        Public ReadOnly Property Row() As clsDrPackage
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
