' Deletes rows from the ProductExpiry SQL Server table, filters an in-memory copy of that table,
' builds the SqlParameter objects both of those consume, and defines the nested typed DataTable
' that holds the rows. The Param functions name each parameter after its column with a leading
' '@'. The parameter-array Delete overloads and the two lookups strip that '@' to recover the
' column name, so a parameter built here becomes a WHERE or filter condition with no further
' mapping. The Delete overloads either open their own connection or use a caller's open
' connection, optionally inside the caller's transaction. Every failure other than a thread abort
' is rethrown as an ApplicationException that keeps the original as its inner exception.
Option Strict On
Option Explicit On
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductExpiry

#Region " Delete "
	    ''' <summary>
	    ''' Deletes one or more data rows in the database corresponding to the specified keys.
	    ''' </summary>
	    Friend Overloads Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
	        ' Opens and closes its own connection from the global connection string, so the caller
	        ' needs no setup, but the delete cannot join a caller's transaction; the overloads
	        ' taking a SqlTransaction cover that.
	        Try
	            Dim lstConditions As New List(Of String)
	            Dim strSQL As String = "DELETE FROM [ProductExpiry]"
	            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
	                cnConnection.Open()
	                ' Validate parameters and generate conditions to filter the data being deleted
	                For Each p As SqlParameter In aspParams
	                    ' Each name must start with '@' because it serves both as the SQL
	                    ' placeholder and, without the '@', as the column name.
	                    If (Not p.ParameterName.StartsWith("@")) Then
	                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
	                    End If
	                    ' Trim removes '@' from both ends of the name; e.g. '@fldPackageCode'
	                    ' yields "[fldPackageCode] = @fldPackageCode", and two parameters give
	                    ' "WHERE [fldProductCode] = @fldProductCode AND [fldPackageCode] =
	                    ' @fldPackageCode".
	                    lstConditions.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
	                Next
	                ' With an empty parameter array no WHERE clause is appended, so the statement
	                ' deletes every row in the table.
	                If (lstConditions.Count > 0) Then
	                    strSQL &= " WHERE " & String.Join(" AND ", lstConditions.ToArray())
	                End If
	                Using cmCommand As New SqlCommand(strSQL, cnConnection)
	                    cmCommand.CommandTimeout = 30
	                    ' The caller's SqlParameter objects are attached as they are; a parameter
	                    ' that already belongs to another command's collection cannot be added
	                    ' again and raises an ArgumentException, which the outer Catch wraps.
	                    cmCommand.Parameters.AddRange(aspParams)
	                    cmCommand.ExecuteNonQuery()
	                End Using
	                cnConnection.Close()
	            End Using
	        Catch Exp As Threading.ThreadAbortException
	            ' Thread aborts pass through unwrapped so the abort is not reported as a database
	            ' error.
	            Throw
	        Catch ex As Exception
	            ' Every other failure, including the '@' check above, is rethrown with the method
	            ' and table named and the original kept as InnerException.
	            Throw New ApplicationException("clsDbProductExpiry.Delete: Error deleting data from table ""ProductExpiry"": " & ex.Message, ex)
	        End Try
	    End Sub

	    ''' <summary>
	    ''' Deletes a row in the database corresponding to the specified unique key.
	    ''' </summary>
	    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal strfldProductCode As String, ByVal blnfldProductFresh As Boolean, ByVal strfldPackageCode As String)
	        ' Deletes by the full three-column key on a connection the caller must already have
	        ' opened; the connection is neither opened nor closed here.
	        Try
	            Dim strSQL As String = "DELETE FROM [ProductExpiry] WHERE [fldProductCode] = @fldProductCode AND [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode"
	            Using cmCommand As New SqlCommand(strSQL, scConnection)
	                cmCommand.CommandTimeout = 30
	                ' AddWithValue infers the SQL type from the .NET value, so these strings are
	                ' sent as NVarChar, unlike the VarChar parameters built by the Param functions
	                ' below.
	                cmCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
	                cmCommand.Parameters.AddWithValue("@fldProductFresh", blnfldProductFresh)
	                cmCommand.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)
	                ' If the connection has a pending local transaction, SqlCommand refuses to
	                ' execute without that transaction assigned; the overload taking a
	                ' SqlTransaction is needed in that case.
	                cmCommand.ExecuteNonQuery()
	            End Using
	        Catch Exp As Threading.ThreadAbortException
	            Throw
	        Catch ex As Exception
	            Throw New ApplicationException("clsDbProductExpiry.Delete: Error deleting data from table ""ProductExpiry"": " & ex.Message, ex)
	        End Try
	    End Sub

	    ''' <summary>
	    ''' Deletes one or more data rows in the database corresponding to the specified keys.
	    ''' </summary>
	    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
	        ' Builds its conditions like the self-connecting overload but runs on the caller's
	        ' open connection, which stays open afterwards.
	        Try
	            Dim lstConditions As New List(Of String)
	            Dim strSQL As String = "DELETE FROM [ProductExpiry]"
	            ' Validate parameters and generate conditions to filter the data being deleted
	            For Each p As SqlParameter In aspParams
	                If (Not p.ParameterName.StartsWith("@")) Then
	                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
	                End If
	                lstConditions.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
	            Next
	            ' As in the first overload, no parameters means no WHERE clause and the whole
	            ' table is cleared.
	            If (lstConditions.Count > 0) Then
	                strSQL &= " WHERE " & String.Join(" AND ", lstConditions.ToArray())
	            End If
	            Using cmCommand As New SqlCommand(strSQL, scConnection)
	                cmCommand.CommandTimeout = 30
	                cmCommand.Parameters.AddRange(aspParams)
	                cmCommand.ExecuteNonQuery()
	            End Using
	        Catch Exp As Threading.ThreadAbortException
	            Throw
	        Catch ex As Exception
	            Throw New ApplicationException("clsDbProductExpiry.Delete: Error deleting data from table ""ProductExpiry"": " & ex.Message, ex)
	        End Try
	    End Sub

	    ''' <summary>
	    ''' Deletes a row in the database corresponding to the specified unique key.
	    ''' </summary>
	    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String, ByVal blnfldProductFresh As Boolean, ByVal strfldPackageCode As String)
	        ' The command is enlisted in stTransaction, so the row removal is committed or rolled
	        ' back together with the caller's other work in that transaction.
	        Try
	            Dim strSQL As String = "DELETE FROM [ProductExpiry] WHERE [fldProductCode] = @fldProductCode AND [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode"
	            ' stTransaction must belong to scConnection and still be active; otherwise
	            ' SqlCommand rejects it on execution and the Catch below wraps that error.
	            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
	                cmCommand.CommandTimeout = 30
	                cmCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
	                cmCommand.Parameters.AddWithValue("@fldProductFresh", blnfldProductFresh)
	                cmCommand.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)
	                cmCommand.ExecuteNonQuery()
	            End Using
	        Catch Exp As Threading.ThreadAbortException
	            Throw
	        Catch ex As Exception
	            Throw New ApplicationException("clsDbProductExpiry.Delete: Error deleting data from table ""ProductExpiry"": " & ex.Message, ex)
	        End Try
	    End Sub

	    ''' <summary>
	    ''' Deletes one or more data rows in the database corresponding to the specified keys.
	    ''' </summary>
	    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
	        ' Parameter-array delete inside the caller's transaction; the conditions are built
	        ' exactly as in the other parameter-array overloads.
	        Try
	            Dim lstConditions As New List(Of String)
	            Dim strSQL As String = "DELETE FROM [ProductExpiry]"
	            ' Validate parameters and generate conditions to filter the data being deleted
	            For Each p As SqlParameter In aspParams
	                If (Not p.ParameterName.StartsWith("@")) Then
	                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
	                End If
	                lstConditions.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
	            Next
	            If (lstConditions.Count > 0) Then
	                strSQL &= " WHERE " & String.Join(" AND ", lstConditions.ToArray())
	            End If
	            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
	                cmCommand.CommandTimeout = 30
	                cmCommand.Parameters.AddRange(aspParams)
	                cmCommand.ExecuteNonQuery()
	            End Using
	        Catch Exp As Threading.ThreadAbortException
	            Throw
	        Catch ex As Exception
	            Throw New ApplicationException("clsDbProductExpiry.Delete: Error deleting data from table ""ProductExpiry"": " & ex.Message, ex)
	        End Try
	    End Sub

#End Region

#Region " Lookups "
	    ''' <summary>
	    ''' Selects a single record from a table as a clsDrProductExpiry.
	    ''' </summary>
	    Friend Overloads Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtProductExpiry, ByVal ParamArray aspParams() As SqlParameter) As clsDrProductExpiry
	        ' Filters an already loaded table in memory with DataTable.Select rather than querying
	        ' the database, so each SqlParameter serves only as a name/value pair here and its
	        ' SqlDbType is ignored.
	        Dim lstConditions As New List(Of String)
	        Try
	            ' Convert parameters into filter conditions
	            For Each p As SqlParameter In aspParams
	                If (Not p.ParameterName.StartsWith("@")) Then
	                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
	                Else
	                    ' The String test comes before IsNumeric, so a code such as "123" is still
	                    ' compared as quoted text. Embedded apostrophes are doubled for the filter
	                    ' syntax, e.g. A'B becomes 'A''B'.
	                    If (TypeOf p.Value Is String) Then
	                        ' Strings are identified by apostrophes
	                        lstConditions.Add(p.ParameterName.Substring(1) & " = '" & CStr(p.Value).Replace("'", "''") & "'")
	                    ElseIf TypeOf p.Value Is Boolean Then
	                        ' CStr of a Boolean gives True or False, which the DataTable
	                        ' expression syntax accepts as literals, e.g. fldProductFresh = True.
	                        lstConditions.Add(p.ParameterName.Substring(1) & " = " & CStr(CBool(p.Value)))
	                    ElseIf TypeOf p.Value Is DateTime Then
	                        ' DataTable filters delimit dates with # and read them in invariant
	                        ' month/day/year form, so the culture and the format with seven
	                        ' fractional digits are fixed.
	                        lstConditions.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, p.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", p.Value))
	                    ElseIf IsNumeric(p.Value) Then
	                        ' Anything can be treated as a number doesn't require any special identifiers
	                        lstConditions.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, p.ParameterName.Substring(1) & " = {0}", p.Value))
	                    ElseIf TypeOf p.Value Is Guid Then
	                        ' Guids identified by apostrophes
	                        lstConditions.Add(p.ParameterName.Substring(1) & " = '" & p.Value.ToString() & "'")
	                    Else
	                        ' A Nothing value fails every type and IsNumeric test and reaches this
	                        ' branch, where GetType throws; either way the outer Catch reports it
	                        ' as an ApplicationException.
	                        Throw New ApplicationException("Cannot select by data type '" & p.Value.GetType().ToString() & "' on field [" & p.ParameterName.Substring(1) & "]")
	                    End If
	                End If
	            Next
	            ' Conditions are joined with AND; with no parameters the filter is empty and
	            ' Select returns every row. The array cast holds because Select builds its array
	            ' with the element type from GetRowType.
	            Dim rows() As clsDrProductExpiry = CType(dtTable.Select(String.Join(" AND ", lstConditions.ToArray())), clsDrProductExpiry())
	            ' Only the first match, in the order Select returns, is used; any further matches
	            ' are ignored, and no match gives Nothing.
	            If (rows Is Nothing) OrElse (rows.Length = 0) Then
	                Return Nothing
	            Else
	                Return rows(0)
	            End If
	        Catch Exp As Threading.ThreadAbortException
	            Throw
	        Catch ex As Exception
	            Throw New ApplicationException("clsDbProductExpiry.LookupDataRowFromTable: Error filtering data in table ""ProductExpiry"": " & ex.Message, ex)
	        End Try
	    End Function

	    ''' <summary>
	    ''' Selects records from a table as a clsDtProductExpiry.
	    ''' </summary>
	    Friend Overloads Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtProductExpiry, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductExpiry
	        Dim lstConditions As New List(Of String)
	        Dim p As SqlParameter
	        Dim rows() As clsDrProductExpiry
	        Dim row As clsDrProductExpiry
	        Dim dtResults As clsDtProductExpiry
	        Try
	            ' The results go into a fresh table with its own columns, so the source table is
	            ' left unchanged.
	            dtResults = New clsDtProductExpiry()
	            ' Convert parameters into filter conditions
	            For Each p In aspParams
	                If (Not p.ParameterName.StartsWith("@")) Then
	                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
	                Else
	                    If (TypeOf p.Value Is String) Then
	                        ' Strings are identified by apostrophes
	                        lstConditions.Add(p.ParameterName.Substring(1) & " = '" & CStr(p.Value).Replace("'", "''") & "'")
	                    ElseIf TypeOf p.Value Is Boolean Then
	                        lstConditions.Add(p.ParameterName.Substring(1) & " = " & CStr(CBool(p.Value)))
	                    ElseIf TypeOf p.Value Is DateTime Then
	                        lstConditions.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, p.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", p.Value))
	                    ElseIf IsNumeric(p.Value) Then
	                        ' Anything can be treated as a number doesn't require any special identifiers
	                        lstConditions.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, p.ParameterName.Substring(1) & " = {0}", p.Value))
	                    ElseIf TypeOf p.Value Is Guid Then
	                        ' Guids identified by apostrophes
	                        lstConditions.Add(p.ParameterName.Substring(1) & " = '" & p.Value.ToString() & "'")
	                    Else
	                        Throw New ApplicationException("Cannot select by data type '" & p.Value.GetType().ToString() & "' on field [" & p.ParameterName.Substring(1) & "]")
	                    End If
	                End If
	            Next
	            ' Same filter expression as in LookupDataRowFromTable, including the empty filter
	            ' that selects every row.
	            rows = CType(dtTable.Select(String.Join(" AND ", lstConditions.ToArray())), clsDrProductExpiry())
	            If Not rows Is Nothing Then
	                For Each row In rows
	                    ' ImportRow copies the values and the row state into dtResults, so edits
	                    ' to the returned rows do not touch the source table.
	                    dtResults.ImportRow(row)
	                Next
	            End If
	            ' An empty table, never Nothing, is returned when no row matches.
	            Return dtResults
	        Catch Exp As Threading.ThreadAbortException
	            Throw
	        Catch ex As Exception
	            Throw New ApplicationException("clsDbProductExpiry.LookupDataTableFromTable: Error filtering data in table ""ProductExpiry"": " & ex.Message, ex)
	        End Try
	    End Function

#End Region

#Region " Parameter Sets "
	    Friend Shared Function ParamfldProductCode(ByVal strfldProductCode As String) As SqlParameter
	        Return New SqlParameter() With {.ParameterName = "@fldProductCode", .SqlDbType = SqlDbType.VarChar, .Value = strfldProductCode}
	    End Function

	    ''' <summary>
	    ''' Combines the supplied value with wildcard symbols and adds it to the specified LIKE query parameter.
	    ''' </summary>
	    Friend Shared Function LikeParamfldProductCode(ByVal strfldProductCode As String) As SqlParameter
	        ' A literal '%', '_' or '[' in the input is escaped as [%], [_] or [[] so it is
	        ' not a wildcard; e.g. "10%" becomes "%10[%]%". strfldProductCode must not be
	        ' Nothing. The name matches the equality parameter, so the Delete overloads would
	        ' compare with '=' and match the wildcard text literally.
	        Return New SqlParameter() With {.ParameterName = "@fldProductCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldProductCode) & "%"}
	    End Function

	    ''' <summary>
	    ''' In the lookups this Boolean value becomes the filter literal True or False.
	    ''' </summary>
	    Friend Shared Function ParamfldProductFresh(ByVal blnfldProductFresh As Boolean) As SqlParameter
	        Return New SqlParameter() With {.ParameterName = "@fldProductFresh", .SqlDbType = SqlDbType.Bit, .Value = blnfldProductFresh}
	    End Function

	    Friend Shared Function ParamfldPackageCode(ByVal strfldPackageCode As String) As SqlParameter
	        Return New SqlParameter() With {.ParameterName = "@fldPackageCode", .SqlDbType = SqlDbType.VarChar, .Value = strfldPackageCode}
	    End Function

	    ''' <summary>
	    ''' Combines the supplied value with wildcard symbols and adds it to the specified LIKE query parameter.
	    ''' </summary>
	    Friend Shared Function LikeParamfldPackageCode(ByVal strfldPackageCode As String) As SqlParameter
	        ' A literal '%', '_' or '[' is escaped as [%], [_] or [[]; e.g. "A%" becomes
	        ' "%A[%]%". strfldPackageCode must not be Nothing.
	        Return New SqlParameter() With {.ParameterName = "@fldPackageCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldPackageCode) & "%"}
	    End Function

	    ''' <summary>
	    ''' An Integer value takes the IsNumeric branch of the lookups and is written with invariant
	    ''' formatting, e.g. fldProductBestBeforeOffset = 30.
	    ''' </summary>
	    Friend Shared Function ParamfldProductBestBeforeOffset(ByVal intfldProductBestBeforeOffset As Integer) As SqlParameter
	        Return New SqlParameter() With {.ParameterName = "@fldProductBestBeforeOffset", .SqlDbType = SqlDbType.Int, .Value = intfldProductBestBeforeOffset}
	    End Function

#End Region

Partial Friend Class clsDtProductExpiry
    Inherits TypedTableBase(Of clsDrProductExpiry)

    ''' <summary>
    ''' Column references are cached so the column properties need no name lookup; InitClass sets
    ''' them on creation and InitVars rebinds them after cloning or deserialization.
    ''' </summary>
    Private m_dcfldProductCode As DataColumn
    Private m_dcfldProductFresh As DataColumn
    Private m_dcfldPackageCode As DataColumn
    Private m_dcfldProductBestBeforeOffset As DataColumn

    ''' <summary>
    ''' BeginInit and EndInit bracket the column setup, so the table counts as initializing while
    ''' InitClass adds its four columns.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.TableName = "ProductExpiry"
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    ''' <summary>
    ''' Copies table-level settings from another table, and sets CaseSensitive, Locale and Namespace
    ''' only where they differ from the owning DataSet, so they otherwise keep inheriting from it.
    ''' table must belong to a DataSet because table.DataSet is read directly. No columns are
    ''' created here.
    ''' </summary>
    Friend Sub New(ByVal table As DataTable)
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
    ''' The base class restores the columns from the serialized data, so only the cached column
    ''' fields need rebinding.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
        Me.InitVars()
    End Sub

    Public ReadOnly Property fldProductCodeColumn() As DataColumn
        Get
            Return Me.m_dcfldProductCode
        End Get
    End Property

    Public ReadOnly Property fldProductFreshColumn() As DataColumn
        Get
            Return Me.m_dcfldProductFresh
        End Get
    End Property

    Public ReadOnly Property fldPackageCodeColumn() As DataColumn
        Get
            Return Me.m_dcfldPackageCode
        End Get
    End Property

    Public ReadOnly Property fldProductBestBeforeOffsetColumn() As DataColumn
        Get
            Return Me.m_dcfldProductBestBeforeOffset
        End Get
    End Property

    ''' <summary>
    ''' Counts every entry in Rows, which includes rows marked deleted until their changes are
    ''' accepted.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Return Me.Rows.Count
        End Get
    End Property

    ''' <summary>
    ''' The index is zero-based into Rows; an out-of-range index throws from the row collection.
    ''' </summary>
    Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrProductExpiry
        Get
            Return CType(Rows(index), clsDrProductExpiry)
        End Get
    End Property

    Public Event ProductExpiryRowChanging As ProductExpiryRowChangeEventHandler

    Public Event ProductExpiryRowChanged As ProductExpiryRowChangeEventHandler

    Public Event ProductExpiryRowDeleting As ProductExpiryRowChangeEventHandler

    Public Event ProductExpiryRowDeleted As ProductExpiryRowChangeEventHandler

    Public Overloads Sub AddProductExpiryRow(ByVal row As clsDrProductExpiry)
        Me.Rows.Add(row)
    End Sub

    ''' <summary>
    ''' Values are placed by position, so this array must keep the column order that InitClass
    ''' creates: product code, fresh flag, package code, best-before offset.
    ''' </summary>
    Public Overloads Function AddProductExpiryRow(ByVal fldProductCode As String, ByVal fldProductFresh As Boolean, ByVal fldPackageCode As String, ByVal fldProductBestBeforeOffset As Integer) As clsDrProductExpiry
        Dim rowclsDrProductExpiry As clsDrProductExpiry = CType(Me.NewRow, clsDrProductExpiry)
        Dim columnValuesArray() As Object = New Object() {fldProductCode, fldProductFresh, fldPackageCode, fldProductBestBeforeOffset}
        rowclsDrProductExpiry.ItemArray = columnValuesArray
        Me.Rows.Add(rowclsDrProductExpiry)
        Return rowclsDrProductExpiry
    End Function

    ''' <summary>
    ''' The base Clone copies the schema into a new instance from CreateInstance; InitVars then
    ''' points the cached column fields at the clone's own columns.
    ''' </summary>
    Public Overrides Function Clone() As DataTable
        Dim cln As clsDtProductExpiry = CType(MyBase.Clone, clsDtProductExpiry)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Lets base methods such as Clone produce this typed table instead of a plain DataTable.
    ''' </summary>
    Protected Overrides Function CreateInstance() As DataTable
        Return New clsDtProductExpiry()
    End Function

    ''' <summary>
    ''' Looks up each column by the names defined in clsDbProductExpiry; a column that is not
    ''' present leaves its field Nothing.
    ''' </summary>
    Friend Sub InitVars()
        Me.m_dcfldProductCode = MyBase.Columns(clsDbProductExpiry.FieldNamefldProductCode)
        Me.m_dcfldProductFresh = MyBase.Columns(clsDbProductExpiry.FieldNamefldProductFresh)
        Me.m_dcfldPackageCode = MyBase.Columns(clsDbProductExpiry.FieldNamefldPackageCode)
        Me.m_dcfldProductBestBeforeOffset = MyBase.Columns(clsDbProductExpiry.FieldNamefldProductBestBeforeOffset)
    End Sub

    ''' <summary>
    ''' All four columns are non-nullable, so a row can be added only once every field holds a
    ''' value.
    ''' </summary>
    Private Sub InitClass()
        Me.m_dcfldProductCode = New DataColumn(clsDbProductExpiry.FieldNamefldProductCode, GetType(System.String), Nothing, System.Data.MappingType.Element)
        Me.m_dcfldProductCode.AllowDBNull = False
        MyBase.Columns.Add(Me.m_dcfldProductCode)
        Me.m_dcfldProductFresh = New DataColumn(clsDbProductExpiry.FieldNamefldProductFresh, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
        Me.m_dcfldProductFresh.AllowDBNull = False
        MyBase.Columns.Add(Me.m_dcfldProductFresh)
        Me.m_dcfldPackageCode = New DataColumn(clsDbProductExpiry.FieldNamefldPackageCode, GetType(System.String), Nothing, System.Data.MappingType.Element)
        Me.m_dcfldPackageCode.AllowDBNull = False
        MyBase.Columns.Add(Me.m_dcfldPackageCode)
        Me.m_dcfldProductBestBeforeOffset = New DataColumn(clsDbProductExpiry.FieldNamefldProductBestBeforeOffset, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
        Me.m_dcfldProductBestBeforeOffset.AllowDBNull = False
        MyBase.Columns.Add(Me.m_dcfldProductBestBeforeOffset)
    End Sub

    Public Function NewProductExpiryRow() As clsDrProductExpiry
        Return CType(Me.NewRow, clsDrProductExpiry)
    End Function

    ''' <summary>
    ''' Makes NewRow and every row the table creates a clsDrProductExpiry, which the casts in Item,
    ''' NewProductExpiryRow and AddProductExpiryRow rely on.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New clsDrProductExpiry(builder)
    End Function

    ''' <summary>
    ''' Also sets the element type of the arrays returned by Select, which is why the lookups can
    ''' cast their result to clsDrProductExpiry().
    ''' </summary>
    Protected Overrides Function GetRowType() As System.Type
        Return GetType(clsDrProductExpiry)
    End Function

    ''' <summary>
    ''' The base handler runs first, so the standard RowChanged event fires before the typed one;
    ''' ProductExpiryRowChangedEvent is the hidden field Visual Basic creates for the event and is
    ''' Nothing while no handler is attached.
    ''' </summary>
    Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
        MyBase.OnRowChanged(e)
        If (Not Me.ProductExpiryRowChangedEvent Is Nothing) Then
            RaiseEvent ProductExpiryRowChanged(Me, New clsDtProductExpiryRowChangeEventArgs(CType(e.Row, clsDrProductExpiry), e.Action))
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for changes still in progress: the base RowChanging fires first, then the typed
    ''' event, and only when a handler is attached.
    ''' </summary>
    Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
        MyBase.OnRowChanging(e)
        If (Not Me.ProductExpiryRowChangingEvent Is Nothing) Then
            RaiseEvent ProductExpiryRowChanging(Me, New clsDtProductExpiryRowChangeEventArgs(CType(e.Row, clsDrProductExpiry), e.Action))
        End If
    End Sub
End Class

End Class
