' Provides shared data access for the Config table of key/value rows, and holds the typed table
' class that keeps those rows in memory. Reads use SqlDataAdapter to fill a caller's DataSet under
' the table name "Config". A read selects either a single key or rows matching WHERE clauses built
' from the names and values of caller-supplied SqlParameters. Deletes follow the same patterns, in
' overloads that either open their own connection or use a caller's connection and transaction.
' The Lookup functions filter an already loaded typed table in memory with DataTable.Select
' instead of querying, the Param factories build parameters whose names match the column names
' those builders expect, and GetConfigDictionary reads the whole table into a key-to-value
' dictionary.
Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsRalbetoDbConfig

#Region "Types, Constants, and Variable Declarations"
    Partial Friend Class clsRalbetoDtConfig
        Inherits TypedTableBase(Of clsRalbetoDrConfig)



        ''' <summary>
        ''' Builds an empty standalone table named "Config"; InitClass runs between BeginInit and
        ''' EndInit, the order ISupportInitialize expects for configuring a table before use.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            Me.TableName = "Config"
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies the schema-level settings of an existing table. CaseSensitive, Locale and
        ''' Namespace are copied only when they differ from the owning DataSet's, so otherwise this
        ''' table keeps its own defaults; table must belong to a DataSet, since table.DataSet is
        ''' read unconditionally.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.new()

            Me.TableName = table.TableName
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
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
        ''' Deserialization constructor: the base class restores the table from info, and InitVars
        ''' then runs against the restored table.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        Public ReadOnly Property fldConfigKeyColumn() As DataColumn
            Get
                Return Me.m_dcfldConfigKey
            End Get
        End Property

        Public ReadOnly Property fldConfigValueColumn() As DataColumn
            Get
                Return Me.m_dcfldConfigValue
            End Get
        End Property

        ''' <summary>
        ''' Counts every row in Rows, including rows marked Deleted, since those stay in the
        ''' collection until AcceptChanges removes them.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at index to the typed row class; an index outside 0 to Count - 1 fails
        ''' inside Rows itself.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrConfig
            Get
                Return CType(Me.Rows(index), clsRalbetoDrConfig)
            End Get
        End Property

        Public Event ConfigRowChanging As ConfigRowChangeEventHandler

        Public Event ConfigRowChanged As ConfigRowChangeEventHandler

        Public Event ConfigRowDeleting As ConfigRowChangeEventHandler

    End Class
#End Region

#Region "Constant Declarations"
#End Region

#Region "Methods"
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())


        Try
            Dim sbSQL As String
            Dim aWheres As New List(Of String)()
            Dim sqlParam As SqlParameter

            sbSQL = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"


            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sqlParam.ParameterName)
                End If

                ' The choice rests on the value's runtime type, not on SqlDbType. A String built
                ' by ParamfldConfigKey still becomes LIKE, and any %, _ or [ in it then acts as a
                ' pattern; LikeParamfldConfigKey escapes those and adds the surrounding %.
                If TypeOf sqlParam.Value Is String Then
                    aWheres.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                Else
                    aWheres.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next

            If aWheres.Count > 0 Then
                sbSQL &= " WHERE " & Join(aWheres.ToArray(), " AND ")
            End If

            Using cmDataAdapter As New SqlCommand(sbSQL, scConnection, stTransaction)

                ' Seconds the command may run before SqlClient aborts it, the same limit as in the
                ' other Fill and Delete methods.
                cmDataAdapter.CommandTimeout = 15

                ' AddRange attaches the caller's parameter objects themselves. SqlClient lets a
                ' parameter belong to only one collection, so each call needs freshly built
                ' parameters rather than ones already used in an earlier command.
                cmDataAdapter.Parameters.AddRange(aspParams)

                Using daAdapater As New SqlDataAdapter(cmDataAdapter)

                    ' Fill opens scConnection itself if it is closed and closes it again
                    ' afterwards. Rows go into dsDataSet's "Config" table, which is created if
                    ' absent and otherwise appended to, or merged by primary key if one is
                    ' defined.
                    daAdapater.Fill(dsDataSet, "Config")

                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            ' Rethrown unwrapped so the handler below doesn't turn a thread abort into an
            ' ApplicationException.
            Throw

        Catch ex As Exception
            ' Any other failure is rethrown as an ApplicationException carrying the original as
            ' InnerException, including the missing-'@' exception raised above.
            Throw New ApplicationException("clsRalbetoDbConfig.Fill: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a data set with a list of Config row(s), 
    ''' filtered by values specified in the params array
    ''' ...ORDER BY a column name(s)
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())

        Try
            Dim sbSQL As String
            Dim aWheres As New List(Of String)()
            Dim sqlParam As SqlParameter

            sbSQL = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"


            ' Builds the WHERE clause exactly as FillLike does.
            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sqlParam.ParameterName)
                End If

                If TypeOf sqlParam.Value Is String Then
                    aWheres.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                Else
                    aWheres.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next

            If aWheres.Count > 0 Then
                sbSQL &= " WHERE " & Join(aWheres.ToArray(), " AND ")
            End If

            ' Each comma-separated part of strOrderBy is checked before anything is appended. A
            ' Nothing or empty strOrderBy splits into one empty part that matches neither column
            ' and so throws, which means an ORDER BY is always required here.
            For Each sOrderPart As String In If(strOrderBy, "").Split(","c)
                Dim sColumn As String = sOrderPart.Trim()
                ' A trailing direction is stripped for the check only, e.g. " [fldConfigValue]
                ' desc" trims to "[fldConfigValue] desc", loses " desc" to become
                ' "[fldConfigValue]", and after the bracket trim below is "fldConfigValue".
                If sColumn.EndsWith(" DESC", StringComparison.OrdinalIgnoreCase) OrElse sColumn.EndsWith(" ASC", StringComparison.OrdinalIgnoreCase) Then
                    sColumn = sColumn.Substring(0, sColumn.LastIndexOf(" "c)).Trim()
                End If
                sColumn = sColumn.Trim("["c, "]"c)
                ' Only the two columns named by FieldNamefldConfigKey and FieldNamefldConfigValue
                ' pass, compared case-insensitively. Any other text, such as a function call or an
                ' extra word, throws before anything is queried.
                If Not String.Equals(sColumn, FieldNamefldConfigKey, StringComparison.OrdinalIgnoreCase) AndAlso Not String.Equals(sColumn, FieldNamefldConfigValue, StringComparison.OrdinalIgnoreCase) Then
                    Throw New ApplicationException("Invalid sort column: " + sOrderPart)
                End If
            Next

            ' The caller's original string is appended, so the brackets and ASC/DESC stripped
            ' during the check are kept in the SQL.
            sbSQL &= " ORDER BY " & strOrderBy

            Using cmDataAdapter As New SqlCommand(sbSQL, scConnection, stTransaction)

                cmDataAdapter.CommandTimeout = 15

                cmDataAdapter.Parameters.AddRange(aspParams)

                Using daAdapater As New SqlDataAdapter(cmDataAdapter)

                    daAdapater.Fill(dsDataSet, "Config")

                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbConfig.Fill: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Fills dsDataSet's "Config" table with the row whose key equals strfldConfigKey exactly; no
    ''' wildcards apply here. Because the read runs under stTransaction, it sees that transaction's
    ''' uncommitted changes.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldConfigKey As String)


        Try
            Dim ssqlSelect As String = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config] WHERE [fldConfigKey] = @fldConfigKey"


            Using cmDataAdapter As New SqlCommand(ssqlSelect, scConnection, stTransaction)

                cmDataAdapter.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the String. A Nothing key leaves the
                ' parameter without a value, which SqlClient reports as not supplied, and that
                ' error is wrapped below.
                cmDataAdapter.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)


                Using daAdapater As New SqlDataAdapter(cmDataAdapter)

                    daAdapater.Fill(dsDataSet, "Config")

                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbConfig.Fill: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Deletes the row with the given key on a connection of its own, opened from
    ''' modGlobals.Connection.RalbetoConnectionString. The delete therefore commits by itself and
    ''' cannot join a caller's transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal strfldConfigKey As String)

        Try
            Dim ssqlDelete As String = "DELETE FROM [Config] WHERE [fldConfigKey] = @fldConfigKey"

            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                scConnection.Open()

                Using cmDelete As New SqlCommand(ssqlDelete, scConnection)

                    cmDelete.CommandTimeout = 15
                    cmDelete.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)

                    cmDelete.ExecuteNonQuery()

                End Using

                scConnection.Close()
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbConfig.Delete: Error deleting data from table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes rows matching every parameter, on a connection of its own. Unlike FillLike, every
    ''' condition here is "=" whatever the value's type, so a LikeParam parameter is compared
    ''' literally, including its % signs. With no parameters no WHERE is added and every row of
    ''' Config is deleted.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams As SqlParameter())


        Try
            Dim sbSQL As String
            Dim aWheres As New List(Of String)()
            Dim sqlParam As SqlParameter

            sbSQL = "DELETE FROM [Config]"

            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                scConnection.Open()

                For Each sqlParam In aspParams
                    If Not sqlParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sqlParam.ParameterName)
                    End If
                    aWheres.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                Next

                If aWheres.Count > 0 Then
                    sbSQL &= " WHERE " & Join(aWheres.ToArray(), " AND ")
                End If

                Using cmDelete As New SqlCommand(sbSQL, scConnection)

                    cmDelete.CommandTimeout = 15
                    ' The objects passed in are attached to this command, so the same rule as in
                    ' FillLike applies: build fresh parameters for each call.
                    cmDelete.Parameters.AddRange(aspParams)

                    cmDelete.ExecuteNonQuery()

                End Using


                scConnection.Close()
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbConfig.Delete: Error deleting data from table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Uses the caller's connection, which must already be open because ExecuteNonQuery does not
    ''' open it. No transaction is set, so SqlClient refuses to run the command if the connection
    ''' has a pending local transaction; use the overload taking stTransaction then.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal strfldConfigKey As String)


        Try
            Dim ssqlDelete As String = "DELETE FROM [Config] WHERE [fldConfigKey] = @fldConfigKey"

            Using cmDelete As New SqlCommand(ssqlDelete, scConnection)

                cmDelete.CommandTimeout = 15
                cmDelete.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)

                cmDelete.ExecuteNonQuery()

            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbConfig.Delete: Error deleting data from table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Parameter-driven delete on the caller's open connection, building the same "=" conditions as
    ''' the self-connecting overload. No parameters means every row is deleted, and the
    ''' open-connection and no-transaction rules of the single-key overload apply.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())


        Try
            Dim sbSQL As String
            Dim aWheres As New List(Of String)()
            Dim sqlParam As SqlParameter

            sbSQL = "DELETE FROM [Config]"


            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sqlParam.ParameterName)
                End If
                aWheres.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next

            If aWheres.Count > 0 Then
                sbSQL &= " WHERE " & Join(aWheres.ToArray(), " AND ")
            End If

            Using cmDelete As New SqlCommand(sbSQL, scConnection)

                cmDelete.CommandTimeout = 15
                cmDelete.Parameters.AddRange(aspParams)

                cmDelete.ExecuteNonQuery()

            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbConfig.Delete: Error deleting data from table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Single-key delete enlisted in stTransaction, so it is undone if the caller rolls back;
    ''' stTransaction must belong to scConnection, or SqlClient rejects the command.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldConfigKey As String)

        Try
            Dim ssqlDelete As String = "DELETE FROM [Config] WHERE [fldConfigKey] = @fldConfigKey"


            Using cmDelete As New SqlCommand(ssqlDelete, scConnection, stTransaction)

                cmDelete.CommandTimeout = 15
                cmDelete.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)

                cmDelete.ExecuteNonQuery()

            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbConfig.Delete: Error deleting data from table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Parameter-driven delete inside the caller's transaction; the conditions, the empty-parameter
    ''' case and parameter ownership are the same as in the other parameter overloads.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())


        Try
            Dim sbSQL As String
            Dim aWheres As New List(Of String)()
            Dim sqlParam As SqlParameter

            sbSQL = "DELETE FROM [Config]"


            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sqlParam.ParameterName)
                End If
                aWheres.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next

            If aWheres.Count > 0 Then
                sbSQL &= " WHERE " & Join(aWheres.ToArray(), " AND ")
            End If

            Using cmDelete As New SqlCommand(sbSQL, scConnection, stTransaction)

                cmDelete.CommandTimeout = 15
                cmDelete.Parameters.AddRange(aspParams)

                cmDelete.ExecuteNonQuery()

            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbConfig.Delete: Error deleting data from table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Searches an already loaded table in memory, with no database round trip, and returns the
    ''' first row matching every parameter, or Nothing when none does. The parameters become a
    ''' DataTable.Select filter expression rather than SQL, so each value is written into the
    ''' expression as a literal of the matching kind. With no parameters the filter is empty and the
    ''' first current row is returned, or Nothing if there is none.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtConfig, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDrConfig
        Dim dtfiltered() As clsRalbetoDrConfig
        Dim sFieldFilters As New System.Collections.Generic.List(Of String)()

        Try

            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sqlParam.ParameterName)
                End If
                ' String is tested before IsNumeric because IsNumeric("12") is True, and a
                ' numeric-looking string would otherwise lose its quotes and compare as a number.
                ' Quotes inside the value are doubled, so it's becomes 'it''s'.
                If TypeOf sqlParam.Value Is String Then
                    sFieldFilters.Add(sqlParam.ParameterName.Substring(1) + " = '" + CStr(sqlParam.Value).Replace("'", "''") + "'")
                ElseIf TypeOf sqlParam.Value Is Boolean Then
                    ' CStr gives "True" or "False", which the filter expression syntax reads as
                    ' Boolean literals.
                    sFieldFilters.Add(sqlParam.ParameterName.Substring(1) + " = " + CStr(CBool(sqlParam.Value)))
                ElseIf TypeOf sqlParam.Value Is Date Then
                    ' Dates become #...# literals in a fixed month/day/year pattern with seven
                    ' fractional-second digits and invariant culture, so the filter parses the
                    ' same under any regional settings.
                    sFieldFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, sqlParam.ParameterName.Substring(1) + " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", sqlParam.Value))
                ElseIf IsNumeric(sqlParam.Value) Then
                    ' Invariant number formatting keeps '.' as the decimal separator, so 2.5 stays
                    ' "2.5" rather than "2,5" under a culture that uses commas.
                    sFieldFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, sqlParam.ParameterName.Substring(1) + " = {0}", sqlParam.Value))
                ElseIf TypeOf sqlParam.Value Is Guid Then
                    ' A Guid is compared as its quoted string form.
                    sFieldFilters.Add(sqlParam.ParameterName.Substring(1) + " = '" + sqlParam.Value.ToString + "'")
                Else
                    ' Any other type, e.g. a byte array, cannot be expressed in the filter and
                    ' aborts the lookup.
                    Throw New ApplicationException("Cannot select by data type '" + sqlParam.Value.GetType().ToString() + "' on field [" + sqlParam.ParameterName.Substring(1) + "]")
                End If
            Next

            ' All conditions must hold. Select searches only current rows, so rows marked Deleted
            ' are never matched.
            dtfiltered = CType(dtTable.Select(String.Join(" AND ", sFieldFilters.ToArray())), clsRalbetoDrConfig())
            If dtfiltered Is Nothing OrElse dtfiltered.Length = 0 Then
                Return Nothing
            End If
            ' Only the first match is returned, even when several rows satisfy the filter.
            Return dtfiltered(0)

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbConfig.LookupDataRowFromTable: Error filtering data in table ""Config"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Applies the same filter as LookupDataRowFromTable but copies every match into a new table
    ''' and returns it. No match gives an empty table rather than Nothing, and dtTable itself is
    ''' left unchanged.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtConfig, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtConfig
        Dim dtfiltered() As clsRalbetoDrConfig
        Dim sFieldFilters As New System.Collections.Generic.List(Of String)()
        Dim sqlParam As SqlParameter
        Dim drConfig As clsRalbetoDrConfig
        Dim dtConfig As clsRalbetoDtConfig

        Try
            dtConfig = New clsRalbetoDtConfig()

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sqlParam.ParameterName)
                End If
                If TypeOf sqlParam.Value Is String Then
                    sFieldFilters.Add(sqlParam.ParameterName.Substring(1) + " = '" + CStr(sqlParam.Value).Replace("'", "''") + "'")
                ElseIf TypeOf sqlParam.Value Is Boolean Then
                    sFieldFilters.Add(sqlParam.ParameterName.Substring(1) + " = " + CStr(CBool(sqlParam.Value)))
                ElseIf TypeOf sqlParam.Value Is Date Then
                    sFieldFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, sqlParam.ParameterName.Substring(1) + " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", sqlParam.Value))
                ElseIf IsNumeric(sqlParam.Value) Then
                    sFieldFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, sqlParam.ParameterName.Substring(1) + " = {0}", sqlParam.Value))
                ElseIf TypeOf sqlParam.Value Is Guid Then
                    sFieldFilters.Add(sqlParam.ParameterName.Substring(1) + " = '" + sqlParam.Value.ToString + "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" + sqlParam.Value.GetType().ToString() + "' on field [" + sqlParam.ParameterName.Substring(1) + "]")
                End If
            Next

            dtfiltered = CType(dtTable.Select(String.Join(" AND ", sFieldFilters.ToArray())), clsRalbetoDrConfig())
            If dtfiltered IsNot Nothing Then
                For Each drConfig In dtfiltered
                    ' ImportRow copies the row's current and original values and its RowState, so
                    ' the copy keeps pending edits and changing it doesn't touch the source row.
                    dtConfig.ImportRow(drConfig)
                Next
            End If

            Return dtConfig

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbConfig.LookupDataTableFromTable: Error filtering data in table ""Config"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' The parameter name doubles as the column name for the WHERE and filter builders above, so it
    ''' must stay "@" plus the exact column name. The value is used as given, and FillLike still
    ''' compares it with LIKE because it is a String.
    ''' </summary>
    Friend Shared Function ParamfldConfigKey(ByVal strfldConfigKey As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldConfigKey", .SqlDbType = SqlDbType.VarChar, .Value = strfldConfigKey}
    End Function

    Friend Shared Function LikeParamfldConfigKey(ByVal strfldConfigKey As String) As SqlParameter
        ' Each literal "%", "_" or "[" is bracketed so it matches itself rather than acting as
        ' a wildcard. The value is then wrapped for a contains-match, so "10%" becomes
        ' "%10[%]%".
        Return New SqlParameter With {.ParameterName = "@fldConfigKey", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldConfigKey) & "%"}
    End Function

    Friend Shared Function ParamfldConfigValue(ByVal strfldConfigValue As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldConfigValue", .SqlDbType = SqlDbType.VarChar, .Value = strfldConfigValue}
    End Function

    ''' <summary>
    ''' Counterpart of LikeParamfldConfigKey for contains-matching on fldConfigValue through
    ''' FillLike or FillLikeSort.
    ''' </summary>
    Friend Shared Function LikeParamfldConfigValue(ByVal strfldConfigValue As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldConfigValue", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldConfigValue) & "%"}
    End Function


    ''' <summary>
    ''' Reads every Config row into a dictionary keyed by fldConfigKey, on a connection of its own.
    ''' Unlike the methods above it has no Try block, so SQL errors reach the caller unwrapped, and
    ''' the command keeps SqlClient's default timeout.
    ''' </summary>
    Public Shared Function GetConfigDictionary() As System.Collections.Generic.Dictionary(Of String, String)
        Dim otbl As System.Collections.Generic.Dictionary(Of String, String)
        otbl = New System.Collections.Generic.Dictionary(Of String, String)

        Dim sSQL As String

        Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
            scConnection.Open()

            sSQL = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config];"

            Using cmData As New SqlCommand(sSQL, scConnection)

                Using drReader As SqlDataReader = cmData.ExecuteReader()

                    While drReader.Read()
                        ' Dictionary.Add throws when a key is already present, using the default
                        ' case-sensitive comparison, and CStr throws on a database NULL in either
                        ' column; either case ends the read with no dictionary returned.
                        otbl.Add(CStr(drReader(FieldNamefldConfigKey)), CStr(drReader(FieldNamefldConfigValue)))
                    End While

                End Using
            End Using

            scConnection.Close()
        End Using

        Return otbl
    End Function

#End Region

End Class
