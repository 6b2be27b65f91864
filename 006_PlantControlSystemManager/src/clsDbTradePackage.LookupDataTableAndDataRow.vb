' Deletes rows of the TradePackage table through a caller's connection and transaction, filters an
' already loaded typed table in memory, and builds typed SqlParameters for its four columns.
' Callers make parameters with the Param functions and pass them as ParamArray arguments. Each
' parameter's name, minus its leading '@', serves as the column name: Delete turns the parameters
' into a SQL WHERE clause, and the lookups turn them into DataTable.Select filter text. The nested
' clsDtTradePackage and clsDrTradePackage classes are the typed table and row that the lookups
' read and return. Each helper rethrows a thread abort unchanged and wraps any other failure in an
' ApplicationException that names the method.
Partial Friend NotInheritable Class clsDbTradePackage
#Region " Delete "

    ''' <summary>
    ''' Deletes by a single key value. The command is enlisted in the caller's transaction, so the
    ''' delete only becomes permanent when the caller commits, and the caller owns opening and
    ''' closing the connection.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
                             ByVal strfldTradePackageCode As String)
        ' The value is bound as a parameter, so quotes in the code need no escaping here.
        Try

            ' Define the DELETE statement
            Dim strSql As String = _
                "DELETE FROM [TradePackage] WHERE [fldTradePackageCode] = @fldTradePackageCode"

            ' Create a command
            Using cmDelete As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' Thirty seconds is the limit for ExecuteNonQuery; a timeout surfaces as a
                ' SqlException and is wrapped below.
                cmDelete.CommandTimeout = 30

                ' Add parameters
                cmDelete.Parameters.AddWithValue("@fldTradePackageCode", strfldTradePackageCode)

                ' Execute
                cmDelete.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as is so a thread abort is not disguised as a data
            ' error by the general handler below.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, so the SQL error details stay
            ' available to callers.
            Throw New ApplicationException("clsDbTradePackage.Delete: Error deleting data from table ""TradePackage"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try

            ' Define the DELETE statement
            Dim alstrWhere As New List(Of String)
            ' Starts without a WHERE clause; one is appended only when at least one parameter is
            ' supplied.
            Dim strSql As String = _
                "DELETE FROM [TradePackage]"

            ' Build the WHERE clause
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Check for valid parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The '@' check comes first because the column name is derived by stripping
                    ' that character, and SqlClient needs it to match the placeholder.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Add the clause
                alstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters, no WHERE clause is appended, so the statement removes every row
            ' in the table.
            If alstrWhere.Count > 0 Then
                ' Join uses " AND ", so a row is deleted only when all supplied columns match at
                ' once.
                strSql &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
            End If

            ' Create a command
            Using cmDelete As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' The same parameter objects named in the WHERE text are added below, which keeps
                ' each placeholder bound to its value.
                cmDelete.CommandTimeout = 30

                ' Add parameters
                cmDelete.Parameters.AddRange(aspParams)

                ' Execute
                cmDelete.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTradePackage.Delete: Error deleting data from table ""TradePackage"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region " Select Object "

    ''' <summary>
    ''' Filters a loaded table in memory rather than querying the server, and returns the first
    ''' matching row or Nothing. It reuses the parameter objects only as name/value pairs; their
    ''' SqlDbType is ignored.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtTradePackage, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrTradePackage

        ' Define the filter expression
        Dim alstrWhere As New List(Of String)
        ' The filter is DataTable.Select expression syntax, not T-SQL, so each value is written as
        ' a literal in the form that syntax expects.
        Try
            ' Branch order matters. String is tested before IsNumeric, so the text "12" is quoted
            ' as '12' rather than compared as a number. Strings double embedded quotes ("O'Neil"
            ' becomes 'O''Neil'). Booleans become True or False. Dates become #MM/dd/yyyy
            ' HH:mm:ss.fffffff# in invariant culture. Numbers use the invariant '.' decimal point,
            ' so ParamfldTradePackageButtonSet(3) gives "fldTradePackageButtonSet = 3". A DBNull
            ' value, such as from a null Param call, matches no branch and throws.
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Check for valid parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Substring(1) below drops exactly one leading character, so the name must
                    ' start with '@' for the column name to come out right.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Add the clause
                If TypeOf spParam.Value Is String Then

                    ' Value type = String
                    alstrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")

                ElseIf TypeOf spParam.Value Is Boolean Then

                    ' Value type = Boolean
                    alstrWhere.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))

                ElseIf TypeOf spParam.Value Is Date Then

                    ' Value type = Date
                    ' Format the date for SQL
                    alstrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))

                ElseIf IsNumeric(spParam.Value) Then

                    ' Value type = Numeric
                    ' Format the number for SQL
                    alstrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))

                ElseIf TypeOf spParam.Value Is Guid Then

                    ' Value type = Guid
                    alstrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")

                Else

                    ' Value type = unknown
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")

                End If

            Next

            ' Do the select and enumerate the rows
            Dim adrSelected() As clsDrTradePackage = _
                CType(dtTable.Select(String.Join(" AND ", alstrWhere.ToArray)), clsDrTradePackage())

            ' Check for no records
            If adrSelected Is Nothing OrElse adrSelected.Length = 0 Then
                ' No match is reported as Nothing rather than as an exception, so callers must
                ' test the result.
                Return Nothing
            End If

            ' Return the first item
            Return adrSelected(0)

        Catch exThreadAbort As Threading.ThreadAbortException
            ' Rethrown unwrapped, as in Delete, so an abort propagates as such.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTradePackage.LookupDataRowFromTable: Error filtering data in table ""TradePackage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same filter building as LookupDataRowFromTable, but every match is copied into a new typed
    ''' table instead of only the first being returned.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtTradePackage, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtTradePackage

        ' Define the filter expression
        Dim alstrWhere As New List(Of String)
        Try

            ' A fresh table built by the parameterless constructor, so it has the same four
            ' columns as the source and ImportRow can copy values into it.
            Dim dtResult As New clsDtTradePackage
            ' With no parameters the joined filter is empty, and DataTable.Select with an empty
            ' filter returns all rows, so the whole table is copied.
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Check for valid parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Add the clause
                If TypeOf spParam.Value Is String Then

                    ' Value type = String
                    alstrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")

                ElseIf TypeOf spParam.Value Is Boolean Then

                    ' Value type = Boolean
                    alstrWhere.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))

                ElseIf TypeOf spParam.Value Is Date Then

                    ' Value type = Date
                    ' Format the date for SQL
                    alstrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))

                ElseIf IsNumeric(spParam.Value) Then

                    ' Value type = Numeric
                    ' Format the number for SQL
                    alstrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))

                ElseIf TypeOf spParam.Value Is Guid Then

                    ' Value type = Guid
                    alstrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")

                Else

                    ' Value type = unknown
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")

                End If

            Next

            ' Do the select
            Dim adrSelected() As clsDrTradePackage = _
                CType(dtTable.Select(String.Join(" AND ", alstrWhere.ToArray)), clsDrTradePackage())

            ' Copy the rows to a new DataTable
            If Not adrSelected Is Nothing Then
                ' Select hands back rows owned by dtTable, so each one is imported rather than
                ' added directly, because a DataRow can belong to only one table.
                For Each drSelected As clsDrTradePackage In adrSelected
                    ' ImportRow copies the row's values and state, so edits to the result do not
                    ' change dtTable.
                    dtResult.ImportRow(drSelected)
                Next
            End If

            ' Return the result
            Return dtResult

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTradePackage.LookupDataTableFromTable: Error filtering data in table ""TradePackage"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region " Parameters "

    ''' <summary>
    ''' The value is passed through unchanged. Nothing is not converted to DBNull here, unlike the
    ''' description parameter.
    ''' </summary>
    Friend Shared Function ParamfldTradePackageCode(ByVal strfldTradePackageCode As String) As SqlClient.SqlParameter

        ' Define the field
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldTradePackageCode", .SqlDbType = SqlDbType.VarChar, .Value = strfldTradePackageCode}

    End Function

    ''' <summary>
    ''' Wraps the value for a contains match and escapes '%', '_' and '[' as [%], [_] and [[] so
    ''' they match literally: "50%" becomes "%50[%]%". The argument must not be Nothing, because
    ''' Replace is called on it.
    ''' </summary>
    Friend Shared Function LikeParamfldTradePackageCode(ByVal strfldTradePackageCode As String) As SqlClient.SqlParameter

        ' Define the field
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldTradePackageCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldTradePackageCode) & "%"}

    End Function

    ''' <summary>
    ''' Maps Nothing to DBNull.Value so a missing description is sent to SQL Server as NULL.
    ''' </summary>
    Friend Shared Function ParamfldTradePackageDescription(ByVal strfldTradePackageDescription As String) As SqlClient.SqlParameter

        ' Define the field
        Dim spParam As New SqlClient.SqlParameter
        spParam.ParameterName = "@fldTradePackageDescription"
        spParam.SqlDbType = SqlDbType.VarChar
        ' Without this branch a Nothing value would reach SqlClient as an unset parameter value
        ' rather than as NULL.
        If strfldTradePackageDescription Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strfldTradePackageDescription
        End If

        Return spParam

    End Function

    ''' <summary>
    ''' The result is wrapped in '%' on both sides, so it matches text containing the value when it
    ''' is used with a LIKE comparison.
    ''' </summary>
    Friend Shared Function LikeParamfldTradePackageDescription(ByVal strfldTradePackageDescription As String) As SqlClient.SqlParameter

        ' Define the field
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldTradePackageDescription", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldTradePackageDescription) & "%"}

    End Function

    ''' <summary>
    ''' The nullable argument lets callers ask for NULL: an empty Short? becomes DBNull.Value.
    ''' </summary>
    Friend Shared Function ParamfldTradePackageButtonSet(ByVal shtfldTradePackageButtonSet As Short?) As SqlClient.SqlParameter

        ' Define the field
        Dim spParam As New SqlClient.SqlParameter
        spParam.ParameterName = "@fldTradePackageButtonSet"
        spParam.SqlDbType = SqlDbType.SmallInt
        If Not shtfldTradePackageButtonSet.HasValue Then
            spParam.Value = DBNull.Value
        Else
            ' A Short? that has a value boxes to a plain Short, so the lookups above treat it
            ' through their numeric branch.
            spParam.Value = shtfldTradePackageButtonSet
        End If

        Return spParam

    End Function

    ''' <summary>
    ''' An empty Boolean? becomes DBNull.Value. A value boxes to a plain Boolean, so the lookups
    ''' write it as True or False.
    ''' </summary>
    Friend Shared Function ParamfldTradePackageActive(ByVal blnfldTradePackageActive As Boolean?) As SqlClient.SqlParameter

        ' Define the field
        Dim spParam As New SqlClient.SqlParameter
        spParam.ParameterName = "@fldTradePackageActive"
        spParam.SqlDbType = SqlDbType.Bit
        If Not blnfldTradePackageActive.HasValue Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = blnfldTradePackageActive
        End If

        Return spParam

    End Function

#End Region

#Region " Table Definition "

    ''' <summary>
    ''' Typed DataTable for TradePackage. It caches its four DataColumn objects in fields so the row
    ''' properties can index by column object instead of by name.
    ''' </summary>
    Friend Class clsDtTradePackage
        Inherits TypedTableBase(Of clsDrTradePackage)

#Region " Columns "

        ''' <summary>
        ''' These fields are set either by InitClass, when the columns are created, or by InitVars,
        ''' when existing columns are looked up by name.
        ''' </summary>
        Private m_dcfldTradePackageCode As DataColumn
        Private m_dcfldTradePackageDescription As DataColumn
        Private m_dcfldTradePackageButtonSet As DataColumn
        Private m_dcfldTradePackageActive As DataColumn

#End Region

#Region " Constructors "

        ''' <summary>
        ''' BeginInit/EndInit bracket column creation so the table is only fully initialized once
        ''' all four columns exist.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "TradePackage"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from another table. It reads table.DataSet, so the source
        ''' table must belong to a DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            ' Settings are copied only when they differ from the DataSet's, so tables that follow
            ' the DataSet defaults keep doing so.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' Deserialization restores the columns in the base class. InitVars then points the cached
        ''' fields at them, because InitClass is not run on this path.
        ''' </summary>
        Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

#End Region

#Region " Properties "

        ''' <summary>
        ''' Returns whichever column InitClass or InitVars cached; it is Nothing until one of them
        ''' has run.
        ''' </summary>
        Public ReadOnly Property fldTradePackageCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldTradePackageCode
            End Get
        End Property
        Public ReadOnly Property fldTradePackageDescriptionColumn() As DataColumn
            Get
                Return Me.m_dcfldTradePackageDescription
            End Get
        End Property
        Public ReadOnly Property fldTradePackageButtonSetColumn() As DataColumn
            Get
                Return Me.m_dcfldTradePackageButtonSet
            End Get
        End Property
        Public ReadOnly Property fldTradePackageActiveColumn() As DataColumn
            Get
                Return Me.m_dcfldTradePackageActive
            End Get
        End Property

        ''' <summary>
        ''' Returns Rows.Count, so it counts rows marked Deleted that have not yet been accepted as
        ''' well.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        ''' <summary>
        ''' Index-based access cast to the typed row; an out-of-range index throws from the Rows
        ''' collection.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrTradePackage
            Get
                Return CType(Me.Rows(index), clsDrTradePackage)
            End Get
        End Property

#End Region

#Region " Events "

        ''' <summary>
        ''' Typed counterparts of the DataTable row events, carrying the row already cast to
        ''' clsDrTradePackage.
        ''' </summary>
        Public Delegate Sub TradePackageRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtTradePackageRowChangeEventArgs)

        Public Event TradePackageRowChanging As TradePackageRowChangeEventHandler
        Public Event TradePackageRowChanged As TradePackageRowChangeEventHandler
        Public Event TradePackageRowDeleting As TradePackageRowChangeEventHandler
        Public Event TradePackageRowDeleted As TradePackageRowChangeEventHandler

#End Region

#Region " Functions "

        ''' <summary>
        ''' Adds a row created by this table; a row from another table is rejected by the Rows
        ''' collection.
        ''' </summary>
        Public Sub AddTradePackageRow(ByVal row As clsDrTradePackage)
            Me.Rows.Add(row)
        End Sub
        ''' <summary>
        ''' Creates, fills and adds a row in one call, so the row is in the table when it is
        ''' returned.
        ''' </summary>
        Public Function AddTradePackageRow(ByVal fldTradePackageCode As String, ByVal fldTradePackageDescription As String, ByVal fldTradePackageButtonSet As Short, ByVal fldTradePackageActive As Boolean) As clsDrTradePackage
            Dim newRow As clsDrTradePackage = CType(Me.NewRow, clsDrTradePackage)
            ' ItemArray assigns values by position, so this order must match the column order set
            ' in InitClass: code, description, button set, active.
            Dim columnValuesArray() As Object = New Object() {fldTradePackageCode, fldTradePackageDescription, fldTradePackageButtonSet, fldTradePackageActive}
            newRow.ItemArray = columnValuesArray
            Me.Rows.Add(newRow)
            Return newRow
        End Function

        ''' <summary>
        ''' The base Clone copies the schema into a table made by CreateInstance; InitVars then
        ''' points the copy's cached fields at its own columns instead of the original's.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtTradePackage = CType(MyBase.Clone(), clsDtTradePackage)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Lets base DataTable operations such as Clone produce this typed class instead of a plain
        ''' DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtTradePackage()
        End Function

        ''' <summary>
        ''' Looks the columns up by their field-name constants, so those names must match the ones
        ''' used in InitClass.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcfldTradePackageCode = MyBase.Columns(clsDbTradePackage.FieldNamefldTradePackageCode)
            Me.m_dcfldTradePackageDescription = MyBase.Columns(clsDbTradePackage.FieldNamefldTradePackageDescription)
            Me.m_dcfldTradePackageButtonSet = MyBase.Columns(clsDbTradePackage.FieldNamefldTradePackageButtonSet)
            Me.m_dcfldTradePackageActive = MyBase.Columns(clsDbTradePackage.FieldNamefldTradePackageActive)
        End Sub
        ''' <summary>
        ''' Creates the four columns in the order that AddTradePackageRow relies on.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcfldTradePackageCode = New DataColumn(clsDbTradePackage.FieldNamefldTradePackageCode, GetType(String), Nothing, MappingType.Element)
            ' Only the code column rejects DBNull, which is why its row property has no null check
            ' and no IsNull helper.
            Me.m_dcfldTradePackageCode.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldTradePackageCode)
            Me.m_dcfldTradePackageDescription = New DataColumn(clsDbTradePackage.FieldNamefldTradePackageDescription, GetType(String), Nothing, MappingType.Element)
            Me.m_dcfldTradePackageDescription.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldTradePackageDescription)
            Me.m_dcfldTradePackageButtonSet = New DataColumn(clsDbTradePackage.FieldNamefldTradePackageButtonSet, GetType(Short), Nothing, MappingType.Element)
            Me.m_dcfldTradePackageButtonSet.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldTradePackageButtonSet)
            Me.m_dcfldTradePackageActive = New DataColumn(clsDbTradePackage.FieldNamefldTradePackageActive, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcfldTradePackageActive.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldTradePackageActive)
        End Sub

        ''' <summary>
        ''' NewRow goes through NewRowFromBuilder, so the cast to the typed row always succeeds; the
        ''' row is not yet in the table.
        ''' </summary>
        Public Function NewTradePackageRow() As clsDrTradePackage
            Return CType(Me.NewRow, clsDrTradePackage)
        End Function

        ''' <summary>
        ''' Called by DataTable whenever it needs a new row, which is what makes every row in this
        ''' table a clsDrTradePackage.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrTradePackage(builder)
        End Function

        ''' <summary>
        ''' Reports the typed row class to DataTable, which uses it when creating arrays of rows for
        ''' this table.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrTradePackage)
        End Function

        ''' <summary>
        ''' The base handler runs first, then the typed event is raised only when a handler is
        ''' attached. The Event field is the backing delegate Visual Basic creates for each event.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' The check avoids building event arguments when nobody is listening.
            If Not (Me.TradePackageRowChangedEvent Is Nothing) Then
                RaiseEvent TradePackageRowChanged(Me, New clsDtTradePackageRowChangeEventArgs(CType(e.Row, clsDrTradePackage), e.Action))
            End If
        End Sub
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If Not (Me.TradePackageRowChangingEvent Is Nothing) Then
                RaiseEvent TradePackageRowChanging(Me, New clsDtTradePackageRowChangeEventArgs(CType(e.Row, clsDrTradePackage), e.Action))
            End If
        End Sub
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If Not (Me.TradePackageRowDeletedEvent Is Nothing) Then
                RaiseEvent TradePackageRowDeleted(Me, New clsDtTradePackageRowChangeEventArgs(CType(e.Row, clsDrTradePackage), e.Action))
            End If
        End Sub
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If Not (Me.TradePackageRowDeletingEvent Is Nothing) Then
                RaiseEvent TradePackageRowDeleting(Me, New clsDtTradePackageRowChangeEventArgs(CType(e.Row, clsDrTradePackage), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Removes the row from the collection outright, unlike Delete, which only marks it for
        ''' deletion until AcceptChanges.
        ''' </summary>
        Public Sub RemoveTradePackageRow(ByVal row As clsDrTradePackage)
            Me.Rows.Remove(row)
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Typed row over clsDtTradePackage. Each property reads or writes the underlying DataRow value
    ''' through the column objects cached by the table.
    ''' </summary>
    Friend Class clsDrTradePackage
        Inherits DataRow

#Region " Private Member Variables "

        ''' <summary>
        ''' Cached typed reference to the owning table, so property accessors avoid casting Me.Table
        ''' on every access.
        ''' </summary>
        Private m_dtTradePackage As clsDtTradePackage

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Rows are only built through NewRowFromBuilder, so Me.Table is already a
        ''' clsDtTradePackage when the cast runs.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtTradePackage = CType(Me.Table, clsDtTradePackage)
        End Sub

#End Region

#Region " Properties "

        ''' <summary>
        ''' The column disallows DBNull, so a direct cast is expected to succeed for rows that hold
        ''' a value.
        ''' </summary>
        Public Property fldTradePackageCode() As String
            Get
                Return CType(Me(Me.m_dtTradePackage.fldTradePackageCodeColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtTradePackage.fldTradePackageCodeColumn) = value
            End Set
        End Property
        ''' <summary>
        ''' A DBNull value fails the cast to String; that InvalidCastException is rethrown as
        ''' StrongTypingException. Callers should check IsfldTradePackageDescriptionNull before
        ''' reading.
        ''' </summary>
        Public Property fldTradePackageDescription() As String
            Get
                ' Only InvalidCastException is translated; other errors, such as reading a
                ' detached row's value, pass through.
                Try
                    Return CType(Me(Me.m_dtTradePackage.fldTradePackageDescriptionColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldTradePackageDescription' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtTradePackage.fldTradePackageDescriptionColumn) = value
            End Set
        End Property
        ''' <summary>
        ''' Tests for DBNull through the cached column, the safe way to check before reading the
        ''' property.
        ''' </summary>
        Public Function IsfldTradePackageDescriptionNull() As Boolean
            Return Me.IsNull(Me.m_dtTradePackage.fldTradePackageDescriptionColumn)
        End Function
        ''' <summary>
        ''' Convert.DBNull is DBNull.Value, the only way to store NULL through this API, since the
        ''' typed setter takes a String.
        ''' </summary>
        Public Sub SetfldTradePackageDescriptionNull()
            Me(Me.m_dtTradePackage.fldTradePackageDescriptionColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same pattern as the description: reading DBNull throws StrongTypingException, so check
        ''' IsfldTradePackageButtonSetNull first and use SetfldTradePackageButtonSetNull to store
        ''' NULL.
        ''' </summary>
        Public Property fldTradePackageButtonSet() As Short
            Get
                Try
                    Return CType(Me(Me.m_dtTradePackage.fldTradePackageButtonSetColumn), Short)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldTradePackageButtonSet' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.m_dtTradePackage.fldTradePackageButtonSetColumn) = value
            End Set
        End Property
        Public Function IsfldTradePackageButtonSetNull() As Boolean
            Return Me.IsNull(Me.m_dtTradePackage.fldTradePackageButtonSetColumn)
        End Function
        Public Sub SetfldTradePackageButtonSetNull()
            Me(Me.m_dtTradePackage.fldTradePackageButtonSetColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' A Boolean cannot hold NULL, so DBNull is read as an exception and written only through
        ''' SetfldTradePackageActiveNull.
        ''' </summary>
        Public Property fldTradePackageActive() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtTradePackage.fldTradePackageActiveColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldTradePackageActive' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtTradePackage.fldTradePackageActiveColumn) = value
            End Set
        End Property
        Public Function IsfldTradePackageActiveNull() As Boolean
            Return Me.IsNull(Me.m_dtTradePackage.fldTradePackageActiveColumn)
        End Function
        Public Sub SetfldTradePackageActiveNull()
            Me(Me.m_dtTradePackage.fldTradePackageActiveColumn) = Convert.DBNull
        End Sub

#End Region

    End Class

    Partial Friend Class clsDtTradePackageRowChangeEventArgs
        Inherits EventArgs

#Region " Private Member Variables "

#End Region

    End Class

#End Region

End Class
