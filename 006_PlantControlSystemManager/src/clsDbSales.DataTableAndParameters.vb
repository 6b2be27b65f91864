' Defines a typed DataTable for sale rows and shared helpers that build SqlParameter objects for
' the sale fields. The table keeps one DataColumn field per column so that accessors and row code
' avoid name lookups. InitVars fills those fields from the table's Columns collection by name, so
' it has to run after the columns exist; the clone and deserialization paths call it for that
' reason. AddSalesRow fills a row positionally and attaches it. The exact-value parameter builders
' turn Nothing into a SQL NULL, while the LIKE builders wrap an escaped value in % for substring
' searches.
Option Explicit On
Option Infer On
Imports System.Math
Imports System.Data.SqlClient
Imports System.Data

Partial Friend NotInheritable Class clsDbSales
    Partial Friend Class clsDtSales
        Inherits TypedTableBase(Of clsDrSales)
#Region "Column Private"
        ''' <summary>
        ''' Cached column references that InitVars sets by looking each column up by name. A field
        ''' stays Nothing until InitVars, or other setup code, assigns it.
        ''' </summary>
        Private m_dcfldSaleID As DataColumn
        Private m_dcfldSaleDateTime As DataColumn
        Private m_dcfldOperatorCode As DataColumn
        Private m_dcfldCustomerID As DataColumn
        Private m_dcfldSaleMoneyReceived As DataColumn
        Private m_dcfldDiscountResonID As DataColumn
        Private m_dcfldDiscountTypeID As DataColumn
        Private m_dcfldSaleDiscount As DataColumn
        Private m_dcfldSaleInvoiceNumber As DataColumn
        Private m_dcfldSaleMarkDown As DataColumn
        Private m_dcfldSaleComputerName As DataColumn
        Private m_dcfldSalesShiftID As DataColumn
        Private m_dcfldSaleGrandTotalEx As DataColumn
        Private m_dcfldSaleHoldComment As DataColumn
        Private m_dcfldSaledHold As DataColumn
        Private m_dcfldSalePostcode As DataColumn
        Private m_dcfldSaleComplete As DataColumn
        Private m_dcfldSaleInTender As DataColumn
        Private m_dcfldSaleTaxTotal As DataColumn
        Private m_dcfldSaleExported As DataColumn
        Private m_dcSaleNotes As DataColumn
        Private m_dcSaleInTenderTimestampUtc As DataColumn
#End Region
#Region "Column Auxiliary Reference"
        ''' <summary>
        ''' Each accessor returns its cached field as it stands, so it yields Nothing if the column
        ''' was never bound by InitVars.
        ''' </summary>
        Public ReadOnly Property fldSaleIDColumn() As DataColumn
            Get
                Return Me.m_dcfldSaleID
            End Get
        End Property
        Public ReadOnly Property fldSaleDateTimeColumn() As DataColumn
            Get
                Return Me.m_dcfldSaleDateTime
            End Get
        End Property
        Public ReadOnly Property fldOperatorCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldOperatorCode
            End Get
        End Property
        Public ReadOnly Property fldCustomerIDColumn() As DataColumn
            Get
                Return Me.m_dcfldCustomerID
            End Get
        End Property
        Public ReadOnly Property fldSaleMoneyReceivedColumn() As DataColumn
            Get
                Return Me.m_dcfldSaleMoneyReceived
            End Get
        End Property
        Public ReadOnly Property fldDiscountResonIDColumn() As DataColumn
            Get
                Return Me.m_dcfldDiscountResonID
            End Get
        End Property
        Public ReadOnly Property fldDiscountTypeIDColumn() As DataColumn
            Get
                Return Me.m_dcfldDiscountTypeID
            End Get
        End Property
        Public ReadOnly Property fldSaleDiscountColumn() As DataColumn
            Get
                Return Me.m_dcfldSaleDiscount
            End Get
        End Property
        Public ReadOnly Property fldSaleInvoiceNumberColumn() As DataColumn
            Get
                Return Me.m_dcfldSaleInvoiceNumber
            End Get
        End Property
        Public ReadOnly Property fldSaleMarkDownColumn() As DataColumn
            Get
                Return Me.m_dcfldSaleMarkDown
            End Get
        End Property
        Public ReadOnly Property fldSaleComputerNameColumn() As DataColumn
            Get
                Return Me.m_dcfldSaleComputerName
            End Get
        End Property
        Public ReadOnly Property fldSalesShiftIDColumn() As DataColumn
            Get
                Return Me.m_dcfldSalesShiftID
            End Get
        End Property
        Public ReadOnly Property fldSaleGrandTotalExColumn() As DataColumn
            Get
                Return Me.m_dcfldSaleGrandTotalEx
            End Get
        End Property
        Public ReadOnly Property fldSaleHoldCommentColumn() As DataColumn
            Get
                Return Me.m_dcfldSaleHoldComment
            End Get
        End Property
        Public ReadOnly Property fldSaledHoldColumn() As DataColumn
            Get
                Return Me.m_dcfldSaledHold
            End Get
        End Property
        Public ReadOnly Property fldSalePostcodeColumn() As DataColumn
            Get
                Return Me.m_dcfldSalePostcode
            End Get
        End Property
        Public ReadOnly Property fldSaleCompleteColumn() As DataColumn
            Get
                Return Me.m_dcfldSaleComplete
            End Get
        End Property
        Public ReadOnly Property fldSaleInTenderColumn() As DataColumn
            Get
                Return Me.m_dcfldSaleInTender
            End Get
        End Property
        Public ReadOnly Property fldSaleTaxTotalColumn() As DataColumn
            Get
                Return Me.m_dcfldSaleTaxTotal
            End Get
        End Property
        Public ReadOnly Property fldSaleExportedColumn() As DataColumn
            Get
                Return Me.m_dcfldSaleExported
            End Get
        End Property
        Public ReadOnly Property SaleNotesColumn() As DataColumn
            Get
                Return Me.m_dcSaleNotes
            End Get
        End Property
        Public ReadOnly Property SaleInTenderTimestampUtcColumn() As DataColumn
            Get
                Return Me.m_dcSaleInTenderTimestampUtc
            End Get
        End Property
#End Region
        ''' <summary>
        ''' Counts every row in the Rows collection, including rows marked deleted that are still
        ''' held there.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        ''' <summary>
        ''' An index outside 0 to Count - 1 makes the Rows collection throw
        ''' IndexOutOfRangeException. The CType throws InvalidCastException if a stored row is not a
        ''' clsDrSales.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrSales
            Get
                Return CType(Me.Rows(index), clsDrSales)
            End Get
        End Property
        ''' <summary>
        ''' Builds an empty table named "Sales". BeginInit and EndInit bracket InitClass so the
        ''' table treats the column setup as one initialization batch.
        ''' </summary>
        Public Sub New()
            Me.TableName = "Sales"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub
        ''' <summary>
        ''' Copies naming and capacity settings from an existing table that must belong to a
        ''' DataSet. If table.DataSet is Nothing, the comparisons below throw
        ''' NullReferenceException.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            Me.TableName = table.TableName
            ' CaseSensitive, Locale and Namespace are copied only when the source table overrides
            ' its DataSet's value. Values it merely inherits from the DataSet are therefore not
            ' pinned on this table.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then Me.CaseSensitive = table.CaseSensitive
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then Me.Locale = table.Locale
            If table.Namespace <> table.DataSet.Namespace Then Me.Namespace = table.Namespace
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        ''' <summary>
        ''' The base constructor restores the serialized schema and rows, and InitVars then binds
        ''' the cached column fields to those restored columns.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub
        Public Event SalesRowChanging As SalesRowChangeEventHandler
        Public Event SalesRowChanged As SalesRowChangeEventHandler
        Public Event SalesRowDeleting As SalesRowChangeEventHandler
        Public Event SalesRowDeleted As SalesRowChangeEventHandler
        ''' <summary>
        ''' Rows.Add throws ArgumentException if the row already belongs to this or another table.
        ''' It also raises a constraint exception if the row breaks a key or null rule.
        ''' </summary>
        Public Overloads Sub AddSalesRow(ByVal row As clsDrSales)
            Me.Rows.Add(row)
        End Sub
        ''' <summary>
        ''' Every non-string argument is a non-nullable value type, so this overload cannot store a
        ''' database null in those columns. The given values are always written.
        ''' </summary>
        Public Overloads Function AddSalesRow(ByVal fldSaleID As Long, ByVal fldSaleDateTime As Date, ByVal fldOperatorCode As Short, ByVal fldCustomerID As Long, ByVal fldSaleMoneyReceived As Decimal, ByVal fldDiscountResonID As Long, ByVal fldDiscountTypeID As Long, ByVal fldSaleDiscount As Decimal, ByVal fldSaleInvoiceNumber As String, ByVal fldSaleMarkDown As Decimal, ByVal fldSaleComputerName As String, ByVal fldSalesShiftID As Long, ByVal fldSaleGrandTotalEx As Decimal, ByVal fldSaleHoldComment As String, ByVal fldSaledHold As Boolean, ByVal fldSalePostcode As String, ByVal fldSaleComplete As Boolean, ByVal fldSaleInTender As String, ByVal fldSaleTaxTotal As Decimal, ByVal fldSaleExported As Boolean, ByVal SaleNotes As String, ByVal SaleInTenderTimestampUtc As DateTime) As clsDrSales

            ' The cast relies on this table's NewRow producing clsDrSales rows.
            Dim drSalesRow As clsDrSales = CType(Me.NewRow, clsDrSales)
            ' ItemArray assigns by column position, so this array's order must match the table's
            ' column order exactly. Swapping two arguments of the same type would store each value
            ' in the other's column without any error.
            drSalesRow.ItemArray = New Object() {fldSaleID, fldSaleDateTime, fldOperatorCode, fldCustomerID, fldSaleMoneyReceived, fldDiscountResonID, fldDiscountTypeID, fldSaleDiscount, fldSaleInvoiceNumber, fldSaleMarkDown, fldSaleComputerName, fldSalesShiftID, fldSaleGrandTotalEx, fldSaleHoldComment, fldSaledHold, fldSalePostcode, fldSaleComplete, fldSaleInTender, fldSaleTaxTotal, fldSaleExported, SaleNotes, SaleInTenderTimestampUtc}
            ' The row is created, filled and only then added, so any constraint check on Add sees
            ' the complete set of values.
            Me.Rows.Add(drSalesRow)
            Return drSalesRow
        End Function
        ''' <summary>
        ''' MyBase.Clone copies the schema into a new instance made by CreateInstance. InitVars then
        ''' re-reads the cached column fields from the clone's own Columns collection, so its
        ''' accessors refer to its own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtSales = CType(MyBase.Clone, clsDtSales)
            cln.InitVars()
            Return cln
        End Function
        ''' <summary>
        ''' Lets DataTable operations that create a copy of this table, such as Clone, produce a
        ''' clsDtSales rather than a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtSales
        End Function
        ''' <summary>
        ''' Must run after the table's columns are in place: on a table without them, every field
        ''' becomes Nothing.
        ''' </summary>
        Friend Sub InitVars()
            ' The name indexer of DataColumnCollection returns Nothing for a name it does not
            ' find. A renamed column therefore leaves its field Nothing here instead of raising an
            ' error.
            Me.m_dcfldSaleID = MyBase.Columns(clsDbSales.FieldNamefldSaleID)
            Me.m_dcfldSaleDateTime = MyBase.Columns(clsDbSales.FieldNamefldSaleDateTime)
            Me.m_dcfldOperatorCode = MyBase.Columns(clsDbSales.FieldNamefldOperatorCode)
            Me.m_dcfldCustomerID = MyBase.Columns(clsDbSales.FieldNamefldCustomerID)
            Me.m_dcfldSaleMoneyReceived = MyBase.Columns(clsDbSales.FieldNamefldSaleMoneyReceived)
            Me.m_dcfldDiscountResonID = MyBase.Columns(clsDbSales.FieldNamefldDiscountResonID)
            Me.m_dcfldDiscountTypeID = MyBase.Columns(clsDbSales.FieldNamefldDiscountTypeID)
            Me.m_dcfldSaleDiscount = MyBase.Columns(clsDbSales.FieldNamefldSaleDiscount)
            Me.m_dcfldSaleInvoiceNumber = MyBase.Columns(clsDbSales.FieldNamefldSaleInvoiceNumber)
            Me.m_dcfldSaleMarkDown = MyBase.Columns(clsDbSales.FieldNamefldSaleMarkDown)
            Me.m_dcfldSaleComputerName = MyBase.Columns(clsDbSales.FieldNamefldSaleComputerName)
            Me.m_dcfldSalesShiftID = MyBase.Columns(clsDbSales.FieldNamefldSalesShiftID)
            Me.m_dcfldSaleGrandTotalEx = MyBase.Columns(clsDbSales.FieldNamefldSaleGrandTotalEx)
            Me.m_dcfldSaleHoldComment = MyBase.Columns(clsDbSales.FieldNamefldSaleHoldComment)
            Me.m_dcfldSaledHold = MyBase.Columns(clsDbSales.FieldNamefldSaledHold)
            Me.m_dcfldSalePostcode = MyBase.Columns(clsDbSales.FieldNamefldSalePostcode)
            Me.m_dcfldSaleComplete = MyBase.Columns(clsDbSales.FieldNamefldSaleComplete)
            Me.m_dcfldSaleInTender = MyBase.Columns(clsDbSales.FieldNamefldSaleInTender)
            Me.m_dcfldSaleTaxTotal = MyBase.Columns(clsDbSales.FieldNamefldSaleTaxTotal)
            Me.m_dcfldSaleExported = MyBase.Columns(clsDbSales.FieldNamefldSaleExported)
            Me.m_dcSaleNotes = MyBase.Columns(FieldNameSaleNotes)
            Me.m_dcSaleInTenderTimestampUtc = MyBase.Columns(FieldNameSaleInTenderTimestampUtc)
        End Sub
    End Class ' clsDtSales
    ''' <summary>
    ''' Builds a "contains" pattern for LIKE. Each [, % and _ in the input is bracketed, as in [%],
    ''' so it matches literally. For example, "INV%2" becomes "%INV[%]2%". Unlike the plain Param
    ''' functions, a Nothing argument raises a NullReferenceException here rather than becoming
    ''' a database null.
    ''' </summary>
    Friend Shared Function LikeParamfldSaleInvoiceNumber(ByVal strfldSaleInvoiceNumber As String) As SqlParameter
        Return New SqlParameter("@fldSaleInvoiceNumber", SqlDbType.VarChar) With {.Value = "%" & EscapeLikeWildcards(strfldSaleInvoiceNumber) & "%"}
    End Function
    ''' <summary>
    ''' Sent as SQL Money. A Nothing argument becomes DBNull.Value, which is what passes a SQL NULL;
    ''' otherwise the Decimal is sent unchanged.
    ''' </summary>
    Friend Shared Function ParamfldSaleMarkDown(ByVal decfldSaleMarkDown As Nullable(Of Decimal)) As SqlParameter
        Dim NewParam As New SqlParameter
        With NewParam
            .ParameterName = "@fldSaleMarkDown"
            .SqlDbType = SqlDbType.Money
            If decfldSaleMarkDown Is Nothing Then
                .Value = DBNull.Value
            Else
                ' Assigning the Nullable boxes its underlying Decimal, so the parameter holds a
                ' plain Decimal and not a Nullable wrapper.
                .Value = decfldSaleMarkDown
            End If
        End With
        Return NewParam
    End Function
    ''' <summary>
    ''' VarChar with no Size set, so the client infers the length from the string. Characters that
    ''' cannot be stored in a non-Unicode column may be altered by the server.
    ''' </summary>
    Friend Shared Function ParamfldSaleComputerName(ByVal strfldSaleComputerName As String) As SqlParameter
        Dim NewParam As New SqlParameter
        With NewParam
            .ParameterName = "@fldSaleComputerName"
            .SqlDbType = SqlDbType.VarChar
            ' Nothing maps to SQL NULL. An empty string is a value and is sent as such, not as
            ' NULL.
            If strfldSaleComputerName Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strfldSaleComputerName
            End If
        End With
        Return NewParam
    End Function
    Friend Shared Function LikeParamfldSaleComputerName(ByVal strfldSaleComputerName As String) As SqlParameter
        Return New SqlParameter("@fldSaleComputerName", SqlDbType.VarChar) With {.Value = "%" & EscapeLikeWildcards(strfldSaleComputerName) & "%"}
    End Function
    ''' <summary>
    ''' BigInt parameter. Nothing gives SQL NULL, so a query can tell a sale with no shift from one
    ''' whose shift is 0.
    ''' </summary>
    Friend Shared Function ParamfldSalesShiftID(ByVal lngfldSalesShiftID As Nullable(Of Long)) As SqlParameter
        Dim NewParam As New SqlParameter
        With NewParam
            .ParameterName = "@fldSalesShiftID"
            .SqlDbType = SqlDbType.BigInt
            If lngfldSalesShiftID Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = lngfldSalesShiftID
            End If
        End With
        Return NewParam
    End Function
    ''' <summary>
    ''' Same Money mapping as ParamfldSaleMarkDown: Nothing becomes NULL and any Decimal is passed
    ''' through.
    ''' </summary>
    Friend Shared Function ParamfldSaleGrandTotalEx(ByVal decfldSaleGrandTotalEx As Nullable(Of Decimal)) As SqlParameter
        Dim NewParam As New SqlParameter
        With NewParam
            .ParameterName = "@fldSaleGrandTotalEx"
            .SqlDbType = SqlDbType.Money
            If decfldSaleGrandTotalEx Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = decfldSaleGrandTotalEx
            End If
        End With
        Return NewParam
    End Function
    ''' <summary>
    ''' Nothing gives NULL, and any other string, including an empty one, is sent as written.
    ''' </summary>
    Friend Shared Function ParamfldSaleHoldComment(ByVal strfldSaleHoldComment As String) As SqlParameter
        Dim NewParam As New SqlParameter
        With NewParam
            .ParameterName = "@fldSaleHoldComment"
            .SqlDbType = SqlDbType.VarChar
            If strfldSaleHoldComment Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strfldSaleHoldComment
            End If
        End With
        Return NewParam
    End Function
    Friend Shared Function LikeParamfldSaleHoldComment(ByVal strfldSaleHoldComment As String) As SqlParameter
        Return New SqlParameter("@fldSaleHoldComment", SqlDbType.VarChar) With {.Value = "%" & EscapeLikeWildcards(strfldSaleHoldComment) & "%"}
    End Function
    ''' <summary>
    ''' Three-state flag: True is sent as bit 1, False as bit 0, and Nothing as NULL. This lets a
    ''' filter distinguish "not held" from "unknown".
    ''' </summary>
    Friend Shared Function ParamfldSaledHold(ByVal blnfldSaledHold As Nullable(Of Boolean)) As SqlParameter
        Dim NewParam As New SqlParameter
        With NewParam
            .ParameterName = "@fldSaledHold"
            ' Bit is the SQL type that maps to .NET Boolean, so no conversion to 0 or 1 is needed
            ' here.
            .SqlDbType = SqlDbType.Bit
            If blnfldSaledHold Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = blnfldSaledHold
            End If
        End With
        Return NewParam
    End Function
    ''' <summary>
    ''' Exact-match parameter: the string goes through unchanged, including spacing and letter case.
    ''' Whether comparison ignores case depends on the column's collation on the server.
    ''' </summary>
    Friend Shared Function ParamfldSalePostcode(ByVal strfldSalePostcode As String) As SqlParameter
        Dim NewParam As New SqlParameter
        With NewParam
            .ParameterName = "@fldSalePostcode"
            .SqlDbType = SqlDbType.VarChar
            If strfldSalePostcode Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strfldSalePostcode
            End If
        End With
        Return NewParam
    End Function
    ''' <summary>
    ''' A contains pattern like LikeParamfldSaleInvoiceNumber's; [, % and _ are bracketed, and every
    ''' other character in the input goes into the pattern as given.
    ''' </summary>
    Friend Shared Function LikeParamfldSalePostcode(ByVal strfldSalePostcode As String) As SqlParameter
        Return New SqlParameter("@fldSalePostcode", SqlDbType.VarChar) With {.Value = "%" & EscapeLikeWildcards(strfldSalePostcode) & "%"}
    End Function
    ''' <summary>
    ''' Same three-state Bit mapping as ParamfldSaledHold: True is 1, False is 0, Nothing is NULL.
    ''' </summary>
    Friend Shared Function ParamfldSaleComplete(ByVal blnfldSaleComplete As Nullable(Of Boolean)) As SqlParameter
        Dim NewParam As New SqlParameter
        With NewParam
            .ParameterName = "@fldSaleComplete"
            .SqlDbType = SqlDbType.Bit
            If blnfldSaleComplete Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = blnfldSaleComplete
            End If
        End With
        Return NewParam
    End Function
    ''' <summary>
    ''' VarChar parameter for fldSaleInTender. Nothing becomes NULL; any other string is sent as
    ''' given.
    ''' </summary>
    Friend Shared Function ParamfldSaleInTender(ByVal strfldSaleInTender As String) As SqlParameter
        Dim NewParam As New SqlParameter
        With NewParam
            .ParameterName = "@fldSaleInTender"
            .SqlDbType = SqlDbType.VarChar
            If strfldSaleInTender Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strfldSaleInTender
            End If
        End With
        Return NewParam
    End Function
    ''' <summary>
    ''' Same placeholder name as ParamfldSaleInTender. The value becomes "%" plus the escaped text
    ''' plus "%", so for example "50%" is sent as "%50[%]%" and matches a literal percent sign.
    ''' </summary>
    Friend Shared Function LikeParamfldSaleInTender(ByVal strfldSaleInTender As String) As SqlParameter
        Return New SqlParameter("@fldSaleInTender", SqlDbType.VarChar) With {.Value = "%" & EscapeLikeWildcards(strfldSaleInTender) & "%"}
    End Function
    ''' <summary>
    ''' Money parameter in the same shape as the other totals: Nothing becomes NULL, and any Decimal
    ''' is passed through.
    ''' </summary>
    Friend Shared Function ParamfldSaleTaxTotal(ByVal decfldSaleTaxTotal As Nullable(Of Decimal)) As SqlParameter
        Dim NewParam As New SqlParameter
        With NewParam
            .ParameterName = "@fldSaleTaxTotal"
            .SqlDbType = SqlDbType.Money
            If decfldSaleTaxTotal Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = decfldSaleTaxTotal
            End If
        End With
        Return NewParam
    End Function
    ''' <summary>
    ''' Same three-state Bit mapping as the other flags: True is 1, False is 0, Nothing is NULL.
    ''' </summary>
    Friend Shared Function ParamfldSaleExported(ByVal blnfldSaleExported As Nullable(Of Boolean)) As SqlParameter
        Dim NewParam As New SqlParameter
        With NewParam
            .ParameterName = "@fldSaleExported"
            .SqlDbType = SqlDbType.Bit
            If blnfldSaleExported Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = blnfldSaleExported
            End If
        End With
        Return NewParam
    End Function
    ''' <summary>
    ''' Creates a parameter with the stored procedure name for arguments
    ''' </summary>
    Friend Shared Function ParamSaleNotes(ByVal strSaleNotes As String) As SqlParameter
        ' Nothing maps to SQL NULL. Other strings are sent as VarChar with the length inferred
        ' from the value.
        Dim NewParam As New SqlParameter
        With NewParam
            .ParameterName = "@SaleNotes"
            .SqlDbType = SqlDbType.VarChar
            If strSaleNotes Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strSaleNotes
            End If
        End With
        Return NewParam
    End Function
    ''' <summary>
    ''' Creates a parameter with the stored procedure name for arguments
    ''' </summary>
    ''' <remarks>Provides a like condition when used in a WHERE section of a select statement.
    ''' For instance, WHERE SomeColumn LIKE @SaleNotes</remarks>
    Friend Shared Function LikeParamSaleNotes(ByVal strSaleNotes As String) As SqlParameter

        ' Only the leading and trailing % act as wildcards. Any [, % or _ typed by the user is
        ' matched literally after escaping.
        Return New SqlParameter("@SaleNotes", SqlDbType.VarChar) With {.Value = "%" & EscapeLikeWildcards(strSaleNotes) & "%"}
    End Function

    ''' <summary>
    ''' DateTime2 covers years 1 through 9999 at 100-nanosecond precision, so any .NET Date value
    ''' fits without the narrower DateTime range error.
    ''' </summary>
    Friend Shared Function ParamSaleInTenderTimestampUtc(ByVal dtSaleInTenderTimestampUtc As Nullable(Of Date)) As SqlParameter
        Dim NewParam As New SqlParameter
        With NewParam
            .ParameterName = "@SaleInTenderTimestampUtc"
            ' No time zone conversion happens here, and DateTime2 keeps no Kind or offset. The
            ' value is therefore stored exactly as the caller passes it.
            .SqlDbType = SqlDbType.DateTime2
            If dtSaleInTenderTimestampUtc Is Nothing Then
                .Value = DBNull.Value
            Else
                ' Boxing the Nullable sends the underlying Date, and a Nothing argument has
                ' already become DBNull.Value above.
                .Value = dtSaleInTenderTimestampUtc
            End If
        End With
        Return NewParam
    End Function
End Class
