' Filters rows of an in-memory MSABoningData table, defines that table's strongly typed schema,
' and builds a SqlParameter for each of its columns. LookupDataTableFromTable turns each parameter
' into a clause of a DataTable.Select expression, taking the text after the leading '@' as the
' column name and joining clauses with AND. The matching rows are copied into a new, separate
' table. The typed table keeps its eleven DataColumn references in fields, which InitClass fills
' when it creates the columns and InitVars refills by name after deserialization or Clone. It also
' re-raises row change events with typed arguments.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSABoningData

    ' Partial file containing generated Lookup, Select and Parameter code

    ''' <summary>Returns the selected columns and rows from the table based on the filter.</summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtMSABoningData, ByVal ParamArray aspParams() As SqlParameter) As clsDtMSABoningData
        ' Holds one "column = literal" clause per parameter; the clauses are ANDed together after
        ' the loop.
        Dim lsCriteria As New List(Of String)
        Try
            ' The result table comes from the parameterless constructor, so it already has the
            ' full column set before rows are imported into it.
            Dim ldt As New clsDtMSABoningData
            For Each lspParam As SqlParameter In aspParams
                ' The name without its first character becomes the column name in the filter, so
                ' "@fldMSABoningGroupID" filters on column fldMSABoningGroupID.
                If Not lspParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                ' String is tested before IsNumeric so text such as "123" still becomes a quoted
                ' string comparison; quotes are doubled, so O'Neil becomes 'O''Neil'.
                If TypeOf lspParam.Value Is String Then
                    lsCriteria.Add(lspParam.ParameterName.Substring(1) & " = '" & CStr(lspParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf lspParam.Value Is Boolean Then
                    ' CStr gives "True" or "False", compared as a quoted string in the filter
                    ' expression.
                    lsCriteria.Add(lspParam.ParameterName.Substring(1) & " = '" & CStr(CBool(lspParam.Value)) & "'")
                ElseIf TypeOf lspParam.Value Is Date Then
                    ' DataTable filter expressions take date literals between '#' signs; the
                    ' invariant culture fixes month/day order and the separators, whatever the
                    ' thread's culture is.
                    lsCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, lspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", lspParam.Value))
                ElseIf IsNumeric(lspParam.Value) Then
                    ' Invariant formatting keeps '.' as the decimal point, so a Double 1.5 becomes
                    ' "= 1.5" and not "= 1,5" under a comma-decimal culture.
                    lsCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, lspParam.ParameterName.Substring(1) & " = {0}", lspParam.Value))
                ElseIf TypeOf lspParam.Value Is Guid Then
                    ' A Guid is written in its default ToString form between quotes.
                    lsCriteria.Add(lspParam.ParameterName.Substring(1) & " = '" & lspParam.Value.ToString() & "'")
                Else
                    ' Any other type lands here, including DBNull.Value, which the nullable Param
                    ' functions produce for an empty value. An empty value therefore cannot be
                    ' looked up. A parameter whose Value is Nothing fails on GetType, and that
                    ' error is wrapped by the general catch below.
                    Throw New ApplicationException("Cannot select by data type '" & lspParam.Value.GetType().ToString() & "' on field [" & lspParam.ParameterName.Substring(1) & "]")
                End If
            Next
            ' With no parameters the joined filter is the empty string, and Select then returns
            ' every row. The DirectCast works because a typed table's Select builds its array with
            ' the element type that GetRowType reports.
            Dim larDataRows As clsDrMSABoningData() = DirectCast(dtTable.Select(String.Join(" AND ", lsCriteria.ToArray())), clsDrMSABoningData())
            If Not larDataRows Is Nothing Then
                For Each ldr As clsDrMSABoningData In larDataRows
                    ' ImportRow copies the row's values and row state into ldt, so changing the
                    ' returned rows does not touch dtTable.
                    ldt.ImportRow(ldr)
                Next
            End If

            Return ldt
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, not wrapped like other errors.
            Throw
        Catch ex As Exception
            ' Other failures, including invalid filter syntax or unknown column names from Select,
            ' are wrapped with the table name and keep the original as InnerException.
            Throw New ApplicationException("clsDbMSABoningData.LookupDataTableFromTable: Error filtering data in table ""MSABoningData"": " & ex.Message, ex)
        End Try
    End Function

    ' ************************************************************************************************************
    '
    ' Dataset specific parameter, select and lookup methods
    '
    ' Code for DataTable MSABoningData
    '
    ' ************************************************************************************************************
    Partial Friend Class clsDtMSABoningData
        Inherits System.Data.TypedTableBase(Of clsDrMSABoningData)

        ''' <summary>
        ''' Cached column references used by the typed column properties. InitClass sets them when
        ''' it creates the columns; InitVars looks them up again by name.
        ''' </summary>
        Private m_dcfldMSABoningGroupID As System.Data.DataColumn
        Private m_dcfldMSAMuscleCode As System.Data.DataColumn
        Private m_dcfldMSAMuscleHangType As System.Data.DataColumn
        Private m_dcfldMSABoningDataMuscleGRL As System.Data.DataColumn
        Private m_dcfldMSABoningDataMuscleRST As System.Data.DataColumn
        Private m_dcfldMSABoningDataMuscleSFR As System.Data.DataColumn
        Private m_dcfldMSABoningDataMuscleTSL As System.Data.DataColumn
        Private m_dcfldMSABoningDataMuscleSC As System.Data.DataColumn
        Private m_dcfldMSABoningDataMuscleCN As System.Data.DataColumn
        Private m_dcfldMSABoningDataMuscleSSB As System.Data.DataColumn
        Private m_dcfldMSABoningDataMuscleYAK As System.Data.DataColumn

        ''' <summary>
        ''' These typed events are raised from the OnRow overrides below with the row cast to
        ''' clsDrMSABoningData.
        ''' </summary>
        Public Event MSABoningDataRowChanging As MSABoningDataRowChangeEventHandler
        Public Event MSABoningDataRowChanged As MSABoningDataRowChangeEventHandler
        Public Event MSABoningDataRowDeleting As MSABoningDataRowChangeEventHandler
        Public Event MSABoningDataRowDeleted As MSABoningDataRowChangeEventHandler

        Public Sub New()
            Me.TableName = "MSABoningData"
            ' InitClass adds the columns between BeginInit and EndInit, so the table is built as
            ' one initialization step.
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub

        Friend Sub New(ByVal table As System.Data.DataTable)
            Me.TableName = table.TableName
            ' Case sensitivity, locale and namespace are copied only where the source differs from
            ' its DataSet; otherwise this table inherits those settings. table.DataSet must not be
            ' Nothing, or these comparisons fail. No columns are created in this constructor.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If table.Locale.ToString() <> table.DataSet.Locale.ToString() Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' The base constructor restores the schema and rows from the stream. InitVars then
            ' rebinds the cached column fields, which would otherwise stay Nothing.
            MyBase.New(info, context)
            InitVars()
        End Sub

        Public ReadOnly Property fldMSABoningGroupIDColumn() As System.Data.DataColumn
            Get
                Return m_dcfldMSABoningGroupID
            End Get
        End Property

        Public ReadOnly Property fldMSAMuscleCodeColumn() As System.Data.DataColumn
            Get
                Return m_dcfldMSAMuscleCode
            End Get
        End Property

        Public ReadOnly Property fldMSAMuscleHangTypeColumn() As System.Data.DataColumn
            Get
                Return m_dcfldMSAMuscleHangType
            End Get
        End Property

        Public ReadOnly Property fldMSABoningDataMuscleGRLColumn() As System.Data.DataColumn
            Get
                Return m_dcfldMSABoningDataMuscleGRL
            End Get
        End Property

        Public ReadOnly Property fldMSABoningDataMuscleRSTColumn() As System.Data.DataColumn
            Get
                Return m_dcfldMSABoningDataMuscleRST
            End Get
        End Property

        Public ReadOnly Property fldMSABoningDataMuscleSFRColumn() As System.Data.DataColumn
            Get
                Return m_dcfldMSABoningDataMuscleSFR
            End Get
        End Property

        Public ReadOnly Property fldMSABoningDataMuscleTSLColumn() As System.Data.DataColumn
            Get
                Return m_dcfldMSABoningDataMuscleTSL
            End Get
        End Property

        Public ReadOnly Property fldMSABoningDataMuscleSCColumn() As System.Data.DataColumn
            Get
                Return m_dcfldMSABoningDataMuscleSC
            End Get
        End Property

        Public ReadOnly Property fldMSABoningDataMuscleCNColumn() As System.Data.DataColumn
            Get
                Return m_dcfldMSABoningDataMuscleCN
            End Get
        End Property

        Public ReadOnly Property fldMSABoningDataMuscleSSBColumn() As System.Data.DataColumn
            Get
                Return m_dcfldMSABoningDataMuscleSSB
            End Get
        End Property

        Public ReadOnly Property fldMSABoningDataMuscleYAKColumn() As System.Data.DataColumn
            Get
                Return m_dcfldMSABoningDataMuscleYAK
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                ' Rows.Count includes rows that are marked Deleted but not yet accepted.
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrMSABoningData
            Get
                ' The cast holds because NewRowFromBuilder creates every row as
                ' clsDrMSABoningData. An out-of-range index throws from Rows.
                Return CType(Me.Rows(index), clsDrMSABoningData)
            End Get
        End Property

        Public Sub AddMSABoningDataRow(ByVal row As clsDrMSABoningData)
            ' The row must come from this table's NewRow or NewMSABoningDataRow and not already
            ' belong to a table, or Rows.Add throws.
            Me.Rows.Add(row)
        End Sub

        Public Function AddMSABoningDataRow(ByVal fldMSABoningGroupID As Integer, ByVal fldMSAMuscleCode As String, ByVal fldMSAMuscleHangType As String, ByVal fldMSABoningDataMuscleGRL As Integer, ByVal fldMSABoningDataMuscleRST As Integer, ByVal fldMSABoningDataMuscleSFR As Integer, ByVal fldMSABoningDataMuscleTSL As Integer, ByVal fldMSABoningDataMuscleSC As Integer, ByVal fldMSABoningDataMuscleCN As Integer, ByVal fldMSABoningDataMuscleSSB As Integer, ByVal fldMSABoningDataMuscleYAK As Integer) As clsDrMSABoningData
            Dim ldrRow As clsDrMSABoningData = CType(Me.NewRow(), clsDrMSABoningData)
            ' ItemArray assigns values by position, so this order must match the column order in
            ' InitClass. The integer arguments cannot be null, so a 0 passed for GRL is stored as
            ' 0 and not as DBNull. To leave a column null, use NewMSABoningDataRow and set fields.
            Dim laoValues As Object() = New Object() {fldMSABoningGroupID, fldMSAMuscleCode, fldMSAMuscleHangType, fldMSABoningDataMuscleGRL, fldMSABoningDataMuscleRST, fldMSABoningDataMuscleSFR, fldMSABoningDataMuscleTSL, fldMSABoningDataMuscleSC, fldMSABoningDataMuscleCN, fldMSABoningDataMuscleSSB, fldMSABoningDataMuscleYAK}
            ldrRow.ItemArray = laoValues
            ' Adding the row fires OnRowChanging and OnRowChanged, so the typed events run before
            ' this returns.
            Me.Rows.Add(ldrRow)
            Return ldrRow
        End Function

        Public Overrides Function Clone() As System.Data.DataTable
            ' The base Clone copies the schema into an instance made by CreateInstance.
            Dim ldtClone As clsDtMSABoningData = CType(MyBase.Clone(), clsDtMSABoningData)
            ' Rebinds the cached column fields to the clone's own columns, so the typed column
            ' properties point at the clone's columns.
            ldtClone.InitVars()
            Return ldtClone
        End Function

        Protected Overrides Function CreateInstance() As System.Data.DataTable
            ' The base class calls this whenever it needs a new empty instance of this table, as
            ' Clone does.
            Return New clsDtMSABoningData()
        End Function

        Friend Sub InitVars()
            ' The collection indexer looks up by name and returns Nothing for a name the table
            ' lacks, so an absent column leaves its field Nothing and does not throw.
            m_dcfldMSABoningGroupID = Me.Columns(FieldNamefldMSABoningGroupID)
            m_dcfldMSAMuscleCode = Me.Columns(FieldNamefldMSAMuscleCode)
            m_dcfldMSAMuscleHangType = Me.Columns(FieldNamefldMSAMuscleHangType)
            m_dcfldMSABoningDataMuscleGRL = Me.Columns(FieldNamefldMSABoningDataMuscleGRL)
            m_dcfldMSABoningDataMuscleRST = Me.Columns(FieldNamefldMSABoningDataMuscleRST)
            m_dcfldMSABoningDataMuscleSFR = Me.Columns(FieldNamefldMSABoningDataMuscleSFR)
            m_dcfldMSABoningDataMuscleTSL = Me.Columns(FieldNamefldMSABoningDataMuscleTSL)
            m_dcfldMSABoningDataMuscleSC = Me.Columns(FieldNamefldMSABoningDataMuscleSC)
            m_dcfldMSABoningDataMuscleCN = Me.Columns(FieldNamefldMSABoningDataMuscleCN)
            m_dcfldMSABoningDataMuscleSSB = Me.Columns(FieldNamefldMSABoningDataMuscleSSB)
            m_dcfldMSABoningDataMuscleYAK = Me.Columns(FieldNamefldMSABoningDataMuscleYAK)
        End Sub

        Private Sub InitClass()
            ' GroupID, MuscleCode and HangType are created with AllowDBNull False, so a row
            ' missing any of them is rejected when it is added. The eight integer columns after
            ' them allow DBNull.
            m_dcfldMSABoningGroupID = New System.Data.DataColumn(FieldNamefldMSABoningGroupID, GetType(Integer), Nothing, System.Data.MappingType.Element)
            m_dcfldMSABoningGroupID.AllowDBNull = False
            ' The order of these Add calls sets each column's ordinal, which ItemArray in
            ' AddMSABoningDataRow relies on.
            Me.Columns.Add(m_dcfldMSABoningGroupID)
            m_dcfldMSAMuscleCode = New System.Data.DataColumn(FieldNamefldMSAMuscleCode, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldMSAMuscleCode.AllowDBNull = False
            Me.Columns.Add(m_dcfldMSAMuscleCode)
            m_dcfldMSAMuscleHangType = New System.Data.DataColumn(FieldNamefldMSAMuscleHangType, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldMSAMuscleHangType.AllowDBNull = False
            Me.Columns.Add(m_dcfldMSAMuscleHangType)
            m_dcfldMSABoningDataMuscleGRL = New System.Data.DataColumn(FieldNamefldMSABoningDataMuscleGRL, GetType(Integer), Nothing, System.Data.MappingType.Element)
            m_dcfldMSABoningDataMuscleGRL.AllowDBNull = True
            Me.Columns.Add(m_dcfldMSABoningDataMuscleGRL)
            m_dcfldMSABoningDataMuscleRST = New System.Data.DataColumn(FieldNamefldMSABoningDataMuscleRST, GetType(Integer), Nothing, System.Data.MappingType.Element)
            m_dcfldMSABoningDataMuscleRST.AllowDBNull = True
            Me.Columns.Add(m_dcfldMSABoningDataMuscleRST)
            m_dcfldMSABoningDataMuscleSFR = New System.Data.DataColumn(FieldNamefldMSABoningDataMuscleSFR, GetType(Integer), Nothing, System.Data.MappingType.Element)
            m_dcfldMSABoningDataMuscleSFR.AllowDBNull = True
            Me.Columns.Add(m_dcfldMSABoningDataMuscleSFR)
            m_dcfldMSABoningDataMuscleTSL = New System.Data.DataColumn(FieldNamefldMSABoningDataMuscleTSL, GetType(Integer), Nothing, System.Data.MappingType.Element)
            m_dcfldMSABoningDataMuscleTSL.AllowDBNull = True
            Me.Columns.Add(m_dcfldMSABoningDataMuscleTSL)
            m_dcfldMSABoningDataMuscleSC = New System.Data.DataColumn(FieldNamefldMSABoningDataMuscleSC, GetType(Integer), Nothing, System.Data.MappingType.Element)
            m_dcfldMSABoningDataMuscleSC.AllowDBNull = True
            Me.Columns.Add(m_dcfldMSABoningDataMuscleSC)
            m_dcfldMSABoningDataMuscleCN = New System.Data.DataColumn(FieldNamefldMSABoningDataMuscleCN, GetType(Integer), Nothing, System.Data.MappingType.Element)
            m_dcfldMSABoningDataMuscleCN.AllowDBNull = True
            Me.Columns.Add(m_dcfldMSABoningDataMuscleCN)
            m_dcfldMSABoningDataMuscleSSB = New System.Data.DataColumn(FieldNamefldMSABoningDataMuscleSSB, GetType(Integer), Nothing, System.Data.MappingType.Element)
            m_dcfldMSABoningDataMuscleSSB.AllowDBNull = True
            Me.Columns.Add(m_dcfldMSABoningDataMuscleSSB)
            m_dcfldMSABoningDataMuscleYAK = New System.Data.DataColumn(FieldNamefldMSABoningDataMuscleYAK, GetType(Integer), Nothing, System.Data.MappingType.Element)
            m_dcfldMSABoningDataMuscleYAK.AllowDBNull = True
            Me.Columns.Add(m_dcfldMSABoningDataMuscleYAK)
        End Sub

        Public Function NewMSABoningDataRow() As clsDrMSABoningData
            ' The new row has this table's schema but is detached; it joins the table only through
            ' AddMSABoningDataRow(row).
            Return CType(Me.NewRow(), clsDrMSABoningData)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
            ' The base table calls this for every row it creates, including rows from NewRow,
            ' ImportRow and loading. That makes the casts to clsDrMSABoningData elsewhere in this
            ' file valid.
            Return New clsDrMSABoningData(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrMSABoningData)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
            ' The base call raises the untyped RowChanged first; the typed event follows with the
            ' same row and action.
            MyBase.OnRowChanged(e)
            ' MSABoningDataRowChangedEvent is the event's backing field. Checking it skips
            ' creating the event arguments when no handler is attached.
            If Not MSABoningDataRowChangedEvent Is Nothing Then
                RaiseEvent MSABoningDataRowChanged(Me, New clsDtMSABoningDataRowChangeEventArgs(CType(e.Row, clsDrMSABoningData), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            ' Runs before a change is applied. The typed Changing event sees the row in its
            ' pre-change state.
            MyBase.OnRowChanging(e)
            If Not MSABoningDataRowChangingEvent Is Nothing Then
                RaiseEvent MSABoningDataRowChanging(Me, New clsDtMSABoningDataRowChangeEventArgs(CType(e.Row, clsDrMSABoningData), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
            ' Runs after a row is marked deleted. Reading current values from e.Row in a handler
            ' at that point throws, because a deleted row keeps only original values.
            MyBase.OnRowDeleted(e)
            If Not MSABoningDataRowDeletedEvent Is Nothing Then
                RaiseEvent MSABoningDataRowDeleted(Me, New clsDtMSABoningDataRowChangeEventArgs(CType(e.Row, clsDrMSABoningData), e.Action))
            End If
        End Sub
    End Class

    ' ************************************************************************************************************
    '
    ' Table and column parameter functions for MSABoningData
    '
    ' ************************************************************************************************************

    ''' <summary>Create a SqlParameter for Table MSABoningData column fldMSABoningGroupID.</summary>
    Friend Shared Function ParamfldMSABoningGroupID(ByVal intfldMSABoningGroupID As Integer) As SqlParameter
        ' The name, "@" plus the column name, serves both as a SQL placeholder and, in
        ' LookupDataTableFromTable, as the column to filter on. An Integer value there yields a
        ' numeric clause such as "fldMSABoningGroupID = 7".
        Return New SqlParameter() With {.ParameterName = "@fldMSABoningGroupID", .SqlDbType = SqlDbType.Int, .Value = intfldMSABoningGroupID}
    End Function

    ''' <summary>Create a SqlParameter for Table MSABoningData column fldMSAMuscleCode.</summary>
    Friend Shared Function ParamfldMSAMuscleCode(ByVal strfldMSAMuscleCode As String) As SqlParameter
        ' A String value Nothing is stored as Nothing, not DBNull.Value; LookupDataTableFromTable
        ' rejects such a parameter.
        Return New SqlParameter() With {.ParameterName = "@fldMSAMuscleCode", .SqlDbType = SqlDbType.VarChar, .Value = strfldMSAMuscleCode}
    End Function

    ''' <summary>Create a SqlParameter for Table MSABoningData column fldMSAMuscleCode, for LIKE comparisons.</summary>
    Friend Shared Function LikeParamfldMSAMuscleCode(ByVal strfldMSAMuscleCode As String) As SqlParameter
        ' Uses the same placeholder name as ParamfldMSAMuscleCode. The value passed through
        ' EscapeLikeWildcards is wrapped in '%' on both ends, so a SQL LIKE matches it anywhere in
        ' the column.
        Return New SqlParameter() With {.ParameterName = "@fldMSAMuscleCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldMSAMuscleCode) & "%"}
    End Function

    ''' <summary>Create a SqlParameter for Table MSABoningData column fldMSAMuscleHangType.</summary>
    Friend Shared Function ParamfldMSAMuscleHangType(ByVal strfldMSAMuscleHangType As String) As SqlParameter
        ' VarChar like the code parameter. The value is used as passed, with no padding or
        ' trimming.
        Return New SqlParameter() With {.ParameterName = "@fldMSAMuscleHangType", .SqlDbType = SqlDbType.VarChar, .Value = strfldMSAMuscleHangType}
    End Function

    ''' <summary>Create a SqlParameter for Table MSABoningData column fldMSAMuscleHangType, for LIKE comparisons.</summary>
    Friend Shared Function LikeParamfldMSAMuscleHangType(ByVal strfldMSAMuscleHangType As String) As SqlParameter
        ' Like LikeParamfldMSAMuscleCode, the escaped text is wrapped in '%' on both ends under
        ' the same placeholder name as the plain parameter.
        Return New SqlParameter() With {.ParameterName = "@fldMSAMuscleHangType", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldMSAMuscleHangType) & "%"}
    End Function

    ''' <summary>Create a SqlParameter for Table MSABoningData column fldMSABoningDataMuscleGRL.</summary>
    Friend Shared Function ParamfldMSABoningDataMuscleGRL(ByVal intfldMSABoningDataMuscleGRL As System.Nullable(Of Integer)) As SqlParameter
        Dim lsprm As New SqlParameter
        lsprm.ParameterName = "@fldMSABoningDataMuscleGRL"
        lsprm.SqlDbType = SqlDbType.Int
        ' An empty Nullable becomes DBNull.Value, the value SqlClient sends as SQL NULL. For
        ' example, Nothing gives NULL and 12 gives 12.
        If Not intfldMSABoningDataMuscleGRL.HasValue Then
            lsprm.Value = DBNull.Value
        Else
            lsprm.Value = intfldMSABoningDataMuscleGRL
        End If
        Return lsprm
    End Function

    ''' <summary>Create a SqlParameter for Table MSABoningData column fldMSABoningDataMuscleRST.</summary>
    Friend Shared Function ParamfldMSABoningDataMuscleRST(ByVal intfldMSABoningDataMuscleRST As System.Nullable(Of Integer)) As SqlParameter
        Dim lsprm As New SqlParameter
        lsprm.ParameterName = "@fldMSABoningDataMuscleRST"
        lsprm.SqlDbType = SqlDbType.Int
        ' Same null mapping as GRL: no value becomes DBNull.Value, otherwise the integer is
        ' stored.
        If Not intfldMSABoningDataMuscleRST.HasValue Then
            lsprm.Value = DBNull.Value
        Else
            lsprm.Value = intfldMSABoningDataMuscleRST
        End If
        Return lsprm
    End Function

    ''' <summary>Create a SqlParameter for Table MSABoningData column fldMSABoningDataMuscleSFR.</summary>
    Friend Shared Function ParamfldMSABoningDataMuscleSFR(ByVal intfldMSABoningDataMuscleSFR As System.Nullable(Of Integer)) As SqlParameter
        Dim lsprm As New SqlParameter
        lsprm.ParameterName = "@fldMSABoningDataMuscleSFR"
        lsprm.SqlDbType = SqlDbType.Int
        ' An empty Nullable sends SQL NULL; 0 is sent as the integer 0, which is a different
        ' value.
        If Not intfldMSABoningDataMuscleSFR.HasValue Then
            lsprm.Value = DBNull.Value
        Else
            lsprm.Value = intfldMSABoningDataMuscleSFR
        End If
        Return lsprm
    End Function

    ''' <summary>Create a SqlParameter for Table MSABoningData column fldMSABoningDataMuscleTSL.</summary>
    Friend Shared Function ParamfldMSABoningDataMuscleTSL(ByVal intfldMSABoningDataMuscleTSL As System.Nullable(Of Integer)) As SqlParameter
        Dim lsprm As New SqlParameter
        lsprm.ParameterName = "@fldMSABoningDataMuscleTSL"
        lsprm.SqlDbType = SqlDbType.Int
        ' Same rule for TSL: HasValue decides between DBNull.Value and the integer.
        If Not intfldMSABoningDataMuscleTSL.HasValue Then
            lsprm.Value = DBNull.Value
        Else
            lsprm.Value = intfldMSABoningDataMuscleTSL
        End If
        Return lsprm
    End Function

    ''' <summary>Create a SqlParameter for Table MSABoningData column fldMSABoningDataMuscleSC.</summary>
    Friend Shared Function ParamfldMSABoningDataMuscleSC(ByVal intfldMSABoningDataMuscleSC As System.Nullable(Of Integer)) As SqlParameter
        Dim lsprm As New SqlParameter
        lsprm.ParameterName = "@fldMSABoningDataMuscleSC"
        lsprm.SqlDbType = SqlDbType.Int
        ' Same mapping for SC. A parameter built with no value cannot be used with
        ' LookupDataTableFromTable, which rejects DBNull.
        If Not intfldMSABoningDataMuscleSC.HasValue Then
            lsprm.Value = DBNull.Value
        Else
            lsprm.Value = intfldMSABoningDataMuscleSC
        End If
        Return lsprm
    End Function

    ''' <summary>Create a SqlParameter for Table MSABoningData column fldMSABoningDataMuscleCN.</summary>
    Friend Shared Function ParamfldMSABoningDataMuscleCN(ByVal intfldMSABoningDataMuscleCN As System.Nullable(Of Integer)) As SqlParameter
        Dim lsprm As New SqlParameter
        lsprm.ParameterName = "@fldMSABoningDataMuscleCN"
        lsprm.SqlDbType = SqlDbType.Int
        ' Same mapping for CN: no value gives DBNull.Value, otherwise the integer.
        If Not intfldMSABoningDataMuscleCN.HasValue Then
            lsprm.Value = DBNull.Value
        Else
            lsprm.Value = intfldMSABoningDataMuscleCN
        End If
        Return lsprm
    End Function

    ''' <summary>Create a SqlParameter for Table MSABoningData column fldMSABoningDataMuscleSSB.</summary>
    Friend Shared Function ParamfldMSABoningDataMuscleSSB(ByVal intfldMSABoningDataMuscleSSB As System.Nullable(Of Integer)) As SqlParameter
        Dim lsprm As New SqlParameter
        lsprm.ParameterName = "@fldMSABoningDataMuscleSSB"
        lsprm.SqlDbType = SqlDbType.Int
        ' Same mapping for SSB: no value gives DBNull.Value, otherwise the integer.
        If Not intfldMSABoningDataMuscleSSB.HasValue Then
            lsprm.Value = DBNull.Value
        Else
            lsprm.Value = intfldMSABoningDataMuscleSSB
        End If
        Return lsprm
    End Function

    ''' <summary>Create a SqlParameter for Table MSABoningData column fldMSABoningDataMuscleYAK.</summary>
    Friend Shared Function ParamfldMSABoningDataMuscleYAK(ByVal intfldMSABoningDataMuscleYAK As System.Nullable(Of Integer)) As SqlParameter
        Dim lsprm As New SqlParameter
        lsprm.ParameterName = "@fldMSABoningDataMuscleYAK"
        lsprm.SqlDbType = SqlDbType.Int
        ' Same mapping for YAK: no value gives DBNull.Value, otherwise the integer.
        If Not intfldMSABoningDataMuscleYAK.HasValue Then
            lsprm.Value = DBNull.Value
        Else
            lsprm.Value = intfldMSABoningDataMuscleYAK
        End If
        Return lsprm
    End Function

End Class
