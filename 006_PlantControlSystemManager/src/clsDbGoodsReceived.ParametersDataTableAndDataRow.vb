' Turns GoodsReceived field values into SqlParameter objects, and defines a typed DataTable and
' DataRow pair for the same seven columns. Each parameter builder names its parameter '@' plus the
' column name. LookupDataTableFromTable relies on that: it strips the '@' to get the column back,
' writes each value as a DataTable.Select filter term, and copies the matching rows into a new
' typed table. The typed table creates its columns in InitClass and keeps them in fields, which
' InitVars rebinds by name after cloning or deserialisation. Each typed row reads and writes
' through those cached columns of its owning table.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbGoodsReceived

#Region " Lookup functions "

    ''' <summary>
    ''' Filters rows already loaded in dtTable, without a database call, by ANDing one equality term
    ''' per parameter. For example, ParamfldOperatorCode(5) with
    ''' ParamfldGoodsReceivedNote("O'Brien") gives "fldOperatorCode = 5 AND fldGoodsReceivedNote =
    ''' 'O''Brien'". With no parameters the filter is an empty string, and Select returns every row.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable( _
            ByVal dtTable As clsDbGoodsReceived.clsDtGoodsReceived, _
            ByVal ParamArray aspParams() As SqlParameter _
            ) As clsDbGoodsReceived.clsDtGoodsReceived

        Dim strSelectParts As New List(Of String)
        Dim aspParam As SqlParameter
        Dim drExistingRows() As clsDbGoodsReceived.clsDrGoodsReceived
        Dim drExistingRow As clsDbGoodsReceived.clsDrGoodsReceived
        Dim dtNewTable As clsDbGoodsReceived.clsDtGoodsReceived

        Try

            ' The result is a separate table with the same columns, built by InitClass, so
            ' ImportRow below can match values by column name and leave dtTable unchanged.
            dtNewTable = New clsDbGoodsReceived.clsDtGoodsReceived

            For Each aspParam In aspParams

                ' The column name comes from the parameter name minus its first character, so a
                ' name without '@' would lose a real letter; it is rejected instead.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        aspParam.ParameterName _
                        )
                End If

                ' String is tested before IsNumeric so that numeric-looking text such as "0042"
                ' stays a quoted string comparison. Embedded single quotes are doubled to keep the
                ' literal closed.
                If TypeOf aspParam.Value Is String Then
                    strSelectParts.Add( _
                        aspParam.ParameterName.Substring(1) & _
                        " = '" & CStr(aspParam.Value).Replace("'", "''") & "'" _
                        )
                ElseIf TypeOf aspParam.Value Is Boolean Then
                    ' Booleans are written as quoted text, 'True' or 'False', and are tested ahead
                    ' of the numeric branch.
                    strSelectParts.Add( _
                        aspParam.ParameterName.Substring(1) & _
                        " = '" & CStr(CBool(aspParam.Value)) & "'" _
                        )
                ElseIf TypeOf aspParam.Value Is Date Then
                    ' Dates use the #...# literal form with a fixed month/day/year layout and the
                    ' invariant culture, so the machine's regional settings cannot change how the
                    ' filter is parsed.
                    strSelectParts.Add( _
                        String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                            aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value) _
                        )
                ElseIf IsNumeric(aspParam.Value) Then
                    ' The invariant number format keeps a '.' decimal separator, so 1.5 never
                    ' becomes "1,5" and breaks the expression.
                    strSelectParts.Add( _
                        String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                            aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value) _
                        )
                ElseIf TypeOf aspParam.Value Is Guid Then
                    ' Guids are compared as quoted text in their default hyphenated form.
                    strSelectParts.Add( _
                        aspParam.ParameterName.Substring(1) & _
                        " = '" & aspParam.Value.ToString() & "'" _
                        )
                Else
                    ' Any other value type ends here, including DBNull (for example from a builder
                    ' that maps Nothing to DBNull). A Nothing value fails on GetType, and the
                    ' outer handler wraps that failure as well.
                    Throw New ApplicationException( _
                        "Cannot select by data type '" & aspParam.Value.GetType.ToString() & _
                        "' on field [" & aspParam.ParameterName.Substring(1) & "]" _
                        )
                End If

            Next ' aspParam

            ' The filter expression is evaluated against the in-memory rows. A column name that is
            ' not in the table makes Select throw, and that error is wrapped below.
            drExistingRows = CType(dtTable.[Select](String.Join(" AND ", strSelectParts.ToArray())), clsDbGoodsReceived.clsDrGoodsReceived())
            If Not drExistingRows Is Nothing Then

                For Each drExistingRow In drExistingRows
                    ' ImportRow copies each row's values and row state into the new table, so
                    ' later edits to the result do not touch the source rows.
                    dtNewTable.ImportRow(drExistingRow)
                Next ' drExistingRow

            End If

        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as is rather than wrapped, so thread aborts keep
            ' their own type.
            Throw
        Catch ex As Exception
            ' Every other failure, whether from validation, an unsupported type or a bad filter,
            ' becomes one ApplicationException naming the table, with the original kept as the
            ' inner exception.
            Throw New ApplicationException( _
                "clsDbGoodsReceived.LookupDataTableFromTable: Error filtering data in table """ & _
                "GoodsReceived" & """: " & ex.Message, ex _
                )
        End Try

        Return dtNewTable

    End Function

#End Region

	''' <summary>
	''' Each Param builder sets an explicit SqlDbType that matches the column type InitClass uses:
	''' BigInt for Long, DateTime, SmallInt for Short, VarChar for String, and Bit for Boolean.
	''' </summary>
	Friend Shared Function ParamfldGoodsReceivedID( _
			ByVal lngfldGoodsReceivedID As long _
			) As SqlParameter
        ParamfldGoodsReceivedID = New SqlParameter()
        With ParamfldGoodsReceivedID
            .ParameterName = "@fldGoodsReceivedID"
            .SqlDbType = SqlDbType.BigInt
            .Value = lngfldGoodsReceivedID
        End With ' ParamfldGoodsReceivedID
	End Function

	Friend Shared Function ParamfldGoodsReceivedDate( _
			ByVal dtfldGoodsReceivedDate As datetime _
			) As SqlParameter
        ParamfldGoodsReceivedDate = New SqlParameter()
        With ParamfldGoodsReceivedDate
            .ParameterName = "@fldGoodsReceivedDate"
            .SqlDbType = SqlDbType.DateTime
            .Value = dtfldGoodsReceivedDate
        End With ' ParamfldGoodsReceivedDate
	End Function

	Friend Shared Function ParamfldOperatorCode( _
			ByVal shtfldOperatorCode As short _
			) As SqlParameter
        ParamfldOperatorCode = New SqlParameter()
        With ParamfldOperatorCode
            .ParameterName = "@fldOperatorCode"
            .SqlDbType = SqlDbType.SmallInt
            .Value = shtfldOperatorCode
        End With ' ParamfldOperatorCode
	End Function

	''' <summary>
	''' The note is passed through as given, with no Nothing-to-DBNull mapping, because the Note
	''' column does not allow nulls.
	''' </summary>
	Friend Shared Function ParamfldGoodsReceivedNote( _
			ByVal strfldGoodsReceivedNote As string _
			) As SqlParameter
        ParamfldGoodsReceivedNote = New SqlParameter()
        With ParamfldGoodsReceivedNote
            .ParameterName = "@fldGoodsReceivedNote"
            .SqlDbType = SqlDbType.VarChar
            .Value = strfldGoodsReceivedNote
        End With ' ParamfldGoodsReceivedNote
	End Function

	Friend Shared Function LikeParamfldGoodsReceivedNote( _
			ByVal strfldGoodsReceivedNote As string _
			) As SqlParameter
        LikeParamfldGoodsReceivedNote = New SqlParameter()
        With LikeParamfldGoodsReceivedNote
            .ParameterName = "@fldGoodsReceivedNote"
            .SqlDbType = SqlDbType.VarChar
            .Value = "%" & EscapeLikeWildcards(strfldGoodsReceivedNote) & "%"
        End With ' LikeParamfldGoodsReceivedNote
	End Function

	Friend Shared Function ParamfldGoodsReceivedSupplierName( _
			ByVal strfldGoodsReceivedSupplierName As string _
			) As SqlParameter
        ParamfldGoodsReceivedSupplierName = New SqlParameter()
        With ParamfldGoodsReceivedSupplierName
            .ParameterName = "@fldGoodsReceivedSupplierName"
            .SqlDbType = SqlDbType.VarChar
            ' The supplier name column allows nulls, so Nothing is sent as an explicit
            ' DBNull.Value.
            If strfldGoodsReceivedSupplierName Is Nothing Then
                .Value = System.DBNull.Value
            Else
                .Value = strfldGoodsReceivedSupplierName
            End If
        End With ' ParamfldGoodsReceivedSupplierName
	End Function

	''' <summary>
	''' Works like the Note LIKE builder: the value is wrapped in % for a contains match and %, _
	''' and [ are escaped as [%], [_] and [[]. Nothing throws.
	''' </summary>
	Friend Shared Function LikeParamfldGoodsReceivedSupplierName( _
			ByVal strfldGoodsReceivedSupplierName As string _
			) As SqlParameter
        LikeParamfldGoodsReceivedSupplierName = New SqlParameter()
        With LikeParamfldGoodsReceivedSupplierName
            .ParameterName = "@fldGoodsReceivedSupplierName"
            .SqlDbType = SqlDbType.VarChar
            .Value = "%" & EscapeLikeWildcards(strfldGoodsReceivedSupplierName) & "%"
        End With ' LikeParamfldGoodsReceivedSupplierName
	End Function

	Friend Shared Function ParamfldGoodsReceivedOrderNo( _
			ByVal strfldGoodsReceivedOrderNo As string _
			) As SqlParameter
        ParamfldGoodsReceivedOrderNo = New SqlParameter()
        With ParamfldGoodsReceivedOrderNo
            .ParameterName = "@fldGoodsReceivedOrderNo"
            .SqlDbType = SqlDbType.VarChar
            ' Same null handling as the supplier name: Nothing becomes DBNull.Value for this
            ' nullable column.
            If strfldGoodsReceivedOrderNo Is Nothing Then
                .Value = System.DBNull.Value
            Else
                .Value = strfldGoodsReceivedOrderNo
            End If
        End With ' ParamfldGoodsReceivedOrderNo
	End Function

	''' <summary>
	''' Works like the Note LIKE builder: the value is wrapped in % for a contains match and %, _
	''' and [ are escaped as [%], [_] and [[]. Nothing throws.
	''' </summary>
	Friend Shared Function LikeParamfldGoodsReceivedOrderNo( _
			ByVal strfldGoodsReceivedOrderNo As string _
			) As SqlParameter
        LikeParamfldGoodsReceivedOrderNo = New SqlParameter()
        With LikeParamfldGoodsReceivedOrderNo
            .ParameterName = "@fldGoodsReceivedOrderNo"
            .SqlDbType = SqlDbType.VarChar
            .Value = "%" & EscapeLikeWildcards(strfldGoodsReceivedOrderNo) & "%"
        End With ' LikeParamfldGoodsReceivedOrderNo
	End Function

	Friend Shared Function ParamfldGoodsReceivedProcessed( _
			ByVal blnfldGoodsReceivedProcessed As Nullable(Of Boolean) _
			) As SqlParameter
        ParamfldGoodsReceivedProcessed = New SqlParameter()
        With ParamfldGoodsReceivedProcessed
            .ParameterName = "@fldGoodsReceivedProcessed"
            .SqlDbType = SqlDbType.Bit
            ' A Nullable with no value maps to DBNull. Otherwise the boxed Nullable is stored, and
            ' boxing yields a plain Boolean.
            If Not blnfldGoodsReceivedProcessed.HasValue Then
                .Value = System.DBNull.Value
            Else
                .Value = blnfldGoodsReceivedProcessed
            End If
        End With ' ParamfldGoodsReceivedProcessed
	End Function

	''' <summary>
	''' Strongly typed table for GoodsReceived. Its column fields are valid only after InitClass,
	''' which builds the columns, or InitVars, which looks them up by name.
	''' </summary>
	Friend Class clsDtGoodsReceived
		Inherits TypedTableBase(Of clsDrGoodsReceived)

		Private m_dcfldGoodsReceivedID As DataColumn

		Private m_dcfldGoodsReceivedDate As DataColumn

		Private m_dcfldOperatorCode As DataColumn

		Private m_dcfldGoodsReceivedNote As DataColumn

		Private m_dcfldGoodsReceivedSupplierName As DataColumn

		Private m_dcfldGoodsReceivedOrderNo As DataColumn

		Private m_dcfldGoodsReceivedProcessed As DataColumn

		Public Sub New()
			MyBase.New()
			Me.TableName = "GoodsReceived"
			' Columns are added between BeginInit and EndInit so the table is set up in one
			' initialisation pass.
			Me.BeginInit()
			InitClass()
			Me.EndInit()
		End Sub

		''' <summary>
		''' Copies only table-level settings, and only where they differ from the owning DataSet.
		''' table.DataSet must not be Nothing, or the comparisons fail. No columns are created here,
		''' so the column fields stay unset until InitVars runs.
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
		''' The base constructor restores the serialised columns and rows. InitVars then points the
		''' cached fields at those restored columns.
		''' </summary>
		Protected Sub New( _
				ByVal info As Runtime.Serialization.SerializationInfo, _
				ByVal context As Runtime.Serialization.StreamingContext _
				)
			MyBase.New(info, context)
			InitVars()
		End Sub

		Public ReadOnly Property fldGoodsReceivedIDColumn() As DataColumn
			Get
				Return m_dcfldGoodsReceivedID
			End Get
		End Property

		Public ReadOnly Property fldGoodsReceivedDateColumn() As DataColumn
			Get
				Return m_dcfldGoodsReceivedDate
			End Get
		End Property

		Public ReadOnly Property fldOperatorCodeColumn() As DataColumn
			Get
				Return m_dcfldOperatorCode
			End Get
		End Property

		Public ReadOnly Property fldGoodsReceivedNoteColumn() As DataColumn
			Get
				Return m_dcfldGoodsReceivedNote
			End Get
		End Property

		Public ReadOnly Property fldGoodsReceivedSupplierNameColumn() As DataColumn
			Get
				Return m_dcfldGoodsReceivedSupplierName
			End Get
		End Property

		Public ReadOnly Property fldGoodsReceivedOrderNoColumn() As DataColumn
			Get
				Return m_dcfldGoodsReceivedOrderNo
			End Get
		End Property

		Public ReadOnly Property fldGoodsReceivedProcessedColumn() As DataColumn
			Get
				Return m_dcfldGoodsReceivedProcessed
			End Get
        End Property

        ''' <summary>
        ''' Row count of the underlying Rows collection.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at index to the typed row. An index outside 0 to Count - 1 throws from
        ''' Rows.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrGoodsReceived
            Get
                Return CType(Me.Rows(index), clsDrGoodsReceived)
            End Get
        End Property

		''' <summary>
		''' These typed events mirror the base DataTable row events and carry the row already cast
		''' to clsDrGoodsReceived.
		''' </summary>
		Public Event GoodsReceivedRowChanging As GoodsReceivedRowChangeEventHandler

		Public Event GoodsReceivedRowChanged As GoodsReceivedRowChangeEventHandler

		Public Event GoodsReceivedRowDeleting As GoodsReceivedRowChangeEventHandler

		Public Event GoodsReceivedRowDeleted As GoodsReceivedRowChangeEventHandler

		Public Overloads Sub AddGoodsReceivedRow(ByVal row As clsDrGoodsReceived)
			MyBase.Rows.Add(row)
		End Sub

		''' <summary>
		''' The values are placed in an ItemArray whose order must match the order in which
		''' InitClass adds columns: ID, Date, OperatorCode, Note, SupplierName, OrderNo, Processed.
		''' Reordering either list would put values in the wrong columns.
		''' </summary>
		Public Overloads Function AddGoodsReceivedRow( _
				ByVal fldGoodsReceivedID As long, _
				 ByVal fldGoodsReceivedDate As datetime, _
				 ByVal fldOperatorCode As short, _
				 ByVal fldGoodsReceivedNote As string, _
				 ByVal fldGoodsReceivedSupplierName As string, _
				 ByVal fldGoodsReceivedOrderNo As string, _
				 ByVal fldGoodsReceivedProcessed As boolean _
				) As clsDrGoodsReceived
			Dim rowclsDrGoodsReceived As clsDrGoodsReceived = CType(Me.NewRow(), clsDrGoodsReceived)
			Dim columnValuesArray() As Object = New Object() { _
					fldGoodsReceivedID, _
					fldGoodsReceivedDate, _
					fldOperatorCode, _
					fldGoodsReceivedNote, _
					fldGoodsReceivedSupplierName, _
					fldGoodsReceivedOrderNo, _
					fldGoodsReceivedProcessed _
				}
			rowclsDrGoodsReceived.ItemArray = columnValuesArray
			MyBase.Rows.Add(rowclsDrGoodsReceived)
			Return rowclsDrGoodsReceived
		End Function

		''' <summary>
		''' The base Clone builds the copy through CreateInstance. InitVars then rebinds the column
		''' fields to the clone's own columns, so they do not keep pointing at this table's columns.
		''' </summary>
		Public Overrides Function Clone() As DataTable
			Dim cln As clsDtGoodsReceived = CType(MyBase.Clone, clsDtGoodsReceived)
			cln.InitVars()
			Return cln
		End Function

		''' <summary>
		''' Lets base operations such as Clone produce this typed table rather than a plain
		''' DataTable.
		''' </summary>
		Protected Overrides Function CreateInstance() As DataTable
			Return New clsDtGoodsReceived()
		End Function

		''' <summary>
		''' Looks each column up by its FieldName member. It must run after columns exist by some
		''' route other than InitClass, since the typed row properties read these fields.
		''' </summary>
		Friend Sub InitVars()
			m_dcfldGoodsReceivedID = MyBase.Columns(FieldNamefldGoodsReceivedID)
			m_dcfldGoodsReceivedDate = MyBase.Columns(FieldNamefldGoodsReceivedDate)
			m_dcfldOperatorCode = MyBase.Columns(FieldNamefldOperatorCode)
			m_dcfldGoodsReceivedNote = MyBase.Columns(FieldNamefldGoodsReceivedNote)
			m_dcfldGoodsReceivedSupplierName = MyBase.Columns(FieldNamefldGoodsReceivedSupplierName)
			m_dcfldGoodsReceivedOrderNo = MyBase.Columns(FieldNamefldGoodsReceivedOrderNo)
			m_dcfldGoodsReceivedProcessed = MyBase.Columns(FieldNamefldGoodsReceivedProcessed)
		End Sub

		''' <summary>
		''' ID, Date, OperatorCode and Note are declared non-nullable. SupplierName, OrderNo and
		''' Processed accept DBNull, which matches the builders that map Nothing or an empty
		''' Nullable to DBNull.
		''' </summary>
		Private Sub InitClass()
			m_dcfldGoodsReceivedID = New DataColumn( _
				FieldNamefldGoodsReceivedID, _
				GetType(Long), _
				Nothing, _
				MappingType.Element _
				)
			m_dcfldGoodsReceivedID.AllowDBNull = False
			MyBase.Columns.Add(m_dcfldGoodsReceivedID)
			m_dcfldGoodsReceivedDate = New DataColumn( _
				FieldNamefldGoodsReceivedDate, _
				GetType(datetime), _
				Nothing, _
				MappingType.Element _
				)
			m_dcfldGoodsReceivedDate.AllowDBNull = False
			MyBase.Columns.Add(m_dcfldGoodsReceivedDate)
			m_dcfldOperatorCode = New DataColumn( _
				FieldNamefldOperatorCode, _
				GetType(Short), _
				Nothing, _
				MappingType.Element _
				)
			m_dcfldOperatorCode.AllowDBNull = False
			MyBase.Columns.Add(m_dcfldOperatorCode)
			m_dcfldGoodsReceivedNote = New DataColumn( _
				FieldNamefldGoodsReceivedNote, _
				GetType(String), _
				Nothing, _
				MappingType.Element _
				)
			m_dcfldGoodsReceivedNote.AllowDBNull = False
			MyBase.Columns.Add(m_dcfldGoodsReceivedNote)
			m_dcfldGoodsReceivedSupplierName = New DataColumn( _
				FieldNamefldGoodsReceivedSupplierName, _
				GetType(String), _
				Nothing, _
				MappingType.Element _
				)
			m_dcfldGoodsReceivedSupplierName.AllowDBNull = True
			MyBase.Columns.Add(m_dcfldGoodsReceivedSupplierName)
			m_dcfldGoodsReceivedOrderNo = New DataColumn( _
				FieldNamefldGoodsReceivedOrderNo, _
				GetType(String), _
				Nothing, _
				MappingType.Element _
				)
			m_dcfldGoodsReceivedOrderNo.AllowDBNull = True
			MyBase.Columns.Add(m_dcfldGoodsReceivedOrderNo)
			m_dcfldGoodsReceivedProcessed = New DataColumn( _
				FieldNamefldGoodsReceivedProcessed, _
				GetType(Boolean), _
				Nothing, _
				MappingType.Element _
				)
			m_dcfldGoodsReceivedProcessed.AllowDBNull = True
			MyBase.Columns.Add(m_dcfldGoodsReceivedProcessed)
		End Sub

		Public Function NewGoodsReceivedRow() As clsDrGoodsReceived
			Return CType(Me.NewRow, clsDrGoodsReceived)
		End Function

		''' <summary>
		''' Makes NewRow, and rows created during loading, produce clsDrGoodsReceived instances,
		''' which is why the CType casts on NewRow and Rows elsewhere succeed.
		''' </summary>
		Protected Overrides Function NewRowFromBuilder( _
				ByVal builder As DataRowBuilder _
				)  _
				As DataRow
			Return New clsDrGoodsReceived(builder)
		End Function

		Protected Overrides Function GetRowType() As System.Type
			Return GetType(clsDrGoodsReceived)
		End Function

		''' <summary>
		''' The base handler runs first. The typed event is raised only when at least one handler is
		''' attached, so no event args are allocated otherwise. The other three overrides follow the
		''' same pattern.
		''' </summary>
		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			If Not (GoodsReceivedRowChangedEvent Is Nothing) Then
				RaiseEvent GoodsReceivedRowChanged( _
					Me, _
					New clsDtGoodsReceivedRowChangeEventArgs(CType(e.Row, clsDrGoodsReceived), e.Action) _
					)
			End If
		End Sub

		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			If Not (GoodsReceivedRowChangingEvent Is Nothing) Then
				RaiseEvent GoodsReceivedRowChanging( _
					Me, _
					New clsDtGoodsReceivedRowChangeEventArgs(CType(e.Row, clsDrGoodsReceived), e.Action) _
					)
			End If
		End Sub

		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			If Not (GoodsReceivedRowDeletedEvent Is Nothing) Then
				RaiseEvent GoodsReceivedRowDeleted( _
					Me, _
					New clsDtGoodsReceivedRowChangeEventArgs(CType(e.Row, clsDrGoodsReceived), e.Action) _
					)
			End If
		End Sub

		Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			If Not (GoodsReceivedRowDeletingEvent Is Nothing) Then
				RaiseEvent GoodsReceivedRowDeleting( _
					Me, _
					New clsDtGoodsReceivedRowChangeEventArgs(CType(e.Row, clsDrGoodsReceived), e.Action) _
					)
			End If
		End Sub

		''' <summary>
		''' Rows.Remove detaches the row outright, unlike Delete, which only marks it for deletion.
		''' </summary>
		Public Sub RemoveGoodsReceivedRow(ByVal row As clsDrGoodsReceived)
			Me.Rows.Remove(row)
		End Sub

		Public Delegate Sub GoodsReceivedRowChangeEventHandler( _
				ByVal sender As Object, _
				ByVal e As clsDtGoodsReceivedRowChangeEventArgs _
				)

	End Class ' clsDtGoodsReceived

	Partial Friend Class clsDrGoodsReceived
		Inherits DataRow

		''' <summary>
		''' Owning table, cached once in the constructor so each property can reach the typed column
		''' objects without casting Table again.
		''' </summary>
		Private m_dtGoodsReceived As clsDtGoodsReceived

		''' <summary>
		''' The row is built by the table's NewRowFromBuilder, so Me.Table is already a
		''' clsDtGoodsReceived when this cast runs.
		''' </summary>
		Friend Sub New(ByVal rb As DataRowBuilder)
			MyBase.New(rb)
			m_dtGoodsReceived = CType(Me.Table, clsDtGoodsReceived)
		End Sub

		''' <summary>
		''' The getters for non-nullable columns cast directly. A DBNull value would make CType
		''' throw InvalidCastException, but InitClass forbids DBNull in these columns.
		''' </summary>
		Public Property fldGoodsReceivedID() As long
			Get
				Return CType(MyBase.Item(m_dtGoodsReceived.fldGoodsReceivedIDColumn), long)
			End Get
			Set(ByVal Value As long)
				MyBase.Item(m_dtGoodsReceived.fldGoodsReceivedIDColumn) = Value
			End Set
		End Property

		Public Property fldGoodsReceivedDate() As datetime
			Get
				Return CType(MyBase.Item(m_dtGoodsReceived.fldGoodsReceivedDateColumn), datetime)
			End Get
			Set(ByVal Value As datetime)
				MyBase.Item(m_dtGoodsReceived.fldGoodsReceivedDateColumn) = Value
			End Set
		End Property

		Public Property fldOperatorCode() As short
			Get
				Return CType(MyBase.Item(m_dtGoodsReceived.fldOperatorCodeColumn), short)
			End Get
			Set(ByVal Value As short)
				MyBase.Item(m_dtGoodsReceived.fldOperatorCodeColumn) = Value
			End Set
		End Property

		Public Property fldGoodsReceivedNote() As string
			Get
				Return CType(MyBase.Item(m_dtGoodsReceived.fldGoodsReceivedNoteColumn), string)
			End Get
			Set(ByVal Value As string)
				MyBase.Item(m_dtGoodsReceived.fldGoodsReceivedNoteColumn) = Value
			End Set
		End Property

		''' <summary>
		''' Reading a DBNull supplier name makes CType throw InvalidCastException, which is rethrown
		''' as StrongTypingException. Callers should check IsfldGoodsReceivedSupplierNameNull first.
		''' </summary>
		Public Property fldGoodsReceivedSupplierName() As string
			Get
				Try
					Return CType(MyBase.Item(m_dtGoodsReceived.fldGoodsReceivedSupplierNameColumn), string)
				Catch ex As InvalidCastException
					Throw New StrongTypingException("The value for column 'fldGoodsReceivedSupplierName' in table 'dtDataTable' is DBNull.", ex)
				End Try
			End Get
			Set(ByVal Value As string)
				MyBase.Item(m_dtGoodsReceived.fldGoodsReceivedSupplierNameColumn) = Value
			End Set
		End Property

		''' <summary>
		''' True when the supplier name holds DBNull. This is the check to make before reading the
		''' property.
		''' </summary>
		Public Function IsfldGoodsReceivedSupplierNameNull() As Boolean
			Return Me.IsNull(m_dtGoodsReceived.fldGoodsReceivedSupplierNameColumn)
		End Function

		''' <summary>
		''' Stores DBNull rather than Nothing so the column reads as null; the column is declared
		''' with AllowDBNull True.
		''' </summary>
		Public Sub SetfldGoodsReceivedSupplierNameNull()
			MyBase.Item(m_dtGoodsReceived.fldGoodsReceivedSupplierNameColumn) = System.Convert.DBNull
		End Sub

		''' <summary>
		''' Same null handling as the supplier name: a DBNull order number surfaces as
		''' StrongTypingException, so test IsfldGoodsReceivedOrderNoNull first.
		''' </summary>
		Public Property fldGoodsReceivedOrderNo() As string
			Get
				Try
					Return CType(MyBase.Item(m_dtGoodsReceived.fldGoodsReceivedOrderNoColumn), string)
				Catch ex As InvalidCastException
					Throw New StrongTypingException("The value for column 'fldGoodsReceivedOrderNo' in table 'dtDataTable' is DBNull.", ex)
				End Try
			End Get
			Set(ByVal Value As string)
				MyBase.Item(m_dtGoodsReceived.fldGoodsReceivedOrderNoColumn) = Value
			End Set
		End Property

		Public Function IsfldGoodsReceivedOrderNoNull() As Boolean
			Return Me.IsNull(m_dtGoodsReceived.fldGoodsReceivedOrderNoColumn)
		End Function

		Public Sub SetfldGoodsReceivedOrderNoNull()
			MyBase.Item(m_dtGoodsReceived.fldGoodsReceivedOrderNoColumn) = System.Convert.DBNull
		End Sub

	End Class ' clsDrGoodsReceived

End Class ' clsDbGoodsReceived
