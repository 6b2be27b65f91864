' Holds processed-file records in an in-memory typed table with five non-null columns (three
' Int32, two String), a typed row class whose properties read and write those columns, and typed
' row-change events. LookupDataTableFromTable turns SqlParameter objects into a DataTable.Select
' filter and copies the matching rows into a fresh table of the same type, so the Param* factories
' can feed both SQL commands and in-memory filtering. InitClass creates the columns, and InitVars
' rebinds the private column fields by name after cloning or deserialization. Row accessors go
' through those fields, so the fields must be set before any row is read.
Option Strict On

Imports System.Data
Imports System.Data.SqlClient
Imports System.Globalization


Partial Friend NotInheritable Class clsRalbetoDbCaterCareProcessedFile
    ' Table usage
    Friend Class clsRalbetoDtCaterCareProcessedFile
        Inherits TypedTableBase(Of clsRalbetoDrCaterCareProcessedFile)

        ''' <summary>
        ''' Each column field is set either by InitClass (new table) or by InitVars (clone or
        ''' deserialized table); the typed row properties read through these fields.
        ''' </summary>
        Private m_dcProcessedFileID As DataColumn
        Private m_dcFileType As DataColumn
        Private m_dcSupplier As DataColumn
        Private m_dcIdentifier As DataColumn
        Private m_dcDisposition As DataColumn

        Public Delegate Sub CaterCareProcessedFileRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtCaterCareProcessedFileRowChangeEventArgs)

        Public Event CaterCareProcessedFileRowChanging As CaterCareProcessedFileRowChangeEventHandler
        Public Event CaterCareProcessedFileRowChanged As CaterCareProcessedFileRowChangeEventHandler
        Public Event CaterCareProcessedFileRowDeleting As CaterCareProcessedFileRowChangeEventHandler
        Public Event CaterCareProcessedFileRowDeleted As CaterCareProcessedFileRowChangeEventHandler

        Public Sub New()
            MyBase.New()
            Me.TableName = "CaterCareProcessedFile"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings, not columns or rows. CaseSensitive, Locale and
        ''' Namespace are copied only where they differ from the owning DataSet's, so a table that
        ''' inherits them keeps inheriting. table.DataSet must not be Nothing, because each
        ''' comparison reads it.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then Me.CaseSensitive = table.CaseSensitive
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then Me.Locale = table.Locale
            If (table.Namespace <> table.DataSet.Namespace) Then Me.Namespace = table.Namespace
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns from the serialized data, so InitVars only has
        ''' to find them by name; InitClass is not run here.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property ProcessedFileIDColumn() As DataColumn
            Get
                Return m_dcProcessedFileID
            End Get
        End Property

        Public ReadOnly Property FileTypeColumn() As DataColumn
            Get
                Return m_dcFileType
            End Get
        End Property

        Public ReadOnly Property SupplierColumn() As DataColumn
            Get
                Return m_dcSupplier
            End Get
        End Property

        Public ReadOnly Property IdentifierColumn() As DataColumn
            Get
                Return m_dcIdentifier
            End Get
        End Property

        Public ReadOnly Property DispositionColumn() As DataColumn
            Get
                Return m_dcDisposition
            End Get
        End Property

        ''' <summary>
        ''' Same value as Rows.Count, including rows marked Deleted that have not yet been accepted.
        ''' </summary>
        Public Overloads ReadOnly Property Count() As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' An index outside 0 to Count - 1 throws from the Rows collection before the cast runs.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrCaterCareProcessedFile
            Get
                Return CType(Me.Rows(index), clsRalbetoDrCaterCareProcessedFile)
            End Get
        End Property

        Public Overloads Sub AddCaterCareProcessedFileRow(ByVal row As clsRalbetoDrCaterCareProcessedFile)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The array order must match the column order set up in InitClass: ProcessedFileID,
        ''' FileType, Supplier, Identifier, Disposition. A Nothing Identifier or Disposition leaves
        ''' that column null, which AllowDBNull = False rejects when Rows.Add runs.
        ''' </summary>
        Public Overloads Function AddCaterCareProcessedFileRow(ByVal ProcessedFileID As Integer, ByVal FileType As Integer, ByVal Supplier As Integer, ByVal Identifier As String, ByVal Disposition As String) As clsRalbetoDrCaterCareProcessedFile
            Dim rowCaterCareProcessedFile As clsRalbetoDrCaterCareProcessedFile = CType(Me.NewRow, clsRalbetoDrCaterCareProcessedFile)
            Dim columnValuesArray() As Object = New Object() {ProcessedFileID, FileType, Supplier, Identifier, Disposition}
            rowCaterCareProcessedFile.ItemArray = columnValuesArray
            Me.Rows.Add(rowCaterCareProcessedFile)
            Return rowCaterCareProcessedFile
        End Function

        ''' <summary>
        ''' MyBase.Clone builds the copy through CreateInstance and copies the schema. InitVars then
        ''' points the column fields at the clone's own columns, so its row properties read the
        ''' clone and not this table.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsRalbetoDtCaterCareProcessedFile = CType(MyBase.Clone, clsRalbetoDtCaterCareProcessedFile)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Needed so that Clone and other base-class copies produce this typed table rather than a
        ''' plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsRalbetoDtCaterCareProcessedFile()
        End Function

        ''' <summary>
        ''' Looks the columns up by name. If a name is not present, the field stays Nothing and the
        ''' matching row property fails when used.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcProcessedFileID = MyBase.Columns(FieldNameProcessedFileID)
            Me.m_dcFileType = MyBase.Columns(FieldNameFileType)
            Me.m_dcSupplier = MyBase.Columns(FieldNameSupplier)
            Me.m_dcIdentifier = MyBase.Columns(FieldNameIdentifier)
            Me.m_dcDisposition = MyBase.Columns(FieldNameDisposition)
        End Sub

        ''' <summary>
        ''' Every column is non-nullable, so each row needs all five values before it can be added
        ''' to the table.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcProcessedFileID = New DataColumn(FieldNameProcessedFileID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            Me.m_dcProcessedFileID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcProcessedFileID)

            Me.m_dcFileType = New DataColumn(FieldNameFileType, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            Me.m_dcFileType.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcFileType)

            Me.m_dcSupplier = New DataColumn(FieldNameSupplier, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            Me.m_dcSupplier.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcSupplier)

            Me.m_dcIdentifier = New DataColumn(FieldNameIdentifier, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcIdentifier.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcIdentifier)

            Me.m_dcDisposition = New DataColumn(FieldNameDisposition, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcDisposition.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcDisposition)
        End Sub

        ''' <summary>
        ''' The new row is detached and all its values are DBNull, so its typed getters throw
        ''' InvalidCastException until each column is set.
        ''' </summary>
        Public Function NewCaterCareProcessedFileRow() As clsRalbetoDrCaterCareProcessedFile
            Return CType(Me.NewRow, clsRalbetoDrCaterCareProcessedFile)
        End Function

        ''' <summary>
        ''' DataTable.NewRow calls this, which is why NewRow and NewCaterCareProcessedFileRow always
        ''' give the typed row class.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsRalbetoDrCaterCareProcessedFile(builder)
        End Function

        ''' <summary>
        ''' DataTable.Select builds its result array with this row type. That is why
        ''' LookupDataTableFromTable can cast the returned array straight to
        ''' clsRalbetoDrCaterCareProcessedFile().
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsRalbetoDrCaterCareProcessedFile)
        End Function

        ''' <summary>
        ''' The base handler runs first. The typed event is raised only when something is
        ''' subscribed; the check reads VB's implicit event backing field and avoids creating event
        ''' args that nobody would receive.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.CaterCareProcessedFileRowChangedEvent) Is Nothing) Then
                RaiseEvent CaterCareProcessedFileRowChanged(Me, New clsRalbetoDtCaterCareProcessedFileRowChangeEventArgs(CType(e.Row, clsRalbetoDrCaterCareProcessedFile), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.CaterCareProcessedFileRowChangingEvent) Is Nothing) Then
                RaiseEvent CaterCareProcessedFileRowChanging(Me, New clsRalbetoDtCaterCareProcessedFileRowChangeEventArgs(CType(e.Row, clsRalbetoDrCaterCareProcessedFile), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.CaterCareProcessedFileRowDeletedEvent) Is Nothing) Then
                RaiseEvent CaterCareProcessedFileRowDeleted(Me, New clsRalbetoDtCaterCareProcessedFileRowChangeEventArgs(CType(e.Row, clsRalbetoDrCaterCareProcessedFile), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.CaterCareProcessedFileRowDeletingEvent) Is Nothing) Then
                RaiseEvent CaterCareProcessedFileRowDeleting(Me, New clsRalbetoDtCaterCareProcessedFileRowChangeEventArgs(CType(e.Row, clsRalbetoDrCaterCareProcessedFile), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Removes the row outright rather than marking it Deleted, so a later AcceptChanges or
        ''' adapter update does not see it.
        ''' </summary>
        Public Sub RemoveCaterCareProcessedFileRow(ByVal row As clsRalbetoDrCaterCareProcessedFile)
            Me.Rows.Remove(row)
        End Sub
    End Class

    ' Table methods - Look up methods
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtCaterCareProcessedFile, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtCaterCareProcessedFile
        ' Collects one equality term per parameter. The terms are later joined with " AND ", so a
        ' row must match every parameter. With no parameters the filter is an empty string and
        ' Select returns all rows.
        Dim arrCriteria As New List(Of String)

        Try

            Dim dtReturn As New clsRalbetoDtCaterCareProcessedFile

            ' Assemble select criteria based on given parameters
            For Each aspParam As SqlParameter In aspParams

                ' all parameter names are expected to have a leading @ like in the database; strip that for the field name
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' String must be tested before IsNumeric, or a text value such as "12" would be
                ' written as an unquoted number. Quotes are doubled for the filter syntax, so
                ' "O'Brien" on @Identifier gives Identifier = 'O''Brien'. Every term is an
                ' equality, so the % added by the LikeParam* factories is compared literally here.
                If TypeOf aspParam.Value Is String Then
                    arrCriteria.Add(aspParam.ParameterName.Substring(1) & " = '" & CStr(aspParam.Value).Replace("'", "''") & "'")

                ElseIf TypeOf aspParam.Value Is Boolean Then
                    arrCriteria.Add(aspParam.ParameterName.Substring(1) & " = '" & CStr(CBool(aspParam.Value)) & "'")

                ElseIf TypeOf aspParam.Value Is Date Then
                    arrCriteria.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))

                ElseIf IsNumeric(aspParam.Value) Then
                    arrCriteria.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))

                ElseIf TypeOf aspParam.Value Is Guid Then
                    arrCriteria.Add(aspParam.ParameterName.Substring(1) & " = '" & aspParam.Value.ToString & "'")

                Else
                    Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' Select the filtered records into a new table

            Dim arrRows() As clsRalbetoDrCaterCareProcessedFile = CType(dtTable.Select(String.Join(" AND ", arrCriteria.ToArray)), clsRalbetoDrCaterCareProcessedFile())

            ' Each matching row is copied with ImportRow, keeping its values and row state.
            ' dtTable itself is left unchanged, and the returned rows are separate copies.
            If Not arrRows Is Nothing Then
                For Each row As clsRalbetoDrCaterCareProcessedFile In arrRows
                    dtReturn.ImportRow(row)
                Next
            End If

            Return dtReturn

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch exAll As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.LookupDataTableFromTable: Error filtering data in table ""CaterCareProcessedFile"": " & exAll.Message, exAll)
        End Try
    End Function

    ' Parameter Generation Block

#Region " Automatic Parameters "

    ''' <summary>
    ''' Each Param* factory names the parameter as '@' plus the column-style name, which is the form
    ''' LookupDataTableFromTable requires and strips. The Int32 value takes that method's numeric
    ''' branch.
    ''' </summary>
    Friend Shared Function ParamProcessedFileID(ByVal intProcessedFileID As Int32) As SqlParameter

        Dim aspParam As New SqlClient.SqlParameter

        aspParam.ParameterName = "@ProcessedFileID"
        aspParam.SqlDbType = SqlDbType.Int
        aspParam.Value = intProcessedFileID

        Return aspParam
    End Function

    Friend Shared Function ParamFileType(ByVal intFileType As Int32) As SqlParameter

        Dim aspParam As New SqlClient.SqlParameter

        aspParam.ParameterName = "@FileType"
        aspParam.SqlDbType = SqlDbType.Int
        aspParam.Value = intFileType

        Return aspParam
    End Function

    Friend Shared Function ParamSupplier(ByVal intSupplier As Int32) As SqlParameter

        Dim aspParam As New SqlClient.SqlParameter

        aspParam.ParameterName = "@Supplier"
        aspParam.SqlDbType = SqlDbType.Int
        aspParam.Value = intSupplier

        Return aspParam
    End Function

    ''' <summary>
    ''' Typed NVarChar, whereas the Disposition factories use VarChar. In LookupDataTableFromTable,
    ''' both are simply compared as strings.
    ''' </summary>
    Friend Shared Function ParamIdentifier(ByVal strIdentifier As String) As SqlParameter

        Dim aspParam As New SqlClient.SqlParameter

        aspParam.ParameterName = "@Identifier"
        aspParam.SqlDbType = SqlDbType.NVarChar
        aspParam.Value = strIdentifier

        Return aspParam
    End Function

    Friend Shared Function LikeParamIdentifier(ByVal strIdentifier As String) As SqlParameter

        Dim aspParam As New SqlClient.SqlParameter

        aspParam.ParameterName = "@Identifier"
        aspParam.SqlDbType = SqlDbType.NVarChar
        ' This wraps the value for a contains search and escapes a literal %, _ or [ as [%], [_]
        ' or [[] for SQL Server LIKE, so "10%" becomes "%10[%]%". strIdentifier must not be
        ' Nothing.
        aspParam.Value = "%" & EscapeLikeWildcards(strIdentifier) & "%"

        Return aspParam
    End Function

    Friend Shared Function ParamDisposition(ByVal strDisposition As String) As SqlParameter

        Dim aspParam As New SqlClient.SqlParameter

        aspParam.ParameterName = "@Disposition"
        aspParam.SqlDbType = SqlDbType.VarChar
        aspParam.Value = strDisposition

        Return aspParam
    End Function

    Friend Shared Function LikeParamDisposition(ByVal strDisposition As String) As SqlParameter

        Dim aspParam As New SqlClient.SqlParameter

        aspParam.ParameterName = "@Disposition"
        aspParam.SqlDbType = SqlDbType.VarChar
        ' This has the same contains wrapping and %, _ and [ escaping as
        ' LikeParamIdentifier, so "5%" becomes "%5[%]%". strDisposition must not be Nothing.
        aspParam.Value = "%" & EscapeLikeWildcards(strDisposition) & "%"

        Return aspParam
    End Function

#End Region

    Friend Class clsRalbetoDrCaterCareProcessedFile
        Inherits DataRow

        ''' <summary>
        ''' Cached in the constructor so that each property can reach the typed column objects
        ''' without casting Table every time.
        ''' </summary>
        Private m_dtCaterCareProcessedFile As clsRalbetoDtCaterCareProcessedFile

        ''' <summary>
        ''' Only called through NewRowFromBuilder, so Table is always a
        ''' clsRalbetoDtCaterCareProcessedFile here.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtCaterCareProcessedFile = CType(Me.Table, clsRalbetoDtCaterCareProcessedFile)
        End Sub

        Public Property ProcessedFileID() As Integer
            Get
                ' CInt throws InvalidCastException if the value is still DBNull, as it is on a
                ' freshly created row.
                Return CInt(Me(Me.m_dtCaterCareProcessedFile.ProcessedFileIDColumn))
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtCaterCareProcessedFile.ProcessedFileIDColumn) = value
            End Set
        End Property

        Public Property FileType() As Integer
            Get
                Return CInt(Me(Me.m_dtCaterCareProcessedFile.FileTypeColumn))
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtCaterCareProcessedFile.FileTypeColumn) = value
            End Set
        End Property

        Public Property Supplier() As Integer
            Get
                Return CInt(Me(Me.m_dtCaterCareProcessedFile.SupplierColumn))
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtCaterCareProcessedFile.SupplierColumn) = value
            End Set
        End Property

        Public Property Identifier() As String
            Get
                ' CStr on DBNull throws in the same way, so Identifier must be set before it is
                ' read.
                Return CStr(Me(Me.m_dtCaterCareProcessedFile.IdentifierColumn))
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtCaterCareProcessedFile.IdentifierColumn) = value
            End Set
        End Property

        Public Property Disposition() As String
            Get
                Return CStr(Me(Me.m_dtCaterCareProcessedFile.DispositionColumn))
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtCaterCareProcessedFile.DispositionColumn) = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Carries the typed row and the DataRowAction taken from the base DataRowChangeEventArgs, so
    ''' handlers of the four typed events need no cast.
    ''' </summary>
    Friend Class clsRalbetoDtCaterCareProcessedFileRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsRalbetoDrCaterCareProcessedFile
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrCaterCareProcessedFile, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrCaterCareProcessedFile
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
