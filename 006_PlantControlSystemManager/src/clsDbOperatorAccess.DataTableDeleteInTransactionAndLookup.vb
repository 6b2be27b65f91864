' Provides a typed in-memory table and row for OperatorAccess records, along with shared routines
' that delete those records from SQL Server and filter rows already loaded into memory. The typed
' table defines three non-null columns (operator code, access ID and granted flag) and re-raises
' the standard DataTable row events with typed arguments. Callers build SqlParameter objects with
' the Param factory functions. Each parameter's name is the column name prefixed with '@', and the
' generic Delete and both Lookup routines strip that prefix to get the column name. Every routine
' rethrows ThreadAbortException unchanged and wraps any other error in an ApplicationException
' that names the routine.
Option Explicit On
Option Infer Off
Option Strict On

Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsDbOperatorAccess

#Region " Public API "

    ''' <summary>
    ''' A typed DataTable whose rows are clsDrOperatorAccess, so the indexer and the Add and New
    ''' helpers can cast rows with DirectCast.
    ''' </summary>
    Friend Class clsDtOperatorAccess
        Inherits TypedTableBase(Of clsDrOperatorAccess)

        ''' <summary>
        ''' These fields cache the table's column objects so that typed rows can index by column
        ''' without a name lookup. InitClass sets them when it builds the schema, and InitVars sets
        ''' them again when the columns come from elsewhere.
        ''' </summary>
        Private m_dcfldOperatorCode As DataColumn
        Private m_dcfldAccessID As DataColumn
        Private m_dcfldOperatorAccessGranted As DataColumn

        ''' <summary>
        ''' BeginInit and EndInit bracket the schema build that InitClass performs.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            TableName = "OperatorAccess"
            BeginInit()
            InitClass()
            EndInit()
        End Sub
        ''' <summary>
        ''' Copies case sensitivity, locale and namespace only where the source table differs from
        ''' its DataSet, so the source table must belong to a DataSet. The prefix and minimum
        ''' capacity are always copied.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            TableName = table.TableName
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                CaseSensitive = table.CaseSensitive
            End If
            If table.Locale.ToString() <> table.DataSet.Locale.ToString() Then
                Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            Prefix = table.Prefix
            MinimumCapacity = table.MinimumCapacity
        End Sub
        ''' <summary>
        ''' The base constructor restores the columns from the serialized data, and InitVars then
        ''' binds the cached column fields to them by name.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub
        Public ReadOnly Property fldOperatorCodeColumn() As DataColumn
            Get
                Return m_dcfldOperatorCode
            End Get
        End Property
        Public ReadOnly Property fldAccessIDColumn() As DataColumn
            Get
                Return m_dcfldAccessID
            End Get
        End Property
        Public ReadOnly Property fldOperatorAccessGrantedColumn() As DataColumn
            Get
                Return m_dcfldOperatorAccessGranted
            End Get
        End Property
        ''' <summary>
        ''' Rows.Count includes rows marked Deleted that have not yet been accepted or removed.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Rows.Count
            End Get
        End Property
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrOperatorAccess
            Get
                Return DirectCast(Rows(index), clsDrOperatorAccess)
            End Get
        End Property
        Public Event OperatorAccessRowChanging As OperatorAccessRowChangeEventHandler
        Public Event OperatorAccessRowChanged As OperatorAccessRowChangeEventHandler
        Public Event OperatorAccessRowDeleting As OperatorAccessRowChangeEventHandler
        Public Event OperatorAccessRowDeleted As OperatorAccessRowChangeEventHandler
        Public Sub AddOperatorAccessRow(ByVal row As clsDrOperatorAccess)
            Rows.Add(row)
        End Sub
        ''' <summary>
        ''' The values must follow the column order set in InitClass: operator code, then access ID,
        ''' then granted flag. Assigning ItemArray before Rows.Add fills all three non-null columns
        ''' before the row joins the table.
        ''' </summary>
        Public Function AddOperatorAccessRow(ByVal fldOperatorCode As Int16, ByVal fldAccessID As Long, ByVal fldOperatorAccessGranted As Boolean) As clsDrOperatorAccess
            Dim adrowNew As clsDrOperatorAccess = DirectCast(NewRow(), clsDrOperatorAccess)
            Dim columnValuesArray As Object() = New Object() {fldOperatorCode, fldAccessID, fldOperatorAccessGranted}
            adrowNew.ItemArray = columnValuesArray
            Rows.Add(adrowNew)
            Return adrowNew
        End Function
        ''' <summary>
        ''' The clone has its own column objects, so InitVars rebinds the cached fields to the
        ''' clone's columns; otherwise they would still point at this table's columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtOperatorAccess = DirectCast(MyBase.Clone(), clsDtOperatorAccess)
            cln.InitVars()
            Return cln
        End Function
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtOperatorAccess()
        End Function
        ''' <summary>
        ''' Looks up each column by name, so a table whose schema lacks one of these names leaves
        ''' that field Nothing.
        ''' </summary>
        Friend Sub InitVars()
            m_dcfldOperatorCode = Columns(FieldNamefldOperatorCode)
            m_dcfldAccessID = Columns(FieldNamefldAccessID)
            m_dcfldOperatorAccessGranted = Columns(FieldNamefldOperatorAccessGranted)
        End Sub
        ''' <summary>
        ''' The order in which columns are added here fixes the ItemArray order used by
        ''' AddOperatorAccessRow. AllowDBNull False means a row cannot be added while any of these
        ''' values is null.
        ''' </summary>
        Private Sub InitClass()
            m_dcfldOperatorCode = New DataColumn(FieldNamefldOperatorCode, GetType(System.Int16), Nothing, System.Data.MappingType.Element)
            m_dcfldOperatorCode.AllowDBNull = False
            Columns.Add(m_dcfldOperatorCode)
            m_dcfldAccessID = New DataColumn(FieldNamefldAccessID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            m_dcfldAccessID.AllowDBNull = False
            Columns.Add(m_dcfldAccessID)
            m_dcfldOperatorAccessGranted = New DataColumn(FieldNamefldOperatorAccessGranted, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcfldOperatorAccessGranted.AllowDBNull = False
            Columns.Add(m_dcfldOperatorAccessGranted)
        End Sub
        Public Function NewOperatorAccessRow() As clsDrOperatorAccess
            Return DirectCast(NewRow(), clsDrOperatorAccess)
        End Function
        ''' <summary>
        ''' Overriding this makes NewRow return clsDrOperatorAccess instances, which every
        ''' DirectCast of NewRow's result depends on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrOperatorAccess(builder)
        End Function
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrOperatorAccess)
        End Function
        ''' <summary>
        ''' Each override calls the base method first, so the standard DataTable event fires before
        ''' the typed event with the same row and action.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent OperatorAccessRowChanged(Me, New clsDtOperatorAccessRowChangeEventArgs(DirectCast(e.Row, clsDrOperatorAccess), e.Action))
        End Sub
        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent OperatorAccessRowChanging(Me, New clsDtOperatorAccessRowChangeEventArgs(DirectCast(e.Row, clsDrOperatorAccess), e.Action))
        End Sub
        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent OperatorAccessRowDeleted(Me, New clsDtOperatorAccessRowChangeEventArgs(DirectCast(e.Row, clsDrOperatorAccess), e.Action))
        End Sub
        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent OperatorAccessRowDeleting(Me, New clsDtOperatorAccessRowChangeEventArgs(DirectCast(e.Row, clsDrOperatorAccess), e.Action))
        End Sub
        Public Sub RemoveOperatorAccessRow(ByVal row As clsDrOperatorAccess)
            Rows.Remove(row)
        End Sub
        Public Delegate Sub OperatorAccessRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtOperatorAccessRowChangeEventArgs)
    End Class

    ''' <summary>
    ''' A typed row whose properties read and write through the owning table's cached columns.
    ''' </summary>
    Friend Class clsDrOperatorAccess
        Inherits DataRow

        Private m_dtOperatorAccess As clsDtOperatorAccess

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' Caches the owning table, cast to the typed table, so the properties can reach its
            ' column fields.
            m_dtOperatorAccess = CType(Table, clsDtOperatorAccess)
        End Sub

        ''' <summary>
        ''' The getter casts the stored value, so reading before a value has been set fails in the
        ''' cast.
        ''' </summary>
        Public Property fldOperatorCode() As Int16
            Get
                Return CType(Me(m_dtOperatorAccess.fldOperatorCodeColumn), System.Int16)
            End Get
            Set(ByVal value As Int16)
                Me(m_dtOperatorAccess.fldOperatorCodeColumn) = value
            End Set
        End Property

        Public Property fldAccessID() As Long
            Get
                Return CType(Me(m_dtOperatorAccess.fldAccessIDColumn), System.Int64)
            End Get
            Set(ByVal value As Long)
                Me(m_dtOperatorAccess.fldAccessIDColumn) = value
            End Set
        End Property

        Public Property fldOperatorAccessGranted() As Boolean
            Get
                Return CType(Me(m_dtOperatorAccess.fldOperatorAccessGrantedColumn), System.Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(m_dtOperatorAccess.fldOperatorAccessGrantedColumn) = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Carries the typed row and the DataRowAction from the standard event arguments for the typed
    ''' row events.
    ''' </summary>
    Friend Class clsDtOperatorAccessRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrOperatorAccess
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrOperatorAccess, ByVal action As DataRowAction)
            MyBase.New()
            eventRow = row
            eventAction = action
        End Sub
        Public ReadOnly Property Row() As clsDrOperatorAccess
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

#Region " Public Routines "

    ''' <summary>
    ''' Deletes the record that matches both key values, using the caller's connection and
    ''' transaction, so the delete commits or rolls back with the caller's other work. The
    ''' affected-row count is ignored, so a key with no matching record is not treated as an error.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal shtfldOperatorCode As Int16, ByVal lngfldAccessID As Int64)
        Try
            Const strSQL As String = "DELETE FROM [OperatorAccess]" _
                            & " WHERE [fldOperatorCode] = @fldOperatorCode" _
                            & " AND [fldAccessID] = @fldAccessID"
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                ' The command timeout is in seconds.
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
                cmdToExecute.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbOperatorAccess.Delete: Error deleting data from table ""OperatorAccess"": " & Exp.Message, Exp)
        End Try
    End Sub

    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim aList As New List(Of String)
            Dim strSQL As String = "DELETE FROM [OperatorAccess]"

            'Build our where clause and add our parameter values
            For Each spThis As SqlParameter In aspParams
                ' The column name is taken from the parameter name, so a name without the '@'
                ' prefix is rejected before any SQL runs.
                If Not spThis.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                End If

                ' Trim removes every leading and trailing '@' to leave the bracketed column name,
                ' while the parameter name itself stays as the placeholder.
                aList.Add("[" & spThis.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThis.ParameterName)
            Next

            If (aList.Count > 0) Then
                strSQL += " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The caller's parameter objects are attached to this command as they are, so
                ' their values and types go to the server unchanged.
                cmdToExecute.Parameters.AddRange(aspParams)
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbOperatorAccess.Delete: Error deleting data from table ""OperatorAccess"": " & Exp.Message, Exp)
        End Try
    End Sub

    ''' <summary>
    ''' Turns the parameters into a DataTable.Select filter and returns the first matching row, or
    ''' Nothing when none match. For example, ParamfldOperatorCode(5) with
    ''' ParamfldOperatorAccessGranted(True) gives the filter fldOperatorCode = 5 AND
    ''' fldOperatorAccessGranted = True. With no parameters the filter is empty, so Select returns
    ''' all current rows and the first of them comes back. Rows marked Deleted are not matched.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtOperatorAccess, ByVal ParamArray aspParams() As SqlParameter) As clsDrOperatorAccess
        Dim aList As New List(Of String)

        'Build our where clause and add our parameter values
        Try
            For Each spThis As SqlParameter In aspParams
                ' The value's runtime type decides the literal syntax, so the order of the checks
                ' matters. Strings are tested before the numeric check so that a numeric-looking
                ' string stays quoted, and Booleans are tested before it so that they render as
                ' True or False.
                If Not spThis.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                ElseIf TypeOf (spThis.Value) Is String Then
                    ' Doubling single quotes keeps a value that contains an apostrophe from ending
                    ' the quoted literal early.
                    aList.Add(spThis.ParameterName.Substring(1) & " = '" & CType(spThis.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf (spThis.Value) Is Boolean Then
                    aList.Add(spThis.ParameterName.Substring(1) & " = " & CStr(CBool(spThis.Value)))
                ElseIf TypeOf (spThis.Value) Is DateTime Then
                    ' Dates are written as #MM/dd/yyyy HH:mm:ss.fffffff# with the invariant
                    ' culture, the date-literal form that the filter syntax reads regardless of
                    ' the current culture.
                    aList.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spThis.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spThis.Value))
                ElseIf IsNumeric(spThis.Value) Then
                    ' Numbers are formatted with the invariant culture so that the decimal
                    ' separator is always a point.
                    aList.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spThis.ParameterName.Substring(1) & " = {0}", spThis.Value))
                ElseIf TypeOf (spThis.Value) Is System.Guid Then
                    aList.Add(spThis.ParameterName.Substring(1) & " = '" & CType(spThis.Value, System.Guid).ToString & "'")
                Else
                    ' A value of any other type is rejected, including DBNull. A Nothing value
                    ' fails when GetType is called on it, and that error is wrapped by the handler
                    ' below.
                    Throw New ApplicationException("Cannot select by data type '" & spThis.Value.GetType().ToString & "' on field [" & spThis.ParameterName.Substring(1) & "]")
                End If
            Next

            Dim adrResults() As clsDrOperatorAccess = CType(dtTable.Select(String.Join(" AND ", aList.ToArray)), Global.PlantControlSystemManager.clsDbOperatorAccess.clsDrOperatorAccess())
            If ((adrResults Is Nothing) OrElse (adrResults.Length = 0)) Then
                Return Nothing
            Else
                Return adrResults(0)
            End If

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbOperatorAccess.LookupDataRowFromTable: Error filtering data in table ""OperatorAccess"": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Applies the same filter-building rules as LookupDataRowFromTable but returns every match,
    ''' copied into a new typed table, so the source table is left unchanged. No matches give an
    ''' empty table.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtOperatorAccess, ByVal ParamArray aspParams() As SqlParameter) As clsDtOperatorAccess
        Dim aList As New List(Of String)

        'Build our where clause and add our parameter values
        Try
            ' The default constructor gives the result the same three-column schema, so ImportRow
            ' can match the columns by name.
            Dim dtReturn As New clsDtOperatorAccess
            For Each spThis As SqlParameter In aspParams
                If Not spThis.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                ElseIf TypeOf (spThis.Value) Is String Then
                    aList.Add(spThis.ParameterName.Substring(1) & " = '" & CType(spThis.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf (spThis.Value) Is Boolean Then
                    aList.Add(spThis.ParameterName.Substring(1) & " = " & CStr(CBool(spThis.Value)))
                ElseIf TypeOf (spThis.Value) Is DateTime Then
                    aList.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spThis.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spThis.Value))
                ElseIf IsNumeric(spThis.Value) Then
                    aList.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spThis.ParameterName.Substring(1) & " = {0}", spThis.Value))
                ElseIf TypeOf (spThis.Value) Is System.Guid Then
                    aList.Add(spThis.ParameterName.Substring(1) & " = '" & CType(spThis.Value, System.Guid).ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spThis.Value.GetType().ToString & "' on field [" & spThis.ParameterName.Substring(1) & "]")
                End If
            Next

            Dim adrResults() As clsDrOperatorAccess = CType(dtTable.Select(String.Join(" AND ", aList.ToArray)), Global.PlantControlSystemManager.clsDbOperatorAccess.clsDrOperatorAccess())
            If Not (adrResults Is Nothing) Then
                For Each drThis As clsDrOperatorAccess In adrResults
                    ' ImportRow copies each row's values and row state rather than moving the row,
                    ' so the source rows stay in dtTable.
                    dtReturn.ImportRow(drThis)
                Next
            End If

            Return dtReturn

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbOperatorAccess.LookupDataTableFromTable: Error filtering data in table ""OperatorAccess"": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' The parameter name is the column name with '@', which the generic Delete and the Lookup
    ''' routines rely on to recover the column. SmallInt matches the Int16 column type.
    ''' </summary>
    Friend Shared Function ParamfldOperatorCode(ByVal shtfldOperatorCode As Int16) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldOperatorCode", .SqlDbType = SqlDbType.SmallInt, .Value = shtfldOperatorCode}
    End Function

    ''' <summary>
    ''' BigInt matches the Int64 access ID column.
    ''' </summary>
    Friend Shared Function ParamfldAccessID(ByVal lngfldAccessID As Int64) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldAccessID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldAccessID}
    End Function

    ''' <summary>
    ''' Bit matches the Boolean granted column. In the Lookup routines this value is rendered as
    ''' True or False.
    ''' </summary>
    Friend Shared Function ParamfldOperatorAccessGranted(ByVal blnfldOperatorAccessGranted As Boolean) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldOperatorAccessGranted", .SqlDbType = SqlDbType.Bit, .Value = blnfldOperatorAccessGranted}
    End Function

#End Region

End Class
