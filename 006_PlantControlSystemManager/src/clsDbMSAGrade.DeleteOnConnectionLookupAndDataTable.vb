' Deletes rows of the MSAGrade table in SQL Server, either by key or by any set of equality
' parameters, and searches an in-memory typed MSAGrade table with the same kind of parameters. It
' also defines the typed table, its typed row and the row event arguments. The Param factory
' functions build SqlParameters named "@" plus the column name. The Delete overloads turn each
' parameter name back into a "[column] = @column" SQL clause. The lookup functions instead write
' each parameter's value as a literal into a DataTable filter expression. The typed table creates
' three non-null columns and makes every new row a clsDrMSAGrade, which caches its table to reach
' the column objects.
Option Strict Off

Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbMSAGrade

#Region "Delete"

    'DELETE statement that uses the primary keys to find the rows to delete
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
                                ByVal lngfldMSAGradeID As Long)
        ' The key is passed as a parameter, so its value never becomes part of the SQL text. The
        ' connection must already be open. The number of affected rows is ignored, so deleting a
        ' key that does not exist completes without error.
        Try
            Dim strSQL As String = "DELETE FROM [MSAGrade] " & _
                                    "WHERE [fldMSAGradeID] = @fldMSAGradeID"

            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 30
                'Add the parameters with values
                cmCommand.Parameters.AddWithValue("@fldMSAGradeID", lngfldMSAGradeID)

                'Execute the command
                cmCommand.ExecuteNonQuery()
            End Using
        Catch ex As ThreadAbortException
            ' A thread abort is rethrown as it is, so it is not wrapped in an ApplicationException
            ' like other failures.
            Throw
        Catch ex As Exception
            ' Any other failure, such as a closed connection or a constraint violation, is
            ' wrapped, and the original is kept as the inner exception.
            Throw New ApplicationException( _
                    "clsDbMSAGrade.Delete: Error deleting data from table ""MSAGrade"": " & ex.Message, ex)
        End Try
    End Sub

    'Overload of the regular delete with a parameter array
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
                             ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Dim lstrClauses As List(Of String) = New List(Of String)

        ' Each parameter becomes an equality clause joined with AND. For example,
        ' ParamfldMSAGradeActive(True) gives "DELETE FROM [MSAGrade] WHERE [fldMSAGradeActive] =
        ' @fldMSAGradeActive". With no parameters, no WHERE clause is added and every row of the
        ' table is deleted.
        Try
            strSQL = "DELETE FROM [MSAGrade]"

            For Each spParam As SqlParameter In aspParams
                ' The column name is taken from the parameter name, so the leading "@" is
                ' required. Without it the bracketed column and the placeholder could not both be
                ' derived from one name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstrClauses.Add( _
                    "[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            'Join all clauses together with an " AND "
            If lstrClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrClauses.ToArray, " AND ")
            End If

            'Do the delete
            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 30
                ' The same parameter objects whose names built the clauses supply the values, so
                ' each placeholder in the SQL has a matching parameter.
                cmCommand.Parameters.AddRange(aspParams)
                cmCommand.ExecuteNonQuery()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsDbMSAGrade.Delete: Error deleting data from table ""MSAGrade"": " & ex.Message, ex)
        End Try
    End Sub

    'DELETE statement that uses the primary keys to find the rows to delete,
    'using an existing transaction
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
                            ByVal stTransaction As SqlTransaction, _
                            ByVal lngfldMSAGradeID As Long)
        ' Same key delete as above, but the command runs inside the caller's transaction. That
        ' transaction must belong to scConnection, and the caller decides whether to commit or
        ' roll back.
        Try
            Dim strSQL As String = "DELETE FROM [MSAGrade] " & _
                                    "WHERE [fldMSAGradeID] = @fldMSAGradeID"
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                'Add the parameters with values
                cmCommand.Parameters.AddWithValue("@fldMSAGradeID", lngfldMSAGradeID)

                'Execute the command
                cmCommand.ExecuteNonQuery()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsDbMSAGrade.Delete: Error deleting data from table ""MSAGrade"": " & ex.Message, ex)
        End Try
    End Sub

    'Overload of the regular delete with a parameter array
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
                            ByVal stTransaction As SqlTransaction, _
                            ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Dim lstrClauses As List(Of String) = New List(Of String)

        Try
            ' Builds its clauses exactly like the non-transaction overload, including deleting
            ' every row when no parameters are given. It then executes the command inside
            ' stTransaction.
            strSQL = "DELETE FROM [MSAGrade]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstrClauses.Add( _
                    "[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            'Join all clauses together with an " AND "
            If lstrClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrClauses.ToArray, " AND ")
            End If

            'Do the delete
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)
                cmCommand.ExecuteNonQuery()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsDbMSAGrade.Delete: Error deleting data from table ""MSAGrade"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Lookup Data From Table"

    ''' <summary>
    ''' Returns the first row that DataTable.Select yields for the filter, or Nothing when no row
    ''' matches. Select cannot take SqlParameters, so each value is written into the filter
    ''' expression as a literal, formatted by its runtime type.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtMSAGrade, _
                                                 ByVal ParamArray aspParams() As SqlParameter) As clsDrMSAGrade

        Dim lstrClauses As List(Of String) = New List(Of String)

        'Build the filter clause and add "'"s around strings
        Try
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Strings are quoted and embedded single quotes are doubled. For example, "it's"
                ' becomes fldMSAGradeDescription = 'it''s'.
                If TypeOf spParam.Value Is String Then
                    lstrClauses.Add(spParam.ParameterName.Substring(1) & " = '" & _
                                    CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' The Boolean is concatenated as the text True or False, which the filter
                    ' expression parser reads as a Boolean literal.
                    lstrClauses.Add(spParam.ParameterName.Substring(1) & " = " & _
                                    CBool(spParam.Value))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    ' Dates use the expression syntax #...# with invariant formatting, so the
                    ' month/day order does not depend on the current culture. The seven fraction
                    ' digits keep full tick precision, so the comparison can match the stored
                    ' value exactly.
                    lstrClauses.Add(String.Format( _
                        System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                        spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' This branch comes after the String and Boolean checks, so numeric strings
                    ' stay quoted and Booleans are not treated as numbers. The invariant number
                    ' format keeps "." as the decimal separator. For example, a Long 42 gives
                    ' fldMSAGradeID = 42.
                    lstrClauses.Add(String.Format( _
                        System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                        spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    ' A Guid is written as quoted text in its default hyphenated form.
                    lstrClauses.Add(spParam.ParameterName.Substring(1) & " = '" & _
                        spParam.Value.ToString() & "'")
                Else
                    ' Any other value type, for example DBNull.Value, is rejected, and the message
                    ' names the type and the field.
                    Throw New ApplicationException( _
                        "Cannot select by data type '" & _
                        spParam.Value.GetType.ToString() & "' on field [" & _
                        spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            'Look for the record and return the data row
            Dim drRows() As clsDrMSAGrade
            ' With no parameters the filter is an empty string, which Select treats as no filter,
            ' so the first row of the whole table is returned. Assigning the result to a
            ' clsDrMSAGrade array works because GetRowType makes Select create arrays of that row
            ' type.
            drRows = dtTable.Select(String.Join(" AND ", lstrClauses.ToArray))
            If drRows Is Nothing OrElse drRows.Length = 0 Then
                Return Nothing
            Else
                Return drRows(0)
            End If
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsDbMSAGrade.LookupDataRowFromTable: Error filtering data in table ""MSAGrade"": " & ex.Message, ex)
        End Try

    End Function

    'Lookup data from the table, filtering on the fields given as parameters
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtMSAGrade, _
                                                    ByVal ParamArray aspParams() As SqlParameter) As clsDtMSAGrade
        ' Builds its filter with the same per-type rules as LookupDataRowFromTable. It returns
        ' every matching row instead of only the first, and with no parameters every row is
        ' returned.
        Dim lstrClauses As List(Of String) = New List(Of String)
        Dim aDrResults() As clsDrMSAGrade
        Dim drRow As clsDrMSAGrade
        Dim dtResults As clsDtMSAGrade

        Try

            'Create the results table
            dtResults = New clsDtMSAGrade

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstrClauses.Add(spParam.ParameterName.Substring(1) & " = '" & _
                                    CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    lstrClauses.Add(spParam.ParameterName.Substring(1) & " = " & _
                                    CBool(spParam.Value))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    lstrClauses.Add(String.Format( _
                        System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                        spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    lstrClauses.Add(String.Format( _
                        System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                        spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    lstrClauses.Add(spParam.ParameterName.Substring(1) & " = '" & _
                        spParam.Value.ToString() & "'")
                Else
                    Throw New ApplicationException( _
                        "Cannot select by data type '" & _
                        spParam.Value.GetType.ToString() & "' on field [" & _
                        spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            'Look for the record based on the filter
            aDrResults = dtTable.Select(String.Join(" AND ", lstrClauses.ToArray))
            If Not aDrResults Is Nothing Then
                For Each drRow In aDrResults
                    ' ImportRow copies each row's values and row state into dtResults. The source
                    ' rows stay in dtTable.
                    dtResults.ImportRow(drRow)
                Next
            End If

            ' When nothing matches, the result is an empty table with its columns in place, not
            ' Nothing.
            Return dtResults
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clsDbMSAGrade.LookupDataTableFromTable: Error filtering data in table ""MSAGrade"": " & ex.Message, ex)
        End Try

    End Function

#End Region
#Region "Standard Parameter Objects"

    ''' <summary>
    ''' The name is "@" plus the column name, which is the form both the Delete builders and the
    ''' lookup builders rely on. BigInt matches the Long key.
    ''' </summary>
    Friend Shared Function ParamfldMSAGradeID(ByVal lngfldMSAGradeID As Long) As SqlParameter
        Return New SqlParameter With { _
            .ParameterName = "@fldMSAGradeID", _
            .SqlDbType = SqlDbType.BigInt, _
            .Value = lngfldMSAGradeID}
    End Function

#End Region
#Region "Standard Parameter Objects"

    ''' <summary>
    ''' The value is sent as VarChar. The Delete and lookup builders here compare it with "=".
    ''' </summary>
    Friend Shared Function ParamfldMSAGradeDescription(ByVal strfldMSAGradeDescription As String) As SqlParameter
        Return New SqlParameter With { _
            .ParameterName = "@fldMSAGradeDescription", _
            .SqlDbType = SqlDbType.VarChar, _
            .Value = strfldMSAGradeDescription}
    End Function

    ''' <summary>
    ''' The value is wrapped in % so it matches anywhere in the description, and a literal %, _
    ''' or [ is bracketed so it is not read as a wildcard. For example, "50%" becomes
    ''' "%50[%]%".
    ''' </summary>
    Friend Shared Function LikeParamfldMSAGradeDescription(ByVal strfldMSAGradeDescription As String) As SqlParameter
        ' The parameter name is the same as the plain description parameter, and only the value is
        ' changed. The Delete and lookup builders here would still write "=", and so would compare
        ' against the %-wrapped text literally.
        Return New SqlParameter With { _
            .ParameterName = "@fldMSAGradeDescription", _
            .SqlDbType = SqlDbType.VarChar, _
            .Value = "%" & EscapeLikeWildcards(strfldMSAGradeDescription) & "%"}
    End Function

#End Region
#Region "Standard Parameter Objects"

    ''' <summary>
    ''' The value is sent as Bit, and in the lookup builders it takes the Boolean branch.
    ''' </summary>
    Friend Shared Function ParamfldMSAGradeActive(ByVal blnfldMSAGradeActive As Boolean) As SqlParameter
        Return New SqlParameter With { _
            .ParameterName = "@fldMSAGradeActive", _
            .SqlDbType = SqlDbType.Bit, _
            .Value = blnfldMSAGradeActive}
    End Function

#End Region
#Region "Typed Datarow"

    ''' <summary>
    ''' Typed row whose properties read and write the three MSAGrade columns through the column
    ''' objects of its owning table.
    ''' </summary>
    Friend Class clsDrMSAGrade
        Inherits DataRow

        Private m_dtMSAGrade As clsDtMSAGrade

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)

            ' The owning table is cached once here. The cast succeeds only when the table creating
            ' the row is a clsDtMSAGrade, which its NewRowFromBuilder ensures.
            Me.m_dtMSAGrade = CType(Me.Table, clsDtMSAGrade)
        End Sub

        Public Property fldMSAGradeID As Long
            Get
                ' The columns have no default value, so on a row fresh from NewMSAGradeRow this
                ' cast of DBNull fails until the field has been set. The other two getters behave
                ' the same way.
                Return CType(Me(Me.m_dtMSAGrade.fldMSAGradeIDColumn), Long)
            End Get
            Set
                Me(Me.m_dtMSAGrade.fldMSAGradeIDColumn) = Value
            End Set
        End Property

        Public Property fldMSAGradeDescription As String
            Get
                Return CType(Me(Me.m_dtMSAGrade.fldMSAGradeDescriptionColumn), String)
            End Get
            Set
                Me(Me.m_dtMSAGrade.fldMSAGradeDescriptionColumn) = Value
            End Set
        End Property

        Public Property fldMSAGradeActive As Boolean
            Get
                Return CType(Me(Me.m_dtMSAGrade.fldMSAGradeActiveColumn), Boolean)
            End Get
            Set
                Me(Me.m_dtMSAGrade.fldMSAGradeActiveColumn) = Value
            End Set
        End Property

    End Class
#End Region
#Region "Typed Datatable"

    ''' <summary>
    ''' Typed MSAGrade table. InitClass defines the columns, InitVars re-reads the cached column
    ''' references, and the overrides make sure that new rows and row arrays have the clsDrMSAGrade
    ''' type.
    ''' </summary>
    Friend Class clsDtMSAGrade
        Inherits TypedTableBase(Of clsDrMSAGrade)

        Private m_dcfldMSAGradeID As DataColumn
        Private m_dcfldMSAGradeDescription As DataColumn
        Private m_dcfldMSAGradeActive As DataColumn

        'Constructors
        Public Sub New()
            MyBase.New()
            Me.TableName = "MSAGrade"
            ' Column creation is bracketed by BeginInit and EndInit, so the table finishes its
            ' initialization once, after all three columns exist.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' This constructor copies only table-level settings and does not call InitClass, so no
        ''' columns are created and the column fields stay Nothing. The source table must belong to
        ''' a DataSet, because that DataSet's settings are read for comparison.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.new()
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

        Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, _
                              ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            ' Deserialization restores the columns from the stream, so only the cached column
            ' references need to be looked up again.
            Me.InitVars()
        End Sub

        Public ReadOnly Property fldMSAGradeIDColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAGradeID
            End Get
        End Property

        Public ReadOnly Property fldMSAGradeDescriptionColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAGradeDescription
            End Get
        End Property

        Public ReadOnly Property fldMSAGradeActiveColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAGradeActive
            End Get
        End Property

        ''' <summary>
        ''' Counts every row in the Rows collection, including rows marked as deleted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrMSAGrade
            Get
                ' The cast holds because every row of this table is created through
                ' NewRowFromBuilder.
                Return CType(Me.Rows(index), clsDrMSAGrade)
            End Get
        End Property

        'Add an existing typed row to the table
        Public Sub AddMSAGradeRow(ByVal row As clsDrMSAGrade)
            Me.Rows.Add(row)
        End Sub

        'Create a new typed row from the values and add it to the table
        Public Function AddMSAGradeRow(ByVal fldMSAGradeID As Long, _
                                        ByVal fldMSAGradeDescription As String, _
                                        ByVal fldMSAGradeActive As Boolean) As clsDrMSAGrade
            Dim drMSAGrade As clsDrMSAGrade
            drMSAGrade = CType(Me.NewRow, clsDrMSAGrade)
            ' ItemArray assigns values by position, so this order must stay the same as the column
            ' order in InitClass: ID, description, active.
            Dim columnValuesArray() As Object = New Object() {fldMSAGradeID, _
                                                            fldMSAGradeDescription, _
                                                            fldMSAGradeActive}
            drMSAGrade.ItemArray = columnValuesArray
            Me.Rows.Add(drMSAGrade)
            Return drMSAGrade
        End Function

        Public Overrides Function Clone() As DataTable
            ' The base clone produces a separate table, and InitVars then points the typed column
            ' accessors at that table's own columns.
            Dim dt As clsDtMSAGrade = CType(MyBase.Clone(), clsDtMSAGrade)
            dt.InitVars()
            Return dt
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtMSAGrade()
        End Function

        Friend Sub InitVars()
            ' The columns are looked up by the field name constants of the outer class. These must
            ' be the same names InitClass used, or the accessors get Nothing.
            Me.m_dcfldMSAGradeID = MyBase.Columns(clsDbMSAGrade.FieldNamefldMSAGradeID)
            Me.m_dcfldMSAGradeDescription = MyBase.Columns(clsDbMSAGrade.FieldNamefldMSAGradeDescription)
            Me.m_dcfldMSAGradeActive = MyBase.Columns(clsDbMSAGrade.FieldNamefldMSAGradeActive)
        End Sub

        Private Sub InitClass()
            ' All three columns reject DBNull, so a row can only be added once each field has a
            ' value.
            Me.m_dcfldMSAGradeID = New DataColumn(clsDbMSAGrade.FieldNamefldMSAGradeID, GetType(System.Int64), Nothing, MappingType.Element)
            Me.m_dcfldMSAGradeID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldMSAGradeID)
            Me.m_dcfldMSAGradeDescription = New DataColumn(clsDbMSAGrade.FieldNamefldMSAGradeDescription, GetType(System.String), Nothing, MappingType.Element)
            Me.m_dcfldMSAGradeDescription.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldMSAGradeDescription)
            Me.m_dcfldMSAGradeActive = New DataColumn(clsDbMSAGrade.FieldNamefldMSAGradeActive, GetType(System.Boolean), Nothing, MappingType.Element)
            Me.m_dcfldMSAGradeActive.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldMSAGradeActive)
        End Sub

        Public Function NewMSAGradeRow() As clsDrMSAGrade
            Return CType(Me.NewRow, clsDrMSAGrade)
        End Function

        ''' <summary>
        ''' Every row that this table creates, whether from NewRow, Select results or ImportRow, is
        ''' built here as a clsDrMSAGrade.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrMSAGrade(builder)
        End Function

        ''' <summary>
        ''' DataTable uses this type when it allocates row arrays. That is what lets Select results
        ''' be held in clsDrMSAGrade arrays.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrMSAGrade)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' The base handler runs first, so the untyped DataTable event fires before the typed
            ' one. The check on the hidden event field skips creating the event arguments when no
            ' handler is attached. The other three row overrides follow the same pattern.
            If (Not (Me.MSAGradeRowChangedEvent) Is Nothing) Then
                RaiseEvent MSAGradeRowChanged(Me, New clsDtMSAGradeRowChangeEventArgs(CType(e.Row, clsDrMSAGrade), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.MSAGradeRowChangingEvent) Is Nothing) Then
                RaiseEvent MSAGradeRowChanging(Me, New clsDtMSAGradeRowChangeEventArgs(CType(e.Row, clsDrMSAGrade), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.MSAGradeRowDeletedEvent) Is Nothing) Then
                RaiseEvent MSAGradeRowDeleted(Me, New clsDtMSAGradeRowChangeEventArgs(CType(e.Row, clsDrMSAGrade), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.MSAGradeRowDeletingEvent) Is Nothing) Then
                RaiseEvent MSAGradeRowDeleting(Me, New clsDtMSAGradeRowChangeEventArgs(CType(e.Row, clsDrMSAGrade), e.Action))
            End If
        End Sub

        Public Sub RemoveMSAGradeRow(ByVal row As clsDrMSAGrade)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' The Changing and Deleting events fire before the change is applied, and the Changed and
        ''' Deleted events fire after it. All four pass the typed row and the DataRowAction.
        ''' </summary>
        Public Event MSAGradeRowChanging As MSAGradeRowChangeEventHandler
        Public Event MSAGradeRowChanged As MSAGradeRowChangeEventHandler
        Public Event MSAGradeRowDeleting As MSAGradeRowChangeEventHandler
        Public Event MSAGradeRowDeleted As MSAGradeRowChangeEventHandler

        Public Delegate Sub MSAGradeRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtMSAGradeRowChangeEventArgs)

    End Class
#End Region
#Region "Typed Datarow change event arguments"

    ''' <summary>
    ''' Carries the typed row and the action into the typed row events. Both values are set once in
    ''' the constructor and are read-only afterwards.
    ''' </summary>
    Friend Class clsDtMSAGradeRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrMSAGrade
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrMSAGrade, _
                            ByVal action As DataRowAction)
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row As clsDrMSAGrade
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class

    #End Region
End Class
