' Deletes CreditReason rows in SQL Server and filters CreditReason rows already held in memory.
' Both jobs take SqlParameter objects from the Param functions, which carry a column name and its
' value. Delete turns each parameter into an equality condition in SQL, and the Lookup functions
' turn each one into a DataTable.Select expression. In both cases the column name is the parameter
' name after its leading '@'. The nested typed table and row classes give column access by
' property. Each Delete and Lookup method wraps its failures in an ApplicationException carrying
' the method name, but lets ThreadAbortException pass through unchanged.
Partial Friend NotInheritable Class clsRalbetoDbCreditReason

#Region "Delete Methods"

    ''' <summary>
    ''' Deletes the single row whose key equals intCreditReasonID, outside any transaction, and the
    ''' connection must already be open for ExecuteNonQuery. Deleting an ID that does not exist
    ''' affects zero rows and raises nothing.
    ''' </summary>
    Friend Shared Sub Delete(scConnection As SqlClient.SqlConnection, _
                             intCreditReasonID As Int32)
        Try

            Const strCmd As String = "DELETE FROM [CreditReason] " & _
                                     "WHERE [CreditReasonID] = @CreditReasonID"

            Using scCommand As New SqlClient.SqlCommand(strCmd, scConnection)

                ' Fifteen seconds, after which SqlClient raises a timeout that the handler below
                ' wraps.
                scCommand.CommandTimeout = 15

                ' The ID is sent as a parameter rather than concatenated into the SQL text, and
                ' AddWithValue infers the SQL type from the Int32.
                scCommand.Parameters.AddWithValue("@CreditReasonID", intCreditReasonID)
                scCommand.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' A Response.Redirect causes this exception because the Response.End method is called
            ' The best practice is to let this exception go instead of trapping it. If it is trapped (not rethrown), then also call the Response.End method
            Throw
        Catch ex As Exception
            ' Keeps the original exception as InnerException so the SqlException details stay
            ' reachable, and prefixes the method and table name to the message.
            Throw New ApplicationException("clsRalbetoDbCreditReason.Delete: " & _
              "Error deleting data from table ""CreditReason"": " & _
              ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Delete(scConnection As SqlClient.SqlConnection, _
                             ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strCmd As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)

            strCmd = "DELETE FROM [CreditReason]"

            For Each spParam In aspParams
                ' Only the start of the name is checked, and the '@' is required because the same
                ' text serves both as the column name and as the placeholder.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This exception is caught by the general handler below and wrapped again, so
                    ' the caller sees the Delete prefix with this message inside it.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends, so '@CreditReasonID' gives the column
                ' [CreditReasonID], compared to the placeholder @CreditReasonID.
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                ' Join is the VB runtime function, and the conditions are combined with AND, so a
                ' row is deleted only when it matches all of them.
                strCmd = strCmd & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strCmd, scConnection)
                scCommand.CommandTimeout = 15
                ' The same parameter objects are handed to the command, so their names match the
                ' placeholders built above by construction.
                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' A Response.Redirect causes this exception because the Response.End method is called
            ' The best practice is to let this exception go instead of trapping it. If it is trapped (not rethrown), then also call the Response.End method
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.Delete: " & _
              "Error deleting data from table ""CreditReason"": " & _
              ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same single-key delete as the first overload, but enlisted in stTransaction, which must
    ''' belong to scConnection. The delete becomes permanent only when the caller commits, and a
    ''' rollback restores the row.
    ''' </summary>
    Friend Shared Sub Delete(scConnection As SqlClient.SqlConnection, _
                             stTransaction As SqlClient.SqlTransaction, _
                             intCreditReasonID As Int32)
        Try
            Const strCmd As String = "DELETE FROM [CreditReason] " & _
                                     "WHERE [CreditReasonID] = @CreditReasonID"

            Using scCommand As New SqlClient.SqlCommand(strCmd, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddWithValue("@CreditReasonID", intCreditReasonID)

                scCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' A Response.Redirect causes this exception because the Response.End method is called
            ' The best practice is to let this exception go instead of trapping it. If it is trapped (not rethrown), then also call the Response.End method
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.Delete: " & _
              "Error deleting data from table ""CreditReason"": " & _
              ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Parameter-driven delete run inside the caller's transaction. It builds the WHERE clause the
    ''' same way as the overload without a transaction, including the '@' rule and the empty list
    ''' that deletes all rows.
    ''' </summary>
    Friend Shared Sub Delete(scConnection As SqlClient.SqlConnection, _
                             stTransaction As SqlClient.SqlTransaction, _
                             ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strCmd As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)

            strCmd = "DELETE FROM [CreditReason]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                strCmd = strCmd & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strCmd, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' A Response.Redirect causes this exception because the Response.End method is called
            ' The best practice is to let this exception go instead of trapping it. If it is trapped (not rethrown), then also call the Response.End method
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.Delete: " & _
              "Error deleting data from table ""CreditReason"": " & _
              ex.Message, ex)
        End Try
    End Sub


#End Region

#Region "Select, Lookup Methods"
    ''' <summary>
    ''' Builds a DataTable.Select filter from the parameters and returns the first matching row of
    ''' dtTable, or Nothing when none match. Only the in-memory rows are searched, and no database
    ''' call is made. With no parameters the filter is empty, so Select returns all rows and the
    ''' first row of the table comes back, or Nothing if the table is empty.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtCreditReason, _
                                                  ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrCreditReason
        Dim spParam As SqlClient.SqlParameter
        Dim drRows() As clsRalbetoDrCreditReason
        Dim lstFilters As New List(Of String)

        Try

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The type tests run in order, so a String holding digits such as "12" is matched
                ' here and quoted, rather than treated as a number by IsNumeric below.
                If TypeOf spParam.Value Is String Then
                    ' Single quotes are doubled for the filter syntax, so
                    ' ParamCreditReasonDescription("Owner's") yields CreditReasonDescription =
                    ' 'Owner''s'. Unlike in Delete, the column name has no brackets here.
                    lstFilters.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' CStr of a Boolean gives True or False, which the filter syntax accepts as
                    ' literals, for example CreditReasonActive = False.
                    lstFilters.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is Date Then
                    ' Dates go between # signs in a fixed month/day/year layout with invariant
                    ' formatting, so the filter reads the same whatever the thread culture is.
                    lstFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' Invariant number formatting keeps '.' as the decimal separator, and
                    ' ParamCreditReasonID(7) yields CreditReasonID = 7.
                    lstFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    ' Guid values are compared as quoted text.
                    lstFilters.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    ' Any other value type, DBNull included, lands here, and the message names
                    ' both the type and the field so the rejected parameter can be identified.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If

            Next

            ' Select returns an array of the typed row class because the table reports that class
            ' through GetRowType, which is what allows the assignment to a typed row array.
            drRows = dtTable.Select(String.Join(" AND ", lstFilters.ToArray()))

            If drRows Is Nothing OrElse drRows.Length = 0 Then
                Return Nothing
            End If

            ' Only the first match is returned, and any further matches are ignored.
            Return drRows(0)

        Catch exThreadAbort As Threading.ThreadAbortException
            ' A Response.Redirect causes this exception because the Response.End method is called
            ' The best practice is to let this exception go instead of trapping it. If it is trapped (not rethrown), then also call the Response.End method
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.LookupDataRowFromTable: " & _
              "Error filtering data in table ""CreditReason"": " & _
              ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds the same filter as LookupDataRowFromTable, but copies every matching row into a new,
    ''' separate typed table and returns that table. When nothing matches, it returns an empty table
    ''' rather than Nothing.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtCreditReason, _
                                                    ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtCreditReason
        Dim spParam As SqlClient.SqlParameter
        Dim drRows() As clsRalbetoDrCreditReason
        Dim lstFilters As New List(Of String)
        Dim drSingleRow As clsRalbetoDrCreditReason
        Dim dtNewTable As clsRalbetoDtCreditReason

        Try
            ' Create a new table to selectively add rows to
            ' before returning it to the caller
            dtNewTable = New clsRalbetoDtCreditReason

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstFilters.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    lstFilters.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is Date Then
                    lstFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    lstFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    lstFilters.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If

            Next

            ' An empty parameter list gives an empty filter, so every row of dtTable is copied.
            drRows = dtTable.Select(String.Join(" AND ", lstFilters.ToArray()))

            If drRows Is Nothing = False Then
                For Each drSingleRow In drRows
                    ' ImportRow adds a new row carrying the source row's values and state, so
                    ' edits to the returned rows do not touch the rows of dtTable.
                    dtNewTable.ImportRow(drSingleRow)
                Next
            End If

            Return dtNewTable

        Catch exThreadAbort As Threading.ThreadAbortException
            ' A Response.Redirect causes this exception because the Response.End method is called
            ' The best practice is to let this exception go instead of trapping it. If it is trapped (not rethrown), then also call the Response.End method
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.LookupDataTableFromTable: " & _
              "Error filtering data in table ""CreditReason"": " & _
              ex.Message, ex)
        End Try
    End Function

#End Region

#Region "Parameter Functions"
    ''' <summary>
    ''' Builds the parameter that both Delete and the Lookup functions turn into the CreditReasonID
    ''' column, with the SQL type set explicitly as Int rather than left to inference.
    ''' </summary>
    Friend Shared Function ParamCreditReasonID(intCreditReasonID As Int32) As SqlClient.SqlParameter
        Dim spParam As New SqlClient.SqlParameter
        spParam.ParameterName = "@CreditReasonID"
        spParam.SqlDbType = SqlDbType.Int
        spParam.Value = intCreditReasonID

        Return spParam
    End Function

    ''' <summary>
    ''' Same pattern for the description column, typed as VarChar, and turned into a quoted string
    ''' comparison by the Lookup functions.
    ''' </summary>
    Friend Shared Function ParamCreditReasonDescription(strCreditReasonDescription As String) As SqlClient.SqlParameter
        Dim spParam As New SqlClient.SqlParameter
        spParam.ParameterName = "@CreditReasonDescription"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = strCreditReasonDescription

        Return spParam
    End Function

    Friend Shared Function LikeParamCreditReasonDescription(strCreditReasonDescription As String) As SqlClient.SqlParameter
        Dim spParam As New SqlClient.SqlParameter
        spParam.ParameterName = "@CreditReasonDescription"
        spParam.SqlDbType = SqlDbType.VarChar
        ' Wraps the text in % for a contains match and escapes any '%', '_' or '[' in the text
        ' so it matches literally. For example, "50%" becomes "%50[%]%". Nothing here throws
        ' from Replace. The Delete methods build "=" conditions, so this value acts as a
        ' pattern only in SQL that uses LIKE.
        spParam.Value = "%" & EscapeLikeWildcards(strCreditReasonDescription) & "%"

        Return spParam
    End Function

    ''' <summary>
    ''' Bit parameter for the active flag, which becomes CreditReasonActive = True or
    ''' CreditReasonActive = False in a Lookup filter.
    ''' </summary>
    Friend Shared Function ParamCreditReasonActive(blnCreditReasonActive As Boolean) As SqlClient.SqlParameter
        Dim spParam As New SqlClient.SqlParameter
        spParam.ParameterName = "@CreditReasonActive"
        spParam.SqlDbType = SqlDbType.Bit
        spParam.Value = blnCreditReasonActive

        Return spParam
    End Function


#End Region

#Region "Strongly Typed Table Object"

    ''' <summary>
    ''' Represents the strongly named DataTable class.
    ''' </summary>
    <Serializable()> Friend Class clsRalbetoDtCreditReason
        Inherits TypedTableBase(Of clsRalbetoDrCreditReason)

        ''' <summary>
        ''' These column fields are set by InitClass for a new table and by InitVars after Clone or
        ''' deserialization. The row properties read through them, so they must be set before any
        ''' row property is used.
        ''' </summary>
        Private m_dcCreditReasonID As DataColumn
        Private m_dcCreditReasonDescription As DataColumn
        Private m_dcCreditReasonActive As DataColumn

        <Diagnostics.DebuggerNonUserCode()> _
        Public Sub New()
            ' BeginInit and EndInit bracket InitClass so the columns are added as one
            ' initialization step.
            MyBase.New()
            Me.TableName = "CreditReason"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies naming and settings from an existing table, but creates no columns and leaves the
        ''' column fields unset.
        ''' </summary>
        <Diagnostics.DebuggerNonUserCode()> _
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            ' Case sensitivity, locale and namespace are copied only where the source table
            ' overrides its DataSet's value.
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

        <Diagnostics.DebuggerNonUserCode()> _
        Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            ' The base constructor restores the columns from the serialized data, and InitVars
            ' then binds the fields to them by name.
            MyBase.New(info, context)
            Me.InitVars()
        End Sub


        <Diagnostics.DebuggerNonUserCode()> _
        Public ReadOnly Property CreditReasonIDColumn() As DataColumn
            Get
                Return Me.m_dcCreditReasonID
            End Get
        End Property


        <Diagnostics.DebuggerNonUserCode()> _
        Public ReadOnly Property CreditReasonDescriptionColumn() As DataColumn
            Get
                Return Me.m_dcCreditReasonDescription
            End Get
        End Property


        <Diagnostics.DebuggerNonUserCode()> _
        Public ReadOnly Property CreditReasonActiveColumn() As DataColumn
            Get
                Return Me.m_dcCreditReasonActive
            End Get
        End Property

        ''' <summary>
        ''' Counts every entry in Rows, including rows marked Deleted, since those stay in Rows
        ''' until AcceptChanges.
        ''' </summary>
        <Diagnostics.DebuggerNonUserCode()> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at index to the typed row class, and an index out of range throws from
        ''' Rows.
        ''' </summary>
        <Diagnostics.DebuggerNonUserCode()> _
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrCreditReason
            Get
                Return CType(Me.Rows(index), clsRalbetoDrCreditReason)
            End Get
        End Property

        ''' <summary>
        ''' Typed counterparts of the base row events, each raised after the base handler runs and
        ''' only when a handler is attached.
        ''' </summary>
        Public Event CreditReasonRowChanging As CreditReasonRowChangeEventHandler
        Public Event CreditReasonRowChanged As CreditReasonRowChangeEventHandler
        Public Event CreditReasonRowDeleting As CreditReasonRowChangeEventHandler
        Public Event CreditReasonRowDeleted As CreditReasonRowChangeEventHandler

        <Diagnostics.DebuggerNonUserCode()> _
        Public Overloads Sub AddCreditReasonRow(ByVal row As clsRalbetoDrCreditReason)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The values are placed by position, so the array must follow the column order that
        ''' InitClass adds: ID, then description, then active.
        ''' </summary>
        <Diagnostics.DebuggerNonUserCode()> _
        Public Overloads Function AddCreditReasonRow(ByVal CreditReasonID As Integer, ByVal CreditReasonDescription As String, ByVal CreditReasonActive As Boolean) As clsRalbetoDrCreditReason
            Dim rowCreditReasonRow As clsRalbetoDrCreditReason = CType(Me.NewRow, clsRalbetoDrCreditReason)
            Dim columnValuesArray() As Object = New Object() {CreditReasonID, CreditReasonDescription, CreditReasonActive}
            rowCreditReasonRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowCreditReasonRow)
            Return rowCreditReasonRow
        End Function

        <Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Function Clone() As DataTable
            ' The base Clone creates the copy through CreateInstance, so the copy is a
            ' clsRalbetoDtCreditReason.
            Dim cln As clsRalbetoDtCreditReason = CType(MyBase.Clone, clsRalbetoDtCreditReason)
            ' Rebinds the copy's fields to its own columns, so rows of the copy do not read
            ' columns that belong to this table.
            cln.InitVars()
            Return cln
        End Function

        <Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsRalbetoDtCreditReason
        End Function

        ''' <summary>
        ''' Looks the columns up by name, so the columns must already exist under the names
        ''' InitClass gives them.
        ''' </summary>
        <Diagnostics.DebuggerNonUserCode()> _
        Friend Sub InitVars()
            Me.m_dcCreditReasonID = MyBase.Columns(FieldNameCreditReasonID)
            Me.m_dcCreditReasonDescription = MyBase.Columns(FieldNameCreditReasonDescription)
            Me.m_dcCreditReasonActive = MyBase.Columns(FieldNameCreditReasonActive)
        End Sub

        ''' <summary>
        ''' Defines the three columns in the order ID, description, active. None of them allows
        ''' DBNull, so Rows.Add rejects a row while any value is unset.
        ''' </summary>
        <Diagnostics.DebuggerNonUserCode()> _
        Private Sub InitClass()
            Me.m_dcCreditReasonID = New DataColumn(FieldNameCreditReasonID, GetType(System.Int32), Nothing, MappingType.Element)
            Me.m_dcCreditReasonID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcCreditReasonID)

            Me.m_dcCreditReasonDescription = New DataColumn(FieldNameCreditReasonDescription, GetType(System.String), Nothing, MappingType.Element)
            Me.m_dcCreditReasonDescription.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcCreditReasonDescription)

            Me.m_dcCreditReasonActive = New DataColumn(FieldNameCreditReasonActive, GetType(System.Boolean), Nothing, MappingType.Element)
            Me.m_dcCreditReasonActive.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcCreditReasonActive)

        End Sub

        <Diagnostics.DebuggerNonUserCode()> _
        Public Function NewCreditReasonRow() As clsRalbetoDrCreditReason
            Return CType(Me.NewRow, clsRalbetoDrCreditReason)
        End Function

        ''' <summary>
        ''' NewRow calls this, so every row this table creates is a clsRalbetoDrCreditReason.
        ''' </summary>
        <Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsRalbetoDrCreditReason(builder)
        End Function

        ''' <summary>
        ''' The base class uses this type when it builds row arrays, such as the result of Select.
        ''' </summary>
        <Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsRalbetoDrCreditReason)
        End Function

        ''' <summary>
        ''' The base OnRowChanged runs first, so ordinary RowChanged handlers see the change before
        ''' the typed event fires.
        ''' </summary>
        <Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' CreditReasonRowChangedEvent is the hidden delegate field behind the event, and
            ' checking it skips building event arguments when no handler is attached.
            If (Not (Me.CreditReasonRowChangedEvent) Is Nothing) Then
                RaiseEvent CreditReasonRowChanged(Me, New clsRalbetoDtCreditReasonRowChangeEventArgs(CType(e.Row, clsRalbetoDrCreditReason), e.Action))
            End If
        End Sub

        <Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.CreditReasonRowChangingEvent) Is Nothing) Then
                RaiseEvent CreditReasonRowChanging(Me, New clsRalbetoDtCreditReasonRowChangeEventArgs(CType(e.Row, clsRalbetoDrCreditReason), e.Action))
            End If
        End Sub

        <Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.CreditReasonRowDeletedEvent) Is Nothing) Then
                RaiseEvent CreditReasonRowDeleted(Me, New clsRalbetoDtCreditReasonRowChangeEventArgs(CType(e.Row, clsRalbetoDrCreditReason), e.Action))
            End If
        End Sub

        <Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.CreditReasonRowDeletingEvent) Is Nothing) Then
                RaiseEvent CreditReasonRowDeleting(Me, New clsRalbetoDtCreditReasonRowChangeEventArgs(CType(e.Row, clsRalbetoDrCreditReason), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the table at once, leaving no Deleted state behind.
        ''' </summary>
        <Diagnostics.DebuggerNonUserCode()> _
        Public Sub RemoveCreditReasonRow(ByVal row As clsRalbetoDrCreditReason)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Handler signature shared by the four typed row events.
        ''' </summary>
        Public Delegate Sub CreditReasonRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtCreditReasonRowChangeEventArgs)

    End Class

    ''' <summary>
    '''Represents strongly named DataRow class.
    ''' </summary>
    <Serializable()> Friend Class clsRalbetoDrCreditReason
        Inherits DataRow

        ''' <summary>
        ''' Owning typed table, kept so that each property can reach its column object directly.
        ''' </summary>
        Private m_dtCreditReason As clsRalbetoDtCreditReason

        <Diagnostics.DebuggerNonUserCode()> _
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The accessors below read through the owning typed table's column fields. The row
            ' must therefore come from a clsRalbetoDtCreditReason whose fields have been set by
            ' InitClass or InitVars.
            Me.m_dtCreditReason = CType(Me.Table, clsRalbetoDtCreditReason)
        End Sub

        <Diagnostics.DebuggerNonUserCode()> _
        Public Property CreditReasonID() As Integer
            Get
                ' A new row that has not been given values holds DBNull, so reading a property
                ' before it is set makes this cast throw InvalidCastException.
                Return CType(Me(Me.m_dtCreditReason.CreditReasonIDColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                ' The value is written through the column object, so the table's change events and
                ' column checks run as for any column assignment.
                Me(Me.m_dtCreditReason.CreditReasonIDColumn) = Value
            End Set
        End Property

        <Diagnostics.DebuggerNonUserCode()> _
        Public Property CreditReasonDescription() As String
            Get
                Return CType(Me(Me.m_dtCreditReason.CreditReasonDescriptionColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtCreditReason.CreditReasonDescriptionColumn) = Value
            End Set
        End Property

        <Diagnostics.DebuggerNonUserCode()> _
        Public Property CreditReasonActive() As Boolean
            Get
                Return CType(Me(Me.m_dtCreditReason.CreditReasonActiveColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtCreditReason.CreditReasonActiveColumn) = Value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Row event argument class
    '''</summary>
    <Diagnostics.DebuggerNonUserCode()> _
    Friend Class clsRalbetoDtCreditReasonRowChangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Row and action captured when the event is raised, and read back through the properties
        ''' below.
        ''' </summary>
        Private eventRow As clsRalbetoDrCreditReason
        Private eventAction As DataRowAction

        <Diagnostics.DebuggerNonUserCode()> _
        Public Sub New(ByVal row As clsRalbetoDrCreditReason, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub


        <Diagnostics.DebuggerNonUserCode()> _
        Public ReadOnly Property Row() As clsRalbetoDrCreditReason
            Get
                Return Me.eventRow
            End Get
        End Property


        <Diagnostics.DebuggerNonUserCode()> _
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property


    End Class

#End Region

End Class
