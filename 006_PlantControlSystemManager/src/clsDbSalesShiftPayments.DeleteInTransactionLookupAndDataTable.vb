' Deletes rows of the SalesShiftPayments table in the database and filters rows of an in-memory
' typed copy of that table. The SqlParameter factories at the end name each parameter "@" plus a
' field name. The ParamArray Delete and the two Lookup functions rely on that naming, turning each
' parameter name back into a column name for their filters. Delete runs SQL on a connection and
' transaction supplied by the caller, while the Lookup functions only filter a
' clsDtSalesShiftPayments that is already loaded. The nested clsDtSalesShiftPayments defines six
' columns, binds typed accessors to them and re-raises row events with typed rows.
Partial Friend NotInheritable Class clsDbSalesShiftPayments

    ''' <summary>
    ''' Removes the row that links one sales shift to one payment, matching both key columns. The
    ''' affected row count is discarded, so deleting a pair that does not exist finishes without
    ''' error.
    ''' </summary>
    Friend Shared Sub Delete(scConnection As System.Data.SqlClient.SqlConnection, stTransaction As System.Data.SqlClient.SqlTransaction, lngfldSalesShiftID As Long, lngfldPaymentID As Long)
        Try
            Dim strSql As String = "DELETE FROM [SalesShiftPayments] WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID"
            ' The command joins the caller's transaction, so the deletion becomes permanent only
            ' when the caller commits, and a rollback undoes it.
            Using cmdDelete As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdDelete.CommandTimeout = 30
                cmdDelete.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
                cmdDelete.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)
                cmdDelete.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged so they are not hidden inside the
            ' ApplicationException below.
            Throw
        Catch ex As System.Exception
            ' Any other failure is wrapped with the method and table name prefixed to its message,
            ' and the original is kept as InnerException.
            Throw New System.ApplicationException("clsDbSalesShiftPayments.Delete: Error deleting data from table ""SalesShiftPayments"": " & ex.Message, ex)
        End Try
    End Sub
    Friend Shared Sub Delete(scConnection As System.Data.SqlClient.SqlConnection, stTransaction As System.Data.SqlClient.SqlTransaction, ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        Try
            Dim spParam As System.Data.SqlClient.SqlParameter
            Dim aliParamList As New System.Collections.Generic.List(Of String)

            Dim strSql As String = "DELETE FROM [SalesShiftPayments]"
            For Each spParam In aspParams
                ' The column name is derived from the parameter name, so a name without "@" is
                ' rejected before any SQL is built.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aliParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If aliParamList.Count > 0 Then strSql &= " WHERE " & Join(aliParamList.ToArray, " AND ")
            Using cmdDelete As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdDelete.CommandTimeout = 30
                ' The same parameter objects supply the values for the placeholders written into
                ' strSql, so each name must match a column of the table.
                cmdDelete.Parameters.AddRange(aspParams)
                cmdDelete.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbSalesShiftPayments.Delete: Error deleting data from table ""SalesShiftPayments"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Filters rows already loaded in dtTable, not the database, and returns the first row that
    ''' matches every parameter, or Nothing when none does. DataTable filter expressions take
    ''' literals rather than parameters, so each value is written into the expression text according
    ''' to its type.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(dtTable As clsDtSalesShiftPayments,
                                                  ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDrSalesShiftPayments

        Dim spParam As System.Data.SqlClient.SqlParameter
        Dim drfoundRecords() As clsDrSalesShiftPayments
        Dim aliQuery As New System.Collections.Generic.List(Of String)

        Try
            ' Build search query.  We're only interested in equality searches here.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Ensure supported data types include escapes
                If TypeOf (spParam.Value) Is String Then
                    ' Strings are quoted with each single quote doubled, so O'Neil becomes
                    ' 'O''Neil'. This check comes before IsNumeric, so numeric-looking text is
                    ' still compared as text.
                    aliQuery.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf (spParam.Value) Is Boolean Then
                    ' CStr turns the value into True or False, which the filter expression reads
                    ' as a Boolean literal.
                    aliQuery.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf (spParam.Value) Is System.DateTime Then
                    ' Dates are written between # signs in a fixed month/day/year pattern with the
                    ' invariant culture, so the literal does not depend on the machine's regional
                    ' settings.
                    aliQuery.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' Numbers are formatted with the invariant culture, so 12.5 is written "12.5"
                    ' whatever the local decimal separator. A Long ID of 3 gives "fldPaymentID =
                    ' 3".
                    aliQuery.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf (spParam.Value) Is System.Guid Then
                    ' Guids are compared as quoted text in their ToString form.
                    aliQuery.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
                Else
                    ' Any other value type, including DBNull, stops the lookup, and the outer
                    ' Catch wraps the exception.
                    Throw New System.ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            ' With no parameters the filter is an empty string, and Select then returns every row
            ' of the table.
            drfoundRecords = dtTable.Select(String.Join(" AND ", aliQuery.ToArray()))

            ' Callers must test for Nothing; when several rows match, only the first element of
            ' Select's result is returned.
            If drfoundRecords Is Nothing OrElse drfoundRecords.Length = 0 Then Return Nothing
            Return drfoundRecords(0)

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbSalesShiftPayments.LookupDataRowFromTable: Error filtering data in table ""SalesShiftPayments"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Builds the same filter as LookupDataRowFromTable, but copies every matching row into a new
    ''' clsDtSalesShiftPayments instead of returning only the first.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(dtTable As clsDtSalesShiftPayments,
                                                   ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtSalesShiftPayments

        Dim spParam As System.Data.SqlClient.SqlParameter
        Dim aliQuery As New System.Collections.Generic.List(Of String)
        Dim drfoundRecords() As clsDrSalesShiftPayments
        Dim drRow As clsDrSalesShiftPayments
        Dim dtResult As New clsDtSalesShiftPayments

        Try
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Ensure supported data types include escapes
                If TypeOf (spParam.Value) Is String Then
                    aliQuery.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf (spParam.Value) Is Boolean Then
                    aliQuery.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf (spParam.Value) Is System.DateTime Then
                    aliQuery.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    aliQuery.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf (spParam.Value) Is System.Guid Then
                    aliQuery.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
                Else
                    Throw New System.ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            drfoundRecords = dtTable.Select(String.Join(" AND ", aliQuery.ToArray()))

            If drfoundRecords IsNot Nothing Then
                For Each drRow In drfoundRecords
                    ' ImportRow copies each row's values and row state into dtResult, so edits to
                    ' the result do not touch dtTable's rows.
                    dtResult.ImportRow(drRow)
                Next
            End If

            ' The result is never Nothing: no matches give an empty table, which still has all six
            ' columns from its constructor.
            Return dtResult

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbSalesShiftPayments.LookupDataTableFromTable: Error filtering data in table ""SalesShiftPayments"": " & ex.Message, ex)
        End Try
    End Function
  
    Partial Friend Class clsDtSalesShiftPayments

        Inherits System.Data.TypedTableBase(Of clsDrSalesShiftPayments)

        ''' <summary>
        ''' These fields hold this table's own column objects. InitClass sets them when it creates
        ''' the columns, and InitVars sets them when the columns already exist. The typed Column
        ''' properties return them.
        ''' </summary>
        Private m_dcfldSalesShiftID As System.Data.DataColumn
        Private m_dcfldPaymentID As System.Data.DataColumn
        Private m_dcfldSalesShiftPaymentAmount As System.Data.DataColumn
        Private m_dcfldSalesShiftPaymentDiffrence As System.Data.DataColumn
        Private m_dcfldSalesShiftCountedAmount As System.Data.DataColumn
        Private m_dcfldSalesShiftPaymentCollected As System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "SalesShiftPayments"
            ' BeginInit and EndInit bracket the column creation so the table is initialised as one
            ' step.
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub
        ''' <summary>
        ''' Copies the name and settings of an existing table. CaseSensitive, Locale and Namespace
        ''' are set only where the source differs from its DataSet, so values that match the DataSet
        ''' are left unset. No columns are created here.
        ''' </summary>
        Friend Sub New(table As System.Data.DataTable)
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
        ''' On deserialization the base constructor restores the columns from info, so InitVars only
        ''' binds the fields to them by name instead of creating them.
        ''' </summary>
        Protected Sub New(info As System.Runtime.Serialization.SerializationInfo,
                          context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub
        Public ReadOnly Property fldSalesShiftIDColumn() As System.Data.DataColumn
            Get
                Return m_dcfldSalesShiftID
            End Get
        End Property
        Public ReadOnly Property fldPaymentIDColumn() As System.Data.DataColumn
            Get
                Return m_dcfldPaymentID
            End Get
        End Property
        Public ReadOnly Property fldSalesShiftPaymentAmountColumn() As System.Data.DataColumn
            Get
                Return m_dcfldSalesShiftPaymentAmount
            End Get
        End Property
        Public ReadOnly Property fldSalesShiftPaymentDiffrenceColumn() As System.Data.DataColumn
            Get
                Return m_dcfldSalesShiftPaymentDiffrence
            End Get
        End Property
        Public ReadOnly Property fldSalesShiftCountedAmountColumn() As System.Data.DataColumn
            Get
                Return m_dcfldSalesShiftCountedAmount
            End Get
        End Property
        Public ReadOnly Property fldSalesShiftPaymentCollectedColumn() As System.Data.DataColumn
            Get
                Return m_dcfldSalesShiftPaymentCollected
            End Get
        End Property

        ''' <summary>
        ''' Counts the rows currently in Rows, which includes rows marked deleted until changes are
        ''' accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        ''' <summary>
        ''' Casts the row at index to the typed row; an index out of range throws from Rows.
        ''' </summary>
        Default Public ReadOnly Property Item(index As Integer) As clsDrSalesShiftPayments
            Get
                Return CType(Me.Rows(index), clsDrSalesShiftPayments)
            End Get
        End Property

        ''' <summary>
        ''' The overrides below raise these typed events only when a handler is attached.
        ''' </summary>
        Public Event SalesShiftPaymentsRowChanging As SalesShiftPaymentsRowChangeEventHandler
        Public Event SalesShiftPaymentsRowChanged As SalesShiftPaymentsRowChangeEventHandler
        Public Event SalesShiftPaymentsRowDeleting As SalesShiftPaymentsRowChangeEventHandler
        Public Event SalesShiftPaymentsRowDeleted As SalesShiftPaymentsRowChangeEventHandler

        Public Overloads Sub AddSalesShiftPaymentsRow(row As clsDrSalesShiftPayments)
            Me.Rows.Add(row)
        End Sub
        ''' <summary>
        ''' Values are placed in the same order in which InitClass adds the columns. Changing the
        ''' column order in one place requires the same change in the other.
        ''' </summary>
        Public Overloads Function AddSalesShiftPaymentsRow(fldSalesShiftID As Long, fldPaymentID As Long, fldSalesShiftPaymentAmount As Decimal, fldSalesShiftPaymentDiffrence As Decimal, fldSalesShiftCountedAmount As Decimal, fldSalesShiftPaymentCollected As Decimal) As clsDrSalesShiftPayments

            Dim objrRowSalesShiftPayments As clsDrSalesShiftPayments = CType(Me.NewRow, clsDrSalesShiftPayments)
            Dim objColumnValues(5) As Object

            objColumnValues(0) = fldSalesShiftID
            objColumnValues(1) = fldPaymentID
            objColumnValues(2) = fldSalesShiftPaymentAmount
            objColumnValues(3) = fldSalesShiftPaymentDiffrence
            objColumnValues(4) = fldSalesShiftCountedAmount
            objColumnValues(5) = fldSalesShiftPaymentCollected

            ' Assigning ItemArray sets all six columns at once, and a value that does not fit its
            ' column type is rejected here before the row is added.
            objrRowSalesShiftPayments.ItemArray = objColumnValues
            ' Adding the row raises RowChanging and RowChanged, which reach the typed events
            ' through the overrides below.
            Me.Rows.Add(objrRowSalesShiftPayments)
            Return objrRowSalesShiftPayments
        End Function
        ''' <summary>
        ''' The base Clone copies the schema into a fresh instance from CreateInstance. InitVars
        ''' then points the column fields at the clone's own columns so its typed properties work.
        ''' </summary>
        Public Overrides Function Clone() As System.Data.DataTable
            Dim dtClone As clsDtSalesShiftPayments = CType(MyBase.Clone(), clsDtSalesShiftPayments)
            dtClone.InitVars()
            Return dtClone
        End Function
        ''' <summary>
        ''' Lets the base class create new instances of this typed table rather than a plain
        ''' DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As System.Data.DataTable
            Return New clsDtSalesShiftPayments()
        End Function
        ''' <summary>
        ''' Looks up the columns by the same names InitClass uses; a missing column leaves its field
        ''' Nothing.
        ''' </summary>
        Friend Sub InitVars()
            m_dcfldSalesShiftID = MyBase.Columns(FieldNamefldSalesShiftID)
            m_dcfldPaymentID = MyBase.Columns(FieldNamefldPaymentID)
            m_dcfldSalesShiftPaymentAmount = MyBase.Columns(FieldNamefldSalesShiftPaymentAmount)
            m_dcfldSalesShiftPaymentDiffrence = MyBase.Columns(FieldNamefldSalesShiftPaymentDiffrence)
            m_dcfldSalesShiftCountedAmount = MyBase.Columns(FieldNamefldSalesShiftCountedAmount)
            m_dcfldSalesShiftPaymentCollected = MyBase.Columns(FieldNamefldSalesShiftPaymentCollected)
        End Sub
        ''' <summary>
        ''' Creates the six columns with their .NET types and nullability, adding them in the order
        ''' AddSalesShiftPaymentsRow fills them.
        ''' </summary>
        Private Sub InitClass()

            m_dcfldSalesShiftID = New System.Data.DataColumn(FieldNamefldSalesShiftID, GetType(Long), Nothing, System.Data.MappingType.Element)
            ' The two IDs, the payment amount and the difference may not hold DBNull; adding a row
            ' with DBNull in any of them raises an exception.
            m_dcfldSalesShiftID.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldSalesShiftID)

            m_dcfldPaymentID = New System.Data.DataColumn(FieldNamefldPaymentID, GetType(Long), Nothing, System.Data.MappingType.Element)
            m_dcfldPaymentID.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldPaymentID)

            m_dcfldSalesShiftPaymentAmount = New System.Data.DataColumn(FieldNamefldSalesShiftPaymentAmount, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldSalesShiftPaymentAmount.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldSalesShiftPaymentAmount)

            m_dcfldSalesShiftPaymentDiffrence = New System.Data.DataColumn(FieldNamefldSalesShiftPaymentDiffrence, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldSalesShiftPaymentDiffrence.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldSalesShiftPaymentDiffrence)

            m_dcfldSalesShiftCountedAmount = New System.Data.DataColumn(FieldNamefldSalesShiftCountedAmount, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            ' The counted and collected amounts accept DBNull, matching the Nullable parameters of
            ' their factory functions below.
            m_dcfldSalesShiftCountedAmount.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldSalesShiftCountedAmount)

            m_dcfldSalesShiftPaymentCollected = New System.Data.DataColumn(FieldNamefldSalesShiftPaymentCollected, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldSalesShiftPaymentCollected.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldSalesShiftPaymentCollected)

        End Sub
        Public Function NewSalesShiftPaymentsRow() As clsDrSalesShiftPayments

            Return CType(Me.NewRow, clsDrSalesShiftPayments)
        End Function
        ''' <summary>
        ''' The base table calls this whenever a row is created, so NewRow returns
        ''' clsDrSalesShiftPayments instances, which the casts in this class depend on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(builder As System.Data.DataRowBuilder) As System.Data.DataRow

            Return New clsDrSalesShiftPayments(builder)
        End Function
        Protected Overrides Function GetRowType() As System.Type

            Return GetType(clsDrSalesShiftPayments)
        End Function
        ''' <summary>
        ''' The base handler runs first; the typed event then wraps the same row and action.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowChanged(e)
            If Not (SalesShiftPaymentsRowChangedEvent Is Nothing) Then
                RaiseEvent SalesShiftPaymentsRowChanged(Me, New clsDtSalesShiftPaymentsRowChangeEventArgs(CType(e.Row, clsDrSalesShiftPayments), e.Action))
            End If
        End Sub
        Protected Overrides Sub OnRowChanging(e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowChanging(e)
            If (Not (Me.SalesShiftPaymentsRowChangingEvent) Is Nothing) Then
                RaiseEvent SalesShiftPaymentsRowChanging(Me, New clsDtSalesShiftPaymentsRowChangeEventArgs(CType(e.Row, clsDrSalesShiftPayments), e.Action))
            End If

        End Sub
        Protected Overrides Sub OnRowDeleted(e As System.Data.DataRowChangeEventArgs)

            MyBase.OnRowDeleted(e)
            If Not (SalesShiftPaymentsRowDeletedEvent Is Nothing) Then
                RaiseEvent SalesShiftPaymentsRowDeleted(Me, New clsDtSalesShiftPaymentsRowChangeEventArgs(CType(e.Row, clsDrSalesShiftPayments), e.Action))
            End If
        End Sub
    End Class
    ''' <summary>
    ''' Each parameter is named "@" plus the field name, so the ParamArray Delete and the Lookup
    ''' functions can derive the column from it. IDs are sent as BigInt.
    ''' </summary>
    Friend Shared Function ParamfldSalesShiftID(lngfldSalesShiftID As Long) As System.Data.SqlClient.SqlParameter
        Return New System.Data.SqlClient.SqlParameter() With {.ParameterName = "@fldSalesShiftID", .SqlDbType = System.Data.SqlDbType.BigInt, .Value = lngfldSalesShiftID}
    End Function
    Friend Shared Function ParamfldPaymentID(lngfldPaymentID As Long) As System.Data.SqlClient.SqlParameter
        Return New System.Data.SqlClient.SqlParameter() With {.ParameterName = "@fldPaymentID", .SqlDbType = System.Data.SqlDbType.BigInt, .Value = lngfldPaymentID}
    End Function
    ''' <summary>
    ''' Amounts are sent as SQL money.
    ''' </summary>
    Friend Shared Function ParamfldSalesShiftPaymentAmount(decfldSalesShiftPaymentAmount As Decimal) As System.Data.SqlClient.SqlParameter
        Return New System.Data.SqlClient.SqlParameter() With {.ParameterName = "@fldSalesShiftPaymentAmount", .SqlDbType = System.Data.SqlDbType.Money, .Value = decfldSalesShiftPaymentAmount}
    End Function
    Friend Shared Function ParamfldSalesShiftPaymentDiffrence(decfldSalesShiftPaymentDiffrence As Decimal) As System.Data.SqlClient.SqlParameter
        Return New System.Data.SqlClient.SqlParameter() With {.ParameterName = "@fldSalesShiftPaymentDiffrence", .SqlDbType = System.Data.SqlDbType.Money, .Value = decfldSalesShiftPaymentDiffrence}
    End Function
    Friend Shared Function ParamfldSalesShiftCountedAmount(decfldSalesShiftCountedAmount As System.Nullable(Of Decimal)) As System.Data.SqlClient.SqlParameter
        Dim prmParam As New System.Data.SqlClient.SqlParameter

        prmParam.ParameterName = "@fldSalesShiftCountedAmount"
        prmParam.SqlDbType = System.Data.SqlDbType.Money

        ' An empty Nullable becomes DBNull so SQL receives NULL; otherwise the decimal is stored.
        ' The Lookup functions reject a DBNull value through their type checks.
        If decfldSalesShiftCountedAmount.HasValue = False Then
            prmParam.Value = System.DBNull.Value
        Else
            prmParam.Value = decfldSalesShiftCountedAmount
        End If
        Return prmParam
    End Function
    Friend Shared Function ParamfldSalesShiftPaymentCollected(decfldSalesShiftPaymentCollected As System.Nullable(Of Decimal)) As System.Data.SqlClient.SqlParameter
        Dim prmParam As New System.Data.SqlClient.SqlParameter

        prmParam.ParameterName = "@fldSalesShiftPaymentCollected"
        prmParam.SqlDbType = System.Data.SqlDbType.Money

        If decfldSalesShiftPaymentCollected.HasValue = False Then
            prmParam.Value = System.DBNull.Value
        Else
            prmParam.Value = decfldSalesShiftPaymentCollected
        End If
        Return prmParam
    End Function
End Class
