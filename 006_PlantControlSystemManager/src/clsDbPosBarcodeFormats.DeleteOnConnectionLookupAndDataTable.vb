' Deletes rows from the PosBarcodeFormats database table and filters rows already loaded in
' memory, using SqlParameter objects to name a column and carry its value. The Param functions
' build those parameters, and their names, minus the leading '@', double as column names. That
' lets the same parameters drive either a SQL DELETE WHERE clause or a DataTable.Select filter
' expression. Database work runs on a connection the caller supplies, optionally inside the
' caller's transaction, and any error other than a thread abort comes back wrapped in an
' ApplicationException that names the method. The nested typed DataTable defines three non-null
' columns, ID, PrefixMatch and DataFormat, and hands out rows of the typed row class.
#Region " Imports "

Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Runtime.Serialization

#End Region

Partial Friend NotInheritable Class clsDbPosBarcodeFormats

#Region " Delete DataRow(s) "

    ''' <summary>
    ''' Deletes the row whose ID equals intID. The connection must already be open. An ID that
    ''' matches nothing deletes nothing and raises no error, because the affected-row count from
    ''' ExecuteNonQuery is discarded.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intID As Integer)
        Try
            Dim strSql As String = "DELETE FROM [PosBarcodeFormats] WHERE [ID] = @ID"
            '
            Using cmdSql As New SqlCommand(strSql, scConnection)
                cmdSql.CommandTimeout = 30
                ' Add SqlParameter
                cmdSql.Parameters.AddWithValue("@ID", intID)
                ' Execute query
                cmdSql.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so the general handler below does not turn it
            ' into an ApplicationException.
            Throw
        Catch ex As Exception
            ' Other failures keep the original exception as InnerException, and its message is
            ' appended after the method and table name.
            Throw New ApplicationException("clsDbPosBarcodeFormats.Delete: Error deleting data from table ""PosBarcodeFormats"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstParams As New List(Of String)
            '
            ' Create a list of field/value statements for the WHERE clause
            strSql = "DELETE FROM [PosBarcodeFormats]"
            '
            For Each spParam In aspParams
                ' The name is both the placeholder and, with '@' trimmed, the bracketed column
                ' name, so it must match a column of the table.
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            '
            ' Add the WHERE clause to the SQL statement if it exists
            If lstParams.Count > 0 Then strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            '
            Using cmdSql As New SqlCommand(strSql, scConnection)
                cmdSql.CommandTimeout = 30
                ' Add SqlParameter
                cmdSql.Parameters.AddRange(aspParams)
                ' Execute query
                cmdSql.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosBarcodeFormats.Delete: Error deleting data from table ""PosBarcodeFormats"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the ID overload, but the command joins stTransaction, which SqlClient requires
    ''' when the connection has a pending local transaction. Committing or rolling back is left to
    ''' the caller.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intID As Integer)
        Try
            Dim strSql As String = "DELETE FROM [PosBarcodeFormats] WHERE [ID] = @ID"
            '
            Using cmdSql As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSql.CommandTimeout = 30
                ' Add SqlParameter
                cmdSql.Parameters.AddWithValue("@ID", intID)
                ' Execute query
                cmdSql.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosBarcodeFormats.Delete: Error deleting data from table ""PosBarcodeFormats"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transaction-aware form of the parameter-list delete. The WHERE clause is built the same way,
    ''' and an empty parameter list still deletes all rows, inside the transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstParams As New List(Of String)
            '
            ' Create a list of field/value statements for the WHERE clause
            strSql = "DELETE FROM [PosBarcodeFormats]"
            '
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            '
            ' Add the WHERE clause to the SQL statement if it exists
            If lstParams.Count > 0 Then strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            '
            Using cmdSql As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSql.CommandTimeout = 30
                ' Add SqlParameter
                cmdSql.Parameters.AddRange(aspParams)
                ' Execute query
                cmdSql.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosBarcodeFormats.Delete: Error deleting data from table ""PosBarcodeFormats"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region " Lookup data from a DataTable "

    ''' <summary>
    ''' Turns each parameter into a term of a DataTable filter expression and returns the first row
    ''' that dtTable.Select yields, or Nothing when none match. No sort order is passed to Select.
    ''' With no parameters the filter is empty, so Select returns all rows and the table's first row
    ''' comes back.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtPosBarcodeFormats, ByVal ParamArray aspParams() As SqlParameter) As clsDrPosBarcodeFormats
        Dim astrWhere As New List(Of String)
        '
        Try
            Dim spParam As SqlParameter
            '
            For Each spParam In aspParams
                ' Substring(1) drops only the first character to get the column name, and the name
                ' goes into the expression without brackets.
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String is tested before IsNumeric, so a string such as "123" is still quoted.
                ' Embedded quotes are doubled, so AB'C becomes PrefixMatch = 'AB''C'.
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & DirectCast(spParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    astrWhere.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value).ToString)
                ElseIf TypeOf spParam.Value Is Date Then
                    ' Dates use the expression language's #...# literal with a fixed month/day
                    ' order and the invariant culture, so the filter does not depend on the
                    ' thread's regional settings.
                    astrWhere.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' The invariant number format keeps a decimal point, so 1.5 is written as 1.5
                    ' and never as 1,5.
                    astrWhere.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    ' A Guid is written as a quoted string in its default hyphenated form.
                    astrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    ' Any other type, including DBNull, lands here. A Nothing value also arrives
                    ' here and fails on the GetType call itself; that error is then wrapped by the
                    ' handler below.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            '
            Dim arowData() As DataRow = dtTable.Select(String.Join(" AND ", astrWhere.ToArray))
            If arowData Is Nothing OrElse arowData.Length = 0 Then Return Nothing
            ' The cast holds because the typed table creates its rows as clsDrPosBarcodeFormats.
            ' The returned row is still part of dtTable, so editing it edits dtTable.
            Return DirectCast(arowData(0), clsDrPosBarcodeFormats)
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosBarcodeFormats.LookupDataRowFromTable: Error filtering data in table ""PosBarcodeFormats"": " & ex.Message, ex)
        End Try
        '
    End Function

    ''' <summary>
    ''' Applies the same filter rules as LookupDataRowFromTable but copies every match into a new,
    ''' empty typed table, so edits to the result do not touch dtTable. An empty parameter list
    ''' copies all rows, and no matches gives an empty table rather than Nothing.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtPosBarcodeFormats, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosBarcodeFormats
        Dim spParam As SqlParameter
        Dim astrWhere As New List(Of String)
        '
        Try
            Dim dtSelect As New clsDtPosBarcodeFormats
            '
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & DirectCast(spParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    astrWhere.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value).ToString)
                ElseIf TypeOf spParam.Value Is Date Then
                    astrWhere.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    astrWhere.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    astrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            '
            Dim arowData() As DataRow = dtTable.Select(String.Join(" AND ", astrWhere.ToArray))
            If arowData IsNot Nothing Then
                For Each rowData As clsDrPosBarcodeFormats In arowData
                    ' ImportRow copies the values and row state into dtSelect, and the source row
                    ' stays in dtTable.
                    dtSelect.ImportRow(rowData)
                Next
            End If
            Return dtSelect
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosBarcodeFormats.LookupDataTableFromTable: Error filtering data in table ""PosBarcodeFormats"": " & ex.Message, ex)
        End Try
        '
    End Function

#End Region

#Region " SqlParameter(s) "

    ''' <summary>
    ''' Typed as Int and named to match the ID column, so it works with both Delete and the lookup
    ''' functions.
    ''' </summary>
    Friend Shared Function ParamID(ByVal intID As Integer) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@ID", .SqlDbType = SqlDbType.Int, .Value = intID}
    End Function

    ''' <summary>
    ''' VarChar, so the value is sent to SQL Server as non-Unicode text.
    ''' </summary>
    Friend Shared Function ParamPrefixMatch(ByVal strPrefixMatch As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@PrefixMatch", .SqlDbType = SqlDbType.VarChar, .Value = strPrefixMatch}
    End Function

    Friend Shared Function LikeParamPrefixMatch(ByVal strPrefixMatch As String) As SqlParameter
        ' Wraps the text in % for a LIKE match and escapes any %, _ or [ in it as [%], [_] or
        ' [[], so "10%" becomes "%10[%]%". strPrefixMatch must not be Nothing.
        Return New SqlParameter With {.ParameterName = "@PrefixMatch", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strPrefixMatch) & "%"}
    End Function

    Friend Shared Function ParamDataFormat(ByVal strDataFormat As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@DataFormat", .SqlDbType = SqlDbType.VarChar, .Value = strDataFormat}
    End Function

    ''' <summary>
    ''' Applies the same % wrapping as LikeParamPrefixMatch, here to DataFormat, passing the text
    ''' through EscapeLikeWildcards first.
    ''' </summary>
    Friend Shared Function LikeParamDataFormat(ByVal strDataFormat As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@DataFormat", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strDataFormat) & "%"}
    End Function

#End Region

#Region " Typed DataTable "

    ''' <summary>
    ''' Typed table for PosBarcodeFormats. Its three column fields must be re-bound through InitVars
    ''' whenever the columns come from somewhere other than InitClass.
    ''' </summary>
    Friend Class clsDtPosBarcodeFormats
        Inherits TypedTableBase(Of clsDrPosBarcodeFormats)

        Private m_dcID As DataColumn
        Private m_dcPrefixMatch As DataColumn
        Private m_dcDataFormat As DataColumn

        Public Event PosBarcodeFormatsRowChanging As PosBarcodeFormatsRowChangeEventHandler
        Public Event PosBarcodeFormatsRowChanged As PosBarcodeFormatsRowChangeEventHandler
        Public Event PosBarcodeFormatsRowDeleting As PosBarcodeFormatsRowChangeEventHandler
        Public Event PosBarcodeFormatsRowDeleted As PosBarcodeFormatsRowChangeEventHandler

        Public Delegate Sub PosBarcodeFormatsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtPosBarcodeFormatsRowChangeEventArgs)

        ''' <summary>
        ''' Columns are added between BeginInit and EndInit, the usual DataTable pattern for setting
        ''' up a table's schema in one step.
        ''' </summary>
        Public Sub New()
            Me.TableName = "PosBarcodeFormats"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from table, writing case sensitivity, locale and namespace
        ''' only where table differs from its DataSet, so table.DataSet must not be Nothing. No
        ''' columns are copied here.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            Me.TableName = table.TableName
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
        ''' Base deserialization restores the columns, and then InitVars points the column fields at
        ''' them by name.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property IDColumn() As DataColumn
            Get
                Return m_dcID
            End Get
        End Property

        Public ReadOnly Property PrefixMatchColumn() As DataColumn
            Get
                Return m_dcPrefixMatch
            End Get
        End Property

        Public ReadOnly Property DataFormatColumn() As DataColumn
            Get
                Return m_dcDataFormat
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The index is a position in Rows, so an out-of-range index throws from the Rows
        ''' collection.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrPosBarcodeFormats
            Get
                Return CType(Me.Rows(index), clsDrPosBarcodeFormats)
            End Get
        End Property

        Public Sub AddPosBarcodeFormatsRow(ByVal row As clsDrPosBarcodeFormats)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Values are placed by position in ItemArray, following the column order set in InitClass:
        ''' ID, PrefixMatch, DataFormat. All three columns disallow DBNull, so a missing value fails
        ''' when the row is added.
        ''' </summary>
        Public Function AddPosBarcodeFormatsRow(ByVal ID As Integer, ByVal PrefixMatch As String, ByVal DataFormat As String) As clsDrPosBarcodeFormats
            Dim rowPosBarcodeFormats As clsDrPosBarcodeFormats = CType(Me.NewRow, clsDrPosBarcodeFormats)
            Dim aobjValues() As Object = New Object() {ID, PrefixMatch, DataFormat}
            rowPosBarcodeFormats.ItemArray = aobjValues
            Me.Rows.Add(rowPosBarcodeFormats)
            Return rowPosBarcodeFormats
        End Function

        ''' <summary>
        ''' MyBase.Clone builds the copy through CreateInstance and copies the schema, but not the
        ''' column fields. InitVars re-binds those fields to the clone's own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim dtClone As clsDtPosBarcodeFormats = CType(MyBase.Clone, clsDtPosBarcodeFormats)
            dtClone.InitVars()
            Return dtClone
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtPosBarcodeFormats
        End Function

        ''' <summary>
        ''' Looks up the columns by the FieldName names, so those names must match the ones
        ''' InitClass uses.
        ''' </summary>
        Friend Sub InitVars()
            m_dcID = Me.Columns(FieldNameID)
            m_dcPrefixMatch = Me.Columns(FieldNamePrefixMatch)
            m_dcDataFormat = Me.Columns(FieldNameDataFormat)
        End Sub

        Private Sub InitClass()
            m_dcID = New DataColumn(FieldNameID, GetType(Integer), Nothing, MappingType.Element)
            m_dcID.AllowDBNull = False
            Me.Columns.Add(m_dcID)
            m_dcPrefixMatch = New DataColumn(FieldNamePrefixMatch, GetType(String), Nothing, MappingType.Element)
            m_dcPrefixMatch.AllowDBNull = False
            Me.Columns.Add(m_dcPrefixMatch)
            m_dcDataFormat = New DataColumn(FieldNameDataFormat, GetType(String), Nothing, MappingType.Element)
            m_dcDataFormat.AllowDBNull = False
            Me.Columns.Add(m_dcDataFormat)
        End Sub

        Public Function NewPosBarcodeFormatsRow() As clsDrPosBarcodeFormats
            Return CType(Me.NewRow, clsDrPosBarcodeFormats)
        End Function

        ''' <summary>
        ''' Makes NewRow, and so every row this table creates, a clsDrPosBarcodeFormats. The CType
        ''' casts elsewhere in this class depend on that.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrPosBarcodeFormats(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(clsDrPosBarcodeFormats)
        End Function

        ''' <summary>
        ''' Base handlers run first, and then the typed event is raised with the row cast to the
        ''' typed class and the same action. The three overrides below follow the same pattern.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent PosBarcodeFormatsRowChanged(Me, New clsDtPosBarcodeFormatsRowChangeEventArgs(CType(e.Row, clsDrPosBarcodeFormats), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent PosBarcodeFormatsRowChanging(Me, New clsDtPosBarcodeFormatsRowChangeEventArgs(CType(e.Row, clsDrPosBarcodeFormats), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent PosBarcodeFormatsRowDeleted(Me, New clsDtPosBarcodeFormatsRowChangeEventArgs(CType(e.Row, clsDrPosBarcodeFormats), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent PosBarcodeFormatsRowDeleting(Me, New clsDtPosBarcodeFormatsRowChangeEventArgs(CType(e.Row, clsDrPosBarcodeFormats), e.Action))
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection outright instead of marking it Deleted.
        ''' </summary>
        Public Sub RemovePosBarcodeFormatsRow(ByVal row As clsDrPosBarcodeFormats)
            Me.Rows.Remove(row)
        End Sub

    End Class

#End Region

End Class
