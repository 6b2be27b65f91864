' Holds the in-memory shape of the Grade table and the helpers that filter or delete its rows by
' named SQL parameters. clsDtGrade defines ten typed columns, hands out clsDrGrade rows and
' re-raises the base row events with typed arguments. The Param and LikeParam functions build
' SqlParameter objects whose names, less the leading '@', match the column names. Delete turns
' those names into a WHERE clause run against SQL Server, while the two Lookup functions turn the
' same names and values into a DataTable.Select expression over a table already in memory. Both
' kinds rethrow failures as ApplicationException naming the method, except ThreadAbortException.
Partial Friend NotInheritable Class clsDbGrade

#Region "Types"

    ''' <summary>
    ''' Typed DataTable for Grade rows. Its column fields are set by InitClass when this class
    ''' builds the schema itself, or by InitVars when the columns already exist, as after
    ''' deserialization or cloning.
    ''' </summary>
    Friend Class clsDtGrade

        Inherits System.Data.TypedTableBase(Of clsDrGrade)

        ''' <summary>
        ''' Column fields are cached so the accessor properties below avoid a lookup by name; they
        ''' stay Nothing until InitClass or InitVars runs.
        ''' </summary>
        Private m_dcfldGradeCode As System.Data.DataColumn
        Private m_dcfldGradeDescription As System.Data.DataColumn
        Private m_dcfldGradeActive As System.Data.DataColumn
        Private m_dcfldSexCode As System.Data.DataColumn
        Private m_dcfldDentition As System.Data.DataColumn
        Private m_dcfldMinWeight As System.Data.DataColumn
        Private m_dcfldMaxWeight As System.Data.DataColumn
        Private m_dcfldSpecieCode As System.Data.DataColumn
        Private m_dcfldGradeTare As System.Data.DataColumn
        Private m_dcfldGRADEBarcode As System.Data.DataColumn

        ''' <summary>
        ''' Builds the schema from scratch; BeginInit and EndInit bracket InitClass so the ten
        ''' column additions are treated as one initialisation.
        ''' </summary>
        Public Sub New()

            MyBase.New()

            Me.TableName = "Grade"

            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()

        End Sub

        ''' <summary>
        ''' Copies only table-level settings from an existing table, not its columns or rows, and
        ''' leaves the column fields unset. The source table must belong to a DataSet, because its
        ''' CaseSensitive, Locale and Namespace are compared with the DataSet's.
        ''' </summary>
        Friend Sub New(ByVal table As System.Data.DataTable)

            MyBase.New()

            Me.TableName = table.TableName

            ' A setting is copied only when it differs from the DataSet's, so an equal value is
            ' left for the table to take from its DataSet.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If

            ' Locales are compared by their names through ToString rather than as objects.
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
        ''' Used by binary serialization: the base constructor restores the columns, and InitVars
        ''' then finds them by name so the accessor properties work on the restored table.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

            MyBase.New(info, context)

            Me.InitVars()

        End Sub

        Public ReadOnly Property fldGradeCodeColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcfldGradeCode
            End Get
        End Property

        Public ReadOnly Property fldGradeDescriptionColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcfldGradeDescription
            End Get
        End Property

        Public ReadOnly Property fldGradeActiveColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcfldGradeActive
            End Get
        End Property

        Public ReadOnly Property fldSexCodeColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcfldSexCode
            End Get
        End Property

        Public ReadOnly Property fldDentitionColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcfldDentition
            End Get
        End Property

        Public ReadOnly Property fldMinWeightColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcfldMinWeight
            End Get
        End Property

        Public ReadOnly Property fldMaxWeightColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcfldMaxWeight
            End Get
        End Property

        Public ReadOnly Property fldSpecieCodeColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcfldSpecieCode
            End Get
        End Property

        Public ReadOnly Property fldGradeTareColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcfldGradeTare
            End Get
        End Property

        Public ReadOnly Property fldGRADEBarcodeColumn() As System.Data.DataColumn
            Get
                Return Me.m_dcfldGRADEBarcode
            End Get
        End Property

        ''' <summary>
        ''' Counts every entry in Rows, which includes rows marked Deleted until their changes are
        ''' accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Typed access by position; an index outside 0 to Count - 1 throws from the Rows
        ''' collection.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrGrade
            Get
                Return CType(Me.Rows(index), clsDrGrade)
            End Get
        End Property

        ''' <summary>
        ''' Typed counterparts of the base row events, raised by the On... overrides below after the
        ''' base events have run.
        ''' </summary>
        Public Event GradeRowChanging As GradeRowChangeEventHandler
        Public Event GradeRowChanged As GradeRowChangeEventHandler
        Public Event GradeRowDeleting As GradeRowChangeEventHandler
        Public Event GradeRowDeleted As GradeRowChangeEventHandler

        Public Overloads Sub AddGradeRow(ByVal row As clsDrGrade)

            ' The row must come from this table's NewGradeRow or NewRow; adding it fails if grade
            ' code, description or active flag is still DBNull, because those columns disallow
            ' nulls.
            Me.Rows.Add(row)

        End Sub

        ''' <summary>
        ''' Values are placed by position, so their order must match the column order created in
        ''' InitClass. The Short and Decimal arguments are not nullable, so this overload always
        ''' stores a value in those optional columns; set fields on a NewGradeRow row instead when
        ''' one should be DBNull.
        ''' </summary>
        Public Overloads Function AddGradeRow(ByVal fldGradeCode As String, ByVal fldGradeDescription As String, ByVal fldGradeActive As Boolean, ByVal fldSexCode As String, ByVal fldDentition As Short, ByVal fldMinWeight As Decimal, ByVal fldMaxWeight As Decimal, ByVal fldSpecieCode As Short, ByVal fldGradeTare As Decimal, ByVal fldGRADEBarcode As String) As clsDrGrade

            Dim rowclsDrGrade As clsDrGrade = CType(Me.NewRow(), clsDrGrade)

            Dim columnValuesArray As Object() = New Object() {fldGradeCode, fldGradeDescription, fldGradeActive, fldSexCode, fldDentition, fldMinWeight, fldMaxWeight, fldSpecieCode, fldGradeTare, fldGRADEBarcode}

            ' Assigning ItemArray converts each value to its column's type; a value that cannot be
            ' converted throws ArgumentException and the row is never added.
            rowclsDrGrade.ItemArray = columnValuesArray

            ' Adding raises GradeRowChanging and GradeRowChanged with the action Add.
            Me.Rows.Add(rowclsDrGrade)

            Return rowclsDrGrade

        End Function

        ''' <summary>
        ''' The base Clone copies the schema into a new instance made by CreateInstance; InitVars
        ''' then points the column fields at that instance's own columns so the clone's accessors do
        ''' not return this table's columns.
        ''' </summary>
        Public Overrides Function Clone() As System.Data.DataTable

            Dim clsDtGrade As clsDtGrade = CType(MyBase.Clone(), clsDtGrade)

            clsDtGrade.InitVars()

            Return clsDtGrade

        End Function

        ''' <summary>
        ''' The base class calls this wherever it needs a new empty table of this type, as in Clone;
        ''' returning clsDtGrade keeps the cast in Clone valid.
        ''' </summary>
        Protected Overrides Function CreateInstance() As System.Data.DataTable

            Return New clsDtGrade()

        End Function

        ''' <summary>
        ''' Re-binds each column field by name without creating any column. A name with no matching
        ''' column leaves its field Nothing, since DataColumnCollection's string indexer returns
        ''' Nothing rather than throwing.
        ''' </summary>
        Friend Sub InitVars()

            Me.m_dcfldGradeCode = Me.Columns(FieldNamefldGradeCode)
            Me.m_dcfldGradeDescription = Me.Columns(FieldNamefldGradeDescription)
            Me.m_dcfldGradeActive = Me.Columns(FieldNamefldGradeActive)
            Me.m_dcfldSexCode = Me.Columns(FieldNamefldSexCode)
            Me.m_dcfldDentition = Me.Columns(FieldNamefldDentition)
            Me.m_dcfldMinWeight = Me.Columns(FieldNamefldMinWeight)
            Me.m_dcfldMaxWeight = Me.Columns(FieldNamefldMaxWeight)
            Me.m_dcfldSpecieCode = Me.Columns(FieldNamefldSpecieCode)
            Me.m_dcfldGradeTare = Me.Columns(FieldNamefldGradeTare)
            Me.m_dcfldGRADEBarcode = Me.Columns(FieldNamefldGRADEBarcode)

        End Sub

        ''' <summary>
        ''' Creates the ten columns in the order AddGradeRow relies on. Only grade code, description
        ''' and active flag are required; the other seven accept DBNull. MappingType.Element makes
        ''' each column an XML element when the table is written as XML.
        ''' </summary>
        Private Sub InitClass()

            Me.m_dcfldGradeCode = New System.Data.DataColumn(FieldNamefldGradeCode, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldGradeCode.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldGradeCode)

            Me.m_dcfldGradeDescription = New System.Data.DataColumn(FieldNamefldGradeDescription, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldGradeDescription.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldGradeDescription)

            Me.m_dcfldGradeActive = New System.Data.DataColumn(FieldNamefldGradeActive, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldGradeActive.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldGradeActive)

            Me.m_dcfldSexCode = New System.Data.DataColumn(FieldNamefldSexCode, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSexCode.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldSexCode)

            Me.m_dcfldDentition = New System.Data.DataColumn(FieldNamefldDentition, GetType(System.Int16), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldDentition.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldDentition)

            ' Weights and tare are Decimal here, matching the Money parameters built by the
            ' functions below.
            Me.m_dcfldMinWeight = New System.Data.DataColumn(FieldNamefldMinWeight, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldMinWeight.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldMinWeight)

            Me.m_dcfldMaxWeight = New System.Data.DataColumn(FieldNamefldMaxWeight, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldMaxWeight.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldMaxWeight)

            Me.m_dcfldSpecieCode = New System.Data.DataColumn(FieldNamefldSpecieCode, GetType(System.Int16), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldSpecieCode.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldSpecieCode)

            Me.m_dcfldGradeTare = New System.Data.DataColumn(FieldNamefldGradeTare, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldGradeTare.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldGradeTare)

            Me.m_dcfldGRADEBarcode = New System.Data.DataColumn(FieldNamefldGRADEBarcode, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldGRADEBarcode.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldGRADEBarcode)

        End Sub

        ''' <summary>
        ''' Creates a detached row with this table's schema; it is not in Rows until passed to
        ''' AddGradeRow.
        ''' </summary>
        Public Function NewGradeRow() As clsDrGrade

            Return CType(Me.NewRow(), clsDrGrade)

        End Function

        ''' <summary>
        ''' Makes NewRow produce clsDrGrade, which is what lets NewGradeRow, AddGradeRow and Item
        ''' cast rows without failing.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow

            Return New clsDrGrade(builder)

        End Function

        ''' <summary>
        ''' The base uses this type when it builds row arrays, so Select returns a clsDrGrade array
        ''' and the Lookup functions can cast it to clsDrGrade().
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type

            Return GetType(clsDrGrade)

        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)

            ' The base handler runs first, so the untyped RowChanged event fires before the typed
            ' one.
            MyBase.OnRowChanged(e)

            ' GradeRowChangedEvent is the hidden delegate Visual Basic keeps for the event; it is
            ' Nothing when nobody has subscribed, and then no argument object is created.
            If (Not (Me.GradeRowChangedEvent) Is Nothing) Then
                RaiseEvent GradeRowChanged(Me, New clsDtGradeRowChangeEventArgs(CType(e.Row, clsDrGrade), e.Action))
            End If

        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)

            ' An exception thrown by a GradeRowChanging handler propagates out of the change that
            ' raised it.
            MyBase.OnRowChanging(e)

            If (Not (Me.GradeRowChangingEvent) Is Nothing) Then
                RaiseEvent GradeRowChanging(Me, New clsDtGradeRowChangeEventArgs(CType(e.Row, clsDrGrade), e.Action))
            End If

        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)

            ' By the time this fires the row is marked Deleted, so a handler can read only its
            ' Original version; reading current values throws.
            MyBase.OnRowDeleted(e)

            If (Not (Me.GradeRowDeletedEvent) Is Nothing) Then
                RaiseEvent GradeRowDeleted(Me, New clsDtGradeRowChangeEventArgs(CType(e.Row, clsDrGrade), e.Action))
            End If

        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)

            ' Fires while the row is still readable, before it is marked Deleted.
            MyBase.OnRowDeleting(e)

            If (Not (Me.GradeRowDeletingEvent) Is Nothing) Then
                RaiseEvent GradeRowDeleting(Me, New clsDtGradeRowChangeEventArgs(CType(e.Row, clsDrGrade), e.Action))
            End If

        End Sub

        Public Sub RemoveGradeRow(ByVal row As clsDrGrade)

            ' Rows.Remove takes the row out of the table entirely instead of marking it Deleted,
            ' so no deleted row remains for later change tracking.
            Me.Rows.Remove(row)

        End Sub

        ''' <summary>
        ''' Shared by the four typed events; the argument carries the clsDrGrade and its
        ''' DataRowAction.
        ''' </summary>
        Public Delegate Sub GradeRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtGradeRowChangeEventArgs)

    End Class

    Partial Friend Class clsDrGrade

        Inherits System.Data.DataRow

        Private m_dtGrade As clsDtGrade

    End Class

#End Region

    ''' <summary>
    ''' Deletes Grade rows in SQL Server that match every parameter by equality; each parameter's
    ''' name, without '@', must be a column name. With no parameters the command has no WHERE clause
    ''' and deletes every row. The command runs on the caller's connection and transaction, which
    ''' the caller opens and later commits or rolls back.
    ''' </summary>
    Friend Overloads Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

        Try

            Dim lstFilterConditions As New System.Collections.Generic.List(Of String)

            Dim strCommand As String

            strCommand = "DELETE FROM [Grade]"

            Dim spThisParam As System.Data.SqlClient.SqlParameter

            ' Each parameter gives one "[column] = @name" test; ParamfldGradeCode plus
            ' ParamfldSpecieCode produce "DELETE FROM [Grade] WHERE [fldGradeCode] = @fldGradeCode
            ' AND [fldSpecieCode] = @fldSpecieCode". Values stay in the parameters, never in the
            ' text.
            For Each spThisParam In aspParams

                ' This check runs before any SQL; its exception is caught below and rewrapped with
                ' the method name like any other failure.
                If Not spThisParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParam.ParameterName)
                End If

                ' Trim removes '@' from both ends of the name. Because the test is "=", a DBNull
                ' value matches no rows under ANSI null handling, and a LikeParam value is
                ' compared literally, '%' signs included.
                lstFilterConditions.Add("[" & spThisParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThisParam.ParameterName)

            Next

            If lstFilterConditions.Count > 0 Then
                strCommand = strCommand & " WHERE " & Join(lstFilterConditions.ToArray, " AND ")
            End If

            ' Using disposes only the command; the connection stays open for the caller.
            Using cmdQuery As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strCommand, scConnection, stTransaction)

                ' After 30 seconds ExecuteNonQuery throws a SqlException, which is wrapped below.
                cmdQuery.CommandTimeout = 30

                ' Adds the caller's own SqlParameter objects; SqlClient refuses a parameter
                ' already held by another command's collection, so each call needs freshly built
                ' parameters.
                cmdQuery.Parameters.AddRange(aspParams)

                ' The affected row count is discarded, so deleting zero rows is not treated as an
                ' error.
                cmdQuery.ExecuteNonQuery()

            End Using

        Catch exError As System.Threading.ThreadAbortException

            ' Rethrown unwrapped; the runtime re-raises a ThreadAbortException at the end of any
            ' catch anyway.
            Throw

        Catch exError As System.Exception

            ' Any other failure, SQL errors and timeouts included, becomes an ApplicationException
            ' naming this method, with the original kept as InnerException.
            Throw New System.ApplicationException("clsDbGrade.Delete: Error deleting data from table ""Grade"": " & exError.Message, exError)

        End Try
    End Sub

    ''' <summary>
    ''' Returns the first row of an in-memory clsDtGrade whose columns equal all parameter values,
    ''' or Nothing when none match. No database call is made; the parameters supply only column
    ''' names and values for a Select expression.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtGrade, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDrGrade

        Dim lstFilterConditions As New System.Collections.Generic.List(Of String)

        Dim spThisParam As System.Data.SqlClient.SqlParameter

        Try

            For Each spThisParam In aspParams

                If Not spThisParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParam.ParameterName)
                End If

                ' The order of checks matters: a string is always quoted, even when it looks
                ' numeric, so "12" becomes fldGradeCode = '12' rather than a number.
                If TypeOf spThisParam.Value Is String Then

                    ' Substring(1) drops only the first character. Single quotes are doubled for
                    ' the expression syntax, so O'Brien becomes fldGradeDescription = 'O''Brien'.
                    lstFilterConditions.Add(spThisParam.ParameterName.Substring(1) & " = '" & CType(spThisParam.Value, String).Replace("'", "''") & "'")

                ElseIf TypeOf spThisParam.Value Is Boolean Then

                    ' Produces True or False, literals the DataTable expression syntax accepts.
                    lstFilterConditions.Add(spThisParam.ParameterName.Substring(1) & " = " & CType(CBool(spThisParam.Value), String))

                ElseIf TypeOf spThisParam.Value Is System.DateTime Then

                    ' Written as a #...# literal in fixed month/day/year order with invariant
                    ' culture, so the filter does not depend on the machine's regional settings.
                    lstFilterConditions.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spThisParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spThisParam.Value))

                ElseIf IsNumeric(spThisParam.Value) Then

                    ' Invariant culture keeps the decimal point a dot, so 12.5 is written 12.5 on
                    ' any machine.
                    lstFilterConditions.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spThisParam.ParameterName.Substring(1) & " = {0}", spThisParam.Value))

                ElseIf TypeOf spThisParam.Value Is System.Guid Then

                    lstFilterConditions.Add(spThisParam.ParameterName.Substring(1) & " = '" & spThisParam.Value.ToString & "'")

                Else
                    ' Any other value type is rejected, including DBNull from the optional-column
                    ' Param functions; a value of Nothing fails on GetType and is reported through
                    ' the wrapping catch.
                    Throw New System.ApplicationException("Cannot select by data type '" & spThisParam.Value.GetType.ToString & "' on field [" & spThisParam.ParameterName.Substring(1) & "]")

                End If

            Next

            ' Conditions join with AND, for example fldGradeCode = 'A1' AND fldSpecieCode = 3.
            ' With no parameters the filter is empty and Select returns all current rows, so the
            ' table's first row comes back. Rows marked Deleted are never found.
            Dim drResults() As clsDrGrade = CType(dtTable.Select(System.String.Join(" AND ", lstFilterConditions.ToArray)), clsDrGrade())

            ' When several rows match, only the first in Select's order is returned.
            If drResults Is Nothing OrElse drResults.Length = 0 Then
                Return Nothing
            Else
                Return drResults(0)
            End If

        Catch exError As System.Threading.ThreadAbortException

            Throw

        Catch exError As System.Exception

            ' Also catches the error Select raises when a parameter name is not a column of the
            ' table.
            Throw New System.ApplicationException("clsDbGrade.LookupDataRowFromTable: Error filtering data in table ""Grade"": " & exError.Message, exError)

        End Try

    End Function

    ''' <summary>
    ''' Applies the same filter as LookupDataRowFromTable but copies every matching row into a new
    ''' clsDtGrade; an empty table, not Nothing, means nothing matched.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtGrade, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtGrade

        Dim lstFilterConditions As New System.Collections.Generic.List(Of String)

        Dim spThisParam As System.Data.SqlClient.SqlParameter

        Dim drSelected() As clsDrGrade

        Dim rowFiltered As clsDrGrade

        Dim dtResults As clsDtGrade

        Try

            ' Built with the same ten columns by its constructor, so ImportRow can copy values
            ' column by column.
            dtResults = New clsDtGrade

            For Each spThisParam In aspParams

                If Not spThisParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spThisParam.ParameterName)
                End If

                If TypeOf spThisParam.Value Is String Then

                    lstFilterConditions.Add(spThisParam.ParameterName.Substring(1) & " = '" & CType(spThisParam.Value, String).Replace("'", "''") & "'")

                ElseIf TypeOf spThisParam.Value Is Boolean Then

                    lstFilterConditions.Add(spThisParam.ParameterName.Substring(1) & " = " & CType(CBool(spThisParam.Value), String))

                ElseIf TypeOf spThisParam.Value Is System.DateTime Then

                    lstFilterConditions.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spThisParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spThisParam.Value))

                ElseIf IsNumeric(spThisParam.Value) Then

                    lstFilterConditions.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spThisParam.ParameterName.Substring(1) & " = {0}", spThisParam.Value))

                ElseIf TypeOf spThisParam.Value Is System.Guid Then

                    lstFilterConditions.Add(spThisParam.ParameterName.Substring(1) & " = '" & spThisParam.Value.ToString & "'")

                Else
                    Throw New System.ApplicationException("Cannot select by data type '" & spThisParam.Value.GetType.ToString & "' on field [" & spThisParam.ParameterName.Substring(1) & "]")

                End If

            Next

            drSelected = CType(dtTable.Select(System.String.Join(" AND ", lstFilterConditions.ToArray)), clsDrGrade())

            If Not drSelected Is Nothing Then

                For Each rowFiltered In drSelected
                    ' ImportRow copies values and row state into dtResults; the source rows stay
                    ' in dtTable, so edits to the result leave it unchanged.
                    dtResults.ImportRow(rowFiltered)
                Next

            End If

        Catch exError As System.Threading.ThreadAbortException

            Throw

        Catch exError As System.Exception

            Throw New System.ApplicationException("clsDbGrade.LookupDataTableFromTable: Error filtering data in table ""Grade"": " & exError.Message, exError)

        End Try

        Return dtResults

    End Function

#Region "Parameter Constructor Functions"

    ''' <summary>
    ''' Equality parameter for the required code column; Nothing is stored as is, not turned into
    ''' DBNull as the optional-column functions do.
    ''' </summary>
    Friend Shared Function ParamfldGradeCode(ByVal strfldGradeCode As String) As System.Data.SqlClient.SqlParameter

        Dim sqlParam As System.Data.SqlClient.SqlParameter

        sqlParam = New System.Data.SqlClient.SqlParameter
        sqlParam.ParameterName = "@fldGradeCode"
        sqlParam.SqlDbType = System.Data.SqlDbType.VarChar
        sqlParam.Value = strfldGradeCode

        Return sqlParam

    End Function

    ''' <summary>
    ''' Carries the same name as ParamfldGradeCode, so both cannot sit in one command; Delete and
    ''' the Lookup functions compare with "=" and would treat the wrapping '%' literally.
    ''' </summary>
    Friend Shared Function LikeParamfldGradeCode(ByVal strfldGradeCode As String) As System.Data.SqlClient.SqlParameter

        Dim sqlParam As System.Data.SqlClient.SqlParameter

        sqlParam = New System.Data.SqlClient.SqlParameter
        sqlParam.ParameterName = "@fldGradeCode"
        sqlParam.SqlDbType = System.Data.SqlDbType.VarChar
        ' A literal '%', '_' or '[' is escaped as [%], [_] or [[] and the whole value is
        ' wrapped in wildcards, so "5%" becomes "%5[%]%". Passing Nothing throws, because
        ' Replace is called on it.
        sqlParam.Value = "%" & EscapeLikeWildcards(strfldGradeCode) & "%"

        Return sqlParam

    End Function

    Friend Shared Function ParamfldGradeDescription(ByVal strfldGradeDescription As String) As System.Data.SqlClient.SqlParameter

        Dim sqlParam As System.Data.SqlClient.SqlParameter

        sqlParam = New System.Data.SqlClient.SqlParameter
        sqlParam.ParameterName = "@fldGradeDescription"
        sqlParam.SqlDbType = System.Data.SqlDbType.VarChar
        sqlParam.Value = strfldGradeDescription

        Return sqlParam

    End Function

    Friend Shared Function LikeParamfldGradeDescription(ByVal strfldGradeDescription As String) As System.Data.SqlClient.SqlParameter

        Dim sqlParam As System.Data.SqlClient.SqlParameter

        sqlParam = New System.Data.SqlClient.SqlParameter
        sqlParam.ParameterName = "@fldGradeDescription"
        sqlParam.SqlDbType = System.Data.SqlDbType.VarChar
        ' Same wrapping as LikeParamfldGradeCode: '%', '_' and '[' in the text are matched
        ' literally, and Nothing is not accepted.
        sqlParam.Value = "%" & EscapeLikeWildcards(strfldGradeDescription) & "%"

        Return sqlParam

    End Function

    ''' <summary>
    ''' Bit carries the Boolean flag.
    ''' </summary>
    Friend Shared Function ParamfldGradeActive(ByVal blnfldGradeActive As Boolean) As System.Data.SqlClient.SqlParameter

        Dim sqlParam As System.Data.SqlClient.SqlParameter

        sqlParam = New System.Data.SqlClient.SqlParameter
        sqlParam.ParameterName = "@fldGradeActive"
        sqlParam.SqlDbType = System.Data.SqlDbType.Bit
        sqlParam.Value = blnfldGradeActive

        Return sqlParam

    End Function

    ''' <summary>
    ''' Optional column: Nothing becomes DBNull.Value so SQL receives NULL, while an empty string
    ''' stays an empty string.
    ''' </summary>
    Friend Shared Function ParamfldSexCode(ByVal strfldSexCode As String) As System.Data.SqlClient.SqlParameter

        Dim sqlParam As System.Data.SqlClient.SqlParameter

        sqlParam = New System.Data.SqlClient.SqlParameter
        sqlParam.ParameterName = "@fldSexCode"
        sqlParam.SqlDbType = System.Data.SqlDbType.VarChar
        If strfldSexCode Is Nothing Then
            sqlParam.Value = System.DBNull.Value
        Else
            sqlParam.Value = strfldSexCode
        End If

        Return sqlParam

    End Function

    Friend Shared Function LikeParamfldSexCode(ByVal strfldSexCode As String) As System.Data.SqlClient.SqlParameter

        Dim sqlParam As System.Data.SqlClient.SqlParameter

        sqlParam = New System.Data.SqlClient.SqlParameter
        sqlParam.ParameterName = "@fldSexCode"
        sqlParam.SqlDbType = System.Data.SqlDbType.VarChar
        ' Unlike ParamfldSexCode there is no Nothing-to-DBNull step; the value is always the
        ' escaped text between two '%'.
        sqlParam.Value = "%" & EscapeLikeWildcards(strfldSexCode) & "%"

        Return sqlParam

    End Function

    ''' <summary>
    ''' An empty Nullable becomes DBNull.Value; otherwise the Short is sent as SmallInt.
    ''' </summary>
    Friend Shared Function ParamfldDentition(ByVal shtfldDentition As System.Nullable(Of Short)) As System.Data.SqlClient.SqlParameter

        Dim sqlParam As System.Data.SqlClient.SqlParameter

        sqlParam = New System.Data.SqlClient.SqlParameter
        sqlParam.ParameterName = "@fldDentition"
        sqlParam.SqlDbType = System.Data.SqlDbType.SmallInt
        If Not shtfldDentition.HasValue Then
            sqlParam.Value = System.DBNull.Value
        Else
            sqlParam.Value = shtfldDentition
        End If

        Return sqlParam

    End Function

    Friend Shared Function ParamfldMinWeight(ByVal decfldMinWeight As System.Nullable(Of Decimal)) As System.Data.SqlClient.SqlParameter

        Dim sqlParam As System.Data.SqlClient.SqlParameter

        sqlParam = New System.Data.SqlClient.SqlParameter
        sqlParam.ParameterName = "@fldMinWeight"
        ' SQL Server's money type keeps four decimal places, so digits beyond that do not survive.
        sqlParam.SqlDbType = System.Data.SqlDbType.Money
        If Not decfldMinWeight.HasValue Then
            sqlParam.Value = System.DBNull.Value
        Else
            sqlParam.Value = decfldMinWeight
        End If

        Return sqlParam

    End Function

    Friend Shared Function ParamfldMaxWeight(ByVal decfldMaxWeight As System.Nullable(Of Decimal)) As System.Data.SqlClient.SqlParameter

        Dim sqlParam As System.Data.SqlClient.SqlParameter

        sqlParam = New System.Data.SqlClient.SqlParameter
        sqlParam.ParameterName = "@fldMaxWeight"
        sqlParam.SqlDbType = System.Data.SqlDbType.Money
        If Not decfldMaxWeight.HasValue Then
            sqlParam.Value = System.DBNull.Value
        Else
            sqlParam.Value = decfldMaxWeight
        End If

        Return sqlParam

    End Function

    ''' <summary>
    ''' Same Nullable-to-DBNull handling as ParamfldDentition.
    ''' </summary>
    Friend Shared Function ParamfldSpecieCode(ByVal shtfldSpecieCode As System.Nullable(Of Short)) As System.Data.SqlClient.SqlParameter

        Dim sqlParam As System.Data.SqlClient.SqlParameter

        sqlParam = New System.Data.SqlClient.SqlParameter
        sqlParam.ParameterName = "@fldSpecieCode"
        sqlParam.SqlDbType = System.Data.SqlDbType.SmallInt
        If Not shtfldSpecieCode.HasValue Then
            sqlParam.Value = System.DBNull.Value
        Else
            sqlParam.Value = shtfldSpecieCode
        End If

        Return sqlParam

    End Function

    Friend Shared Function ParamfldGradeTare(ByVal decfldGradeTare As System.Nullable(Of Decimal)) As System.Data.SqlClient.SqlParameter

        Dim sqlParam As System.Data.SqlClient.SqlParameter

        sqlParam = New System.Data.SqlClient.SqlParameter
        sqlParam.ParameterName = "@fldGradeTare"
        sqlParam.SqlDbType = System.Data.SqlDbType.Money
        ' Same Nullable-to-DBNull handling as the weight parameters, also sent as Money.
        If Not decfldGradeTare.HasValue Then
            sqlParam.Value = System.DBNull.Value
        Else
            sqlParam.Value = decfldGradeTare
        End If

        Return sqlParam

    End Function

    Friend Shared Function ParamfldGRADEBarcode(ByVal strfldGRADEBarcode As String) As System.Data.SqlClient.SqlParameter

        Dim sqlParam As System.Data.SqlClient.SqlParameter

        sqlParam = New System.Data.SqlClient.SqlParameter
        sqlParam.ParameterName = "@fldGRADEBarcode"
        ' NVarChar here, unlike the VarChar of the other string parameters, so Unicode characters
        ' in the barcode are kept.
        sqlParam.SqlDbType = System.Data.SqlDbType.NVarChar
        If strfldGRADEBarcode Is Nothing Then
            sqlParam.Value = System.DBNull.Value
        Else
            sqlParam.Value = strfldGRADEBarcode
        End If

        Return sqlParam

    End Function

    Friend Shared Function LikeParamfldGRADEBarcode(ByVal strfldGRADEBarcode As String) As System.Data.SqlClient.SqlParameter

        Dim sqlParam As System.Data.SqlClient.SqlParameter

        sqlParam = New System.Data.SqlClient.SqlParameter
        sqlParam.ParameterName = "@fldGRADEBarcode"
        sqlParam.SqlDbType = System.Data.SqlDbType.NVarChar
        ' Same wrapping as the other LikeParam functions, typed NVarChar to match
        ' ParamfldGRADEBarcode.
        sqlParam.Value = "%" & EscapeLikeWildcards(strfldGRADEBarcode) & "%"

        Return sqlParam

    End Function

#End Region

End Class
