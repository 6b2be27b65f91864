' Defines a typed in-memory table for Access records (a Long ID, a required description and a
' nullable active flag), its typed row, the event-argument type it raises, and shared helpers that
' build SqlParameter objects and filter a loaded table by them. The column fields of clsDtAccess
' must be bound, by InitClass for a new table or by InitVars for a clone or deserialized copy,
' before any clsDrAccess property is read, because each row reads through its owning table's
' columns. The lookup methods accept the same parameters the Param helpers produce. They strip the
' leading '@' to get a column name, turn each value into a DataTable.Select expression, and join
' them with AND. LookupDataRowFromTable returns the first match, while LookupDataTableFromTable
' copies every match into a new table.
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbAccess

#Region " Class TableAccess "
	
	''' <summary>
	''' Typed table whose rows are always clsDrAccess, because NewRowFromBuilder and GetRowType are
	''' overridden.
	''' </summary>
	Friend Class clsDtAccess
		Inherits TypedTableBase(Of clsDrAccess)
		
		''' <summary>
		''' Cached column references that the row properties read through; they stay Nothing until
		''' InitClass or InitVars runs.
		''' </summary>
		Private m_dcfldAccessID As DataColumn
		Private m_dcfldAccessDescription As DataColumn
		Private m_dcfldAccessActive As DataColumn
		
		Public Sub New()
			Me.TableName = "Access"
			' Building the columns between BeginInit and EndInit groups the schema changes into a
			' single initialization.
			Me.BeginInit()
			Me.InitClass()
			Me.EndInit()
		End Sub
		
		''' <summary>
		''' Copies only table-level settings (case sensitivity, locale and namespace only where they
		''' differ from the source's DataSet, plus prefix and capacity), not columns or rows, so the
		''' column fields stay Nothing here.
		''' </summary>
		Friend Sub New(table As Global.System.Data.DataTable)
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
		
		Protected Sub New(info As Global.System.Runtime.Serialization.SerializationInfo, context As Global.System.Runtime.Serialization.StreamingContext)
			' The base constructor restores the serialized columns, and InitVars then binds the
			' cached fields to them by name.
			MyBase.New(info, context)
			Me.InitVars
		End Sub
		
		Public ReadOnly Property fldAccessIDColumn() As DataColumn
			Get
				Return Me.m_dcfldAccessID
			End Get
		End Property
		
		Public ReadOnly Property fldAccessDescriptionColumn() As DataColumn
			Get
				Return Me.m_dcfldAccessDescription
			End Get
		End Property
		
		Public ReadOnly Property fldAccessActiveColumn() As DataColumn
			Get
				Return Me.m_dcfldAccessActive
			End Get
		End Property
		
		Public ReadOnly Property Count() As Integer
			Get
				Return Me.Rows.Count
			End Get
		End Property
		
		''' <summary>
		''' The row at the given position, cast to the typed row; an index outside 0 to Count - 1
		''' throws from the Rows collection.
		''' </summary>
		Default Public ReadOnly Property Item(index As Integer) As clsDrAccess
			Get
				Return CType(Me.Rows(index),clsDrAccess)
			End Get
		End Property
		
		''' <summary>
		''' Typed counterparts of the DataTable row events, raised from the On* overrides below.
		''' </summary>
		Public Event AccessRowChanging As AccessRowChangeEventHandler
		
		Public Event AccessRowChanged As AccessRowChangeEventHandler
		
		Public Event AccessRowDeleting As AccessRowChangeEventHandler
		
		Public Event AccessRowDeleted As AccessRowChangeEventHandler
		
		Public Overloads Sub AddAccessRow(row As clsDrAccess)
			Me.Rows.Add(row)
		End Sub
		
		''' <summary>
		''' Values are assigned positionally through ItemArray, so their order must match the column
		''' order set in InitClass: for example (7, "Operator", True) sets ID 7, description
		''' "Operator", active True.
		''' </summary>
		Public Overloads Function AddAccessRow(fldAccessID As Long, fldAccessDescription As String, fldAccessActive As Boolean) As clsDrAccess
			Dim rowclsDrAccess As clsDrAccess = CType(Me.NewRow,clsDrAccess)
			Dim columnValuesArray() As Object = New Object() {fldAccessID, fldAccessDescription, fldAccessActive}
			rowclsDrAccess.ItemArray = columnValuesArray
			Me.Rows.Add(rowclsDrAccess)
			Return rowclsDrAccess
		End Function
		
		Public Overrides Function Clone() As DataTable
			' The base Clone builds the new table through CreateInstance and copies the columns,
			' so the clone's cached fields must be rebound with InitVars.
			Dim cln As clsDtAccess = CType(MyBase.Clone,clsDtAccess)
			cln.InitVars
			Return cln
		End Function
		
		Protected Overrides Function CreateInstance() As DataTable
			Return New clsDtAccess()
		End Function
		
		''' <summary>
		''' Looks up existing columns by name; a missing name leaves the matching field Nothing.
		''' </summary>
		Friend Sub InitVars()
			Me.m_dcfldAccessID = MyBase.Columns(clsDbAccess.FieldNamefldAccessID)
			Me.m_dcfldAccessDescription = MyBase.Columns(clsDbAccess.FieldNamefldAccessDescription)
			Me.m_dcfldAccessActive = MyBase.Columns(clsDbAccess.FieldNamefldAccessActive)
		End Sub
		
		''' <summary>
		''' ID and description reject DBNull, while the active flag allows it; hence only the active
		''' flag has Is/Set null helpers on the row.
		''' </summary>
		Private Sub InitClass()
			Me.m_dcfldAccessID = New DataColumn(clsDbAccess.FieldNamefldAccessID, GetType(Long), Nothing, System.Data.MappingType.Element)
			Me.m_dcfldAccessID.AllowDBNull = false
			MyBase.Columns.Add(Me.m_dcfldAccessID)
			Me.m_dcfldAccessDescription = New DataColumn(clsDbAccess.FieldNamefldAccessDescription, GetType(String), Nothing, System.Data.MappingType.Element)
			Me.m_dcfldAccessDescription.AllowDBNull = false
			MyBase.Columns.Add(Me.m_dcfldAccessDescription)
			Me.m_dcfldAccessActive = New DataColumn(clsDbAccess.FieldNamefldAccessActive, GetType(Boolean), Nothing, System.Data.MappingType.Element)
			Me.m_dcfldAccessActive.AllowDBNull = true
			MyBase.Columns.Add(Me.m_dcfldAccessActive)
		End Sub
		
		Public Function NewAccessRow() As clsDrAccess
			Return CType(Me.NewRow,clsDrAccess)
		End Function
		
		''' <summary>
		''' Makes every row created by NewRow, NewAccessRow or a fill a clsDrAccess, which the casts
		''' in this file rely on.
		''' </summary>
		Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
			Return New clsDrAccess(builder)
		End Function
		
		Protected Overrides Function GetRowType() As System.Type
			Return GetType(clsDrAccess)
		End Function
		
		Protected Overrides Sub OnRowChanged(e As DataRowChangeEventArgs)
			' The base handler runs first, and the typed event is raised only when a handler is
			' attached, which avoids building event arguments that no one receives.
			MyBase.OnRowChanged(e)
			If Not (Me.AccessRowChangedEvent Is Nothing) Then
				RaiseEvent AccessRowChanged(Me, New clsDtAccessRowChangeEventArgs(CType(e.Row,clsDrAccess),e.Action))
			End If
		End Sub
		
		Protected Overrides Sub OnRowChanging(e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			If Not (Me.AccessRowChangingEvent Is Nothing) Then
				RaiseEvent AccessRowChanging(Me, New clsDtAccessRowChangeEventArgs(CType(e.Row,clsDrAccess),e.Action))
			End If
		End Sub
		
		Protected Overrides Sub OnRowDeleted(e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			If Not (Me.AccessRowDeletedEvent Is Nothing) Then
				RaiseEvent AccessRowDeleted(Me, New clsDtAccessRowChangeEventArgs(CType(e.Row,clsDrAccess),e.Action))
			End If
		End Sub
		
		Protected Overrides Sub OnRowDeleting(e As DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			If Not (Me.AccessRowDeletingEvent Is Nothing) Then
				RaiseEvent AccessRowDeleting(Me, New clsDtAccessRowChangeEventArgs(CType(e.Row,clsDrAccess),e.Action))
			End If
		End Sub
		
		''' <summary>
		''' Removes the row from the collection outright rather than marking it deleted.
		''' </summary>
		Public Sub RemoveAccessRow(row As clsDrAccess)
			Me.Rows.Remove(row)
		End Sub
		
		Public Delegate Sub AccessRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtAccessRowChangeEventArgs)
		
	End Class
	
	''' <summary>
	''' Typed row that reads and writes its values through the column objects cached on its owning
	''' clsDtAccess.
	''' </summary>
	Friend Class clsDrAccess
		Inherits DataRow
		
		Private m_dtAccess As clsDtAccess
		
		Friend Sub New(rb As DataRowBuilder)
			MyBase.New(rb)
			' The owning table is captured once at construction and used by every property below.
			Me.m_dtAccess = CType(Me.Table,clsDtAccess)
		End Sub
		
		Public Property fldAccessID() As Long
			Get
				' A failed cast here surfaces directly rather than as a StrongTypingException.
				Return CType(Me(Me.m_dtAccess.fldAccessIDColumn),Long)
			End Get
			Set
				Me(Me.m_dtAccess.fldAccessIDColumn) = value
			End Set
		End Property
		
		Public Property fldAccessDescription() As String
			Get
				Return CType(Me(Me.m_dtAccess.fldAccessDescriptionColumn),String)
			End Get
			Set
				Me(Me.m_dtAccess.fldAccessDescriptionColumn) = value
			End Set
		End Property
		
		Public Property fldAccessActive() As Boolean
			Get
				' The column allows DBNull, so call IsfldAccessActiveNull first; casting DBNull
				' fails and is rethrown as a StrongTypingException.
				Try 
					Return CType(Me(Me.m_dtAccess.fldAccessActiveColumn),Boolean)
				Catch e As InvalidCastException
					Throw New StrongTypingException("The value for column 'fldAccessActive' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtAccess.fldAccessActiveColumn) = value
			End Set
		End Property
		
		Public Function IsfldAccessActiveNull() As Boolean
			Return Me.IsNull(Me.m_dtAccess.fldAccessActiveColumn)
		End Function
		
		Public Sub SetfldAccessActiveNull()
			' Stores DBNull, after which IsfldAccessActiveNull returns True and the getter throws.
			Me(Me.m_dtAccess.fldAccessActiveColumn) = System.Convert.DBNull
		End Sub
	End Class
	
	'''<summary>
	'''Row event argument class
	'''</summary>
	Friend Class clsDtAccessRowChangeEventArgs
		Inherits EventArgs
		
		Private eventRow As clsDrAccess
		
		Private eventAction As DataRowAction
		
		''' <summary>
		''' Carries the typed row and the DataRowAction that the base event reported, such as Add,
		''' Change or Delete.
		''' </summary>
		Public Sub New(row As clsDrAccess, action As DataRowAction)
			MyBase.New
			Me.eventRow = row
			Me.eventAction = action
		End Sub
		
		Public ReadOnly Property Row() As clsDrAccess
			Get
				Return Me.eventRow
			End Get
		End Property
		
		Public ReadOnly Property Action() As DataRowAction
			Get
				Return Me.eventAction
			End Get
		End Property
	End Class
	
#End Region
	
#Region " Lookup Record Methods "

    ''' <summary>
    ''' Returns the first row of dtTable that matches every parameter, or Nothing when none match;
    ''' with no parameters the filter is empty, so Select returns all rows and the first row is
    ''' returned.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtAccess, ByVal ParamArray aspParams() As SqlParameter) As clsDrAccess
        Dim lstFields As New Generic.List(Of String)
        Dim aspParam As SqlParameter
        Dim rowsclsDrAccess() As clsDrAccess

        Try

            For Each aspParam In aspParams

                ' The name minus its first character becomes the filter's column name, so
                ' "@fldAccessID" filters column fldAccessID.
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' String is tested before IsNumeric, so a numeric string such as "12" is compared
                ' as quoted text. Embedded quotes are doubled, so O'Brien becomes 'O''Brien'.
                If TypeOf aspParam.Value Is String Then
                    lstFields.Add(aspParam.ParameterName.Substring(1) & " = " & "'" & CStr(aspParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf aspParam.Value Is Boolean Then
                    ' Concatenation renders the Boolean as True or False, which the Select
                    ' expression syntax accepts.
                    lstFields.Add(aspParam.ParameterName.Substring(1) & " = " & CBool(aspParam.Value))
                ElseIf TypeOf aspParam.Value Is Date Then
                    ' Dates go inside # delimiters in invariant month/day/year form, down to seven
                    ' fraction digits.
                    lstFields.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
                ElseIf IsNumeric(aspParam.Value) Then
                    ' Numbers use invariant formatting, so a decimal point stays a '.' whatever
                    ' the current culture; ParamfldAccessID(5) yields "fldAccessID = 5".
                    lstFields.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
                ElseIf TypeOf aspParam.Value Is Guid Then
                    lstFields.Add(aspParam.ParameterName.Substring(1) & " = " & "'" & aspParam.Value.ToString & "'")
                Else
                    ' Other types are rejected, including DBNull, which ParamfldAccessActive
                    ' produces for Nothing, so a null flag cannot be used as a filter here.
                    Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
                End If

            Next aspParam

            ' Conditions are joined with AND, so two parameters give, for example, "fldAccessID =
            ' 5 AND fldAccessActive = True".
            rowsclsDrAccess = DirectCast(dtTable.Select(String.Join(" AND ", lstFields.ToArray)), clsDrAccess())

            If rowsclsDrAccess Is Nothing OrElse rowsclsDrAccess.Length = 0 Then
                Return Nothing
            Else
                ' When several rows match, only the first one from Select is returned.
                Return rowsclsDrAccess(0)
            End If

        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged; every other error, including the
            ' validation errors thrown above, is wrapped with the method name and table name.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.LookupDataRowFromTable: Error filtering data in table ""Access"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Builds the same filter as LookupDataRowFromTable but returns a new clsDtAccess holding
    ''' copies of every matching row; if nothing matches, the table is empty rather than Nothing.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtAccess, ByVal ParamArray aspParams() As SqlParameter) As clsDtAccess
        Dim lstFields As New Generic.List(Of String)
        Dim aspParam As SqlParameter
        Dim rowsclsDrAccess() As clsDrAccess
        Dim rowclsDrAccess As clsDrAccess
        Dim dtFilteredTable As clsDtAccess

        Try

            ' Created before filtering, so the method returns a table even when no row matches.
            dtFilteredTable = New clsDtAccess

            For Each aspParam In aspParams

                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    lstFields.Add(aspParam.ParameterName.Substring(1) & " = " & "'" & CStr(aspParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf aspParam.Value Is Boolean Then
                    lstFields.Add(aspParam.ParameterName.Substring(1) & " = " & CBool(aspParam.Value))
                ElseIf TypeOf aspParam.Value Is Date Then
                    lstFields.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
                ElseIf IsNumeric(aspParam.Value) Then
                    lstFields.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
                ElseIf TypeOf aspParam.Value Is Guid Then
                    lstFields.Add(aspParam.ParameterName.Substring(1) & " = " & "'" & aspParam.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
                End If

            Next aspParam

            rowsclsDrAccess = DirectCast(dtTable.Select(String.Join(" AND ", lstFields.ToArray)), clsDrAccess())

            If rowsclsDrAccess IsNot Nothing Then

                For Each rowclsDrAccess In rowsclsDrAccess
                    ' ImportRow copies values and row state into the new table, so edits to the
                    ' result leave dtTable unchanged.
                    dtFilteredTable.ImportRow(rowclsDrAccess)
                Next rowclsDrAccess

            End If

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAccess.LookupDataTableFromTable: Error filtering data in table ""Access"": " & ex.Message, ex)
        End Try

        Return dtFilteredTable

    End Function

#End Region

#Region " SQL Parameter Helpers "

    ' Call these methods to define an instance of a parameter used in an SQL Stored Procedure
    ' for a column value.
    '
    ' Methods exist for selecting table records, inserts data values, and updating new record values.
    ' Data column Stored Procedure parameters always deal with the column value, so the same method
    ' can be used across Select, Insert, and Update procedures.
    '
    ' As well as normal parameter fields, methods exist for constructing LIKE SQL select parameter
    ' instances. Note that the preferred qualifier is % as a * can exist in the values themselves.
    ' Also, a % symbol in the value is escaped by being enclosed within brackets, so that it
    ' matches only a literal % character.

    Friend Shared Function ParamfldAccessID(ByVal lngfldAccessID As Long) As SqlParameter
        ' The name's leading '@' is required by the lookup methods, which strip it to find the
        ' column.
        Dim spaValue As New SqlParameter
        spaValue.ParameterName = "@fldAccessID"
        spaValue.SqlDbType = SqlDbType.BigInt
        spaValue.Value = lngfldAccessID
        Return spaValue
    End Function

    Friend Shared Function ParamfldAccessDescription(ByVal strfldAccessDescription As String) As SqlParameter
        Dim spaValue As New SqlParameter
        spaValue.ParameterName = "@fldAccessDescription"
        ' The same parameter works for an exact filter in the lookup methods.
        spaValue.SqlDbType = SqlDbType.VarChar
        spaValue.Value = strfldAccessDescription
        Return spaValue
    End Function

    Friend Shared Function LikeParamfldAccessDescription(ByVal strfldAccessDescription As String) As SqlParameter
        Dim spaValue As New SqlParameter
        spaValue.ParameterName = "@fldAccessDescription"
        spaValue.SqlDbType = SqlDbType.VarChar
        ' Surrounds the escaped text with % for a contains match. Passed to the lookup methods
        ' instead, it becomes an equality test, so the percent signs are compared as literal text.
        spaValue.Value = "%" & EscapeLikeWildcards(strfldAccessDescription) & "%"
        Return spaValue
    End Function

    Friend Shared Function ParamfldAccessActive(ByVal blnfldAccessActive As Nullable(Of Boolean)) As SqlParameter
        Dim spaValue As New SqlParameter
        spaValue.ParameterName = "@fldAccessActive"
        spaValue.SqlDbType = SqlDbType.Bit
        ' Nothing maps to DBNull so the stored procedure receives SQL NULL for the nullable
        ' column.
        If blnfldAccessActive Is Nothing Then
            spaValue.Value = DBNull.Value
        Else
            spaValue.Value = blnfldAccessActive
        End If
        Return spaValue
    End Function

#End Region

End Class
