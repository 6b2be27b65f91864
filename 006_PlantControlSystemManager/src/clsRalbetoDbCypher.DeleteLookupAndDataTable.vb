' Provides data access for the Cypher table. Fill loads the CyhperType column into a DataSet, the
' Delete overloads remove rows in SQL Server, and the lookup methods filter rows already held in
' memory in a clsRalbetoDtCypher. The Delete overloads differ only in who owns the connection:
' those without one open and close their own from Connection.RalbetoConnectionString, while the
' others run on a connection the caller has opened, optionally inside the caller's transaction.
' ParamCyhperType builds the SqlParameter that the ParamArray overloads expect, and those
' overloads take the parameter name without its '@' as the column name. The nested typed table and
' row classes make DataTable create and return clsRalbetoDrCypher rows, which lets the lookups
' cast their results.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCypher

#Region " Fill Methods "

    ''' <summary>
    ''' Appends the matching rows to the DataSet table named "Cypher", and the adapter creates that
    ''' table if it is absent. The query selects only the CyhperType column, so it adds no other
    ''' columns to that table. The command is bound to stTransaction, so scConnection must be the
    ''' connection that transaction belongs to.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction, ByVal strCyhperType As String)

        Try
            Const cstrSql As String = "SELECT [CyhperType] FROM [Cypher] WHERE [CyhperType] = @CyhperType"

            Using sdpCommand As New SqlCommand(cstrSql, scConnection, stTransaction)
                ' The timeout is in seconds, and every command in this file uses 15.
                sdpCommand.CommandTimeout = 15
                sdpCommand.Parameters.AddWithValue("@CyhperType", strCyhperType)

                Using sdaDataAdapter As New SqlDataAdapter(sdpCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Cypher")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so that the wrapper below does not turn a
            ' thread abort into an ordinary ApplicationException.
            Throw
        Catch exp As Exception
            ' The original exception stays available as InnerException; only its message is copied
            ' into the new text.
            Throw New ApplicationException("clsRalbetoDbCypher.Fill: Error retrieving data from table ""Cypher"": " & exp.Message, exp)
        End Try

    End Sub

#End Region

#Region " Delete Methods "

    ''' <summary>
    ''' Opens its own connection, so the delete runs outside any caller transaction and takes effect
    ''' as soon as ExecuteNonQuery returns. It removes every row whose CyhperType equals the
    ''' argument. If nothing matches, nothing is deleted and no error is raised.
    ''' </summary>
    Friend Shared Sub Delete(ByVal strCyhperType As String)

        Try
            Const cstrSql As String = "DELETE FROM [Cypher] WHERE [CyhperType] = @CyhperType"

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using sdpCommand As New SqlCommand(cstrSql, scConnection)
                    sdpCommand.CommandTimeout = 15
                    sdpCommand.Parameters.AddWithValue("@CyhperType", strCyhperType)

                    sdpCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.Delete: Error deleting data from table ""Cypher"": " & exp.Message, exp)
        End Try

    End Sub

    Friend Shared Sub Delete(ByVal ParamArray aspParams As SqlParameter())

        Try
            Dim spParam As SqlParameter
            Dim astrParts As New System.Collections.Generic.List(Of String)
            Dim strSql As String = "DELETE FROM [Cypher]"

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                For Each spParam In aspParams
                    ' The name check runs after the connection is open. A bad name throws, the
                    ' Using block disposes the connection, and the catch below wraps the error.
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    ' Trim strips '@' from both ends of the name to get the bracketed column name.
                    ' The right side keeps the full name so that it binds to the same parameter
                    ' added below.
                    astrParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                Next

                If astrParts.Count > 0 Then
                    strSql &= " WHERE " & Join(astrParts.ToArray(), " AND ")
                End If

                Using sdpCommand As New SqlCommand(strSql, scConnection)
                    sdpCommand.CommandTimeout = 15
                    ' The caller's SqlParameter objects are attached to this command as they are.
                    ' ADO.NET lets a parameter belong to only one collection at a time, so passing
                    ' the same objects to another call raises an ArgumentException, which gets
                    ' wrapped.
                    sdpCommand.Parameters.AddRange(aspParams)

                    sdpCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.Delete: Error deleting data from table ""Cypher"": " & exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the caller's connection, which must already be open because this overload never
    ''' opens or closes it. No transaction is set on the command, so it fails on a connection that
    ''' has a pending local transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
                             ByVal strCyhperType As String)

        Try
            Const cstrSql As String = "DELETE FROM [Cypher] WHERE [CyhperType] = @CyhperType"

            Using sdpCommand As New SqlCommand(cstrSql, scConnection)
                sdpCommand.CommandTimeout = 15
                sdpCommand.Parameters.AddWithValue("@CyhperType", strCyhperType)

                sdpCommand.ExecuteNonQuery()
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.Delete: Error deleting data from table ""Cypher"": " & exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the WHERE clause the same way as the self-connecting overload, including deleting
    ''' every row when no parameters are given. It runs on the caller's open connection and leaves
    ''' that connection open.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())

        Try
            Dim spParam As SqlParameter
            Dim astrParts As New System.Collections.Generic.List(Of String)
            Dim strSql As String = "DELETE FROM [Cypher]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If astrParts.Count > 0 Then
                strSql &= " WHERE " & Join(astrParts.ToArray(), " AND ")
            End If

            Using sdpCommand As New SqlCommand(strSql, scConnection)
                sdpCommand.CommandTimeout = 15
                sdpCommand.Parameters.AddRange(aspParams)

                sdpCommand.ExecuteNonQuery()
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.Delete: Error deleting data from table ""Cypher"": " & exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' The command joins stTransaction, so the delete commits or rolls back together with the rest
    ''' of the caller's work. The transaction must belong to scConnection.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                             ByVal strCyhperType As String)

        Try
            Const cstrSql As String = "DELETE FROM [Cypher] WHERE [CyhperType] = @CyhperType"

            Using sdpCommand As New SqlCommand(cstrSql, scConnection, stTransaction)
                sdpCommand.CommandTimeout = 15
                sdpCommand.Parameters.AddWithValue("@CyhperType", strCyhperType)

                sdpCommand.ExecuteNonQuery()
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.Delete: Error deleting data from table ""Cypher"": " & exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Performs the parameter-driven delete inside the caller's transaction. The connection is left
    ''' open and nothing is committed here.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                             ByVal ParamArray aspParams As SqlParameter())

        Try
            Dim spParam As SqlParameter
            Dim astrParts As New System.Collections.Generic.List(Of String)
            Dim strSql As String = "DELETE FROM [Cypher]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If astrParts.Count > 0 Then
                strSql &= " WHERE " & Join(astrParts.ToArray(), " AND ")
            End If

            Using sdpCommand As New SqlCommand(strSql, scConnection, stTransaction)
                sdpCommand.CommandTimeout = 15
                sdpCommand.Parameters.AddRange(aspParams)

                sdpCommand.ExecuteNonQuery()
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.Delete: Error deleting data from table ""Cypher"": " & exp.Message, exp)
        End Try

    End Sub

#End Region

#Region " LookupDataRowFromTable Methods "

    ''' <summary>
    ''' Searches the rows already loaded in dtTable, not the database. Each parameter becomes a
    ''' DataTable.Select filter term, the terms are joined with AND, and the first match is
    ''' returned, or Nothing when no row matches. Values are written into the filter text rather
    ''' than bound, so each type needs its own literal form. Unlike in Delete, the column name here
    ''' is the parameter name minus its first character, without brackets.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtCypher, _
                                                  ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDrCypher

        Dim astrParts As New System.Collections.Generic.List(Of String)

        Try
            Dim spParam As SqlParameter
            Dim astrValue As clsRalbetoDrCypher()

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    astrParts.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' The Boolean is concatenated as its True or False text, which the filter
                    ' syntax reads as a Boolean literal.
                    astrParts.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    ' Dates use # delimiters with a fixed month-first pattern and invariant
                    ' culture, so the filter parses the same under any machine locale. The seven
                    ' fractional digits keep full DateTime precision.
                    astrParts.Add(String.Format( _
                        System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat(), _
                        spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' Numbers are formatted with invariant culture, so 1.5 stays 1.5 rather than
                    ' 1,5 under a comma-decimal locale.
                    astrParts.Add(String.Format( _
                        System.Globalization.CultureInfo.InvariantCulture.NumberFormat(), _
                        spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    ' A Guid is compared as its default string form inside quotes.
                    astrParts.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
                Else
                    ' Any other value type, such as a byte array, has no literal form here, so the
                    ' lookup is refused.
                    Throw New ApplicationException( _
                        "Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & _
                        spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' With no parameters the filter is empty and Select returns all rows, so the first row
            ' of the table is returned. The cast works because GetRowType makes Select return
            ' clsRalbetoDrCypher().
            astrValue = CType(dtTable.Select(String.Join(" AND ", astrParts.ToArray())), clsRalbetoDrCypher())
            ' Select returns an empty array when nothing matches, and both an empty array and
            ' Nothing give a Nothing result.
            If astrValue Is Nothing OrElse astrValue.Length = 0 Then
                Return Nothing
            End If

            ' When several rows match, the first in Select's order is returned and the rest are
            ' ignored.
            Return astrValue(0)

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.LookupDataRowFromTable: Error filtering data in table ""Cypher"": " & exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Uses the same filter as LookupDataRowFromTable, but copies every match into a new
    ''' clsRalbetoDtCypher. The source table is left unchanged, and edits to the result do not reach
    ''' it. When nothing matches, an empty table is returned rather than Nothing.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtCypher, _
                                                    ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtCypher
        Dim astrParts As New List(Of String)
        Dim spParam As SqlParameter
        Dim adrTemp As clsRalbetoDrCypher()
        Dim drOne As clsRalbetoDrCypher
        Dim dtNewDataTable As clsRalbetoDtCypher

        Try
            dtNewDataTable = New clsRalbetoDtCypher

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    astrParts.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    astrParts.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    astrParts.Add(String.Format( _
                        System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat(), _
                        spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    astrParts.Add(String.Format( _
                        System.Globalization.CultureInfo.InvariantCulture.NumberFormat(), _
                        spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    astrParts.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
                Else
                    Throw New ApplicationException( _
                        "Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & _
                        spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            adrTemp = CType(dtTable.Select(String.Join(" AND ", astrParts.ToArray())), clsRalbetoDrCypher())
            If adrTemp IsNot Nothing Then
                For Each drOne In adrTemp
                    ' ImportRow copies both values and row state, so an added or modified row
                    ' keeps that state in the copy.
                    dtNewDataTable.ImportRow(drOne)
                Next
            End If

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.LookupDataTableFromTable: Error filtering data in table ""Cypher"": " & exp.Message, exp)
        End Try

        Return dtNewDataTable

    End Function

#End Region

#Region " Param Shortcut Methods "

    Friend Shared Function ParamCyhperType(ByVal strCyhperType As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@CyhperType", .SqlDbType = SqlDbType.VarChar, .Value = strCyhperType}
    End Function

    ''' <summary>
    ''' The Delete and lookup methods in this class compare with '=', so this value acts as a
    ''' pattern only in a query that applies LIKE.
    ''' </summary>
    Friend Shared Function LikeParamCyhperType(ByVal strCyhperType As String) As SqlParameter
        ' Each %, _ or [ in the input is bracketed so it matches literally. The value is wrapped
        ' for a contains-match, so "A%B" becomes "%A[%]B%".
        Return New SqlParameter With {.ParameterName = "@CyhperType", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strCyhperType) & "%"}
    End Function

#End Region

    ''' <summary>
    ''' A typed DataTable for Cypher with one non-null string column. Overriding NewRowFromBuilder
    ''' and GetRowType makes every row it creates, and every array Select returns, a
    ''' clsRalbetoDrCypher.
    ''' </summary>
    Friend Class clsRalbetoDtCypher
        Inherits TypedTableBase(Of clsRalbetoDrCypher)

        ''' <summary>
        ''' Holds a reference to the table's own CyhperType column. InitClass sets it at
        ''' construction, and InitVars rebinds it after serialization or cloning.
        ''' </summary>
        Private m_dcCyhperType As DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "Cypher"
            ' BeginInit and EndInit wrap the column creation so that the schema setup completes as
            ' one step.
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies naming and settings from another table but adds no columns, which leaves
        ''' m_dcCyhperType as Nothing. The source table must belong to a DataSet because that
        ''' DataSet's settings are read. Each setting is copied only when it differs from the
        ''' DataSet's value.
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
        ''' The base constructor restores the columns from the serialized data, so InitVars only has
        ''' to find the column by name.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        Public ReadOnly Property CyhperTypeColumn() As DataColumn
            Get
                Return m_dcCyhperType
            End Get
        End Property

        ''' <summary>
        ''' Counts every entry in Rows, including rows marked deleted whose changes are not yet
        ''' accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrCypher
            Get
                ' The cast holds because this table creates only clsRalbetoDrCypher rows.
                Return CType(Me.Rows(index), clsRalbetoDrCypher)
            End Get
        End Property

        ''' <summary>
        ''' These are typed counterparts of RowChanging, RowChanged, RowDeleting and RowDeleted. The
        ''' overrides below raise each one after the matching base event.
        ''' </summary>
        Public Event CypherRowChanging As CypherRowChangeEventHandler
        Public Event CypherRowChanged As CypherRowChangeEventHandler
        Public Event CypherRowDeleting As CypherRowChangeEventHandler
        Public Event CypherRowDeleted As CypherRowChangeEventHandler

        Public Overloads Sub AddCypherRow(ByVal row As clsRalbetoDrCypher)
            Me.Rows.Add(row)
        End Sub

        Public Overloads Function AddCypherRow(ByVal CyhperType As String) As clsRalbetoDrCypher
            ' NewRow goes through NewRowFromBuilder, so the cast to clsRalbetoDrCypher succeeds.
            Dim drNewRow As clsRalbetoDrCypher = CType(NewRow(), clsRalbetoDrCypher)
            ' ItemArray follows column order, so the single value lands in CyhperType.
            Dim columnValuesArray() As Object = New Object() {CyhperType}
            drNewRow.ItemArray = columnValuesArray
            ' Adding the row enforces AllowDBNull, so a Nothing CyhperType throws here and the row
            ' is not added.
            Me.Rows.Add(drNewRow)
            Return drNewRow
        End Function

        Public Overrides Function Clone() As DataTable
            ' MyBase.Clone builds the copy through CreateInstance and copies the schema. InitVars
            ' then points m_dcCyhperType at the clone's own column.
            Dim cln As clsRalbetoDtCypher = CType(MyBase.Clone(), clsRalbetoDtCypher)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New clsRalbetoDtCypher
        End Function

        Friend Sub InitVars()
            ' Looks the column up by the name in FieldNameCyhperType. If the table has no such
            ' column, the field becomes Nothing.
            m_dcCyhperType = MyBase.Columns(FieldNameCyhperType)
        End Sub

        Private Sub InitClass()
            m_dcCyhperType = New DataColumn(FieldNameCyhperType, GetType(String), Nothing, System.Data.MappingType.Element)
            ' The column does not allow DBNull, so a row without a CyhperType is rejected when it
            ' is added to the table.
            m_dcCyhperType.AllowDBNull = False
            MyBase.Columns.Add(m_dcCyhperType)
        End Sub

        Public Function NewCypherRow() As clsRalbetoDrCypher
            ' The new row stays detached until it is added, for example with AddCypherRow. Until
            ' CyhperType is set, its value is DBNull.
            Return CType(Me.NewRow(), clsRalbetoDrCypher)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' DataTable calls this for each row it creates, and this is how every row gets its
            ' typed accessor.
            Return New clsRalbetoDrCypher(builder)
        End Function

        ''' <summary>
        ''' DataTable uses this type to build the arrays returned by Select, which is what lets the
        ''' lookup methods cast to clsRalbetoDrCypher().
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsRalbetoDrCypher)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            ' The base handler runs first, so the untyped RowChanged event fires before the typed
            ' one.
            MyBase.OnRowChanged(e)
            RaiseEvent CypherRowChanged(Me, New clsRalbetoDtCypherRowChangeEventArgs(CType(e.Row, clsRalbetoDrCypher), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent CypherRowChanging(Me, New clsRalbetoDtCypherRowChangeEventArgs(CType(e.Row, clsRalbetoDrCypher), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent CypherRowDeleted(Me, New clsRalbetoDtCypherRowChangeEventArgs(CType(e.Row, clsRalbetoDrCypher), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            ' Deleting fires before the row is marked deleted, so handlers can still read its
            ' current values.
            MyBase.OnRowDeleting(e)
            RaiseEvent CypherRowDeleting(Me, New clsRalbetoDtCypherRowChangeEventArgs(CType(e.Row, clsRalbetoDrCypher), e.Action))
        End Sub

        Public Sub RemoveCypherRow(ByVal row As clsRalbetoDrCypher)
            ' Rows.Remove takes the row out of the collection at once instead of marking it
            ' deleted, so an adapter update sends no delete for it.
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub CypherRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbCypher.clsRalbetoDtCypherRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' A typed row built only through the table's NewRowFromBuilder. It keeps a reference to its
    ''' table so the property can reach the column object without a name lookup.
    ''' </summary>
    Friend Class clsRalbetoDrCypher
        Inherits DataRow

        Private m_dtCypher As clsRalbetoDtCypher

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The builder has already set Me.Table, so the cast to the typed table succeeds for
            ' rows created by clsRalbetoDtCypher.
            m_dtCypher = CType(Me.Table, clsRalbetoDtCypher)
        End Sub

        Public Property CyhperType() As String
            Get
                ' CStr on a DBNull value throws InvalidCastException, so reading a new row's
                ' CyhperType before it is set fails.
                Return CStr(Me(m_dtCypher.CyhperTypeColumn))
            End Get
            Set(ByVal value As String)
                Me(m_dtCypher.CyhperTypeColumn) = value
            End Set
        End Property

    End Class

    Partial Friend Class clsRalbetoDtCypherRowChangeEventArgs
        Inherits EventArgs
        ''' <summary>
        ''' Holds the row whose change or deletion raised the event, and Row exposes it to handlers.
        ''' </summary>
        Private eventRow As clsRalbetoDbCypher.clsRalbetoDrCypher

        Public Sub New(ByVal row As clsRalbetoDbCypher.clsRalbetoDrCypher, ByVal action As System.Data.DataRowAction)
            MyBase.New()
            eventRow = row
            eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDbCypher.clsRalbetoDrCypher
            Get
                Return eventRow
            End Get
        End Property

    End Class

End Class
