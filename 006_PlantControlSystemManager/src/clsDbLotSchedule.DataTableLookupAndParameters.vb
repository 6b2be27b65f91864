' Defines a typed in-memory table for lot-schedule rows, along with helpers that build a
' SqlParameter for each of its sixteen columns and use those parameters to filter a loaded table.
' The nested table caches its DataColumn references, and InitVars refreshes them by column name
' after deserialization and after cloning. The two lookup methods strip the leading '@' from each
' parameter name and turn each name and value into an equality test. They join the tests with AND,
' run the result through DataTable.Select, and return either the first match or a new table
' holding copies of every match. Each Param factory names its parameter '@' plus the column name,
' so its output can be passed straight into these lookups.
Imports System.Data.SqlClient
Imports System.Runtime.Serialization
Imports System.Threading

Partial Friend NotInheritable Class clsDbLotSchedule

#Region "Class Types"

    ' *** Strongly-typed data table class for table "LotSchedule"
    Partial Friend Class clsDtLotSchedule
        Inherits TypedTableBase(Of clsDrLotSchedule)

        ''' <summary>
        ''' Cached column references, one per table column. The typed Column properties return them
        ''' without a name lookup; InitVars sets them by name from the Columns collection.
        ''' </summary>
        Private m_dcfldLotScheduleID As DataColumn
        Private m_dcfldLotScheduleDeliveryDate As DataColumn
        Private m_dcfldLotScheduleKillDate As DataColumn
        Private m_dcfldLotScheduleBoneDate As DataColumn
        Private m_dcfldLotScheduleClosed As DataColumn
        Private m_dcfldProducerID As DataColumn
        Private m_dcfldAgentID As DataColumn
        Private m_dcfldProcessorID As DataColumn
        Private m_dcfldLotScheduleNote As DataColumn
        Private m_dcfldLotScheduleCount As DataColumn
        Private m_dcfldLotScheduleMalePrice As DataColumn
        Private m_dcfldLotScheduleFemalePrice As DataColumn
        Private m_dcfldLotScheduleBone As DataColumn
        Private m_dcfldLotScheduleOver As DataColumn
        Private m_dcfldSpecieCode As DataColumn
        Private m_dcfldGradeFedCode As DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "LotSchedule"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings from an existing table. CaseSensitive, Locale and
        ''' Namespace are set only where they differ from the owning DataSet's values; where they
        ''' match, this table keeps its own defaults.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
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

        ''' <summary>
        ''' The base constructor rebuilds columns and rows from the serialized data. InitVars must
        ''' run afterwards to point the cached fields at those columns, or every Column property
        ''' would return Nothing.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property fldLotScheduleIDColumn() As DataColumn
            Get
                Return Me.m_dcfldLotScheduleID
            End Get
        End Property

        Public ReadOnly Property fldLotScheduleDeliveryDateColumn() As DataColumn
            Get
                Return Me.m_dcfldLotScheduleDeliveryDate
            End Get
        End Property

        Public ReadOnly Property fldLotScheduleKillDateColumn() As DataColumn
            Get
                Return Me.m_dcfldLotScheduleKillDate
            End Get
        End Property

        Public ReadOnly Property fldLotScheduleBoneDateColumn() As DataColumn
            Get
                Return Me.m_dcfldLotScheduleBoneDate
            End Get
        End Property

        Public ReadOnly Property fldLotScheduleClosedColumn() As DataColumn
            Get
                Return Me.m_dcfldLotScheduleClosed
            End Get
        End Property

        Public ReadOnly Property fldProducerIDColumn() As DataColumn
            Get
                Return Me.m_dcfldProducerID
            End Get
        End Property

        Public ReadOnly Property fldAgentIDColumn() As DataColumn
            Get
                Return Me.m_dcfldAgentID
            End Get
        End Property

        Public ReadOnly Property fldProcessorIDColumn() As DataColumn
            Get
                Return Me.m_dcfldProcessorID
            End Get
        End Property

        Public ReadOnly Property fldLotScheduleNoteColumn() As DataColumn
            Get
                Return Me.m_dcfldLotScheduleNote
            End Get
        End Property

        Public ReadOnly Property fldLotScheduleCountColumn() As DataColumn
            Get
                Return Me.m_dcfldLotScheduleCount
            End Get
        End Property

        Public ReadOnly Property fldLotScheduleMalePriceColumn() As DataColumn
            Get
                Return Me.m_dcfldLotScheduleMalePrice
            End Get
        End Property

        Public ReadOnly Property fldLotScheduleFemalePriceColumn() As DataColumn
            Get
                Return Me.m_dcfldLotScheduleFemalePrice
            End Get
        End Property

        Public ReadOnly Property fldLotScheduleBoneColumn() As DataColumn
            Get
                Return Me.m_dcfldLotScheduleBone
            End Get
        End Property

        Public ReadOnly Property fldLotScheduleOverColumn() As DataColumn
            Get
                Return Me.m_dcfldLotScheduleOver
            End Get
        End Property

        Public ReadOnly Property fldSpecieCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldSpecieCode
            End Get
        End Property

        Public ReadOnly Property fldGradeFedCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldGradeFedCode
            End Get
        End Property

        ''' <summary>
        ''' Rows.Count includes rows marked Deleted until changes are accepted, so this can be
        ''' larger than the number of live rows.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Casts the untyped row at the given position. An index outside 0 to Count - 1 throws from
        ''' the Rows collection.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrLotSchedule
            Get
                Return CType(Me.Rows(index), clsDrLotSchedule)
            End Get
        End Property

        Public Event LotScheduleRowChanging As LotScheduleRowChangeEventHandler
        Public Event LotScheduleRowChanged As LotScheduleRowChangeEventHandler
        Public Event LotScheduleRowDeleting As LotScheduleRowChangeEventHandler
        Public Event LotScheduleRowDeleted As LotScheduleRowChangeEventHandler

        ''' <summary>
        ''' Adds an already created row. It should come from this table's NewRow so that it is a
        ''' clsDrLotSchedule bound to this schema.
        ''' </summary>
        Public Overloads Sub AddLotScheduleRow(ByVal row As clsDrLotSchedule)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The values are assigned by position through ItemArray, so the argument order must match
        ''' the table's column order. If the columns were reordered, each value would land in the
        ''' wrong column. Rows.Add then attaches the row, and any constraint or type mismatch
        ''' surfaces there.
        ''' </summary>
        Public Overloads Function AddLotScheduleRow(ByVal fldLotScheduleID As Long, ByVal fldLotScheduleDeliveryDate As Date, ByVal fldLotScheduleKillDate As Date, ByVal fldLotScheduleBoneDate As Date, ByVal fldLotScheduleClosed As Boolean, ByVal fldProducerID As Long, ByVal fldAgentID As Long, ByVal fldProcessorID As Long, ByVal fldLotScheduleNote As String, ByVal fldLotScheduleCount As Integer, ByVal fldLotScheduleMalePrice As Decimal, ByVal fldLotScheduleFemalePrice As Decimal, ByVal fldLotScheduleBone As Integer, ByVal fldLotScheduleOver As Integer, ByVal fldSpecieCode As Short, ByVal fldGradeFedCode As String) As clsDrLotSchedule
            Dim rowclsDrLotSchedule As clsDrLotSchedule = CType(Me.NewRow, clsDrLotSchedule)
            Dim columnValuesArray() As Object = New Object() {fldLotScheduleID, fldLotScheduleDeliveryDate, fldLotScheduleKillDate, fldLotScheduleBoneDate, fldLotScheduleClosed, fldProducerID, fldAgentID, fldProcessorID, fldLotScheduleNote, fldLotScheduleCount, fldLotScheduleMalePrice, fldLotScheduleFemalePrice, fldLotScheduleBone, fldLotScheduleOver, fldSpecieCode, fldGradeFedCode}
            rowclsDrLotSchedule.ItemArray = columnValuesArray
            Me.Rows.Add(rowclsDrLotSchedule)
            Return rowclsDrLotSchedule
        End Function

        ''' <summary>
        ''' MyBase.Clone copies only the schema, creating the new instance through CreateInstance.
        ''' InitVars then rebinds the clone's cached fields to the clone's own columns, so its
        ''' Column properties do not return Nothing or refer to another table's columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtLotSchedule = CType(MyBase.Clone, clsDtLotSchedule)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Lets the base DataTable copy and clone operations produce this typed class instead of a
        ''' plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtLotSchedule
        End Function

        ''' <summary>
        ''' Looks up each column by its name constant. DataColumnCollection returns Nothing for an
        ''' unknown name, so a renamed column leaves its field, and the matching property, as
        ''' Nothing without raising an error.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcfldLotScheduleID = MyBase.Columns(FieldNamefldLotScheduleID)
            Me.m_dcfldLotScheduleDeliveryDate = MyBase.Columns(FieldNamefldLotScheduleDeliveryDate)
            Me.m_dcfldLotScheduleKillDate = MyBase.Columns(FieldNamefldLotScheduleKillDate)
            Me.m_dcfldLotScheduleBoneDate = MyBase.Columns(FieldNamefldLotScheduleBoneDate)
            Me.m_dcfldLotScheduleClosed = MyBase.Columns(FieldNamefldLotScheduleClosed)
            Me.m_dcfldProducerID = MyBase.Columns(FieldNamefldProducerID)
            Me.m_dcfldAgentID = MyBase.Columns(FieldNamefldAgentID)
            Me.m_dcfldProcessorID = MyBase.Columns(FieldNamefldProcessorID)
            Me.m_dcfldLotScheduleNote = MyBase.Columns(FieldNamefldLotScheduleNote)
            Me.m_dcfldLotScheduleCount = MyBase.Columns(FieldNamefldLotScheduleCount)
            Me.m_dcfldLotScheduleMalePrice = MyBase.Columns(FieldNamefldLotScheduleMalePrice)
            Me.m_dcfldLotScheduleFemalePrice = MyBase.Columns(FieldNamefldLotScheduleFemalePrice)
            Me.m_dcfldLotScheduleBone = MyBase.Columns(FieldNamefldLotScheduleBone)
            Me.m_dcfldLotScheduleOver = MyBase.Columns(FieldNamefldLotScheduleOver)
            Me.m_dcfldSpecieCode = MyBase.Columns(FieldNamefldSpecieCode)
            Me.m_dcfldGradeFedCode = MyBase.Columns(FieldNamefldGradeFedCode)
        End Sub

    End Class

#End Region

#Region "Static methods"

    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtLotSchedule, ByVal ParamArray aspParams() As SqlParameter) As clsDrLotSchedule
        Dim arrstrAndParts As New List(Of String)
        Try
            ' Build the filter clause to conjoin the unique where condition to the WHERE clause
            For Each spParam As SqlParameter In aspParams
                ' The column name is taken as everything after the first character, so the '@'
                ' check guarantees the name that Substring(1) produces is the real column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String is tested before IsNumeric so that a numeric-looking string such as "5"
                ' is still compared as a quoted string. Single quotes are doubled, so a'b becomes
                ' 'a''b' in the expression.
                If TypeOf spParam.Value Is String Then
                    arrstrAndParts.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    arrstrAndParts.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value).ToString)
                ElseIf TypeOf spParam.Value Is Date Then
                    ' Dates are written as a #...# literal in month/day/year order with seven
                    ' fractional-second digits, using the invariant culture. This keeps the
                    ' literal independent of the thread's culture and keeps full tick precision
                    ' for exact equality.
                    arrstrAndParts.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' The invariant number format always writes '.' as the decimal separator; 12.5
                    ' is written as "= 12.5" even where the local culture would write 12,5.
                    arrstrAndParts.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    ' A Guid becomes a quoted string literal, which the expression engine compares
                    ' against the column's value.
                    arrstrAndParts.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    ' Any other value type ends up here. This includes DBNull, which the nullable
                    ' Param factories set for Nothing, so such a parameter cannot be used to
                    ' filter.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' Select the matching rows
            Dim drSelectedRows() As clsDrLotSchedule
            ' The Select result is cast as a typed row array. This works because the table holds
            ' only clsDrLotSchedule rows.
            drSelectedRows = CType(dtTable.Select(String.Join(" AND ", arrstrAndParts.ToArray)), clsDrLotSchedule())
            If (drSelectedRows Is Nothing OrElse drSelectedRows.Length = 0) Then
                Return Nothing
            End If
            Return drSelectedRows(0)

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotSchedule.LookupDataRowFromTable: Error filtering data in table ""LotSchedule"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same filter building as LookupDataRowFromTable, but returns a new clsDtLotSchedule
    ''' holding copies of every matching row. The result is empty when nothing matches, and changes
    ''' to it do not affect dtTable.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtLotSchedule, ByVal ParamArray aspParams() As SqlParameter) As clsDtLotSchedule
        Dim arrstrAndParts As New List(Of String)
        Dim spParam As SqlParameter
        Dim drSelectedRows() As clsDrLotSchedule
        Dim drSelectedRow As clsDrLotSchedule
        Dim dtSelectedTable As clsDtLotSchedule

        Try
            ' The result table is created before the loop, so it is ready even when no rows match.
            dtSelectedTable = New clsDtLotSchedule
            ' Build the filter clause to conjoin the unique where condition to the WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    arrstrAndParts.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    arrstrAndParts.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value).ToString)
                ElseIf TypeOf spParam.Value Is Date Then
                    arrstrAndParts.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    arrstrAndParts.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    arrstrAndParts.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' Select the matching rows
            drSelectedRows = CType(dtTable.Select(String.Join(" AND ", arrstrAndParts.ToArray)), clsDrLotSchedule())
            If (drSelectedRows IsNot Nothing) Then
                For Each drSelectedRow In drSelectedRows
                    ' ImportRow copies the row's current and original values and its row state
                    ' into the new table, so a Modified or Added row keeps that state in the copy.
                    dtSelectedTable.ImportRow(drSelectedRow)
                Next
            End If

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotSchedule.LookupDataTableFromTable: Error filtering data in table ""LotSchedule"": " & ex.Message, ex)
        End Try
        ' Reached only when no exception was thrown, so the caller gets either the filled table or
        ' an ApplicationException, never a partly built result.
        Return dtSelectedTable

    End Function


    ''' <summary>
    ''' Each factory fixes the parameter name and SqlDbType for one column. The name is '@' plus the
    ''' column name, which the lookup methods rely on when they strip the '@'.
    ''' </summary>
    Friend Shared Function ParamfldLotScheduleID(ByVal lngfldLotScheduleID As Long) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldLotScheduleID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldLotScheduleID}
    End Function

    Friend Shared Function ParamfldLotScheduleDeliveryDate(ByVal dtfldLotScheduleDeliveryDate As Date) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldLotScheduleDeliveryDate", .SqlDbType = SqlDbType.DateTime, .Value = dtfldLotScheduleDeliveryDate}
    End Function

    Friend Shared Function ParamfldLotScheduleKillDate(ByVal dtfldLotScheduleKillDate As Date) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldLotScheduleKillDate", .SqlDbType = SqlDbType.DateTime, .Value = dtfldLotScheduleKillDate}
    End Function

    Friend Shared Function ParamfldLotScheduleBoneDate(ByVal dtfldLotScheduleBoneDate As Date) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldLotScheduleBoneDate", .SqlDbType = SqlDbType.DateTime, .Value = dtfldLotScheduleBoneDate}
    End Function

    Friend Shared Function ParamfldLotScheduleClosed(ByVal blnfldLotScheduleClosed As Boolean) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldLotScheduleClosed", .SqlDbType = SqlDbType.Bit, .Value = blnfldLotScheduleClosed}
    End Function

    ''' <summary>
    ''' A Nothing argument becomes DBNull.Value so that a command sends SQL NULL. Any other value is
    ''' stored as its Long value.
    ''' </summary>
    Friend Shared Function ParamfldProducerID(ByVal lngfldProducerID As Long?) As SqlParameter
        Dim oRet As New SqlParameter
        oRet.ParameterName = "@fldProducerID"
        oRet.SqlDbType = SqlDbType.BigInt
        If lngfldProducerID Is Nothing Then
            oRet.Value = DBNull.Value
        Else
            oRet.Value = lngfldProducerID
        End If
        Return oRet
    End Function

    Friend Shared Function ParamfldAgentID(ByVal lngfldAgentID As Long?) As SqlParameter
        Dim oRet As New SqlParameter
        oRet.ParameterName = "@fldAgentID"
        oRet.SqlDbType = SqlDbType.BigInt
        If lngfldAgentID Is Nothing Then
            oRet.Value = DBNull.Value
        Else
            oRet.Value = lngfldAgentID
        End If
        Return oRet
    End Function

    Friend Shared Function ParamfldProcessorID(ByVal lngfldProcessorID As Long?) As SqlParameter
        Dim oRet As New SqlParameter
        oRet.ParameterName = "@fldProcessorID"
        oRet.SqlDbType = SqlDbType.BigInt
        If lngfldProcessorID Is Nothing Then
            oRet.Value = DBNull.Value
        Else
            oRet.Value = lngfldProcessorID
        End If
        Return oRet
    End Function

    ''' <summary>
    ''' Unlike the nullable factories, this passes the string through unchanged and does not map
    ''' Nothing to DBNull.
    ''' </summary>
    Friend Shared Function ParamfldLotScheduleNote(ByVal strfldLotScheduleNote As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldLotScheduleNote", .SqlDbType = SqlDbType.VarChar, .Value = strfldLotScheduleNote}
    End Function
    Friend Shared Function LikeParamfldLotScheduleNote(ByVal strfldLotScheduleNote As String) As SqlParameter
        ' Wraps the text in % for a contains match under SQL Server LIKE, and turns a literal
        ' %, _ or [ into [%], [_] or [[]; "50%" becomes "%50[%]%". A Nothing argument throws on
        ' Replace.
        Return New SqlParameter() With {.ParameterName = "@fldLotScheduleNote", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldLotScheduleNote) & "%"}
    End Function

    ''' <summary>
    ''' The Integer, Decimal, Short and Boolean factories take non-nullable arguments, so they
    ''' always carry a value.
    ''' </summary>
    Friend Shared Function ParamfldLotScheduleCount(ByVal intfldLotScheduleCount As Integer) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldLotScheduleCount", .SqlDbType = SqlDbType.Int, .Value = intfldLotScheduleCount}
    End Function

    Friend Shared Function ParamfldLotScheduleMalePrice(ByVal decfldLotScheduleMalePrice As Decimal) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldLotScheduleMalePrice", .SqlDbType = SqlDbType.Decimal, .Value = decfldLotScheduleMalePrice}
    End Function

    Friend Shared Function ParamfldLotScheduleFemalePrice(ByVal decfldLotScheduleFemalePrice As Decimal) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldLotScheduleFemalePrice", .SqlDbType = SqlDbType.Decimal, .Value = decfldLotScheduleFemalePrice}
    End Function

    Friend Shared Function ParamfldLotScheduleBone(ByVal intfldLotScheduleBone As Integer) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldLotScheduleBone", .SqlDbType = SqlDbType.Int, .Value = intfldLotScheduleBone}
    End Function

    Friend Shared Function ParamfldLotScheduleOver(ByVal intfldLotScheduleOver As Integer) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldLotScheduleOver", .SqlDbType = SqlDbType.Int, .Value = intfldLotScheduleOver}
    End Function

    Friend Shared Function ParamfldSpecieCode(ByVal shtfldSpecieCode As Short) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldSpecieCode", .SqlDbType = SqlDbType.SmallInt, .Value = shtfldSpecieCode}
    End Function

    ''' <summary>
    ''' Maps Nothing to DBNull.Value in the same way as the nullable ID factories.
    ''' </summary>
    Friend Shared Function ParamfldGradeFedCode(ByVal strfldGradeFedCode As String) As SqlParameter
        Dim oRet As New SqlParameter
        oRet.ParameterName = "@fldGradeFedCode"
        oRet.SqlDbType = SqlDbType.VarChar
        If strfldGradeFedCode Is Nothing Then
            oRet.Value = DBNull.Value
        Else
            oRet.Value = strfldGradeFedCode
        End If
        Return oRet
    End Function
    ''' <summary>
    ''' Builds the same %-wrapped contains pattern as LikeParamfldLotScheduleNote, under the same
    ''' parameter name as ParamfldGradeFedCode. It does not check for Nothing the way
    ''' ParamfldGradeFedCode does.
    ''' </summary>
    Friend Shared Function LikeParamfldGradeFedCode(ByVal strfldGradeFedCode As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldGradeFedCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldGradeFedCode) & "%"}
    End Function

#End Region

End Class
