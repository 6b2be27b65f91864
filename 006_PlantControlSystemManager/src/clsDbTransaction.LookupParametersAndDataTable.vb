' Filters in-memory Transaction rows and builds typed SQL parameters for each column of the
' Transaction table. Each Param helper names its parameter "@" plus the column name. The same
' parameters can therefore drive SQL commands and also LookupDataTableFromTable, which strips the
' "@" to get the column name back and turns each value into a DataTable filter term. Helpers that
' take Nullable values, and some that take strings, send DBNull.Value when no value is given. The
' LikeParam helpers wrap the value in percent signs for a contains match. clsDtTransaction is the
' typed table that lookups read from and return.
Imports System.Data.SqlClient
Imports System.Globalization

Partial Friend NotInheritable Class clsDbTransaction

#Region "DataTable & Related Procedures"

#Region "  -- LookupDataTable --"

    ''' <summary>
    ''' Returns a new table holding copies of the rows of dtTable that match every parameter. It
    ''' builds a DataTable.Select expression from the parameters rather than querying the database,
    ''' so it sees only rows already loaded into dtTable. Parameters from the Param helpers below
    ''' can be passed directly.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtTransaction

        ' Collects one "column = value" term per parameter, in parameter order. The terms are
        ' joined into a single filter expression after the loop.
        Dim lstParamStrings As New List(Of String)
        Dim aspParam As SqlParameter
        Dim adrResults() As clsDrTransaction
        Dim adrResult As clsDrTransaction
        Dim dtResults As clsDtTransaction

        Try

            ' Built with the parameterless constructor, so the result table has its initialised
            ' schema before any rows are imported into it.
            dtResults = New clsDtTransaction

            ' Lookup results in table...
            For Each aspParam In aspParams
                ' Substring(1) drops the first character without checking it. Without this test a
                ' name such as "fldGradeCode" would silently become the column "ldGradeCode".
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Strings are tested before IsNumeric, so a numeric-looking string such as "123"
                ' stays quoted as '123'. Single quotes inside the value are doubled, so 5' pack
                ' becomes fldPackageCode = '5'' pack'.
                If TypeOf (aspParam.Value) Is String Then
                    lstParamStrings.Add(aspParam.ParameterName.Substring(1) & " = '" & _
                        DirectCast(aspParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf (aspParam.Value) Is Boolean Then
                    ' Concatenating a Boolean yields "True" or "False", giving a term such as
                    ' fldTransactionFresh = 'True'.
                    lstParamStrings.Add(aspParam.ParameterName.Substring(1) & " = '" & _
                        DirectCast(aspParam.Value, Boolean) & "'")
                ElseIf TypeOf (aspParam.Value) Is Date Then
                    ' The invariant culture and the # delimiters give a fixed month/day/year order
                    ' whatever the current culture is. The seven fraction digits carry the full
                    ' tick precision of the Date value.
                    lstParamStrings.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, _
                        aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
                ElseIf IsNumeric(aspParam.Value) Then
                    ' Integer, Long and Decimal values are written with the invariant number
                    ' format. For example, 12.5 gives fldTransactionNetWeight = 12.5 even under a
                    ' culture that uses a decimal comma. A Nullable that has a value arrives here
                    ' boxed as its plain type.
                    lstParamStrings.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, _
                        aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
                ElseIf TypeOf (aspParam.Value) Is Guid Then
                    ' A Guid is compared through its standard string form in quotes.
                    lstParamStrings.Add(aspParam.ParameterName.Substring(1) & " = '" & _
                        aspParam.Value.ToString & "'")
                Else
                    ' Any other type ends up here, including the DBNull.Value that the Nullable
                    ' helpers set when no value is given. A Value of Nothing passes every test
                    ' above and then fails on GetType. Both cases are wrapped by the general Catch
                    ' below.
                    Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString & _
                        "' on field [" & aspParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' The terms are joined with AND, for example fldProductCode = 'A1' AND
            ' fldTransactionPieces = 3. With no parameters the filter is an empty string, and
            ' Select then returns every row. The DirectCast needs the returned array to be typed
            ' as clsDrTransaction(). If it is not, the InvalidCastException is wrapped below.
            adrResults = DirectCast(dtTable.Select(String.Join(" AND ", lstParamStrings.ToArray)), clsDrTransaction())
            If adrResults Is Nothing = False Then
                For Each adrResult In adrResults
                    ' ImportRow copies the values and row state into dtResults, so dtTable and its
                    ' rows are left unchanged.
                    dtResults.ImportRow(CType(adrResult, DataRow))
                Next
            End If

            ' When nothing matches, the caller gets an empty table with the full schema rather
            ' than Nothing.
            Return dtResults

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is passed on unchanged so that it is not disguised as a filtering
            ' error.
            Throw
        Catch ex As Exception
            ' Every other failure is rewrapped with the method and table name, and the original is
            ' kept as InnerException. This includes the ApplicationExceptions raised inside the
            ' loop for a missing "@" or an unsupported type.
            Throw New ApplicationException("clsDbTransaction.LookupDataTableFromTable: Error filtering data in table " & _
                """Transaction"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#End Region

#Region "  -- Parameters for Transaction --"

    ''' <summary>
    ''' Each helper fixes both the parameter name and the SqlDbType, so callers pass only the value.
    ''' Here an Int64 maps to BigInt.
    ''' </summary>
    Friend Shared Function ParamfldTransactionID(ByVal lngfldTransactionID As Int64) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldTransactionID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldTransactionID}
    End Function

    ''' <summary>
    ''' The string goes into Value as given. Unlike ParamfldTransactionPC, a Nothing argument is not
    ''' turned into DBNull.Value.
    ''' </summary>
    Friend Shared Function ParamfldProductCode(ByVal strfldProductCode As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProductCode", .SqlDbType = SqlDbType.VarChar, .Value = strfldProductCode}
    End Function
    Friend Shared Function LikeParamfldProductCode(ByVal strfldProductCode As String) As SqlParameter
        ' Wraps the value for a contains match and escapes literal percent signs, underscores
        ' and brackets, so "12%" becomes "%12[%]%". The argument must not be Nothing, since
        ' Replace is called on it.
        Return New SqlParameter With {.ParameterName = "@fldProductCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldProductCode) & "%"}
    End Function


    ''' <summary>
    ''' Follows the same exact-match shape as ParamfldProductCode: VarChar, with the value passed
    ''' through unchanged.
    ''' </summary>
    Friend Shared Function ParamfldGradeCode(ByVal strfldGradeCode As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldGradeCode", .SqlDbType = SqlDbType.VarChar, .Value = strfldGradeCode}
    End Function
    Friend Shared Function LikeParamfldGradeCode(ByVal strfldGradeCode As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldGradeCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldGradeCode) & "%"}
    End Function


    ''' <summary>
    ''' A Bit parameter. Passed to LookupDataTableFromTable, it becomes fldTransactionFresh = 'True'
    ''' or 'False'.
    ''' </summary>
    Friend Shared Function ParamfldTransactionFresh(ByVal blnfldTransactionFresh As Boolean) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldTransactionFresh", .SqlDbType = SqlDbType.Bit, .Value = blnfldTransactionFresh}
    End Function

    ''' <summary>
    ''' VarChar exact-match form of the package code.
    ''' </summary>
    Friend Shared Function ParamfldPackageCode(ByVal strfldPackageCode As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldPackageCode", .SqlDbType = SqlDbType.VarChar, .Value = strfldPackageCode}
    End Function
    ''' <summary>
    ''' Contains-match form of the package code. The argument must not be Nothing.
    ''' </summary>
    Friend Shared Function LikeParamfldPackageCode(ByVal strfldPackageCode As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldPackageCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldPackageCode) & "%"}
    End Function


    ''' <summary>
    ''' The parameter is typed SqlDbType.DateTime. In LookupDataTableFromTable the same value is
    ''' formatted with seven fraction digits.
    ''' </summary>
    Friend Shared Function ParamfldTransactionDateTime(ByVal dtfldTransactionDateTime As Date) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldTransactionDateTime", .SqlDbType = SqlDbType.DateTime, .Value = dtfldTransactionDateTime}
    End Function

    ''' <summary>
    ''' An Int32 offset sent as SqlDbType.Int.
    ''' </summary>
    Friend Shared Function ParamfldTransactionExpiryOffset(ByVal intfldTransactionExpiryOffset As Int32) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldTransactionExpiryOffset", .SqlDbType = SqlDbType.Int, .Value = intfldTransactionExpiryOffset}
    End Function

    ''' <summary>
    ''' Same DateTime handling as ParamfldTransactionDateTime.
    ''' </summary>
    Friend Shared Function ParamfldTransactionExpiryDate(ByVal dtfldTransactionExpiryDate As Date) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldTransactionExpiryDate", .SqlDbType = SqlDbType.DateTime, .Value = dtfldTransactionExpiryDate}
    End Function

    ''' <summary>
    ''' When the Nullable has no value, Value is set to DBNull.Value so the column receives SQL
    ''' NULL. For example, Nothing is sent as DBNull.Value and 12 is sent as a boxed Int32 12. A
    ''' parameter carrying DBNull.Value is rejected by LookupDataTableFromTable.
    ''' </summary>
    Friend Shared Function ParamfldTransactionPieces(ByVal intfldTransactionPieces As Int32?) As SqlParameter
        Dim asp = New SqlParameter With {.ParameterName = "@fldTransactionPieces", .SqlDbType = SqlDbType.Int}
        If intfldTransactionPieces.HasValue = False Then
            asp.Value = DBNull.Value
        Else
            asp.Value = intfldTransactionPieces
        End If
        Return asp
    End Function

    ''' <summary>
    ''' The Decimal weight is sent as SqlDbType.Money.
    ''' </summary>
    Friend Shared Function ParamfldTransactionNetWeight(ByVal decfldTransactionNetWeight As Decimal) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldTransactionNetWeight", .SqlDbType = SqlDbType.Money, .Value = decfldTransactionNetWeight}
    End Function

    Friend Shared Function ParamfldTransactionExport(ByVal blnfldTransactionExport As Boolean) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldTransactionExport", .SqlDbType = SqlDbType.Bit, .Value = blnfldTransactionExport}
    End Function

    ''' <summary>
    ''' An Int16 maps to SmallInt.
    ''' </summary>
    Friend Shared Function ParamfldOperatorCode(ByVal shtfldOperatorCode As Int16) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldOperatorCode", .SqlDbType = SqlDbType.SmallInt, .Value = shtfldOperatorCode}
    End Function

    Friend Shared Function ParamfldTransactionCarton(ByVal blnfldTransactionCarton As Boolean) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldTransactionCarton", .SqlDbType = SqlDbType.Bit, .Value = blnfldTransactionCarton}
    End Function

    ''' <summary>
    ''' Same HasValue-to-DBNull pattern as ParamfldTransactionPieces, with BigInt.
    ''' </summary>
    Friend Shared Function ParamfldProductEAN(ByVal lngfldProductEAN As Int64?) As SqlParameter
        Dim asp = New SqlParameter With {.ParameterName = "@fldProductEAN", .SqlDbType = SqlDbType.BigInt}
        If lngfldProductEAN.HasValue = False Then
            asp.Value = DBNull.Value
        Else
            asp.Value = lngfldProductEAN
        End If
        Return asp
    End Function

    ''' <summary>
    ''' Same HasValue-to-DBNull pattern as ParamfldTransactionPieces, with BigInt.
    ''' </summary>
    Friend Shared Function ParamfldTransactionStateID(ByVal lngfldTransactionStateID As Int64?) As SqlParameter
        Dim asp = New SqlParameter With {.ParameterName = "@fldTransactionStateID", .SqlDbType = SqlDbType.BigInt}
        If lngfldTransactionStateID.HasValue = False Then
            asp.Value = DBNull.Value
        Else
            asp.Value = lngfldTransactionStateID
        End If
        Return asp
    End Function

    ''' <summary>
    ''' A Nullable Boolean. No value gives DBNull.Value, True or False gives a Bit.
    ''' </summary>
    Friend Shared Function ParamfldTransactionSold(ByVal blnfldTransactionSold As Boolean?) As SqlParameter
        Dim asp = New SqlParameter With {.ParameterName = "@fldTransactionSold", .SqlDbType = SqlDbType.Bit}
        If blnfldTransactionSold.HasValue = False Then
            asp.Value = DBNull.Value
        Else
            asp.Value = blnfldTransactionSold
        End If
        Return asp
    End Function

    ''' <summary>
    ''' Only Nothing becomes DBNull.Value. An empty string is sent as "" and is not treated as NULL.
    ''' </summary>
    Friend Shared Function ParamfldTransactionPC(ByVal strfldTransactionPC As String) As SqlParameter
        Dim asp = New SqlParameter With {.ParameterName = "@fldTransactionPC", .SqlDbType = SqlDbType.VarChar}
        If strfldTransactionPC Is Nothing Then
            asp.Value = DBNull.Value
        Else
            asp.Value = strfldTransactionPC
        End If
        Return asp
    End Function
    Friend Shared Function LikeParamfldTransactionPC(ByVal strfldTransactionPC As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldTransactionPC", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldTransactionPC) & "%"}
    End Function


    ''' <summary>
    ''' Nullable BigInt. No value is sent as DBNull.Value.
    ''' </summary>
    Friend Shared Function ParamfldBatchID(ByVal lngfldBatchID As Int64?) As SqlParameter
        Dim asp = New SqlParameter With {.ParameterName = "@fldBatchID", .SqlDbType = SqlDbType.BigInt}
        If lngfldBatchID.HasValue = False Then
            asp.Value = DBNull.Value
        Else
            asp.Value = lngfldBatchID
        End If
        Return asp
    End Function

    ''' <summary>
    ''' Nullable Bit, following the same pattern as ParamfldTransactionSold. The parameter name
    ''' matches the column name exactly as written.
    ''' </summary>
    Friend Shared Function ParamfldTrasnactionMark(ByVal blnfldTrasnactionMark As Boolean?) As SqlParameter
        Dim asp = New SqlParameter With {.ParameterName = "@fldTrasnactionMark", .SqlDbType = SqlDbType.Bit}
        If blnfldTrasnactionMark.HasValue = False Then
            asp.Value = DBNull.Value
        Else
            asp.Value = blnfldTrasnactionMark
        End If
        Return asp
    End Function

    ''' <summary>
    ''' Nothing becomes DBNull.Value. Any other string, including "", is passed through.
    ''' </summary>
    Friend Shared Function ParamfldTrasnactionNote(ByVal strfldTrasnactionNote As String) As SqlParameter
        Dim asp = New SqlParameter With {.ParameterName = "@fldTrasnactionNote", .SqlDbType = SqlDbType.VarChar}
        If strfldTrasnactionNote Is Nothing Then
            asp.Value = DBNull.Value
        Else
            asp.Value = strfldTrasnactionNote
        End If
        Return asp
    End Function
    ''' <summary>
    ''' Contains-match form of the note. Its argument must not be Nothing.
    ''' </summary>
    Friend Shared Function LikeParamfldTrasnactionNote(ByVal strfldTrasnactionNote As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldTrasnactionNote", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldTrasnactionNote) & "%"}
    End Function


    ''' <summary>
    ''' Nothing becomes DBNull.Value. Any other string is passed through unchanged.
    ''' </summary>
    Friend Shared Function ParamfldTransactionSupplier(ByVal strfldTransactionSupplier As String) As SqlParameter
        Dim asp = New SqlParameter With {.ParameterName = "@fldTransactionSupplier", .SqlDbType = SqlDbType.VarChar}
        If strfldTransactionSupplier Is Nothing Then
            asp.Value = DBNull.Value
        Else
            asp.Value = strfldTransactionSupplier
        End If
        Return asp
    End Function
    ''' <summary>
    ''' Contains-match form of the supplier, using the same parameter name as the exact form.
    ''' </summary>
    Friend Shared Function LikeParamfldTransactionSupplier(ByVal strfldTransactionSupplier As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldTransactionSupplier", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldTransactionSupplier) & "%"}
    End Function


    ''' <summary>
    ''' A Nullable Decimal sent as Money. No value gives DBNull.Value.
    ''' </summary>
    Friend Shared Function ParamfldTransactionPrice(ByVal decfldTransactionPrice As Decimal?) As SqlParameter
        Dim asp = New SqlParameter With {.ParameterName = "@fldTransactionPrice", .SqlDbType = SqlDbType.Money}
        If decfldTransactionPrice.HasValue = False Then
            asp.Value = DBNull.Value
        Else
            asp.Value = decfldTransactionPrice
        End If
        Return asp
    End Function

    ''' <summary>
    ''' Nothing becomes DBNull.Value. Any other string is passed through unchanged.
    ''' </summary>
    Friend Shared Function ParamfldTransactionCustomer(ByVal strfldTransactionCustomer As String) As SqlParameter
        Dim asp = New SqlParameter With {.ParameterName = "@fldTransactionCustomer", .SqlDbType = SqlDbType.VarChar}
        If strfldTransactionCustomer Is Nothing Then
            asp.Value = DBNull.Value
        Else
            asp.Value = strfldTransactionCustomer
        End If
        Return asp
    End Function
    ''' <summary>
    ''' Contains-match form of the customer. Its argument must not be Nothing.
    ''' </summary>
    Friend Shared Function LikeParamfldTransactionCustomer(ByVal strfldTransactionCustomer As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldTransactionCustomer", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldTransactionCustomer) & "%"}
    End Function


    ''' <summary>
    ''' Nullable Money, following the same pattern as ParamfldTransactionPrice.
    ''' </summary>
    Friend Shared Function ParamfldTransactionTareWeight(ByVal decfldTransactionTareWeight As Decimal?) As SqlParameter
        Dim asp = New SqlParameter With {.ParameterName = "@fldTransactionTareWeight", .SqlDbType = SqlDbType.Money}
        If decfldTransactionTareWeight.HasValue = False Then
            asp.Value = DBNull.Value
        Else
            asp.Value = decfldTransactionTareWeight
        End If
        Return asp
    End Function

    ''' <summary>
    ''' This column is sent as NVarChar, while the other string helpers here use VarChar. Unicode
    ''' characters in the serial are kept as sent.
    ''' </summary>
    Friend Shared Function ParamfldExternalSerial(ByVal strfldExternalSerial As String) As SqlParameter
        Dim asp = New SqlParameter With {.ParameterName = "@fldExternalSerial", .SqlDbType = SqlDbType.NVarChar}
        If strfldExternalSerial Is Nothing Then
            asp.Value = DBNull.Value
        Else
            asp.Value = strfldExternalSerial
        End If
        Return asp
    End Function
    ''' <summary>
    ''' The contains-match form also uses NVarChar, so the pattern type matches the exact-match
    ''' form.
    ''' </summary>
    Friend Shared Function LikeParamfldExternalSerial(ByVal strfldExternalSerial As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldExternalSerial", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strfldExternalSerial) & "%"}
    End Function


#End Region

#Region "  -- Transaction DataTable --"

    Partial Friend Class clsDtTransaction : Inherits TypedTableBase(Of clsDrTransaction)

        ''' <summary>
        ''' Each field holds one column object of this table and is returned as-is by the matching
        ''' Column property below. These references are used, for example, to read or set a row's
        ''' value by column.
        ''' </summary>
        Private m_dcfldTransactionID As DataColumn
        Private m_dcfldProductCode As DataColumn
        Private m_dcfldGradeCode As DataColumn
        Private m_dcfldTransactionFresh As DataColumn
        Private m_dcfldPackageCode As DataColumn
        Private m_dcfldTransactionDateTime As DataColumn
        Private m_dcfldTransactionExpiryOffset As DataColumn
        Private m_dcfldTransactionExpiryDate As DataColumn
        Private m_dcfldTransactionPieces As DataColumn
        Private m_dcfldTransactionNetWeight As DataColumn
        Private m_dcfldTransactionExport As DataColumn
        Private m_dcfldOperatorCode As DataColumn
        Private m_dcfldTransactionCarton As DataColumn
        Private m_dcfldProductEAN As DataColumn
        Private m_dcfldTransactionStateID As DataColumn
        Private m_dcfldTransactionSold As DataColumn
        Private m_dcfldTransactionPC As DataColumn
        Private m_dcfldBatchID As DataColumn
        Private m_dcfldTrasnactionMark As DataColumn
        Private m_dcfldTrasnactionNote As DataColumn
        Private m_dcfldTransactionSupplier As DataColumn
        Private m_dcfldTransactionPrice As DataColumn
        Private m_dcfldTransactionCustomer As DataColumn
        Private m_dcfldTransactionTareWeight As DataColumn
        Private m_dcfldExternalSerial As DataColumn

        ''' <summary>
        ''' Names the table "Transaction", which matches the table name used in the lookup error
        ''' message, and then builds its schema.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "Transaction"
            ' BeginInit and EndInit bracket InitClass so that the DataTable treats the schema
            ' setup as one initialisation step.
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings from an existing DataTable. No columns or rows are
        ''' copied here. The table must belong to a DataSet, because table.DataSet is read without a
        ''' check.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            ' CaseSensitive, Locale and Namespace are copied only where the source table differs
            ' from its DataSet.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then Me.CaseSensitive = table.CaseSensitive
            ' Locales are compared by their string names, not as objects.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then Me.Locale = table.Locale
            If (table.Namespace <> table.DataSet.Namespace) Then Me.Namespace = table.Namespace
            ' Prefix and MinimumCapacity are copied unconditionally.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity

        End Sub

        ''' <summary>
        ''' Used when the table is deserialized. InitVars runs after the base constructor has
        ''' restored the table from the serialized data.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        ''' <summary>
        ''' Each Column property returns the stored DataColumn reference, without looking the column
        ''' up by name.
        ''' </summary>
        Public ReadOnly Property fldTransactionIDColumn() As DataColumn
            Get
                Return m_dcfldTransactionID
            End Get
        End Property
        Public ReadOnly Property fldProductCodeColumn() As DataColumn
            Get
                Return m_dcfldProductCode
            End Get
        End Property
        Public ReadOnly Property fldGradeCodeColumn() As DataColumn
            Get
                Return m_dcfldGradeCode
            End Get
        End Property
        Public ReadOnly Property fldTransactionFreshColumn() As DataColumn
            Get
                Return m_dcfldTransactionFresh
            End Get
        End Property
        Public ReadOnly Property fldPackageCodeColumn() As DataColumn
            Get
                Return m_dcfldPackageCode
            End Get
        End Property
        Public ReadOnly Property fldTransactionDateTimeColumn() As DataColumn
            Get
                Return m_dcfldTransactionDateTime
            End Get
        End Property
        Public ReadOnly Property fldTransactionExpiryOffsetColumn() As DataColumn
            Get
                Return m_dcfldTransactionExpiryOffset
            End Get
        End Property
        Public ReadOnly Property fldTransactionExpiryDateColumn() As DataColumn
            Get
                Return m_dcfldTransactionExpiryDate
            End Get
        End Property
        Public ReadOnly Property fldTransactionPiecesColumn() As DataColumn
            Get
                Return m_dcfldTransactionPieces
            End Get
        End Property
        Public ReadOnly Property fldTransactionNetWeightColumn() As DataColumn
            Get
                Return m_dcfldTransactionNetWeight
            End Get
        End Property
        Public ReadOnly Property fldTransactionExportColumn() As DataColumn
            Get
                Return m_dcfldTransactionExport
            End Get
        End Property
        Public ReadOnly Property fldOperatorCodeColumn() As DataColumn
            Get
                Return m_dcfldOperatorCode
            End Get
        End Property
        Public ReadOnly Property fldTransactionCartonColumn() As DataColumn
            Get
                Return m_dcfldTransactionCarton
            End Get
        End Property
        Public ReadOnly Property fldProductEANColumn() As DataColumn
            Get
                Return m_dcfldProductEAN
            End Get
        End Property
        Public ReadOnly Property fldTransactionStateIDColumn() As DataColumn
            Get
                Return m_dcfldTransactionStateID
            End Get
        End Property
        Public ReadOnly Property fldTransactionSoldColumn() As DataColumn
            Get
                Return m_dcfldTransactionSold
            End Get
        End Property
        Public ReadOnly Property fldTransactionPCColumn() As DataColumn
            Get
                Return m_dcfldTransactionPC
            End Get
        End Property
        Public ReadOnly Property fldBatchIDColumn() As DataColumn
            Get
                Return m_dcfldBatchID
            End Get
        End Property
        Public ReadOnly Property fldTrasnactionMarkColumn() As DataColumn
            Get
                Return m_dcfldTrasnactionMark
            End Get
        End Property
        Public ReadOnly Property fldTrasnactionNoteColumn() As DataColumn
            Get
                Return m_dcfldTrasnactionNote
            End Get
        End Property
        Public ReadOnly Property fldTransactionSupplierColumn() As DataColumn
            Get
                Return m_dcfldTransactionSupplier
            End Get
        End Property
        Public ReadOnly Property fldTransactionPriceColumn() As DataColumn
            Get
                Return m_dcfldTransactionPrice
            End Get
        End Property
        Public ReadOnly Property fldTransactionCustomerColumn() As DataColumn
            Get
                Return m_dcfldTransactionCustomer
            End Get
        End Property
        Public ReadOnly Property fldTransactionTareWeightColumn() As DataColumn
            Get
                Return m_dcfldTransactionTareWeight
            End Get
        End Property
        Public ReadOnly Property fldExternalSerialColumn() As DataColumn
            Get
                Return m_dcfldExternalSerial
            End Get
        End Property

        ''' <summary>
        ''' Counts every row in Rows, including rows marked Deleted that have not yet been accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at index to the typed row class. An index outside the range 0 to Count - 1
        ''' fails inside Rows.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrTransaction
            Get
                Return CType(Me.Rows(index), clsDrTransaction)
            End Get
        End Property

        ''' <summary>
        ''' Typed row-change events declared with a table-specific handler type.
        ''' </summary>
        Public Event TransactionRowChanging As TransactionRowChangeEventHandler
        Public Event TransactionRowChanged As TransactionRowChangeEventHandler
        Public Event TransactionRowDeleting As TransactionRowChangeEventHandler
        Public Event TransactionRowDeleted As TransactionRowChangeEventHandler

        ''' <summary>
        ''' Adds an existing row object. DataRowCollection.Add throws if the row already belongs to
        ''' a table.
        ''' </summary>
        Public Overloads Sub AddTransactionRow(ByVal row As clsDrTransaction)
            Me.Rows.Add(row)
        End Sub


    End Class

#End Region

End Class
