' Deletes rows from the Suburb table in SQL Server and filters Suburb rows held in memory. The
' Delete overloads come in three pairs: one opens its own connection, one uses a caller's open
' connection, and one also runs inside a caller's transaction. Each pair has a SuburbID form and a
' form that turns SqlParameter names into an AND-joined WHERE clause. The nested typed DataTable
' defines the four Suburb columns and produces clsRalbetoDrSuburb rows, which the lookup methods
' filter with DataTable.Select using expressions built from those same SqlParameter objects. The
' Param factories create the parameters with names that double as column names once the leading
' '@' is removed, and any failure in a Delete or lookup method, other than ThreadAbortException,
' is rethrown as ApplicationException with the original kept as inner exception.
Option Explicit On
Option Infer Off
Option Strict On

Imports System.Data.SqlClient
Imports System.Globalization

Partial Friend NotInheritable Class clsRalbetoDbSuburb

#Region "Delete"
    ''' <summary>
    ''' Opens and closes its own connection, so it depends on no caller state; an ID that matches no
    ''' row affects zero rows and raises no error, since the ExecuteNonQuery count is discarded.
    ''' </summary>
    Friend Shared Sub Delete(ByVal intSuburbID As Integer)
        Try
            Const cstrDeleteSP As String = "DELETE FROM [Suburb] WHERE [SuburbID] = @SuburbID"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdDelete As New SqlCommand(cstrDeleteSP, scConnection)
                    ' A command running longer than fifteen seconds fails with a SqlException,
                    ' which the general handler below wraps.
                    cmdDelete.CommandTimeout = 15
                    cmdDelete.Parameters.AddWithValue("@SuburbID", intSuburbID)
                    cmdDelete.ExecuteNonQuery()
                End Using
                ' Disposing the connection at End Using would also close it; this explicit Close
                ' is reached only when the delete succeeded.
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown as is, so a thread abort is not turned into an ApplicationException by the
            ' general handler below.
            Throw

        Catch ex As Exception
            ' The wrapper prefixes the method and table name and keeps the original as
            ' InnerException, so the SQL error and its stack trace stay available.
            Throw New ApplicationException("clsRalbetoDbSuburb.Delete: Error deleting data from table ""Suburb"": " & ex.Message, ex)

        End Try
    End Sub

    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strDeleteSP As String
            Dim asWhere As New List(Of String)

            strDeleteSP = "DELETE FROM [Suburb]"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                For Each spParam As SqlParameter In aspParams
                    ' The '@' is needed because each name serves both as the SQL placeholder and,
                    ' once stripped, as the column name; a name without it throws before the
                    ' command is built or run.
                    If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    ' Trim strips '@' from both ends of the name, and the result goes into
                    ' brackets as it stands, so it must be an actual column of Suburb.
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                Next
                ' Conditions are joined with AND, so a row is deleted only when every listed
                ' column matches its value.
                If asWhere.Count > 0 Then strDeleteSP &= " WHERE " & Join(asWhere.ToArray, " AND ")

                Using cmdDelete As New SqlCommand(strDeleteSP, scConnection)
                    cmdDelete.CommandTimeout = 15
                    ' The same parameter objects that named the columns supply the values, so each
                    ' placeholder in the text has a matching parameter and no value is pasted into
                    ' the SQL.
                    cmdDelete.Parameters.AddRange(aspParams)
                    cmdDelete.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.Delete: Error deleting data from table ""Suburb"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' The caller supplies an already open connection and keeps ownership of it; this overload
    ''' neither opens nor closes it, so several deletes can share one connection.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intSuburbID As Integer)
        Try
            Const cstrDeleteSP As String = "DELETE FROM [Suburb] WHERE [SuburbID] = @SuburbID"
            Using cmdDelete As New SqlCommand(cstrDeleteSP, scConnection)
                cmdDelete.CommandTimeout = 15
                cmdDelete.Parameters.AddWithValue("@SuburbID", intSuburbID)
                cmdDelete.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.Delete: Error deleting data from table ""Suburb"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Builds the clause just as the self-connecting parameter overload does, but on the caller's
    ''' open connection; an empty parameter array again deletes every row.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strDeleteSP As String
            Dim asWhere As New List(Of String)

            strDeleteSP = "DELETE FROM [Suburb]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If asWhere.Count > 0 Then strDeleteSP &= " WHERE " & Join(asWhere.ToArray, " AND ")

            Using cmdDelete As New SqlCommand(strDeleteSP, scConnection)
                cmdDelete.CommandTimeout = 15
                cmdDelete.Parameters.AddRange(aspParams)
                cmdDelete.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.Delete: Error deleting data from table ""Suburb"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Passing the transaction to the command is required by SqlClient when the connection has an
    ''' open transaction; the delete then commits or rolls back with that transaction, which the
    ''' caller controls.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSuburbID As Integer)
        Try
            Const cstrDeleteSP As String = "DELETE FROM [Suburb] WHERE [SuburbID] = @SuburbID"
            Using cmdDelete As New SqlCommand(cstrDeleteSP, scConnection, stTransaction)
                cmdDelete.CommandTimeout = 15
                cmdDelete.Parameters.AddWithValue("@SuburbID", intSuburbID)
                cmdDelete.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.Delete: Error deleting data from table ""Suburb"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Combines the name-to-column WHERE building with the caller's connection and transaction, so
    ''' a parameter-based delete can be rolled back together with other work.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strDeleteSP As String
            Dim asWhere As New List(Of String)

            strDeleteSP = "DELETE FROM [Suburb]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If asWhere.Count > 0 Then strDeleteSP &= " WHERE " & Join(asWhere.ToArray, " AND ")

            Using cmdDelete As New SqlCommand(strDeleteSP, scConnection, stTransaction)
                cmdDelete.CommandTimeout = 15
                cmdDelete.Parameters.AddRange(aspParams)
                cmdDelete.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.Delete: Error deleting data from table ""Suburb"": " & ex.Message, ex)

        End Try
    End Sub
#End Region

#Region "LookupTable"
    Partial Friend Class clsRalbetoDtSuburb
#Region " typed DataTable "
        Inherits TypedTableBase(Of clsRalbetoDrSuburb)

#Region " Columns "
        ''' <summary>
        ''' Cached column references that back the typed column properties; InitClass sets them for
        ''' a new table, and InitVars rebinds them after cloning or deserialization.
        ''' </summary>
        Private m_dcSuburbID As DataColumn
        Private m_dcSuburbName As DataColumn
        Private m_dcSuburbPostcode As DataColumn
        Private m_dcSuburbState As DataColumn
#End Region

#Region " Constructors "
        ''' <summary>
        ''' Columns are added between BeginInit and EndInit, so the schema is set up as a single
        ''' initialization.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "Suburb"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from an existing table but creates no columns, so the column
        ''' fields stay unset here. CaseSensitive, Locale and Namespace are copied only where they
        ''' differ from those of table.DataSet, so the table passed in must belong to a DataSet.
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
        ''' The base constructor restores the columns from the serialized data, and InitVars then
        ''' binds the cached fields to them by name.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub
#End Region

#Region " Properties "
        Public ReadOnly Property SuburbIDColumn() As DataColumn
            Get
                Return Me.m_dcSuburbID
            End Get
        End Property

        Public ReadOnly Property SuburbNameColumn() As DataColumn
            Get
                Return Me.m_dcSuburbName
            End Get
        End Property

        Public ReadOnly Property SuburbPostcodeColumn() As DataColumn
            Get
                Return Me.m_dcSuburbPostcode
            End Get
        End Property

        Public ReadOnly Property SuburbStateColumn() As DataColumn
            Get
                Return Me.m_dcSuburbState
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return MyBase.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrSuburb
            Get
                ' The cast holds because NewRowFromBuilder creates every row as clsRalbetoDrSuburb. An
                ' index outside the rows throws.
                Return CType(MyBase.Rows(index), clsRalbetoDrSuburb)
            End Get
        End Property
#End Region

#Region " Events "
        Public Event SuburbRowChanging As SuburbRowChangeEventHandler
        Public Event SuburbRowChanged As SuburbRowChangeEventHandler
        Public Event SuburbRowDeleting As SuburbRowChangeEventHandler
        Public Event SuburbRowDeleted As SuburbRowChangeEventHandler
#End Region

#Region " AddRow "
        ''' <summary>
        ''' Rows.Add enforces the column rules, such as AllowDBNull on the ID, name and postcode
        ''' columns, when the row joins the table.
        ''' </summary>
        Public Overloads Sub AddSuburbRow(ByVal row As clsRalbetoDrSuburb)
            MyBase.Rows.Add(CType(row, DataRow))
        End Sub

        Public Overloads Function AddSuburbRow(ByVal SuburbID As Integer, _
                                 ByVal SuburbName As String, _
                                 ByVal SuburbPostcode As String, _
                                 ByVal SuburbState As String _
                                 ) As clsRalbetoDrSuburb
            Dim row As clsRalbetoDrSuburb = CType(Me.NewRow, clsRalbetoDrSuburb)
            ' ItemArray assigns by position, so the values must follow the order in which
            ' InitClass adds the columns: ID, name, postcode, state.
            Dim columnValuesArray() As Object = New Object() { _
                                                 SuburbID, _
                                                 SuburbName, _
                                                 SuburbPostcode, _
                                                 SuburbState _
                                                }
            row.ItemArray = columnValuesArray
            MyBase.Rows.Add(row)
            Return row
        End Function
#End Region

        ''' <summary>
        ''' The base Clone builds the new table through CreateInstance and copies the schema without
        ''' rows; InitVars then points the cached fields at the clone's own columns, so its column
        ''' properties do not refer to this table's columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim dt As clsRalbetoDtSuburb = CType(MyBase.Clone, clsRalbetoDtSuburb)
            dt.InitVars()
            Return dt
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New clsRalbetoDtSuburb()
        End Function

        ''' <summary>
        ''' Looks columns up by the FieldName constants, so they must match the names InitClass
        ''' used; a name that is not found leaves the field as Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcSuburbID = Me.Columns(FieldNameSuburbID)
            Me.m_dcSuburbName = Me.Columns(FieldNameSuburbName)
            Me.m_dcSuburbPostcode = Me.Columns(FieldNameSuburbPostcode)
            Me.m_dcSuburbState = Me.Columns(FieldNameSuburbState)
        End Sub

        ''' <summary>
        ''' The order of the Columns.Add calls fixes positional order for ItemArray, and of the four
        ''' columns only SuburbState accepts DBNull.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcSuburbID = New DataColumn(FieldNameSuburbID, GetType(Integer), Nothing, System.Data.MappingType.Element)
            Me.m_dcSuburbID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcSuburbID)
            Me.m_dcSuburbName = New DataColumn(FieldNameSuburbName, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcSuburbName.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcSuburbName)
            Me.m_dcSuburbPostcode = New DataColumn(FieldNameSuburbPostcode, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcSuburbPostcode.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcSuburbPostcode)
            Me.m_dcSuburbState = New DataColumn(FieldNameSuburbState, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcSuburbState.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcSuburbState)
        End Sub

        Public Function NewSuburbRow() As clsRalbetoDrSuburb
            Return CType(Me.NewRow, clsRalbetoDrSuburb)
        End Function

        ''' <summary>
        ''' NewRow calls this, which is how every row in the table becomes a clsRalbetoDrSuburb.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsRalbetoDrSuburb(builder)
        End Function

        ''' <summary>
        ''' Returning the typed row type lets DataTable.Select build a clsRalbetoDrSuburb array, which
        ''' the lookup methods cast directly.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsRalbetoDrSuburb)
        End Function

        ''' <summary>
        ''' The base handler runs first, so the standard RowChanged event fires before the typed
        ''' event that wraps the same row and action.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If Not (Me.SuburbRowChangedEvent Is Nothing) Then
                RaiseEvent SuburbRowChanged(Me, New clsRalbetoDtSuburbRowChangeEventArgs(CType(e.Row, clsRalbetoDrSuburb), e.Action))
            End If
        End Sub
#End Region
    End Class
#End Region

#Region "LookupRow(s) from Table"
    ''' <summary>
    ''' Returns the first matching row, or Nothing when none match. Each parameter becomes a Column
    ''' = literal term in DataTable expression syntax, and the terms are joined with AND; with no
    ''' parameters the filter is empty, Select returns every row, and the table's first row comes
    ''' back.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtSuburb, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSuburb
        Dim asFilter As New List(Of String)

        Try
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String is tested before IsNumeric, which also accepts numeric text, so a
                ' postcode "3000" stays quoted as SuburbPostcode = '3000' and is compared as text.
                If TypeOf (spParam.Value) Is String Then
                    ' Substring(1) drops only the first character, and single quotes are doubled
                    ' for the expression syntax: O'Brien becomes 'O''Brien'.
                    asFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf (spParam.Value) Is Boolean Then
                    ' CStr gives "True" or "False", which the expression syntax reads as Boolean
                    ' literals.
                    asFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CType(spParam.Value, Boolean)))
                ElseIf TypeOf (spParam.Value) Is Date Then
                    ' Date literals go inside # delimiters in invariant month/day/year order with
                    ' seven fractional-second digits, so the filter does not depend on the
                    ' machine's culture.
                    asFilter.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' Invariant formatting keeps '.' as the decimal separator, so a value of 1.5
                    ' yields "= 1.5" under any machine locale.
                    asFilter.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf (spParam.Value) Is Guid Then
                    ' The Guid is written as quoted text in the filter expression.
                    asFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else : Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' Select returns rows of the type that GetRowType reports, so the array really holds
            ' clsRalbetoDrSuburb elements and this array cast holds.
            Dim adrSelection As clsRalbetoDrSuburb() = CType(dtTable.Select(String.Join(" AND ", asFilter.ToArray)), clsRalbetoDrSuburb())

            ' A value of Nothing matches no branch above, and calling GetType on it throws, which
            ' is then wrapped; a DBNull value, such as the one from ParamSuburbState(Nothing),
            ' reaches the Else branch and is rejected.
            If adrSelection Is Nothing OrElse adrSelection.Length = 0 Then
                Return Nothing
            End If

            Return adrSelection(0)

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.LookupDataRowFromTable: Error filtering data in table ""Suburb"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Copies the matching rows into a new table with the same schema and leaves the source table
    ''' unchanged. ImportRow keeps each row's values and RowState, so no match gives an empty table
    ''' and no parameters gives a copy of every row.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtSuburb, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSuburb
        Dim asFilter As New List(Of String)

        Try
            Dim dtSuburb As New clsRalbetoDtSuburb

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    asFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf (spParam.Value) Is Boolean Then
                    asFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CType(spParam.Value, Boolean)))
                ElseIf TypeOf (spParam.Value) Is Date Then
                    asFilter.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    asFilter.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf (spParam.Value) Is Guid Then
                    asFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else : Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            Dim adrSelection As clsRalbetoDrSuburb() = CType(dtTable.Select(String.Join(" AND ", asFilter.ToArray)), clsRalbetoDrSuburb())

            If Not adrSelection Is Nothing Then
                For Each drSelection As clsRalbetoDrSuburb In adrSelection
                    dtSuburb.ImportRow(drSelection)
                Next
            End If

            Return dtSuburb

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.LookupDataTableFromTable: Error filtering data in table ""Suburb"": " & ex.Message, ex)

        End Try
    End Function
#End Region

#Region "SqlParameters"
    ''' <summary>
    ''' The parameter name doubles as the column name in the Delete and lookup methods, and setting
    ''' SqlDbType explicitly fixes the SQL type rather than leaving SqlClient to infer it.
    ''' </summary>
    Friend Shared Function ParamSuburbID(ByVal intSuburbID As Integer) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@SuburbID", .SqlDbType = SqlDbType.Int, .Value = intSuburbID}
    End Function

    Friend Shared Function ParamSuburbName(ByVal strSuburbName As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@SuburbName", .SqlDbType = SqlDbType.VarChar, .Value = strSuburbName}
    End Function

    Friend Shared Function LikeParamSuburbName(ByVal strSuburbName As String) As SqlParameter
        ' Wraps the escaped text in percent signs for a contains-style pattern: "Park" becomes
        ' "%Park%" around whatever EscapeLikeWildcards returns.
        Return New SqlParameter With {.ParameterName = "@SuburbName", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strSuburbName) & "%"}
    End Function

    Friend Shared Function ParamSuburbPostcode(ByVal strSuburbPostcode As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@SuburbPostcode", .SqlDbType = SqlDbType.VarChar, .Value = strSuburbPostcode}
    End Function

    Friend Shared Function LikeParamSuburbPostcode(ByVal strSuburbPostcode As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@SuburbPostcode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strSuburbPostcode) & "%"}
    End Function

    Friend Shared Function ParamSuburbState(ByVal strSuburbState As String) As SqlParameter
        Dim spReturn As New SqlParameter
        spReturn.ParameterName = "@SuburbState"
        spReturn.SqlDbType = SqlDbType.VarChar
        ' Nothing becomes DBNull.Value, so the parameter carries SQL NULL; the lookup methods
        ' reject such a value because DBNull fits none of their type branches.
        If strSuburbState Is Nothing Then
            spReturn.Value = System.DBNull.Value
        Else
            spReturn.Value = strSuburbState
        End If
        Return spReturn
    End Function

    Friend Shared Function LikeParamSuburbState(ByVal strSuburbState As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@SuburbState", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strSuburbState) & "%"}
    End Function
#End Region

End Class
