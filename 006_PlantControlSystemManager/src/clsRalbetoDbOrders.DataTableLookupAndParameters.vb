' Gives the Orders data a typed in-memory table class, an in-memory filter over such a table, and
' a family of SqlParameter factories, one or two per Orders column. Each factory names its
' parameter "@" plus the column name and fixes the SqlDbType; nullable-input versions turn Nothing
' into DBNull.Value, and the LikeParam versions wrap an escaped value in % signs.
' LookupDataTableFromTable consumes those same parameter objects: it strips the "@" to get a
' column name, turns each value into a DataTable expression clause, joins the clauses with AND,
' and copies the matching rows of a given table into a new clsRalbetoDtOrders. Nothing here opens
' a database connection; the parameters only carry a name, a type and a value.
Imports System.Data.SqlClient
Imports System.Globalization

Partial Friend NotInheritable Class clsRalbetoDbOrders

    Partial Friend Class clsRalbetoDtOrders ' DO NOT DELETE
        Inherits TypedTableBase(Of clsRalbetoDrOrders)

        ''' <summary>
        ''' One DataColumn reference per Orders column; each ...Column property below returns its
        ''' field unchanged, so a property yields Nothing while its field is unassigned.
        ''' </summary>
        Private m_dcOrderID As DataColumn
        Private m_dcEmployeeID As DataColumn
        Private m_dcOrderedDate As DataColumn
        Private m_dcOrderInstructions As DataColumn
        Private m_dcOrderPackaged As DataColumn
        Private m_dcOrderPickup As DataColumn
        Private m_dcOrderCheckoutDate As DataColumn
        Private m_dcOrderInactive As DataColumn
        Private m_dcOrderNo As DataColumn
        Private m_dcOrderHalfPackaged As DataColumn
        Private m_dcCompanyID As DataColumn
        Private m_dcOrderNote As DataColumn
        Private m_dcOrderDelivery As DataColumn
        Private m_dcOrderAccountID As DataColumn
        Private m_dcOrderReady As DataColumn
        Private m_dcOrderExported As DataColumn
        Private m_dcOrderHookCount As DataColumn
        Private m_dcOrderCartonCount As DataColumn
        Private m_dcOrderSlip As DataColumn
        Private m_dcOrderLockDateTime As DataColumn
        Private m_dcOrderLocked As DataColumn
        Private m_dcOrderUploaded As DataColumn
        Private m_dcOrderUpdatePackedDate As DataColumn
        Private m_dcOrderItemsOrdered As DataColumn
        Private m_dcOrderItemsPicked As DataColumn
        Private m_dcOrderTotal As DataColumn
        Private m_dcCreditInvoiceNum As DataColumn
        Private m_dcCreditNote As DataColumn
        Private m_dcCreditReasonID As DataColumn
        Private m_dcSalesRepID As DataColumn
        Private m_dcFreightCompanyID As DataColumn
        Private m_dcOrderDiscount As DataColumn
        Private m_dcOrdersLocationID As DataColumn
        Private m_dcOrderPrinted As DataColumn
        Private m_dcOrderExportedDate As DataColumn
        Private m_dcOrderSource As DataColumn
        Private m_dcOrderTotalInc As DataColumn
        Private m_dcOrderCreditID As DataColumn
        Private m_dcOrderFreshCarton As DataColumn
        Private m_dcOrderFrozenCarton As DataColumn
        Private m_dcOrderPalletCount As DataColumn
        Private m_dcOrderIsFromStore As DataColumn

        ''' <summary>
        ''' Builds an empty table named Orders, the constructor LookupDataTableFromTable uses for
        ''' its result table; InitClass runs between BeginInit and EndInit so the DataTable can
        ''' defer completing its initialization until InitClass has returned.
        ''' </summary>
        Public Sub New()

            Me.TableName = "Orders"

            Me.BeginInit()
            InitClass()
            Me.EndInit()

        End Sub

        ''' <summary>
        ''' Copies only table-level settings (name, case sensitivity, locale, namespace, prefix,
        ''' minimum capacity) from another DataTable; no columns or rows come across. table must
        ''' belong to a DataSet, because the comparisons below read table.DataSet and would throw
        ''' NullReferenceException otherwise.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)

            Me.TableName = table.TableName

            ' Case sensitivity, locale and namespace are copied only where the source table
            ' overrides its DataSet; where they match, this table keeps its own unset value and so
            ' follows whichever DataSet it later joins instead of being pinned to a copied value.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If

            ' Locales are compared by their ToString culture names, so two distinct CultureInfo
            ' objects for the same culture count as equal and nothing is copied.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If

            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If

            ' Prefix and MinimumCapacity are copied unconditionally, with no comparison against
            ' the DataSet.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' Deserialization path: the base constructor restores the table from info first, and
        ''' InitVars is called afterwards, instead of the BeginInit/InitClass/EndInit sequence used
        ''' by the parameterless constructor.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' Each ...Column property returns its m_dc field with no checks; callers can use the
        ''' result to index rows by DataColumn instead of by a column-name string.
        ''' </summary>
        Public ReadOnly Property OrderIDColumn() As DataColumn
            Get
                Return Me.m_dcOrderID
            End Get
        End Property

        Public ReadOnly Property EmployeeIDColumn() As DataColumn
            Get
                Return Me.m_dcEmployeeID
            End Get
        End Property

        Public ReadOnly Property OrderedDateColumn() As DataColumn
            Get
                Return Me.m_dcOrderedDate
            End Get
        End Property

        Public ReadOnly Property OrderInstructionsColumn() As DataColumn
            Get
                Return Me.m_dcOrderInstructions
            End Get
        End Property

        Public ReadOnly Property OrderPackagedColumn() As DataColumn
            Get
                Return Me.m_dcOrderPackaged
            End Get
        End Property

        Public ReadOnly Property OrderPickupColumn() As DataColumn
            Get
                Return Me.m_dcOrderPickup
            End Get
        End Property

        Public ReadOnly Property OrderCheckoutDateColumn() As DataColumn
            Get
                Return Me.m_dcOrderCheckoutDate
            End Get
        End Property

        Public ReadOnly Property OrderInactiveColumn() As DataColumn
            Get
                Return Me.m_dcOrderInactive
            End Get
        End Property

        Public ReadOnly Property OrderNoColumn() As DataColumn
            Get
                Return Me.m_dcOrderNo
            End Get
        End Property

        Public ReadOnly Property OrderHalfPackagedColumn() As DataColumn
            Get
                Return Me.m_dcOrderHalfPackaged
            End Get
        End Property

        Public ReadOnly Property CompanyIDColumn() As DataColumn
            Get
                Return Me.m_dcCompanyID
            End Get
        End Property

        Public ReadOnly Property OrderNoteColumn() As DataColumn
            Get
                Return Me.m_dcOrderNote
            End Get
        End Property

        Public ReadOnly Property OrderDeliveryColumn() As DataColumn
            Get
                Return Me.m_dcOrderDelivery
            End Get
        End Property

        Public ReadOnly Property OrderAccountIDColumn() As DataColumn
            Get
                Return Me.m_dcOrderAccountID
            End Get
        End Property

        Public ReadOnly Property OrderReadyColumn() As DataColumn
            Get
                Return Me.m_dcOrderReady
            End Get
        End Property

        Public ReadOnly Property OrderExportedColumn() As DataColumn
            Get
                Return Me.m_dcOrderExported
            End Get
        End Property

        Public ReadOnly Property OrderHookCountColumn() As DataColumn
            Get
                Return Me.m_dcOrderHookCount
            End Get
        End Property

        Public ReadOnly Property OrderCartonCountColumn() As DataColumn
            Get
                Return Me.m_dcOrderCartonCount
            End Get
        End Property

        Public ReadOnly Property OrderSlipColumn() As DataColumn
            Get
                Return Me.m_dcOrderSlip
            End Get
        End Property


        ''' <summary>
        ''' Typed row notifications declared with OrdersRowChangeEventHandler, in before/after
        ''' pairs: Changing with Changed, Deleting with Deleted.
        ''' </summary>
        Public Event OrdersRowChanging As OrdersRowChangeEventHandler

        Public Event OrdersRowChanged As OrdersRowChangeEventHandler

        Public Event OrdersRowDeleting As OrdersRowChangeEventHandler

        Public Event OrdersRowDeleted As OrdersRowChangeEventHandler


    End Class ' clsRalbetoDtOrders (end)

    ''' <summary>
    ''' Filters dtTable in memory and returns a new clsRalbetoDtOrders holding copies of the rows
    ''' that satisfy every parameter; dtTable itself is only read. Each parameter's name without the
    ''' leading "@" must be a column of dtTable, and the runtime type of its Value decides how the
    ''' comparison literal is written. Example: ParamOrderID(7) and ParamOrderPackaged(True) yield
    ''' the filter OrderID = 7 AND OrderPackaged = 'True'. With no parameters the filter is an empty
    ''' string, which DataTable.Select treats as no filter, so every row is copied.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtOrders, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtOrders

        ' One clause per parameter, later joined with " AND ", so a row must satisfy all of them;
        ' two parameters for the same column with different values therefore match no rows.
        Dim strFields As New Generic.List(Of String)

        Dim spCurrent As SqlClient.SqlParameter

        ' Rows returned by Select still belong to dtTable, which is why they are imported into the
        ' result rather than added to its Rows collection.
        Dim adrSelected() As clsRalbetoDrOrders
        Dim drCurrent As clsRalbetoDrOrders

        Dim dtData As clsRalbetoDtOrders

        ' Clause format per Value type, tested in this order: String gives Column = 'text' with
        ' each single quote doubled; Boolean gives Column = 'True' or 'False'; Date gives Column =
        ' #MM/dd/yyyy HH:mm:ss.fffffff# in the invariant culture; any other IsNumeric value is
        ' written with invariant number formatting, so 12.5 stays 12.5 even where the current
        ' culture uses a decimal comma; Guid gives its default string form in quotes.
        Try
            ' A fresh table from the parameterless constructor, so it starts empty with the name
            ' Orders; rows imported into it are copies and share no row objects with dtTable.
            dtData = New clsRalbetoDtOrders

            '//-- Build selection criteria --\\
            For Each spCurrent In aspParams

                '//
                '//-- Do a few sanity checking of the parameter 
                '//
                If Not spCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)

                '//
                '//-- Add the parameter aspect to our returning filed=args
                '//
                '//-- These filters based on the columns data type
                '//
                If TypeOf spCurrent.Value Is String Then
                    '//-- This field is a string, let's set the criteria to include the string value
                    '//
                    strFields.Add(spCurrent.ParameterName.Substring(1) & " = '" & CStr(spCurrent.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spCurrent.Value Is Boolean Then
                    '//-- This field is a boolean, set the criteria
                    '//
                    strFields.Add(spCurrent.ParameterName.Substring(1) & " = '" & CBool(spCurrent.Value) & "'")
                ElseIf TypeOf spCurrent.Value Is Date Then
                    '//-- This field is a date, make sure our formating is right for the query, and append
                    '//
                    strFields.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spCurrent.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spCurrent.Value))
                ElseIf IsNumeric(spCurrent.Value) Then
                    '//-- This is a numeric field,( byte, int16(short), int32(int), int64(long), single, double, decimal )
                    '//-- Make sure the formatting is right for the query and just append
                    '//
                    strFields.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spCurrent.ParameterName.Substring(1) & " = {0}", spCurrent.Value))
                ElseIf TypeOf spCurrent.Value Is Guid Then
                    '//-- Add the guid to the instruction quoted
                    strFields.Add(spCurrent.ParameterName.Substring(1) & " = '" & spCurrent.Value.ToString & "'")
                Else
                    ' Reached for any other Value type. The branch order above matters: IsNumeric
                    ' also returns True for Boolean values and for numeric-looking strings, so
                    ' testing String and Boolean first keeps "12" quoted as text and True written
                    ' as 'True'. DBNull.Value, which the nullable factories produce for Nothing,
                    ' lands here and throws, so NULL cannot be selected this way; a Value of
                    ' Nothing makes GetType throw NullReferenceException, which the catch below
                    ' wraps.
                    Throw New ApplicationException("Cannot select by data type '" & spCurrent.Value.GetType.ToString & "' on field [" & spCurrent.ParameterName.Substring(1) & "]")
                End If

            Next

            ' Select raises an error for an unknown column name or for a literal the column's type
            ' cannot convert, and that error is wrapped below. A parameter from a LikeParam
            ' factory is handled like any other string, so its % signs are compared literally with
            ' =, not as wildcards.
            adrSelected = dtTable.Select(String.Join(" AND ", strFields.ToArray))
            If Not adrSelected Is Nothing Then
                For Each drCurrent In adrSelected
                    ' ImportRow copies the values and the row state into dtData, matching columns
                    ' by name; the source row stays in dtTable.
                    dtData.ImportRow(drCurrent)
                Next
            End If

        Catch ex As Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown with a bare Throw, keeping its stack trace,
            ' instead of being wrapped by the general handler below.
            Throw

        Catch ex As Exception
            ' Every other failure, including the two ApplicationExceptions thrown inside the loop,
            ' is rewrapped with the method and table name prefixed to the message and the original
            ' kept as InnerException, so callers see a single exception type.
            Throw New ApplicationException("clsRalbetoDbOrders.LookupDataTableFromTable: Error filtering data in table ""Orders"": " & ex.Message, ex)
        End Try

        ' Reached only when no exception escaped; an empty table here means the filter matched no
        ' row.
        Return dtData

    End Function

    Friend Shared Function ParamOrderID(ByVal intOrderID As Int32) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With {
            .ParameterName = "@OrderID",
            .SqlDbType = SqlDbType.Int,
            .Value = intOrderID}

    End Function

    Friend Shared Function ParamEmployeeID(ByVal intEmployeeID As Int32) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With {
            .ParameterName = "@EmployeeID",
            .SqlDbType = SqlDbType.Int,
            .Value = intEmployeeID}

    End Function

    ''' <summary>
    ''' DateTime parameter. In LookupDataTableFromTable the Date is written down to seven
    ''' fractional-second digits, the full tick precision of Date, so a row whose value differs only
    ''' in a fraction of a second is not matched.
    ''' </summary>
    Friend Shared Function ParamOrderedDate(ByVal dtOrderedDate As Date) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With {
            .ParameterName = "@OrderedDate",
            .SqlDbType = SqlDbType.DateTime,
            .Value = dtOrderedDate}

    End Function

    ''' <summary>
    ''' VarChar equality parameter; a Nothing argument is stored as-is, unlike the nullable
    ''' factories further down that switch to DBNull.Value.
    ''' </summary>
    Friend Shared Function ParamOrderInstructions(ByVal strOrderInstructions As String) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With {
            .ParameterName = "@OrderInstructions",
            .SqlDbType = SqlDbType.VarChar,
            .Value = strOrderInstructions}

    End Function

    Friend Shared Function LikeParamOrderInstructions(ByVal strOrderInstructions As String) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With {
            .ParameterName = "@OrderInstructions",
            .SqlDbType = SqlDbType.VarChar,
            .Value = "%" & EscapeLikeWildcards(strOrderInstructions) & "%"}

    End Function

    ''' <summary>
    ''' Bit parameter holding the Boolean; passed to LookupDataTableFromTable it becomes
    ''' OrderPackaged = 'True' or OrderPackaged = 'False'.
    ''' </summary>
    Friend Shared Function ParamOrderPackaged(ByVal blnOrderPackaged As Boolean) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With {
            .ParameterName = "@OrderPackaged",
            .SqlDbType = SqlDbType.Bit,
            .Value = blnOrderPackaged}

    End Function

    Friend Shared Function ParamOrderPickup(ByVal blnOrderPickup As Boolean) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With {
            .ParameterName = "@OrderPickup",
            .SqlDbType = SqlDbType.Bit,
            .Value = blnOrderPickup}

    End Function

    Friend Shared Function ParamOrderCheckoutDate(ByVal dtOrderCheckoutDate As Date) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With {
            .ParameterName = "@OrderCheckoutDate",
            .SqlDbType = SqlDbType.DateTime,
            .Value = dtOrderCheckoutDate}

    End Function

    Friend Shared Function ParamOrderInactive(ByVal blnOrderInactive As Boolean) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With {
            .ParameterName = "@OrderInactive",
            .SqlDbType = SqlDbType.Bit,
            .Value = blnOrderInactive}

    End Function

    ''' <summary>
    ''' In LookupDataTableFromTable an OrderNo of AB'C is written as OrderNo = 'AB''C', the doubled
    ''' quote keeping the expression's string literal intact.
    ''' </summary>
    Friend Shared Function ParamOrderNo(ByVal strOrderNo As String) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With {
            .ParameterName = "@OrderNo",
            .SqlDbType = SqlDbType.VarChar,
            .Value = strOrderNo}

    End Function

    Friend Shared Function LikeParamOrderNo(ByVal strOrderNo As String) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With {
            .ParameterName = "@OrderNo",
            .SqlDbType = SqlDbType.VarChar,
            .Value = "%" & EscapeLikeWildcards(strOrderNo) & "%"}

    End Function

    Friend Shared Function ParamOrderHalfPackaged(ByVal blnOrderHalfPackaged As Boolean) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With {
            .ParameterName = "@OrderHalfPackaged",
            .SqlDbType = SqlDbType.Bit,
            .Value = blnOrderHalfPackaged}

    End Function

    ''' <summary>
    ''' Each factory taking a nullable argument (Int32?, Boolean?, Date? or Decimal?) follows this
    ''' pattern, as do a few String ones: a missing value becomes DBNull.Value, which ADO.NET sends
    ''' as SQL NULL, whereas a SqlParameter whose Value is left as Nothing is treated as not
    ''' supplied.
    ''' </summary>
    Friend Shared Function ParamCompanyID(ByVal intCompanyID As Int32?) As SqlClient.SqlParameter

        Dim spReturn As New SqlClient.SqlParameter
        spReturn.ParameterName = "@CompanyID"
        spReturn.SqlDbType = SqlDbType.Int
        If intCompanyID Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            ' Assigning the Int32? to the Object-typed Value boxes the underlying Int32, so
            ' LookupDataTableFromTable sees a plain number; 5 becomes the clause CompanyID = 5.
            spReturn.Value = intCompanyID
        End If

        Return spReturn

    End Function

    ''' <summary>
    ''' Unlike ParamOrderAccountID below, this String factory does not map Nothing to DBNull.Value.
    ''' </summary>
    Friend Shared Function ParamOrderNote(ByVal strOrderNote As String) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With {
            .ParameterName = "@OrderNote",
            .SqlDbType = SqlDbType.VarChar,
            .Value = strOrderNote}

    End Function

    Friend Shared Function LikeParamOrderNote(ByVal strOrderNote As String) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With {
            .ParameterName = "@OrderNote",
            .SqlDbType = SqlDbType.VarChar,
            .Value = "%" & EscapeLikeWildcards(strOrderNote) & "%"}

    End Function

    Friend Shared Function ParamOrderDelivery(ByVal blnOrderDelivery As Boolean) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With {
            .ParameterName = "@OrderDelivery",
            .SqlDbType = SqlDbType.Bit,
            .Value = blnOrderDelivery}

    End Function

    ''' <summary>
    ''' String factory with the nullable pattern: a Nothing argument becomes DBNull.Value instead of
    ''' being stored as Nothing.
    ''' </summary>
    Friend Shared Function ParamOrderAccountID(ByVal strOrderAccountID As String) As SqlClient.SqlParameter

        Dim spReturn As New SqlClient.SqlParameter
        spReturn.ParameterName = "@OrderAccountID"
        spReturn.SqlDbType = SqlDbType.VarChar
        If strOrderAccountID Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = strOrderAccountID
        End If

        Return spReturn

    End Function

    ''' <summary>
    ''' The LIKE variant has no Nothing check; string concatenation always yields a String, so its
    ''' value is the %-wrapped result of EscapeLikeWildcards and never DBNull.Value.
    ''' </summary>
    Friend Shared Function LikeParamOrderAccountID(ByVal strOrderAccountID As String) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With {
            .ParameterName = "@OrderAccountID",
            .SqlDbType = SqlDbType.VarChar,
            .Value = "%" & EscapeLikeWildcards(strOrderAccountID) & "%"}

    End Function

    ''' <summary>
    ''' Three-state flag: True, False, or DBNull.Value for Nothing. Only the first two work with
    ''' LookupDataTableFromTable, which throws on DBNull.
    ''' </summary>
    Friend Shared Function ParamOrderReady(ByVal blnOrderReady As Boolean?) As SqlClient.SqlParameter

        Dim spReturn As New SqlClient.SqlParameter
        spReturn.ParameterName = "@OrderReady"
        spReturn.SqlDbType = SqlDbType.Bit
        If blnOrderReady Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = blnOrderReady
        End If

        Return spReturn

    End Function

    Friend Shared Function ParamOrderExported(ByVal blnOrderExported As Boolean?) As SqlClient.SqlParameter

        Dim spReturn As New SqlClient.SqlParameter
        spReturn.ParameterName = "@OrderExported"
        spReturn.SqlDbType = SqlDbType.Bit
        If blnOrderExported Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = blnOrderExported
        End If

        Return spReturn

    End Function

    Friend Shared Function ParamOrderHookCount(ByVal intOrderHookCount As Int32?) As SqlClient.SqlParameter

        Dim spReturn As New SqlClient.SqlParameter
        spReturn.ParameterName = "@OrderHookCount"
        spReturn.SqlDbType = SqlDbType.Int
        If intOrderHookCount Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = intOrderHookCount
        End If

        Return spReturn

    End Function

    Friend Shared Function ParamOrderCartonCount(ByVal intOrderCartonCount As Int32?) As SqlClient.SqlParameter

        Dim spReturn As New SqlClient.SqlParameter
        spReturn.ParameterName = "@OrderCartonCount"
        spReturn.SqlDbType = SqlDbType.Int
        If intOrderCartonCount Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = intOrderCartonCount
        End If

        Return spReturn

    End Function

    Friend Shared Function ParamOrderSlip(ByVal blnOrderSlip As Boolean?) As SqlClient.SqlParameter

        Dim spReturn As New SqlClient.SqlParameter
        spReturn.ParameterName = "@OrderSlip"
        spReturn.SqlDbType = SqlDbType.Bit
        If blnOrderSlip Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = blnOrderSlip
        End If

        Return spReturn

    End Function

    ''' <summary>
    ''' Date? version: a present value is boxed as a Date and, in LookupDataTableFromTable, written
    ''' in the invariant #MM/dd/yyyy HH:mm:ss.fffffff# form.
    ''' </summary>
    Friend Shared Function ParamOrderLockDateTime(ByVal dtOrderLockDateTime As Date?) As SqlClient.SqlParameter

        Dim spReturn As New SqlClient.SqlParameter
        spReturn.ParameterName = "@OrderLockDateTime"
        spReturn.SqlDbType = SqlDbType.DateTime
        If dtOrderLockDateTime Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = dtOrderLockDateTime
        End If

        Return spReturn

    End Function

    Friend Shared Function ParamOrderLocked(ByVal blnOrderLocked As Boolean?) As SqlClient.SqlParameter

        Dim spReturn As New SqlClient.SqlParameter
        spReturn.ParameterName = "@OrderLocked"
        spReturn.SqlDbType = SqlDbType.Bit
        If blnOrderLocked Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = blnOrderLocked
        End If

        Return spReturn

    End Function

    Friend Shared Function ParamOrderUploaded(ByVal blnOrderUploaded As Boolean?) As SqlClient.SqlParameter

        Dim spReturn As New SqlClient.SqlParameter
        spReturn.ParameterName = "@OrderUploaded"
        spReturn.SqlDbType = SqlDbType.Bit
        If blnOrderUploaded Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = blnOrderUploaded
        End If

        Return spReturn

    End Function

    Friend Shared Function ParamOrderUpdatePackedDate(ByVal dtOrderUpdatePackedDate As Date?) As SqlClient.SqlParameter

        Dim spReturn As New SqlClient.SqlParameter
        spReturn.ParameterName = "@OrderUpdatePackedDate"
        spReturn.SqlDbType = SqlDbType.DateTime
        If dtOrderUpdatePackedDate Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = dtOrderUpdatePackedDate
        End If

        Return spReturn

    End Function

    ''' <summary>
    ''' Decimal parameter with no Precision or Scale set on it; in LookupDataTableFromTable a value
    ''' such as 3.50 is written with invariant formatting as 3.50, its scale kept.
    ''' </summary>
    Friend Shared Function ParamOrderItemsOrdered(ByVal decOrderItemsOrdered As Decimal?) As SqlClient.SqlParameter

        Dim spReturn As New SqlClient.SqlParameter
        spReturn.ParameterName = "@OrderItemsOrdered"
        spReturn.SqlDbType = SqlDbType.Decimal
        If decOrderItemsOrdered Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = decOrderItemsOrdered
        End If

        Return spReturn

    End Function

    Friend Shared Function ParamOrderItemsPicked(ByVal decOrderItemsPicked As Decimal?) As SqlClient.SqlParameter

        Dim spReturn As New SqlClient.SqlParameter
        spReturn.ParameterName = "@OrderItemsPicked"
        spReturn.SqlDbType = SqlDbType.Decimal
        If decOrderItemsPicked Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = decOrderItemsPicked
        End If

        Return spReturn

    End Function

    Friend Shared Function ParamOrderTotal(ByVal decOrderTotal As Decimal?) As SqlClient.SqlParameter

        Dim spReturn As New SqlClient.SqlParameter
        spReturn.ParameterName = "@OrderTotal"
        spReturn.SqlDbType = SqlDbType.Decimal
        If decOrderTotal Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = decOrderTotal
        End If

        Return spReturn

    End Function

    Friend Shared Function ParamCreditInvoiceNum(ByVal strCreditInvoiceNum As String) As SqlClient.SqlParameter

        Dim spReturn As New SqlClient.SqlParameter
        spReturn.ParameterName = "@CreditInvoiceNum"
        spReturn.SqlDbType = SqlDbType.VarChar
        If strCreditInvoiceNum Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = strCreditInvoiceNum
        End If

        Return spReturn

    End Function

    Friend Shared Function LikeParamCreditInvoiceNum(ByVal strCreditInvoiceNum As String) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With {
            .ParameterName = "@CreditInvoiceNum",
            .SqlDbType = SqlDbType.VarChar,
            .Value = "%" & EscapeLikeWildcards(strCreditInvoiceNum) & "%"}

    End Function

    Friend Shared Function ParamCreditNote(ByVal strCreditNote As String) As SqlClient.SqlParameter

        Dim spReturn As New SqlClient.SqlParameter
        spReturn.ParameterName = "@CreditNote"
        spReturn.SqlDbType = SqlDbType.VarChar
        If strCreditNote Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = strCreditNote
        End If

        Return spReturn

    End Function

    Friend Shared Function LikeParamCreditNote(ByVal strCreditNote As String) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With {
            .ParameterName = "@CreditNote",
            .SqlDbType = SqlDbType.VarChar,
            .Value = "%" & EscapeLikeWildcards(strCreditNote) & "%"}

    End Function

    Friend Shared Function ParamCreditReasonID(ByVal intCreditReasonID As Int32?) As SqlClient.SqlParameter

        Dim spReturn As New SqlClient.SqlParameter
        spReturn.ParameterName = "@CreditReasonID"
        spReturn.SqlDbType = SqlDbType.Int
        If intCreditReasonID Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = intCreditReasonID
        End If

        Return spReturn

    End Function

    Friend Shared Function ParamSalesRepID(ByVal intSalesRepID As Int32?) As SqlClient.SqlParameter

        Dim spReturn As New SqlClient.SqlParameter
        spReturn.ParameterName = "@SalesRepID"
        spReturn.SqlDbType = SqlDbType.Int
        If intSalesRepID Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = intSalesRepID
        End If

        Return spReturn

    End Function

    Friend Shared Function ParamFreightCompanyID(ByVal intFreightCompanyID As Int32?) As SqlClient.SqlParameter

        Dim spReturn As New SqlClient.SqlParameter
        spReturn.ParameterName = "@FreightCompanyID"
        spReturn.SqlDbType = SqlDbType.Int
        If intFreightCompanyID Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = intFreightCompanyID
        End If

        Return spReturn

    End Function

    ''' <summary>
    ''' This factory uses SqlDbType.Money; the Decimal? argument is otherwise handled exactly like
    ''' the Decimal factories.
    ''' </summary>
    Friend Shared Function ParamOrderDiscount(ByVal decOrderDiscount As Decimal?) As SqlClient.SqlParameter

        Dim spReturn As New SqlClient.SqlParameter
        spReturn.ParameterName = "@OrderDiscount"
        spReturn.SqlDbType = SqlDbType.Money
        If decOrderDiscount Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = decOrderDiscount
        End If

        Return spReturn

    End Function

    Friend Shared Function ParamOrdersLocationID(ByVal intOrdersLocationID As Int32?) As SqlClient.SqlParameter

        Dim spReturn As New SqlClient.SqlParameter
        spReturn.ParameterName = "@OrdersLocationID"
        spReturn.SqlDbType = SqlDbType.Int
        If intOrdersLocationID Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = intOrdersLocationID
        End If

        Return spReturn

    End Function

    Friend Shared Function ParamOrderPrinted(ByVal blnOrderPrinted As Boolean?) As SqlClient.SqlParameter

        Dim spReturn As New SqlClient.SqlParameter
        spReturn.ParameterName = "@OrderPrinted"
        spReturn.SqlDbType = SqlDbType.Bit
        If blnOrderPrinted Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = blnOrderPrinted
        End If

        Return spReturn

    End Function

    Friend Shared Function ParamOrderExportedDate(ByVal dtOrderExportedDate As Date?) As SqlClient.SqlParameter

        Dim spReturn As New SqlClient.SqlParameter
        spReturn.ParameterName = "@OrderExportedDate"
        spReturn.SqlDbType = SqlDbType.DateTime
        If dtOrderExportedDate Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = dtOrderExportedDate
        End If

        Return spReturn

    End Function

    ''' <summary>
    ''' NVarChar, where the other text factories use VarChar, so SQL Server receives the text as
    ''' Unicode with no conversion to a non-Unicode code page.
    ''' </summary>
    Friend Shared Function ParamOrderSource(ByVal strOrderSource As String) As SqlClient.SqlParameter

        Dim spReturn As New SqlClient.SqlParameter
        spReturn.ParameterName = "@OrderSource"
        spReturn.SqlDbType = SqlDbType.NVarChar
        If strOrderSource Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = strOrderSource
        End If

        Return spReturn

    End Function

    ''' <summary>
    ''' Same % wrapping as the other LikeParam factories, but typed NVarChar to match
    ''' ParamOrderSource.
    ''' </summary>
    Friend Shared Function LikeParamOrderSource(ByVal strOrderSource As String) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With {
            .ParameterName = "@OrderSource",
            .SqlDbType = SqlDbType.NVarChar,
            .Value = "%" & EscapeLikeWildcards(strOrderSource) & "%"}

    End Function

    Friend Shared Function ParamOrderTotalInc(ByVal decOrderTotalInc As Decimal?) As SqlClient.SqlParameter

        Dim spReturn As New SqlClient.SqlParameter
        spReturn.ParameterName = "@OrderTotalInc"
        spReturn.SqlDbType = SqlDbType.Decimal
        If decOrderTotalInc Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = decOrderTotalInc
        End If

        Return spReturn

    End Function

    ''' <summary>
    ''' Decimal-typed parameter following the nullable pattern; a present value reaches
    ''' LookupDataTableFromTable as a number and is written with invariant formatting.
    ''' </summary>
    Friend Shared Function ParamOrderCreditID(ByVal decOrderCreditID As Decimal?) As SqlClient.SqlParameter

        Dim spReturn As New SqlClient.SqlParameter
        spReturn.ParameterName = "@OrderCreditID"
        spReturn.SqlDbType = SqlDbType.Decimal
        If decOrderCreditID Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = decOrderCreditID
        End If

        Return spReturn

    End Function

    Friend Shared Function ParamOrderFreshCarton(ByVal intOrderFreshCarton As Int32?) As SqlClient.SqlParameter

        Dim spReturn As New SqlClient.SqlParameter
        spReturn.ParameterName = "@OrderFreshCarton"
        spReturn.SqlDbType = SqlDbType.Int
        If intOrderFreshCarton Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = intOrderFreshCarton
        End If

        Return spReturn

    End Function

    Friend Shared Function ParamOrderFrozenCarton(ByVal intOrderFrozenCarton As Int32?) As SqlClient.SqlParameter

        Dim spReturn As New SqlClient.SqlParameter
        spReturn.ParameterName = "@OrderFrozenCarton"
        spReturn.SqlDbType = SqlDbType.Int
        If intOrderFrozenCarton Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = intOrderFrozenCarton
        End If

        Return spReturn

    End Function

    Friend Shared Function ParamOrderPalletCount(ByVal intOrderPalletCount As Int32?) As SqlClient.SqlParameter

        Dim spReturn As New SqlClient.SqlParameter
        spReturn.ParameterName = "@OrderPalletCount"
        spReturn.SqlDbType = SqlDbType.Int
        If intOrderPalletCount Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = intOrderPalletCount
        End If

        Return spReturn

    End Function

    ''' <summary>
    ''' Last of the nullable factories: Nothing gives DBNull.Value, otherwise the boxed Boolean,
    ''' which LookupDataTableFromTable writes as OrderIsFromStore = 'True' or 'False'.
    ''' </summary>
    Friend Shared Function ParamOrderIsFromStore(ByVal blnOrderIsFromStore As Boolean?) As SqlClient.SqlParameter

        Dim spReturn As New SqlClient.SqlParameter
        spReturn.ParameterName = "@OrderIsFromStore"
        spReturn.SqlDbType = SqlDbType.Bit
        If blnOrderIsFromStore Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = blnOrderIsFromStore
        End If

        Return spReturn

    End Function


End Class ' clsRalbetoDbOrders (end)
