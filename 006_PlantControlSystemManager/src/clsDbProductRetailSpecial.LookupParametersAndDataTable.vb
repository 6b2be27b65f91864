' Filters an in-memory ProductRetailSpecial table by field values, and defines the typed table
' that holds those rows. Callers build SqlParameter objects with the Param functions. The Lookup
' functions strip the leading '@' from each name to get a column name and turn each parameter into
' an equality test in DataTable expression syntax. They join the tests with AND and run them
' through DataTable.Select. The table class caches DataColumn references, and InitVars must rebind
' them whenever the columns are created anew, as in Clone and the serialization constructor.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductRetailSpecial

#Region "Direct select"
#Region "LookupDataRowFromTable method"
    ''' <summary>
    ''' Returns the first row of dtTable whose columns equal every parameter value, or Nothing when
    ''' no row matches. With no parameters the filter is empty, which Select treats as matching
    ''' every row, so the table's first row comes back. A parameter holding Nothing or DBNull ends
    ''' in an ApplicationException, so nullable values cannot be looked up this way. dtTable is only
    ''' read.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(dtTable As clsDtProductRetailSpecial, ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDrProductRetailSpecial
        ' Holds one "column = literal" term per parameter, joined later with " AND ".
        Dim lstWhereFields As New List(Of String)
        Dim sp As SqlParameter
        Dim drsRetrieve() As clsDrProductRetailSpecial
        Dim drRetrieve As clsDrProductRetailSpecial

        Try
            For Each sp In aspParams
                ' The first character is cut off below to form the column name, so a name without
                ' '@' would lose a real letter; rejecting it here keeps column names intact.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' The order of these tests matters. Strings come first, so a numeric-looking
                ' string such as "123" is still quoted. Boolean comes before IsNumeric, so it is
                ' written as True or False and not through the number format.
                If TypeOf sp.Value Is String Then
                    ' Single quotes inside the value are doubled for the expression parser, e.g.
                    ' "AB'1" becomes fldProductCode = 'AB''1'.
                    lstWhereFields.Add(sp.ParameterName.Substring(1) & " = '" & CType(sp.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf sp.Value Is Boolean Then
                    ' Concatenation turns the value into True or False, which the expression
                    ' syntax reads as a Boolean literal.
                    lstWhereFields.Add(sp.ParameterName.Substring(1) & " = " & CBool(sp.Value))
                ElseIf TypeOf sp.Value Is Date Then
                    ' Dates are wrapped in # as the expression syntax requires. The invariant
                    ' format keeps '/' and ':' as written whatever the thread culture. Seven
                    ' fraction digits keep full tick precision, so an exact match on the stored
                    ' value is possible.
                    lstWhereFields.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, sp.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", sp.Value))
                ElseIf IsNumeric(sp.Value) Then
                    ' The invariant number format keeps '.' as the decimal separator, e.g. 12.5 is
                    ' written 12.5 and not 12,5 under a culture that uses a comma.
                    lstWhereFields.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, sp.ParameterName.Substring(1) & " = {0}", sp.Value))
                ElseIf TypeOf sp.Value Is Guid Then
                    ' The Guid is written in its default hyphenated text form inside single
                    ' quotes.
                    lstWhereFields.Add(sp.ParameterName.Substring(1) & " = '" & sp.Value.ToString & "'")
                Else
                    ' Any other type, including DBNull, stops the lookup; for a value of Nothing
                    ' the GetType call itself throws, and the catch below wraps either error.
                    Throw New ApplicationException("Cannot select by data type '" & sp.Value.GetType.ToString & "' on field [" & sp.ParameterName.Substring(1) & "]")
                End If
            Next

            ' Casting to the typed row array lets the result be returned directly as
            ' clsDrProductRetailSpecial.
            drsRetrieve = CType(dtTable.Select(String.Join(" AND ", lstWhereFields.ToArray)), clsDrProductRetailSpecial())
            If drsRetrieve Is Nothing OrElse drsRetrieve.Length = 0 Then
                Return Nothing
            End If
            ' Only the first row Select returns is kept; any further matching rows are ignored.
            drRetrieve = drsRetrieve(0)
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.LookupDataRowFromTable: Error filtering data in table ""ProductRetailSpecial"": " & ex.Message, ex)
        End Try

        Return drRetrieve
    End Function
#End Region
#Region "LookupDataTableFromTable method"
    ''' <summary>
    ''' Uses the same filter as LookupDataRowFromTable, but copies every matching row into a new
    ''' clsDtProductRetailSpecial and returns it; with no match the result is an empty table, never
    ''' Nothing. The copies are separate rows, so changing them leaves dtTable untouched.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(dtTable As clsDtProductRetailSpecial, ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtProductRetailSpecial
        Dim lstWhereFields As New List(Of String)
        Dim sp As SqlParameter
        Dim drsRetrieve() As clsDrProductRetailSpecial
        Dim drRetrieve As clsDrProductRetailSpecial
        Dim dtNew As clsDtProductRetailSpecial

        Try
            ' The result table is created before filtering, so it exists and comes back empty when
            ' nothing matches.
            dtNew = New clsDtProductRetailSpecial
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                If TypeOf sp.Value Is String Then
                    lstWhereFields.Add(sp.ParameterName.Substring(1) & " = '" & CType(sp.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf sp.Value Is Boolean Then
                    lstWhereFields.Add(sp.ParameterName.Substring(1) & " = " & CBool(sp.Value))
                ElseIf TypeOf sp.Value Is Date Then
                    lstWhereFields.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, sp.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", sp.Value))
                ElseIf IsNumeric(sp.Value) Then
                    lstWhereFields.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, sp.ParameterName.Substring(1) & " = {0}", sp.Value))
                ElseIf TypeOf sp.Value Is Guid Then
                    lstWhereFields.Add(sp.ParameterName.Substring(1) & " = '" & sp.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & sp.Value.GetType.ToString & "' on field [" & sp.ParameterName.Substring(1) & "]")
                End If
            Next

            drsRetrieve = CType(dtTable.Select(String.Join(" AND ", lstWhereFields.ToArray)), clsDrProductRetailSpecial())
            If Not drsRetrieve Is Nothing Then
                For Each drRetrieve In drsRetrieve
                    ' ImportRow copies the values and row state into dtNew; the source row stays
                    ' in dtTable.
                    dtNew.ImportRow(drRetrieve)
                Next
            End If
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.LookupDataTableFromTable: Error filtering data in table ""ProductRetailSpecial"": " & ex.Message, ex)
        End Try

        Return dtNew
    End Function
#End Region
#End Region

#Region "Parameter creation functions"
    ''' <summary>
    ''' Each Param function returns a parameter named after its column with an '@' prefix, usable in
    ''' SQL commands and in the Lookup functions, which strip the '@'. Example:
    ''' ParamfldProductCode("X1") passed to LookupDataRowFromTable becomes the filter fldProductCode
    ''' = 'X1'.
    ''' </summary>
    Friend Shared Function ParamfldProductCode(strfldProductCode As String) As System.Data.SqlClient.SqlParameter
        Dim Param As New System.Data.SqlClient.SqlParameter()
        Param.ParameterName = "@fldProductCode"
        Param.SqlDbType = System.Data.SqlDbType.VarChar
        Param.Value = strfldProductCode

        Return Param
    End Function

    ''' <summary>
    ''' Not suited to the Lookup functions, which test equality and would compare the column against
    ''' the value including its '%' signs.
    ''' </summary>
    Friend Shared Function LikeParamfldProductCode(strfldProductCode As String) As System.Data.SqlClient.SqlParameter
        Dim Param As New System.Data.SqlClient.SqlParameter()
        Param.ParameterName = "@fldProductCode"
        Param.SqlDbType = System.Data.SqlDbType.VarChar
        ' Builds a contains-match value for a SQL LIKE. A literal '%', '_' or '[' is written
        ' as '[%]', '[_]' or '[[]' so SQL Server does not treat it as a wildcard, e.g. "10%"
        ' becomes "%10[%]%". strfldProductCode must not be Nothing.
        Param.Value = "%" & EscapeLikeWildcards(strfldProductCode) & "%"

        Return Param
    End Function

    ''' <summary>
    ''' In a lookup the Long goes through the numeric branch, e.g. 42 becomes
    ''' fldProductRetailSpecialCompanyID = 42.
    ''' </summary>
    Friend Shared Function ParamfldProductRetailSpecialCompanyID(lngfldProductRetailSpecialCompanyID As Long) As System.Data.SqlClient.SqlParameter
        Dim Param As New System.Data.SqlClient.SqlParameter()
        Param.ParameterName = "@fldProductRetailSpecialCompanyID"
        Param.SqlDbType = System.Data.SqlDbType.BigInt
        Param.Value = lngfldProductRetailSpecialCompanyID

        Return Param
    End Function

    ''' <summary>
    ''' The whole Date is kept; in a lookup it is matched to seven fraction digits, so a stored time
    ''' that differs by one tick finds no row.
    ''' </summary>
    Friend Shared Function ParamfldProductRetailSpecialStartDate(dtfldProductRetailSpecialStartDate As Date) As System.Data.SqlClient.SqlParameter
        Dim Param As New System.Data.SqlClient.SqlParameter()
        Param.ParameterName = "@fldProductRetailSpecialStartDate"
        Param.SqlDbType = System.Data.SqlDbType.DateTime
        Param.Value = dtfldProductRetailSpecialStartDate

        Return Param
    End Function

    Friend Shared Function ParamfldProductRetailSpecialEndDate(dtfldProductRetailSpecialEndDate As Date) As System.Data.SqlClient.SqlParameter
        Dim Param As New System.Data.SqlClient.SqlParameter()
        Param.ParameterName = "@fldProductRetailSpecialEndDate"
        Param.SqlDbType = System.Data.SqlDbType.DateTime
        Param.Value = dtfldProductRetailSpecialEndDate

        Return Param
    End Function

    ''' <summary>
    ''' Sent as Money to SQL Server; in a lookup the Decimal is written through the invariant
    ''' numeric branch.
    ''' </summary>
    Friend Shared Function ParamfldProductRetailSpecialPrice(decfldProductRetailSpecialPrice As Decimal) As System.Data.SqlClient.SqlParameter
        Dim Param As New System.Data.SqlClient.SqlParameter()
        Param.ParameterName = "@fldProductRetailSpecialPrice"
        Param.SqlDbType = System.Data.SqlDbType.Money
        Param.Value = decfldProductRetailSpecialPrice

        Return Param
    End Function

    ''' <summary>
    ''' Booleans map to Bit; in a lookup they produce fldProductRetailSpecialDateDependent = True or
    ''' False.
    ''' </summary>
    Friend Shared Function ParamfldProductRetailSpecialDateDependent(blnfldProductRetailSpecialDateDependent As Boolean) As System.Data.SqlClient.SqlParameter
        Dim Param As New System.Data.SqlClient.SqlParameter()
        Param.ParameterName = "@fldProductRetailSpecialDateDependent"
        Param.SqlDbType = System.Data.SqlDbType.Bit
        Param.Value = blnfldProductRetailSpecialDateDependent

        Return Param
    End Function

    Friend Shared Function ParamfldProductRetailSpecialActive(blnfldProductRetailSpecialActive As Boolean) As System.Data.SqlClient.SqlParameter
        Dim Param As New System.Data.SqlClient.SqlParameter()
        Param.ParameterName = "@fldProductRetailSpecialActive"
        Param.SqlDbType = System.Data.SqlDbType.Bit
        Param.Value = blnfldProductRetailSpecialActive

        Return Param
    End Function

    ''' <summary>
    ''' An empty Nullable becomes DBNull.Value, so a command sends SQL NULL; such a parameter cannot
    ''' be passed to the Lookup functions, which reject DBNull.
    ''' </summary>
    Friend Shared Function ParamfldProductRetailSpecialCost(decfldProductRetailSpecialCost As Nullable(Of Decimal)) As System.Data.SqlClient.SqlParameter
        Dim Param As New System.Data.SqlClient.SqlParameter()
        Param.ParameterName = "@fldProductRetailSpecialCost"
        Param.SqlDbType = System.Data.SqlDbType.Money
        If Not decfldProductRetailSpecialCost.HasValue Then
            Param.Value = DBNull.Value
        Else
            Param.Value = decfldProductRetailSpecialCost
        End If

        Return Param
    End Function
    ''' <summary>
    ''' Unlike the fld price and cost parameters, which use Money, these four use SqlDbType.Decimal;
    ''' empty values map to DBNull.Value in the same way.
    ''' </summary>
    Friend Shared Function ParamProductRetailNormalPrice(decProductRetailNormalPrice As Nullable(Of Decimal)) As System.Data.SqlClient.SqlParameter
        Dim Param As New System.Data.SqlClient.SqlParameter()
        Param.ParameterName = "@ProductRetailNormalPrice"
        Param.SqlDbType = System.Data.SqlDbType.Decimal
        If Not decProductRetailNormalPrice.HasValue Then
            Param.Value = DBNull.Value
        Else
            ' Assigning the Nullable stores its underlying Decimal, because boxing a Nullable that
            ' has a value boxes the value itself.
            Param.Value = decProductRetailNormalPrice
        End If

        Return Param
    End Function

    Friend Shared Function ParamProductRetailNormalCost(decProductRetailNormalCost As Nullable(Of Decimal)) As System.Data.SqlClient.SqlParameter
        Dim Param As New System.Data.SqlClient.SqlParameter()
        Param.ParameterName = "@ProductRetailNormalCost"
        Param.SqlDbType = System.Data.SqlDbType.Decimal
        If Not decProductRetailNormalCost.HasValue Then
            Param.Value = DBNull.Value
        Else
            Param.Value = decProductRetailNormalCost
        End If

        Return Param
    End Function

    Friend Shared Function ParamProductRetailSpecialPrice(decProductRetailSpecialPrice As Nullable(Of Decimal)) As System.Data.SqlClient.SqlParameter
        Dim Param As New System.Data.SqlClient.SqlParameter()
        Param.ParameterName = "@ProductRetailSpecialPrice"
        Param.SqlDbType = System.Data.SqlDbType.Decimal
        If Not decProductRetailSpecialPrice.HasValue Then
            Param.Value = DBNull.Value
        Else
            Param.Value = decProductRetailSpecialPrice
        End If

        Return Param
    End Function

    Friend Shared Function ParamProductRetailSpecialCost(decProductRetailSpecialCost As Nullable(Of Decimal)) As System.Data.SqlClient.SqlParameter
        Dim Param As New System.Data.SqlClient.SqlParameter()
        Param.ParameterName = "@ProductRetailSpecialCost"
        Param.SqlDbType = System.Data.SqlDbType.Decimal
        If Not decProductRetailSpecialCost.HasValue Then
            Param.Value = DBNull.Value
        Else
            Param.Value = decProductRetailSpecialCost
        End If

        Return Param
    End Function

    ''' <summary>
    ''' An empty Nullable Date becomes DBNull.Value; otherwise the date itself is stored.
    ''' </summary>
    Friend Shared Function ParamProductRetailSpecialModified(dtProductRetailSpecialModified As Nullable(Of Date)) As System.Data.SqlClient.SqlParameter
        Dim Param As New System.Data.SqlClient.SqlParameter()
        Param.ParameterName = "@ProductRetailSpecialModified"
        Param.SqlDbType = System.Data.SqlDbType.DateTime
        If Not dtProductRetailSpecialModified.HasValue Then
            Param.Value = DBNull.Value
        Else
            Param.Value = dtProductRetailSpecialModified
        End If

        Return Param
    End Function
#End Region

#Region "ProductRetailSpecial table class"
    Partial Friend Class clsDtProductRetailSpecial
        Inherits TypedTableBase(Of clsDrProductRetailSpecial)

#Region "Constructors"
        ''' <summary>
        ''' Builds a new, empty table named ProductRetailSpecial; InitClass runs between BeginInit
        ''' and EndInit, so its setup completes as one initialization step.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "ProductRetailSpecial"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from an existing table, but no columns or rows, and does not
        ''' call InitVars, so the column properties stay Nothing until InitVars runs. table must
        ''' belong to a DataSet, because its DataSet settings are read for comparison.
        ''' </summary>
        Friend Sub New(table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            ' CaseSensitive, Locale and Namespace are set only where the source table differs from
            ' its DataSet; otherwise the default is left in place.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The base constructor restores schema and data from the serialized form; InitVars then
        ''' rebinds the cached column fields to the restored columns.
        ''' </summary>
        Protected Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub
#End Region

#Region "Properties"
        ''' <summary>
        ''' Cached references to this table's columns, filled by InitVars and Nothing before it
        ''' runs; the Column properties below return them so callers need not look columns up by
        ''' name.
        ''' </summary>
        Private m_dcfldProductCode As DataColumn
        Private m_dcfldProductRetailSpecialCompanyID As DataColumn
        Private m_dcfldProductRetailSpecialStartDate As DataColumn
        Private m_dcfldProductRetailSpecialEndDate As DataColumn
        Private m_dcfldProductRetailSpecialPrice As DataColumn
        Private m_dcfldProductRetailSpecialDateDependent As DataColumn
        Private m_dcfldProductRetailSpecialActive As DataColumn
        Private m_dcfldProductRetailSpecialCost As DataColumn
        Private m_dcProductRetailNormalPrice As DataColumn
        Private m_dcProductRetailNormalCost As DataColumn
        Private m_dcProductRetailSpecialPrice As DataColumn
        Private m_dcProductRetailSpecialCost As DataColumn
        Private m_dcProductRetailSpecialModified As DataColumn
        Public ReadOnly Property fldProductCodeColumn() As DataColumn
            Get
                Return m_dcfldProductCode
            End Get
        End Property
        Public ReadOnly Property fldProductRetailSpecialCompanyIDColumn() As DataColumn
            Get
                Return m_dcfldProductRetailSpecialCompanyID
            End Get
        End Property
        Public ReadOnly Property fldProductRetailSpecialStartDateColumn() As DataColumn
            Get
                Return m_dcfldProductRetailSpecialStartDate
            End Get
        End Property
        Public ReadOnly Property fldProductRetailSpecialEndDateColumn() As DataColumn
            Get
                Return m_dcfldProductRetailSpecialEndDate
            End Get
        End Property
        Public ReadOnly Property fldProductRetailSpecialPriceColumn() As DataColumn
            Get
                Return m_dcfldProductRetailSpecialPrice
            End Get
        End Property
        Public ReadOnly Property fldProductRetailSpecialDateDependentColumn() As DataColumn
            Get
                Return m_dcfldProductRetailSpecialDateDependent
            End Get
        End Property
        Public ReadOnly Property fldProductRetailSpecialActiveColumn() As DataColumn
            Get
                Return m_dcfldProductRetailSpecialActive
            End Get
        End Property
        Public ReadOnly Property fldProductRetailSpecialCostColumn() As DataColumn
            Get
                Return m_dcfldProductRetailSpecialCost
            End Get
        End Property


        Public ReadOnly Property ProductRetailNormalPriceColumn() As DataColumn
            Get
                Return m_dcProductRetailNormalPrice
            End Get
        End Property
        Public ReadOnly Property ProductRetailNormalCostColumn() As DataColumn
            Get
                Return m_dcProductRetailNormalCost
            End Get
        End Property
        Public ReadOnly Property ProductRetailSpecialPriceColumn() As DataColumn
            Get
                Return m_dcProductRetailSpecialPrice
            End Get
        End Property
        Public ReadOnly Property ProductRetailSpecialCostColumn() As DataColumn
            Get
                Return m_dcProductRetailSpecialCost
            End Get
        End Property
        Public ReadOnly Property ProductRetailSpecialModifiedColumn() As DataColumn
            Get
                Return m_dcProductRetailSpecialModified
            End Get
        End Property

        ''' <summary>
        ''' Returns the row count straight from Rows, without enumerating the table.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        ''' <summary>
        ''' Casts the row at index to the typed row; an index outside 0 to Count - 1 throws from
        ''' Rows.
        ''' </summary>
        Public Default ReadOnly Property Item(index As Integer) As clsDrProductRetailSpecial
            Get
                Return CType(Me.Rows(index), clsDrProductRetailSpecial)
            End Get
        End Property
#End Region

#Region "Events"
        Public Event ProductRetailSpecialRowChanging As ProductRetailSpecialRowChangeEventHandler
        Public Event ProductRetailSpecialRowChanged As ProductRetailSpecialRowChangeEventHandler
        Public Event ProductRetailSpecialRowDeleting As ProductRetailSpecialRowChangeEventHandler
        Public Event ProductRetailSpecialRowDeleted As ProductRetailSpecialRowChangeEventHandler
#End Region

#Region "AddProductRetailSpecialRow methods"
        ''' <summary>
        ''' row should come from this table's NewRow; DataRowCollection.Add rejects a row that
        ''' already belongs to another table.
        ''' </summary>
        Public Overloads Sub AddProductRetailSpecialRow(row As clsDrProductRetailSpecial)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Builds a row from thirteen values and adds it. The values go in by position through
        ''' ItemArray, so the parameter order must match the table's column order. Every parameter
        ''' is non-nullable, so this overload cannot store NULL in any column.
        ''' </summary>
        Public Overloads Function AddProductRetailSpecialRow(
                    fldProductCode As String,
                    fldProductRetailSpecialCompanyID As Long,
                    fldProductRetailSpecialStartDate As Date,
                    fldProductRetailSpecialEndDate As Date,
                    fldProductRetailSpecialPrice As Decimal,
                    fldProductRetailSpecialDateDependent As Boolean,
                    fldProductRetailSpecialActive As Boolean,
                    fldProductRetailSpecialCost As Decimal,
                    ProductRetailNormalPrice As Decimal,
                    ProductRetailNormalCost As Decimal,
                    ProductRetailSpecialPrice As Decimal,
                    ProductRetailSpecialCost As Decimal,
                    ProductRetailSpecialModified As Date
                              ) As clsDrProductRetailSpecial
            ' NewRow gives a detached row with this table's columns; the cast expects it to be the
            ' typed row class.
            Dim rowProductRetailSpecial As clsDrProductRetailSpecial = CType(Me.NewRow(), clsDrProductRetailSpecial)
            Dim columnValuesArray() As Object = New Object() {
                fldProductCode,
                fldProductRetailSpecialCompanyID,
                fldProductRetailSpecialStartDate,
                fldProductRetailSpecialEndDate,
                fldProductRetailSpecialPrice,
                fldProductRetailSpecialDateDependent,
                fldProductRetailSpecialActive,
                fldProductRetailSpecialCost,
                ProductRetailNormalPrice,
                ProductRetailNormalCost,
                ProductRetailSpecialPrice,
                ProductRetailSpecialCost,
                ProductRetailSpecialModified
                                              }
            rowProductRetailSpecial.ItemArray = columnValuesArray
            ' Rows.Add attaches the row and applies the table's constraints; the same row object
            ' is returned to the caller.
            Me.Rows.Add(rowProductRetailSpecial)
            Return rowProductRetailSpecial
        End Function
#End Region

#Region "Clone"
        ''' <summary>
        ''' MyBase.Clone copies the schema into an instance from CreateInstance. InitVars then
        ''' points the cached column fields at the clone's own columns; without that call the
        ''' clone's Column properties would return Nothing.
        ''' </summary>
        Public Overrides Function Clone() As System.Data.DataTable
            Dim dt As clsDtProductRetailSpecial = CType(MyBase.Clone(), clsDtProductRetailSpecial)
            dt.InitVars()
            Return dt
        End Function

        ''' <summary>
        ''' DataTable calls this when making clones and copies, so they come back as
        ''' clsDtProductRetailSpecial and the cast in Clone succeeds.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtProductRetailSpecial()
        End Function
#End Region

#Region "InitVars method"
        ''' <summary>
        ''' Looks up each column by its FieldName constant; a name missing from Columns leaves that
        ''' field Nothing and raises no error. Must run again after any step that creates the
        ''' columns anew.
        ''' </summary>
        Friend Sub InitVars()
            m_dcfldProductCode = MyBase.Columns(FieldNamefldProductCode)
            m_dcfldProductRetailSpecialCompanyID = MyBase.Columns(FieldNamefldProductRetailSpecialCompanyID)
            m_dcfldProductRetailSpecialStartDate = MyBase.Columns(FieldNamefldProductRetailSpecialStartDate)
            m_dcfldProductRetailSpecialEndDate = MyBase.Columns(FieldNamefldProductRetailSpecialEndDate)
            m_dcfldProductRetailSpecialPrice = MyBase.Columns(FieldNamefldProductRetailSpecialPrice)
            m_dcfldProductRetailSpecialDateDependent = MyBase.Columns(FieldNamefldProductRetailSpecialDateDependent)
            m_dcfldProductRetailSpecialActive = MyBase.Columns(FieldNamefldProductRetailSpecialActive)
            m_dcfldProductRetailSpecialCost = MyBase.Columns(FieldNamefldProductRetailSpecialCost)
            m_dcProductRetailNormalPrice = MyBase.Columns(FieldNameProductRetailNormalPrice)
            m_dcProductRetailNormalCost = MyBase.Columns(FieldNameProductRetailNormalCost)
            m_dcProductRetailSpecialPrice = MyBase.Columns(FieldNameProductRetailSpecialPrice)
            m_dcProductRetailSpecialCost = MyBase.Columns(FieldNameProductRetailSpecialCost)
            m_dcProductRetailSpecialModified = MyBase.Columns(FieldNameProductRetailSpecialModified)
        End Sub
#End Region


    End Class
#End Region

End Class
