' Provides data helpers for the Vehicle table: it filters an in-memory typed table, builds typed
' SqlParameters for each column, and defines a strongly typed DataTable and DataRow pair that
' raise typed row events. Callers build parameters with the Param functions and pass them to
' LookupDataTableFromTable. That function turns each parameter into a DataTable.Select equality,
' using the parameter name without its '@' as the column name, and imports the matching rows into
' a new table. Rows are created through NewRowFromBuilder, and each row caches its owning table to
' reach the column objects. InitClass builds the columns for a new table, and InitVars rebinds the
' column fields after Clone or deserialization.
Option Strict Off

Imports System.Diagnostics
Imports System.Text

Imports System.Data
Imports System.Data.SqlTypes
Imports System.Globalization
Imports System.Data.SqlClient
Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsRalbetoDbVehicle  'Database is "RALBETO", Table is "Vehicle"

    '//---------------------------------------------------------------------
    '//Summary: Filters the rows of the supplied table by the given lookup column parameters.
    '//Params: aspParams - Select parameters list
    '//Return: clsRalbetoDtVehicle - Returns data table Vehicle within clsRalbetoDtVehicle
    '//---------------------------------------------------------------------
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtVehicle, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtVehicle

        ' The assert runs only in debug builds; in a release build a Nothing table fails at
        ' dtTable.Select, and the Catch below wraps that failure in an ApplicationException.
        Debug.Assert(Not dtTable Is Nothing)

        '//--------------------------------------------------------------------------------
        '//Build filter expression for table "Vehicle" using supplied lookup column parameters
        '//--------------------------------------------------------------------------------
        Dim saryEqualities As New System.Collections.Generic.List(Of String)

        ' Every failure in this block, including the ApplicationExceptions thrown for bad
        ' parameters, is wrapped again at the bottom with this function's name, so callers see a
        ' single exception type; only a thread abort passes through unchanged.
        Try
            ' The result is a new, empty table with the Vehicle schema, so the matches are copies
            ' and dtTable itself is never changed.
            LookupDataTableFromTable = New clsRalbetoDtVehicle

            ' Each parameter adds one "column = value" term, and the terms are joined with AND, so
            ' a row must match all of them.
            For Each spCurrent As SqlParameter In aspParams
                Debug.Assert(spCurrent.ParameterName.StartsWith("@"))
                Debug.Assert(spCurrent.Value IsNot Nothing)
                ' This repeats the assert for release builds; without a leading '@', Substring(1)
                ' would cut off the first real letter of the column name.
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' The order of the type tests matters: strings and Booleans are handled before
                ' IsNumeric, so a string such as "123" stays a quoted text comparison rather than
                ' becoming a number.
                If TypeOf (spCurrent.Value) Is String Then
                    ' Doubling each single quote keeps the literal valid in the Select expression,
                    ' e.g. the value O'B becomes CarPlate = 'O''B'.
                    saryEqualities.Add(spCurrent.ParameterName.Substring(1) & " = '" & CStr(spCurrent.Value).Replace("'", "''") & "'")
                ElseIf TypeOf (spCurrent.Value) Is Boolean Then
                    ' Concatenating CBool gives the text True or False, so the term reads, for
                    ' example, VehicleInactive = 'True'.
                    saryEqualities.Add(spCurrent.ParameterName.Substring(1) & " = '" & CBool(spCurrent.Value) & "'")
                ElseIf TypeOf (spCurrent.Value) Is Date Then
                    ' The #...# literal uses month/day order and seven fractional digits under the
                    ' invariant culture, so the expression parses the same way on any machine
                    ' culture and keeps full tick precision.
                    saryEqualities.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spCurrent.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spCurrent.Value))
                ElseIf IsNumeric(spCurrent.Value) Then
                    ' The invariant number format keeps '.' as the decimal separator whatever the
                    ' current culture is, e.g. VehicleID = 42.
                    saryEqualities.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spCurrent.ParameterName.Substring(1) & " = {0}", spCurrent.Value))
                ElseIf TypeOf (spCurrent.Value) Is Guid Then
                    ' A Guid is compared as its quoted string form.
                    saryEqualities.Add(spCurrent.ParameterName.Substring(1) & " = '" & spCurrent.Value.ToString() & "'")
                Else
                    'Can't select by that type
                    Throw New ApplicationException("Cannot select by data type '" & spCurrent.Value.GetType.ToString() & "' on field [" & spCurrent.ParameterName.Substring(1) & "]")
                End If

            Next spCurrent

            ' With no parameters the filter is an empty string, and Select then returns every row,
            ' so the whole table is copied. The cast to clsRalbetoDrVehicle() holds because GetRowType
            ' makes Select build arrays of that row type.
            Dim adrVehicleSel() As clsRalbetoDrVehicle = DirectCast(dtTable.Select(String.Join(" AND ", saryEqualities.ToArray())), clsRalbetoDrVehicle())
            If adrVehicleSel IsNot Nothing Then
                ' ImportRow copies each selected row, with its values and row state, into the new
                ' table.
                For Each drVehicleSel As clsRalbetoDrVehicle In adrVehicleSel
                    'Import selected row into LookupDataTableFromTable
                    LookupDataTableFromTable.ImportRow(drVehicleSel)
                Next drVehicleSel
            End If

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' The bare Throw rethrows the abort as it is, so it is not wrapped like the other
            ' errors.
            Throw   'Do not do ExceptionPolicy processing
        Catch exAny As Exception
            ' The original exception is kept as the inner exception, and its message is appended
            ' after the function name.
            Throw New ApplicationException("clsRalbetoDbVehicle.LookupDataTableFromTable: Error filtering data in table ""Vehicle"": " & exAny.Message, exAny)
        End Try

    End Function 'LookupDataTableFromTable

    ''' <summary>
    ''' Each Param builder uses the column name with a leading '@' as the parameter name;
    ''' LookupDataTableFromTable depends on this, because it strips the '@' to get the column to
    ''' filter on.
    ''' </summary>
    Friend Shared Function ParamVehicleID(ByVal intVehicleID As Int32) As SqlParameter
        Dim sqlPara As New SqlParameter()
        sqlPara.ParameterName = "@VehicleID"
        sqlPara.SqlDbType = SqlDbType.Int
        sqlPara.Value = intVehicleID
        Return sqlPara
    End Function

    ''' <summary>
    ''' A Nothing plate is stored as it is; LookupDataTableFromTable asserts against Nothing values
    ''' and has no filter branch for them.
    ''' </summary>
    Friend Shared Function ParamCarPlate(ByVal strCarPlate As String) As SqlParameter
        Dim sqlPara As New SqlParameter()
        sqlPara.ParameterName = "@CarPlate"
        sqlPara.SqlDbType = SqlDbType.VarChar
        sqlPara.Value = strCarPlate
        Return sqlPara
    End Function

    ''' <summary>
    ''' Uses the same parameter name as ParamCarPlate, so only the value differs; given to
    ''' LookupDataTableFromTable, the pattern is compared with '=' and matches only text equal to
    ''' the pattern itself.
    ''' </summary>
    Friend Shared Function LikeParamCarPlate(ByVal strCarPlate As String) As SqlParameter
        Dim sqlPara As New SqlParameter()
        sqlPara.ParameterName = "@CarPlate"
        sqlPara.SqlDbType = SqlDbType.VarChar
        ' Wraps the text in '%' for a contains match and turns a literal '%', '_' or '[' into
        ' '[%]', '[_]' or '[[]', e.g. "AB%1" becomes "%AB[%]1%". A Nothing argument throws on
        ' Replace.
        sqlPara.Value = "%" & EscapeLikeWildcards(strCarPlate) & "%"
        Return sqlPara
    End Function

    Friend Shared Function ParamVehicleModel(ByVal strVehicleModel As String) As SqlParameter
        Dim sqlPara As New SqlParameter()
        sqlPara.ParameterName = "@VehicleModel"
        sqlPara.SqlDbType = SqlDbType.VarChar
        sqlPara.Value = strVehicleModel
        Return sqlPara
    End Function

    ''' <summary>
    ''' Same contains pattern as LikeParamCarPlate, applied to the model text.
    ''' </summary>
    Friend Shared Function LikeParamVehicleModel(ByVal strVehicleModel As String) As SqlParameter
        Dim sqlPara As New SqlParameter()
        sqlPara.ParameterName = "@VehicleModel"
        sqlPara.SqlDbType = SqlDbType.VarChar
        sqlPara.Value = "%" & EscapeLikeWildcards(strVehicleModel) & "%"
        Return sqlPara
    End Function

    Friend Shared Function ParamVehicleNote(ByVal strVehicleNote As String) As SqlParameter
        Dim sqlPara As New SqlParameter()
        sqlPara.ParameterName = "@VehicleNote"
        sqlPara.SqlDbType = SqlDbType.VarChar
        sqlPara.Value = strVehicleNote
        Return sqlPara
    End Function

    ''' <summary>
    ''' Same contains pattern, applied to the note text.
    ''' </summary>
    Friend Shared Function LikeParamVehicleNote(ByVal strVehicleNote As String) As SqlParameter
        Dim sqlPara As New SqlParameter()
        sqlPara.ParameterName = "@VehicleNote"
        sqlPara.SqlDbType = SqlDbType.VarChar
        sqlPara.Value = "%" & EscapeLikeWildcards(strVehicleNote) & "%"
        Return sqlPara
    End Function

    ''' <summary>
    ''' A Boolean value maps to SQL Bit; in LookupDataTableFromTable it becomes the 'True' or
    ''' 'False' term.
    ''' </summary>
    Friend Shared Function ParamVehicleInactive(ByVal blnVehicleInactive As Boolean) As SqlParameter
        Dim sqlPara As New SqlParameter()
        sqlPara.ParameterName = "@VehicleInactive"
        sqlPara.SqlDbType = SqlDbType.Bit
        sqlPara.Value = blnVehicleInactive
        Return sqlPara
    End Function

    ''' <summary>
    ''' VehicleCapacity is the only nullable column, so this builder alone accepts a Nullable.
    ''' </summary>
    Friend Shared Function ParamVehicleCapacity(ByVal intVehicleCapacity As Int32?) As SqlParameter
        Dim sqlPara As New SqlParameter()
        sqlPara.ParameterName = "@VehicleCapacity"
        sqlPara.SqlDbType = SqlDbType.Int
        ' With no value the parameter carries DBNull; LookupDataTableFromTable matches none of its
        ' type branches for DBNull and throws, so a null capacity cannot be used as a lookup key
        ' there.
        If Not intVehicleCapacity.HasValue Then
            sqlPara.Value = DBNull.Value
        Else
            ' A Nullable that has a value boxes as a plain Int32, which the numeric branch of the
            ' lookup accepts.
            sqlPara.Value = intVehicleCapacity
        End If
        Return sqlPara
    End Function

    Friend Shared Function ParamModified(ByVal blnModified As Boolean) As SqlParameter
        Dim sqlPara As New SqlParameter()
        sqlPara.ParameterName = "@Modified"
        sqlPara.SqlDbType = SqlDbType.Bit
        sqlPara.Value = blnModified
        Return sqlPara
    End Function


    ''' <summary>
    ''' Typed table whose rows are always clsRalbetoDrVehicle, because NewRowFromBuilder creates
    ''' that type; the private column fields give the rows fast access to their columns.
    ''' </summary>
    Friend Class clsRalbetoDtVehicle
        Inherits TypedTableBase(Of clsRalbetoDrVehicle)

        ''' <summary>
        ''' These fields stay Nothing until InitClass creates the columns or InitVars looks them up
        ''' by name.
        ''' </summary>
        Private m_dcVehicleID As DataColumn
        Private m_dcCarPlate As DataColumn
        Private m_dcVehicleModel As DataColumn
        Private m_dcVehicleNote As DataColumn
        Private m_dcVehicleInactive As DataColumn
        Private m_dcVehicleCapacity As DataColumn
        Private m_dcModified As DataColumn

        ''' <summary>
        ''' BeginInit and EndInit put the column creation in InitClass inside one initialization
        ''' block.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "Vehicle"    '//Corresponding table name in RALBETO database
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies the table-level settings of a DataTable that belongs to a DataSet, and only where
        ''' they differ from the DataSet's own; table.DataSet must not be Nothing. No columns are
        ''' created and InitVars is not called, so the column fields stay Nothing.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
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

        ''' <summary>
        ''' The base constructor restores the columns from the serialized data, and InitVars then
        ''' points the fields at them.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property VehicleIDColumn() As DataColumn
            Get
                Return Me.m_dcVehicleID
            End Get
        End Property

        Public ReadOnly Property CarPlateColumn() As DataColumn
            Get
                Return Me.m_dcCarPlate
            End Get
        End Property

        Public ReadOnly Property VehicleModelColumn() As DataColumn
            Get
                Return Me.m_dcVehicleModel
            End Get
        End Property

        Public ReadOnly Property VehicleNoteColumn() As DataColumn
            Get
                Return Me.m_dcVehicleNote
            End Get
        End Property

        Public ReadOnly Property VehicleInactiveColumn() As DataColumn
            Get
                Return Me.m_dcVehicleInactive
            End Get
        End Property

        Public ReadOnly Property VehicleCapacityColumn() As DataColumn
            Get
                Return Me.m_dcVehicleCapacity
            End Get
        End Property

        Public ReadOnly Property ModifiedColumn() As DataColumn
            Get
                Return Me.m_dcModified
            End Get
        End Property


        ''' <summary>
        ''' Returns the number of rows, including rows marked Deleted that are still in the
        ''' collection.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The cast holds for rows made by this table; an index out of range throws from Rows.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrVehicle
            Get
                Return DirectCast(Me.Rows(index), clsRalbetoDrVehicle)
            End Get
        End Property


        '//Event reporting infrastructure
#Region "Vehicle Events"

        ''' <summary>
        ''' These typed events are raised only by the OnRow overrides below, after the base
        ''' DataTable events.
        ''' </summary>
        Public Delegate Sub VehicleRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtVehicleRowChangeEventArgs)

        Public Event VehicleRowChanging As VehicleRowChangeEventHandler

        Public Event VehicleRowChanged As VehicleRowChangeEventHandler

        Public Event VehicleRowDeleting As VehicleRowChangeEventHandler

        Public Event VehicleRowDeleted As VehicleRowChangeEventHandler

#End Region 'Vehicle Events


        '//Consolidated, more controllable add row
#Region "AddVehicleRow"

        Public Overloads Sub AddVehicleRow(ByVal row As clsRalbetoDrVehicle)
            Me.Rows.Add(row)
        End Sub


        ''' <summary>
        ''' ItemArray assigns by position, so the order of this array must match the column order
        ''' set in InitClass. VehicleCapacity is a plain Integer here, so a null capacity needs
        ''' NewVehicleRow and SetVehicleCapacityNull instead.
        ''' </summary>
        Public Overloads Function AddVehicleRow(ByVal VehicleID As Integer, ByVal CarPlate As String, ByVal VehicleModel As String, ByVal VehicleNote As String, ByVal VehicleInactive As Boolean, _
                ByVal VehicleCapacity As Integer, ByVal Modified As Boolean) As clsRalbetoDrVehicle
            Dim rowVehicle As clsRalbetoDrVehicle = DirectCast(Me.NewRow, clsRalbetoDrVehicle)
            Dim columnValuesArray() As Object = New Object() {VehicleID, CarPlate, VehicleModel, VehicleNote, VehicleInactive, VehicleCapacity, Modified}
            rowVehicle.ItemArray = columnValuesArray
            Me.Rows.Add(rowVehicle)
            Return rowVehicle
        End Function
#End Region 'AddVehicleRow


        '//Schema constructors
#Region "Schema"

        ''' <summary>
        ''' After the base Clone, InitVars points the column fields at the clone's own columns
        ''' rather than leaving them empty.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsRalbetoDtVehicle = DirectCast(MyBase.Clone, clsRalbetoDtVehicle)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' The base class calls this when it needs a new instance, so copies keep this typed class.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsRalbetoDtVehicle()
        End Function

        ''' <summary>
        ''' Columns are found by name, so a table that lacks one of these columns leaves that field
        ''' Nothing, and the matching row accessor then fails.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcVehicleID = Me.Columns(FieldNameVehicleID)
            Me.m_dcCarPlate = Me.Columns(FieldNameCarPlate)
            Me.m_dcVehicleModel = Me.Columns(FieldNameVehicleModel)
            Me.m_dcVehicleNote = Me.Columns(FieldNameVehicleNote)
            Me.m_dcVehicleInactive = Me.Columns(FieldNameVehicleInactive)
            Me.m_dcVehicleCapacity = Me.Columns(FieldNameVehicleCapacity)
            Me.m_dcModified = Me.Columns(FieldNameModified)
        End Sub

        ''' <summary>
        ''' The order of the columns here defines the ItemArray positions; of these columns, only
        ''' VehicleCapacity allows DBNull.
        ''' </summary>
        Private Sub InitClass()

            Me.m_dcVehicleID = New DataColumn(FieldNameVehicleID, GetType(System.Int32), Nothing, MappingType.Element)
            Me.m_dcVehicleID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcVehicleID)

            Me.m_dcCarPlate = New DataColumn(FieldNameCarPlate, GetType(System.String), Nothing, MappingType.Element)
            Me.m_dcCarPlate.AllowDBNull = False
            Me.Columns.Add(Me.m_dcCarPlate)

            Me.m_dcVehicleModel = New DataColumn(FieldNameVehicleModel, GetType(System.String), Nothing, MappingType.Element)
            Me.m_dcVehicleModel.AllowDBNull = False
            Me.Columns.Add(Me.m_dcVehicleModel)

            Me.m_dcVehicleNote = New DataColumn(FieldNameVehicleNote, GetType(System.String), Nothing, MappingType.Element)
            Me.m_dcVehicleNote.AllowDBNull = False
            Me.Columns.Add(Me.m_dcVehicleNote)

            Me.m_dcVehicleInactive = New DataColumn(FieldNameVehicleInactive, GetType(System.Boolean), Nothing, MappingType.Element)
            Me.m_dcVehicleInactive.AllowDBNull = False
            Me.Columns.Add(Me.m_dcVehicleInactive)

            Me.m_dcVehicleCapacity = New DataColumn(FieldNameVehicleCapacity, GetType(System.Int32), Nothing, MappingType.Element)
            Me.m_dcVehicleCapacity.AllowDBNull = True
            Me.Columns.Add(Me.m_dcVehicleCapacity)

            Me.m_dcModified = New DataColumn(FieldNameModified, GetType(System.Boolean), Nothing, MappingType.Element)
            Me.m_dcModified.AllowDBNull = False
            Me.Columns.Add(Me.m_dcModified)

        End Sub
#End Region 'Schema


        '//Consolidated creation, removal methods
        Public Function NewVehicleRow() As clsRalbetoDrVehicle
            ' NewRow goes through NewRowFromBuilder, so the cast holds; the row stays detached
            ' until it is added to Rows.
            Return DirectCast(Me.NewRow, clsRalbetoDrVehicle)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsRalbetoDrVehicle(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsRalbetoDrVehicle)
        End Function

        ''' <summary>
        ''' The base event is raised first; VehicleRowChangedEvent is the backing delegate of the
        ''' event, and it is Nothing when no handler is attached, which skips building the
        ''' arguments.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.VehicleRowChangedEvent) Is Nothing) Then
                RaiseEvent VehicleRowChanged(Me, New clsRalbetoDtVehicleRowChangeEventArgs(DirectCast(e.Row, clsRalbetoDrVehicle), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Same pattern, raised before a row change is committed.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.VehicleRowChangingEvent) Is Nothing) Then
                RaiseEvent VehicleRowChanging(Me, New clsRalbetoDtVehicleRowChangeEventArgs(DirectCast(e.Row, clsRalbetoDrVehicle), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Same pattern, raised after a row is deleted.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.VehicleRowDeletedEvent) Is Nothing) Then
                RaiseEvent VehicleRowDeleted(Me, New clsRalbetoDtVehicleRowChangeEventArgs(DirectCast(e.Row, clsRalbetoDrVehicle), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Same pattern, raised before a row is deleted.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.VehicleRowDeletingEvent) Is Nothing) Then
                RaiseEvent VehicleRowDeleting(Me, New clsRalbetoDtVehicleRowChangeEventArgs(DirectCast(e.Row, clsRalbetoDrVehicle), e.Action))
            End If
        End Sub

        Public Sub RemoveVehicleRow(ByVal row As clsRalbetoDrVehicle)
            Me.Rows.Remove(row)
        End Sub

    End Class                               'clsRalbetoDtVehicle

    '//----------------------------------------------------------------------
    '//  summary: Individual datarow for clsRalbetoDtVehicle
    '//----------------------------------------------------------------------
    Friend Class clsRalbetoDrVehicle
        Inherits DataRow

        Private m_dtVehicle As clsRalbetoDtVehicle

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' Caches the owning typed table; the row must be built through clsRalbetoDtVehicle, or
            ' this cast fails.
            Me.m_dtVehicle = DirectCast(Me.Table, clsRalbetoDtVehicle)
        End Sub

#Region "VehicleID column"
        ''' <summary>
        ''' Each accessor reads or writes through the column object cached on the owning table, so
        ''' it works only on a table whose column fields are set.
        ''' </summary>
        Public Property VehicleID() As Integer
            Get
                Return CInt(Me(Me.m_dtVehicle.VehicleIDColumn))
            End Get
            Set(ByVal Value As Integer)
                Me(Me.m_dtVehicle.VehicleIDColumn) = Value
            End Set
        End Property
#End Region 'VehicleID column

#Region "CarPlate column"
        Public Property CarPlate() As String
            Get
                Return CStr(Me(Me.m_dtVehicle.CarPlateColumn))
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtVehicle.CarPlateColumn) = Value
            End Set
        End Property
#End Region 'CarPlate column

#Region "VehicleModel column"
        Public Property VehicleModel() As String
            Get
                Return CStr(Me(Me.m_dtVehicle.VehicleModelColumn))
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtVehicle.VehicleModelColumn) = Value
            End Set
        End Property
#End Region 'VehicleModel column

#Region "VehicleNote column"
        Public Property VehicleNote() As String
            Get
                Return CStr(Me(Me.m_dtVehicle.VehicleNoteColumn))
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtVehicle.VehicleNoteColumn) = Value
            End Set
        End Property
#End Region 'VehicleNote column

#Region "VehicleInactive column"
        Public Property VehicleInactive() As Boolean
            Get
                Return CBool(Me(Me.m_dtVehicle.VehicleInactiveColumn))
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtVehicle.VehicleInactiveColumn) = Value
            End Set
        End Property
#End Region 'VehicleInactive column

#Region "VehicleCapacity column"
        ''' <summary>
        ''' CInt on DBNull throws InvalidCastException, which is turned into a
        ''' StrongTypingException; call IsVehicleCapacityNull first to avoid it.
        ''' </summary>
        Public Property VehicleCapacity() As Integer
            Get
                Try
                    Return CInt(Me(Me.m_dtVehicle.VehicleCapacityColumn))
                Catch e As System.InvalidCastException
                    Throw New StrongTypingException("The value for column 'VehicleCapacity' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.m_dtVehicle.VehicleCapacityColumn) = Value
            End Set
        End Property

        Public Function IsVehicleCapacityNull() As Boolean
            Return Me.IsNull(Me.m_dtVehicle.VehicleCapacityColumn)
        End Function

        ''' <summary>
        ''' Convert.DBNull is DBNull.Value, so afterwards IsVehicleCapacityNull returns True.
        ''' </summary>
        Public Sub SetVehicleCapacityNull()
            Me(Me.m_dtVehicle.VehicleCapacityColumn) = System.Convert.DBNull
        End Sub
#End Region 'VehicleCapacity column

#Region "Modified column"
        Public Property Modified() As Boolean
            Get
                Return CBool(Me(Me.m_dtVehicle.ModifiedColumn))
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtVehicle.ModifiedColumn) = Value
            End Set
        End Property
#End Region 'Modified column

    End Class                               'clsRalbetoDrVehicle

    ''' <summary>
    ''' Passes the typed row and the DataRowAction to handlers of the Vehicle row events; both
    ''' values are fixed at construction.
    ''' </summary>
    Friend Class clsRalbetoDtVehicleRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsRalbetoDrVehicle
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrVehicle, ByVal action As DataRowAction)
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrVehicle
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

End Class                                 'Class clsRalbetoDbVehicle
