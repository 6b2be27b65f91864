' Builds SqlParameters for PosOnSpecial fields, filters an in-memory PosOnSpecial table by those
' same parameters, and defines the strongly typed table, row and event-argument classes the
' filtering works on. Callers make parameters with the Param helpers and may pass them to
' LookupDataTableFromTable. That method turns each parameter name (minus its @) and value into an
' equality clause, ANDs the clauses into a DataTable.Select filter, and copies the matching rows
' into a new table. The typed table binds its column fields once, in InitClass or InitVars, and
' every row property reads through those fields.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosOnSpecial

    ''' <summary>
    ''' Traced example: ParamProductCode("O'Neil") and ParamEnabled(True) give the filter
    ''' "ProductCode = 'O''Neil' AND Enabled = 'True'". With no parameters the filter is an empty
    ''' string, and Select then returns every row. The result is always a new table, so editing it
    ''' leaves dtTable untouched.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(dtTable As clsDtPosOnSpecial, ParamArray aspParams() As SqlParameter) As clsDtPosOnSpecial

        ' Holds one clause per parameter. They are joined with AND, so a row must match every
        ' parameter.
        Dim aList As New List(Of String)

        Try

            Dim drReturn As clsDrPosOnSpecial()
            Dim dtReturn As New clsDtPosOnSpecial

            For Each spThis As SqlParameter In aspParams

                ' The first character is stripped to get the column name. A name without @ would
                ' lose a real letter of the column name, so it is rejected here.
                If Not spThis.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                End If

                ' Single quotes are doubled so a quote in the value cannot end the literal. For
                ' example, O'Neil becomes 'O''Neil'.
                If TypeOf spThis.Value Is String Then
                    aList.Add(spThis.ParameterName.Substring(1) & " = '" & CStr(spThis.Value).Replace("'", "''") & "'")

                ElseIf TypeOf spThis.Value Is Boolean Then
                    ' CStr yields True or False, which is compared as a quoted literal, for
                    ' example Enabled = 'True'.
                    aList.Add(spThis.ParameterName.Substring(1) & " = '" & CStr(CBool(spThis.Value)) & "'")

                ElseIf TypeOf spThis.Value Is Date 'assumes date format
                    ' The invariant culture writes the date as MM/dd/yyyy HH:mm:ss.fffffff between #
                    ' marks, which the DataTable expression parser reads regardless of the
                    ' machine's regional settings.
                    aList.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spThis.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spThis.Value))

                ElseIf IsNumeric(spThis.Value) 'assumes US number format
                    ' Booleans, dates and strings have already been handled, so this branch sees
                    ' numeric types such as the Decimal from ParamPriceIncTax. The invariant
                    ' culture always writes a dot, so 12.5 becomes PriceIncTax = 12.5 on any
                    ' machine.
                    aList.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spThis.ParameterName.Substring(1) & " = {0}", spThis.Value))

                ElseIf TypeOf spThis.Value Is Guid
                    ' The Guid is compared through its default string form, wrapped in quotes.
                    aList.Add(spThis.ParameterName.Substring(1) & " = '" & spThis.Value.ToString & "'")

                Else
                    ' Any other type lands here. This includes the DBNull that ParamDateStart and
                    ' ParamDateEnd store for a missing date, so those parameters cannot filter on
                    ' null.
                    Throw New ApplicationException("Cannot select by data type '" & spThis.Value.GetType.ToString & "' on field [" & spThis.ParameterName.Substring(1) & "]")

                End If

            Next

            ' A column name that does not exist, or a value the column type cannot compare with,
            ' makes Select throw. The catch below then wraps that exception.
            drReturn = dtTable.Select(String.Join(" AND ", aList.ToArray))

            If Not drReturn Is Nothing Then

                For Each drThis As clsDrPosOnSpecial In drReturn
                    ' ImportRow copies the values and row state into dtReturn, and the source row
                    ' stays in dtTable.
                    dtReturn.ImportRow(drThis)
                Next

            End If

            Return dtReturn

        Catch excThis As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so only ordinary failures get wrapped below.
            Throw
        Catch excThis As Exception
            ' The message gets the method and table names, and the original exception is kept as
            ' the inner exception.
            Throw New ApplicationException("clsDbPosOnSpecial.LookupDataTableFromTable: Error filtering data in table ""PosOnSpecial"": " & excThis.Message, excThis)

        End Try

    End Function

    ''' <summary>
    ''' Each helper fixes the parameter name. When the parameter is passed to
    ''' LookupDataTableFromTable, the text after the @ is used as the column to filter on.
    ''' </summary>
    Friend Shared Function ParamID(intID As Integer) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@ID", .SqlDbType = SqlDbType.Int, .Value = intID}
    End Function

    Friend Shared Function ParamProductCode(strProductCode As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@ProductCode", .SqlDbType = SqlDbType.VarChar, .Value = strProductCode}
    End Function

    ''' <summary>
    ''' LookupDataTableFromTable compares with =, not LIKE. If this parameter is used there, the %
    ''' characters are part of the compared text.
    ''' </summary>
    Friend Shared Function LikeParamProductCode(strProductCode As String) As SqlParameter
        ' Wraps the code in % wildcards for a contains match. A literal %, _ or [ is
        ' bracketed so it matches itself, e.g. "10%" becomes "%10[%]%".
        Return New SqlParameter With {.ParameterName = "@ProductCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strProductCode) & "%"}
    End Function

    ''' <summary>
    ''' A missing date is sent as DBNull, which a SQL command receives as NULL. Such a parameter is
    ''' rejected by LookupDataTableFromTable.
    ''' </summary>
    Friend Shared Function ParamDateStart(dtDateStart As Date?) As SqlParameter
        Dim spReturn As New SqlParameter
        spReturn.ParameterName = "@DateStart"
        spReturn.SqlDbType = SqlDbType.Date
        If dtDateStart Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = dtDateStart
        End If
        Return spReturn
    End Function

    ''' <summary>
    ''' Works the same way as ParamDateStart: Nothing becomes DBNull, and any other value is stored
    ''' as the date.
    ''' </summary>
    Friend Shared Function ParamDateEnd(dtDateEnd As Date?) As SqlParameter
        Dim spReturn As New SqlParameter
        spReturn.ParameterName = "@DateEnd"
        spReturn.SqlDbType = SqlDbType.Date
        If dtDateEnd Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = dtDateEnd
        End If
        Return spReturn
    End Function

    ''' <summary>
    ''' In LookupDataTableFromTable this value goes through the numeric branch.
    ''' </summary>
    Friend Shared Function ParamPriceIncTax(decPriceIncTax As Decimal) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@PriceIncTax", .SqlDbType = SqlDbType.Decimal, .Value = decPriceIncTax}
    End Function

    ''' <summary>
    ''' In LookupDataTableFromTable this value goes through the Boolean branch and is compared as
    ''' 'True' or 'False'.
    ''' </summary>
    Friend Shared Function ParamEnabled(blnEnabled As Boolean) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@Enabled", .SqlDbType = SqlDbType.Bit, .Value = blnEnabled}
    End Function

    Friend Shared Function ParamIsDeleted(blnIsDeleted As Boolean) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@IsDeleted", .SqlDbType = SqlDbType.Bit, .Value = blnIsDeleted}
    End Function

#Region "Tables"

    ''' <summary>
    ''' Strongly typed table for PosOnSpecial rows. NewRowFromBuilder makes every new row a
    ''' clsDrPosOnSpecial, and the column fields give the row properties direct column access.
    ''' </summary>
    Friend Class clsDtPosOnSpecial
        Inherits TypedTableBase(Of clsDrPosOnSpecial)

        ''' <summary>
        ''' The column fields are set by InitClass for a new table, and by InitVars after
        ''' deserialization or Clone. Row properties index through them, so they must be set before
        ''' any row value is read.
        ''' </summary>
        Private m_dcID As DataColumn 'readonly
        Private m_dcProductCode As DataColumn 'readonly
        Private m_dcDateStart As DataColumn 'readonly
        Private m_dcDateEnd As DataColumn 'readonly
        Private m_dcPriceIncTax As DataColumn 'readonly
        Private m_dcEnabled As DataColumn 'readonly
        Private m_dcIsDeleted As DataColumn 'readonly

        ''' <summary>
        ''' InitClass runs between BeginInit and EndInit, so the columns are added as one
        ''' initialization step.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "PosOnSpecial"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies only the table-level settings; no columns are created here. CaseSensitive, Locale
        ''' and Namespace are set only where the source table differs from its DataSet, so table
        ''' must belong to a DataSet.
        ''' </summary>
        Friend Sub New(table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If table.Locale.ToString() <> table.DataSet.Locale.ToString Then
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
        ''' re-points the fields at them by name.
        ''' </summary>
        Protected Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

#Region "Definitions"

        Public ReadOnly Property IDColumn As DataColumn
            Get
                Return m_dcID
            End Get
        End Property

        Public ReadOnly Property ProductCodeColumn As DataColumn
            Get
                Return m_dcProductCode
            End Get
        End Property

        Public ReadOnly Property DateStartColumn As DataColumn
            Get
                Return m_dcDateStart
            End Get
        End Property

        Public ReadOnly Property DateEndColumn As DataColumn
            Get
                Return m_dcDateEnd
            End Get
        End Property

        Public ReadOnly Property PriceIncTaxColumn As DataColumn
            Get
                Return m_dcPriceIncTax
            End Get
        End Property

        Public ReadOnly Property EnabledColumn As DataColumn
            Get
                Return m_dcEnabled
            End Get
        End Property

        Public ReadOnly Property IsDeletedColumn As DataColumn
            Get
                Return m_dcIsDeleted
            End Get
        End Property

#End Region

#Region "Indexers"

        ''' <summary>
        ''' Same value as Rows.Count.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at the index to the typed row. An out-of-range index throws from Rows.
        ''' </summary>
        Public Default ReadOnly Property Item(index As Integer) As clsDrPosOnSpecial
            Get
                Return CType(Rows(index), clsDrPosOnSpecial)
            End Get
        End Property

#End Region

#Region "Events"

        ''' <summary>
        ''' Each event is raised by its matching On override, after the base DataTable event, and
        ''' only when a handler is attached.
        ''' </summary>
        Public Event PosOnSpecialRowChanging As PosOnSpecialRowChangeEventHandler
        Public Event PosOnSpecialRowChanged As PosOnSpecialRowChangeEventHandler
        Public Event PosOnSpecialRowDeleting As PosOnSpecialRowChangeEventHandler
        Public Event PosOnSpecialRowDeleted As PosOnSpecialRowChangeEventHandler

#End Region

#Region "Row Handling"

        Public Overloads Sub AddPosOnSpecialRow(row As clsDrPosOnSpecial)
            Rows.Add(row)
        End Sub

        ''' <summary>
        ''' ItemArray assigns by position, so the array must follow the column order set in
        ''' InitClass. Both dates are non-nullable parameters here, so this overload never stores a
        ''' null date.
        ''' </summary>
        Public Overloads Function AddPosOnSpecialRow(ID As Integer, ProductCode As String, DateStart As DateTime, DateEnd As DateTime, PriceIncTax As Decimal, Enabled As Boolean, IsDeleted As Boolean) As clsDrPosOnSpecial

            Dim drThis As clsDrPosOnSpecial = CType(Me.NewRow, clsDrPosOnSpecial)
            Dim aobjColumnValues() As Object = {ID, ProductCode, DateStart, DateEnd, PriceIncTax, Enabled, IsDeleted}
            drThis.ItemArray = aobjColumnValues

            Rows.Add(drThis)

            Return drThis

        End Function

        ''' <summary>
        ''' InitVars looks the columns up by name in the clone, so its fields refer to the clone's
        ''' own columns and not to this table's.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim dt As clsDtPosOnSpecial = CType(MyBase.Clone, clsDtPosOnSpecial)
            dt.InitVars()
            Return dt
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtPosOnSpecial()
        End Function

        ''' <summary>
        ''' Each lookup is by name. A column missing from the collection leaves its field as
        ''' Nothing.
        ''' </summary>
        Friend Sub InitVars()
            m_dcID = Me.Columns(FieldNameID)
            m_dcProductCode = Me.Columns(FieldNameProductCode)
            m_dcDateStart = Me.Columns(FieldNameDateStart)
            m_dcDateEnd = Me.Columns(FieldNameDateEnd)
            m_dcPriceIncTax = Me.Columns(FieldNamePriceIncTax)
            m_dcEnabled = Me.Columns(FieldNameEnabled)
            m_dcIsDeleted = Me.Columns(FieldNameIsDeleted)
        End Sub

        ''' <summary>
        ''' The order the columns are added in fixes their ItemArray positions. Only DateStart and
        ''' DateEnd accept DBNull; every other column must always hold a value.
        ''' </summary>
        Private Sub InitClass()
            m_dcID = New DataColumn(FieldNameID, GetType(System.Int32), Nothing, MappingType.Element)
            m_dcID.AllowDBNull = False
            Columns.Add(m_dcID)
            m_dcProductCode = New DataColumn(FieldNameProductCode, GetType(System.String), Nothing, MappingType.Element)
            m_dcProductCode.AllowDBNull = False
            Columns.Add(m_dcProductCode)
            m_dcDateStart = New DataColumn(FieldNameDateStart, GetType(System.DateTime), Nothing, MappingType.Element)
            m_dcDateStart.AllowDBNull = True
            Columns.Add(m_dcDateStart)
            m_dcDateEnd = New DataColumn(FieldNameDateEnd, GetType(System.DateTime), Nothing, MappingType.Element)
            m_dcDateEnd.AllowDBNull = True
            Columns.Add(m_dcDateEnd)
            m_dcPriceIncTax = New DataColumn(FieldNamePriceIncTax, GetType(System.Decimal), Nothing, MappingType.Element)
            m_dcPriceIncTax.AllowDBNull = False
            Columns.Add(m_dcPriceIncTax)
            m_dcEnabled = New DataColumn(FieldNameEnabled, GetType(System.Boolean), Nothing, MappingType.Element)
            m_dcEnabled.AllowDBNull = False
            Columns.Add(m_dcEnabled)
            m_dcIsDeleted = New DataColumn(FieldNameIsDeleted, GetType(System.Boolean), Nothing, MappingType.Element)
            m_dcIsDeleted.AllowDBNull = False
            Columns.Add(m_dcIsDeleted)
        End Sub

        Public Function NewPosOnSpecialRow() As clsDrPosOnSpecial
            Return CType(Me.NewRow, clsDrPosOnSpecial)
        End Function

        ''' <summary>
        ''' This makes NewRow return a clsDrPosOnSpecial, which NewPosOnSpecialRow,
        ''' AddPosOnSpecialRow and the event overrides all cast to.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
            Return New clsDrPosOnSpecial(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrPosOnSpecial)
        End Function

        ''' <summary>
        ''' Calling the base first lets the untyped RowChanged event fire before the typed event,
        ''' which gets the same row cast to clsDrPosOnSpecial.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not PosOnSpecialRowChangedEvent Is Nothing) Then
                RaiseEvent PosOnSpecialRowChanged(Me, New clsDtPosOnSpecialRowChangeEventArgs(CType(e.Row, clsDrPosOnSpecial), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not PosOnSpecialRowChangingEvent Is Nothing) Then
                RaiseEvent PosOnSpecialRowChanging(Me, New clsDtPosOnSpecialRowChangeEventArgs(CType(e.Row, clsDrPosOnSpecial), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not PosOnSpecialRowDeletedEvent Is Nothing) Then
                RaiseEvent PosOnSpecialRowDeleted(Me, New clsDtPosOnSpecialRowChangeEventArgs(CType(e.Row, clsDrPosOnSpecial), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not PosOnSpecialRowDeletingEvent Is Nothing) Then
                RaiseEvent PosOnSpecialRowDeleting(Me, New clsDtPosOnSpecialRowChangeEventArgs(CType(e.Row, clsDrPosOnSpecial), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection, unlike DataRow.Delete, which only marks
        ''' it as deleted.
        ''' </summary>
        Public Sub RemovePosOnSpecialRow(row As clsDrPosOnSpecial)
            Rows.Remove(row)
        End Sub

#End Region

        ''' <summary>
        ''' The signature shared by the four row events. It passes the typed row and the
        ''' DataRowAction.
        ''' </summary>
        Public Delegate Sub PosOnSpecialRowChangeEventHandler(sender As Object, e As clsDtPosOnSpecialRowChangeEventArgs)

    End Class

#End Region

#Region "Rows"

    ''' <summary>
    ''' Typed row over a clsDtPosOnSpecial. Non-null columns are cast directly, and the two nullable
    ''' date columns have Is...Null and Set...Null helpers.
    ''' </summary>
    Friend Class clsDrPosOnSpecial
        Inherits DataRow

        ''' <summary>
        ''' The owning table, captured at construction. The property accessors use it to reach the
        ''' column objects.
        ''' </summary>
        Private m_dtPosOnSpecial As clsDtPosOnSpecial

        Friend Sub New(rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtPosOnSpecial = CType(Me.Table, clsDtPosOnSpecial)
        End Sub

        Public Property ID() As Integer
            Get
                Return CType(Me(Me.m_dtPosOnSpecial.IDColumn), Integer)
            End Get
            Set(value As Integer)
                Me(Me.m_dtPosOnSpecial.IDColumn) = value
            End Set
        End Property

        Public Property ProductCode() As String
            Get
                Return CType(Me(Me.m_dtPosOnSpecial.ProductCodeColumn), String)
            End Get
            Set(value As String)
                Me(Me.m_dtPosOnSpecial.ProductCodeColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' A DBNull value fails the DateTime cast, and that failure is rethrown as a
        ''' StrongTypingException. Callers should check IsDateStartNull first.
        ''' </summary>
        Public Property DateStart() As DateTime
            Get
                Try
                    Return CType(Me(Me.m_dtPosOnSpecial.DateStartColumn), DateTime)
                Catch excCast As InvalidCastException
                    Throw New StrongTypingException("The value for column 'DateStart' in table 'dtDataTable' is DBNull.", excCast)
                End Try
            End Get
            Set(value As DateTime)
                Me(Me.m_dtPosOnSpecial.DateStartColumn) = value
            End Set
        End Property

        Public Function IsDateStartNull() As Boolean
            Return Me.IsNull(Me.m_dtPosOnSpecial.DateStartColumn)
        End Function

        ''' <summary>
        ''' Storing DBNull is allowed because InitClass lets DateStart be null.
        ''' </summary>
        Public Sub SetDateStartNull()
            Me(Me.m_dtPosOnSpecial.DateStartColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same pattern as DateStart: a null DateEnd throws a StrongTypingException on read, so
        ''' check IsDateEndNull first.
        ''' </summary>
        Public Property DateEnd() As DateTime
            Get
                Try
                    Return CType(Me(Me.m_dtPosOnSpecial.DateEndColumn), DateTime)
                Catch excCast As InvalidCastException
                    Throw New StrongTypingException("The value for column 'DateEnd' in table 'dtDataTable' is DBNull.", excCast)
                End Try
            End Get
            Set(value As DateTime)
                Me(Me.m_dtPosOnSpecial.DateEndColumn) = value
            End Set
        End Property

        Public Function IsDateEndNull() As Boolean
            Return Me.IsNull(Me.m_dtPosOnSpecial.DateEndColumn)
        End Function

        Public Sub SetDateEndNull()
            Me(Me.m_dtPosOnSpecial.DateEndColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' This column does not allow DBNull, so the direct cast holds for any row whose value has
        ''' been set.
        ''' </summary>
        Public Property PriceIncTax() As Decimal
            Get
                Return CType(Me(Me.m_dtPosOnSpecial.PriceIncTaxColumn), Decimal)
            End Get
            Set(value As Decimal)
                Me(Me.m_dtPosOnSpecial.PriceIncTaxColumn) = value
            End Set
        End Property

        Public Property Enabled() As Boolean
            Get
                Return CType(Me(Me.m_dtPosOnSpecial.EnabledColumn), Boolean)
            End Get
            Set(value As Boolean)
                Me(Me.m_dtPosOnSpecial.EnabledColumn) = value
            End Set
        End Property

        Public Property IsDeleted() As Boolean
            Get
                Return CType(Me(Me.m_dtPosOnSpecial.IsDeletedColumn), Boolean)
            End Get
            Set(value As Boolean)
                Me(Me.m_dtPosOnSpecial.IsDeletedColumn) = value
            End Set
        End Property

    End Class

#End Region

#Region "Events"

    ''' <summary>
    ''' Carries the typed row and its DataRowAction. The table's On overrides create one for each
    ''' typed event they raise.
    ''' </summary>
    Friend Class clsDtPosOnSpecialRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrPosOnSpecial
        Private eventAction As DataRowAction

        Public Sub New(row As clsDrPosOnSpecial, action As DataRowAction)
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrPosOnSpecial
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
