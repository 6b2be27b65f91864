' Builds typed SqlParameter objects for the HideCompany columns and filters an in-memory
' clsDtHideCompany table using a set of those parameters. LookupDataTableFromTable turns each
' parameter into one DataTable.Select comparison, taking the column name from the parameter name
' minus its leading '@'. It joins the comparisons with AND and copies the matching rows into a new
' table. The Param builders fix the name and SqlDbType for each column, and most of the text and
' all Decimal? builders map Nothing to DBNull.Value. The LikeParam builders keep the same
' parameter name but wrap the value in % signs after EscapeLikeWildcards, so a caller can use
' either form for the same placeholder.
Partial Friend NotInheritable Class clsDbHideCompany
#Region "LookupDataTableFromTable"
  ''' <summary>
  ''' Filters dtTable in memory and returns a new table holding copies of the matching rows; dtTable
  ''' itself is not changed. Each parameter becomes "column = literal", and all of them must match.
  ''' With no parameters the joined filter is empty, which DataTable.Select treats as no filter, so
  ''' every row is copied. Every comparison is an equality test, so a LikeParam value passed here is
  ''' matched literally, % signs included, and finds no wildcard matches.
  ''' </summary>
  Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtHideCompany, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtHideCompany
    ' Collects one filter clause per parameter, in argument order, so they can be joined with AND
    ' afterwards.
    Dim lstQuery As New List(Of String)
    Try
      ' Result table of the same typed class, so ImportRow below finds the same columns by name.
      Dim dtHideCompany As New clsDtHideCompany
      For Each spParam In aspParams
        ' The column name is taken as everything after the first character, so a name without '@'
        ' would lose a real letter. The check rejects it before that can happen. For example,
        ' "@fldHideCompanyCode" gives the column fldHideCompanyCode.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Strings are checked before IsNumeric, so a numeric-looking string such as "123" is still
        ' quoted and compared as text. Single quotes are doubled to keep the literal intact:
        ' O'Neil becomes fldHideCompanyName = 'O''Neil'.
        If TypeOf (spParam.Value) Is String Then
          lstQuery.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
        ElseIf TypeOf (spParam.Value) Is Boolean Then
          ' Concatenating a Boolean gives "True" or "False", so the clause reads
          ' fldHideCompanyActive = 'True', and the DataTable expression converts it to the
          ' column's Boolean type.
          lstQuery.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, Boolean) & "'")
        ElseIf TypeOf (spParam.Value) Is Date Then
          ' Dates go between # delimiters in month/day/year order with the invariant culture, so
          ' the clause does not depend on the thread's regional settings. Seven fractional-second
          ' digits keep the full DateTime tick precision for an exact equality match.
          lstQuery.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value)) 'Standard SQL Format
        ElseIf IsNumeric(spParam.Value) Then
          ' Numbers are formatted with the invariant culture so the decimal separator is always
          ' '.', never ','. An Int64 from ParamfldHideCompanyID with value 42 gives
          ' fldHideCompanyID = 42, and a Decimal 12.5 from a weight builder gives "= 12.5".
          lstQuery.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value)) 'Standard SQL Format
        ElseIf TypeOf (spParam.Value) Is Guid Then
          ' A Guid is compared through its string form in quotes, which the DataTable expression
          ' converts back for a Guid column.
          lstQuery.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
        Else
          ' Any other value type ends here, including DBNull.Value from the nullable builders. If
          ' Value is Nothing, GetType itself throws a NullReferenceException. Either way the outer
          ' Catch wraps the error.
          Throw New ApplicationException("Cannot select by data type '" & spParam.Value.[GetType]().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If
      Next

      ' All clauses must hold, for example "fldHideCompanyCode = 'AB' AND fldHideCompanyActive =
      ' 'True'". The DirectCast relies on the typed table returning its rows as a clsDrHideCompany
      ' array. A cast failure or a bad filter expression surfaces as an exception that is wrapped
      ' below.
      Dim drHideCompanys() As clsDrHideCompany = DirectCast(dtTable.Select(String.Join(" AND ", lstQuery.ToArray)), clsDrHideCompany())

      ' When nothing matches, the loop is skipped and an empty table is returned rather than
      ' Nothing.
      If Not drHideCompanys Is Nothing Then
        For Each drHideCompany As clsDrHideCompany In drHideCompanys
          ' ImportRow copies the row's values and row state into the result, so later edits to the
          ' returned rows do not touch dtTable.
          dtHideCompany.ImportRow(drHideCompany)
        Next
      End If


      Return dtHideCompany
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' The message names the method and the table, and the original exception is kept as
      ' InnerException for diagnosis.
      Throw New ApplicationException("clsDbHideCompany.LookupDataTableFromTable: Error filtering data in table ""HideCompany"": " & ex.Message, ex)
    End Try
  End Function
#End Region
#Region "Param fldHideCompanyID"
  ''' <summary>
  ''' The key parameter takes a non-nullable Int64 mapped to BigInt, so no DBNull path is needed.
  ''' Its boxed Long value takes the IsNumeric branch in LookupDataTableFromTable.
  ''' </summary>
  Friend Shared Function ParamfldHideCompanyID(ByVal lngfldHideCompanyID As Int64) As SqlClient.SqlParameter
    Return New SqlClient.SqlParameter With {.ParameterName = "@fldHideCompanyID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldHideCompanyID}
  End Function
#End Region
#Region "Param fldHideCompanyCode"
  ''' <summary>
  ''' This builder assigns the string as-is and does not map Nothing to DBNull.Value, unlike the
  ''' address and contact builders further down.
  ''' </summary>
  Friend Shared Function ParamfldHideCompanyCode(ByVal strfldHideCompanyCode As String) As SqlClient.SqlParameter
    Return New SqlClient.SqlParameter With {.ParameterName = "@fldHideCompanyCode", .SqlDbType = SqlDbType.VarChar, .Value = strfldHideCompanyCode}
  End Function
  ''' <summary>
  ''' Builds a substring pattern for a SQL LIKE comparison: input "ab" is passed through
  ''' EscapeLikeWildcards and then wrapped, giving "%" &amp; result &amp; "%". It reuses the
  ''' exact-match parameter name, so callers swap the builder, not the placeholder.
  ''' </summary>
  Friend Shared Function LikeParamfldHideCompanyCode(ByVal strfldHideCompanyCode As String) As SqlClient.SqlParameter
    Return New SqlClient.SqlParameter With {.ParameterName = "@fldHideCompanyCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldHideCompanyCode) & "%"}
  End Function
#End Region
#Region "Param fldHideCompanyName"
  ''' <summary>
  ''' Same shape as the code builder: a VarChar parameter whose value is passed through without any
  ''' Nothing-to-DBNull mapping.
  ''' </summary>
  Friend Shared Function ParamfldHideCompanyName(ByVal strfldHideCompanyName As String) As SqlClient.SqlParameter
    Return New SqlClient.SqlParameter With {.ParameterName = "@fldHideCompanyName", .SqlDbType = SqlDbType.VarChar, .Value = strfldHideCompanyName}
  End Function
  ''' <summary>
  ''' Substring-search form for the name column, built the same way as the code variant, with % on
  ''' both sides of the escaped input.
  ''' </summary>
  Friend Shared Function LikeParamfldHideCompanyName(ByVal strfldHideCompanyName As String) As SqlClient.SqlParameter
    Return New SqlClient.SqlParameter With {.ParameterName = "@fldHideCompanyName", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldHideCompanyName) & "%"}
  End Function
#End Region
#Region "Param fldHideCompanyAddress"
  ''' <summary>
  ''' Nothing becomes DBNull.Value so the column receives SQL NULL. An empty string is kept as an
  ''' empty string, not NULL.
  ''' </summary>
  Friend Shared Function ParamfldHideCompanyAddress(ByVal strfldHideCompanyAddress As String) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyAddress"
    oParam.SqlDbType = SqlDbType.VarChar
    ' Value is set only after this test, so the parameter never carries a bare Nothing for this
    ' column.
    If strfldHideCompanyAddress Is Nothing Then
      ' A parameter holding DBNull.Value is fine for database commands, but
      ' LookupDataTableFromTable rejects it in its final Else branch, so it cannot be used for
      ' in-memory filtering.
      oParam.Value = DBNull.Value
    Else
      oParam.Value = strfldHideCompanyAddress
    End If
    Return oParam
  End Function
  ''' <summary>
  ''' Unlike the exact builder, this does not test for Nothing. The result depends on what
  ''' EscapeLikeWildcards returns for a Nothing input before the % signs are added.
  ''' </summary>
  Friend Shared Function LikeParamfldHideCompanyAddress(ByVal strfldHideCompanyAddress As String) As SqlClient.SqlParameter
    Return New SqlClient.SqlParameter With {.ParameterName = "@fldHideCompanyAddress", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldHideCompanyAddress) & "%"}
  End Function
#End Region
#Region "Param fldHideCompanyCity"
  ''' <summary>
  ''' Follows the address pattern: a VarChar parameter where Nothing becomes DBNull.Value and any
  ''' other string, empty included, is passed as-is.
  ''' </summary>
  Friend Shared Function ParamfldHideCompanyCity(ByVal strfldHideCompanyCity As String) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyCity"
    oParam.SqlDbType = SqlDbType.VarChar
    If strfldHideCompanyCity Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = strfldHideCompanyCity
    End If
    Return oParam
  End Function
  ''' <summary>
  ''' Substring pattern for the city column: escaped input between two % signs, under the same name
  ''' as the exact builder.
  ''' </summary>
  Friend Shared Function LikeParamfldHideCompanyCity(ByVal strfldHideCompanyCity As String) As SqlClient.SqlParameter
    Return New SqlClient.SqlParameter With {.ParameterName = "@fldHideCompanyCity", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldHideCompanyCity) & "%"}
  End Function
#End Region
#Region "Param fldHideCompanyState"
  ''' <summary>
  ''' Optional text column: Nothing maps to DBNull.Value, and everything else is assigned unchanged.
  ''' </summary>
  Friend Shared Function ParamfldHideCompanyState(ByVal strfldHideCompanyState As String) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyState"
    oParam.SqlDbType = SqlDbType.VarChar
    If strfldHideCompanyState Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = strfldHideCompanyState
    End If
    Return oParam
  End Function
  Friend Shared Function LikeParamfldHideCompanyState(ByVal strfldHideCompanyState As String) As SqlClient.SqlParameter
    Return New SqlClient.SqlParameter With {.ParameterName = "@fldHideCompanyState", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldHideCompanyState) & "%"}
  End Function
#End Region
#Region "Param fldHideCompanyPostcode"
  ''' <summary>
  ''' Postcode is sent as VarChar text, not a number, so leading zeros in a value such as "0800" are
  ''' kept.
  ''' </summary>
  Friend Shared Function ParamfldHideCompanyPostcode(ByVal strfldHideCompanyPostcode As String) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyPostcode"
    oParam.SqlDbType = SqlDbType.VarChar
    If strfldHideCompanyPostcode Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = strfldHideCompanyPostcode
    End If
    Return oParam
  End Function
  ''' <summary>
  ''' LIKE form for the postcode, e.g. input "08" gives a value with "%" before and after the
  ''' escaped text.
  ''' </summary>
  Friend Shared Function LikeParamfldHideCompanyPostcode(ByVal strfldHideCompanyPostcode As String) As SqlClient.SqlParameter
    Return New SqlClient.SqlParameter With {.ParameterName = "@fldHideCompanyPostcode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldHideCompanyPostcode) & "%"}
  End Function
#End Region
#Region "Param fldHideCompanyTel"
  ''' <summary>
  ''' Telephone text goes through unchanged, including spaces or punctuation. Only Nothing is turned
  ''' into DBNull.Value.
  ''' </summary>
  Friend Shared Function ParamfldHideCompanyTel(ByVal strfldHideCompanyTel As String) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyTel"
    oParam.SqlDbType = SqlDbType.VarChar
    If strfldHideCompanyTel Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = strfldHideCompanyTel
    End If
    Return oParam
  End Function
  Friend Shared Function LikeParamfldHideCompanyTel(ByVal strfldHideCompanyTel As String) As SqlClient.SqlParameter
    Return New SqlClient.SqlParameter With {.ParameterName = "@fldHideCompanyTel", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldHideCompanyTel) & "%"}
  End Function
#End Region
#Region "Param fldHideCompanyFax"
  ''' <summary>
  ''' Same nullable VarChar pattern as the telephone builder, for the fax column.
  ''' </summary>
  Friend Shared Function ParamfldHideCompanyFax(ByVal strfldHideCompanyFax As String) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyFax"
    oParam.SqlDbType = SqlDbType.VarChar
    If strfldHideCompanyFax Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = strfldHideCompanyFax
    End If
    Return oParam
  End Function
  Friend Shared Function LikeParamfldHideCompanyFax(ByVal strfldHideCompanyFax As String) As SqlClient.SqlParameter
    Return New SqlClient.SqlParameter With {.ParameterName = "@fldHideCompanyFax", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldHideCompanyFax) & "%"}
  End Function
#End Region
#Region "Param fldHideCompanyEmail"
  ''' <summary>
  ''' Email text is passed unchanged. Nothing becomes DBNull.Value so the database stores NULL
  ''' rather than an empty string.
  ''' </summary>
  Friend Shared Function ParamfldHideCompanyEmail(ByVal strfldHideCompanyEmail As String) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyEmail"
    oParam.SqlDbType = SqlDbType.VarChar
    If strfldHideCompanyEmail Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = strfldHideCompanyEmail
    End If
    Return oParam
  End Function
  ''' <summary>
  ''' LIKE form for email. Characters such as '_' in an address are handled by EscapeLikeWildcards
  ''' before the % signs are added.
  ''' </summary>
  Friend Shared Function LikeParamfldHideCompanyEmail(ByVal strfldHideCompanyEmail As String) As SqlClient.SqlParameter
    Return New SqlClient.SqlParameter With {.ParameterName = "@fldHideCompanyEmail", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldHideCompanyEmail) & "%"}
  End Function
#End Region
#Region "Param fldHideCompanyWeb"
  ''' <summary>
  ''' Nullable VarChar builder for the web column. Nothing becomes DBNull.Value.
  ''' </summary>
  Friend Shared Function ParamfldHideCompanyWeb(ByVal strfldHideCompanyWeb As String) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyWeb"
    oParam.SqlDbType = SqlDbType.VarChar
    If strfldHideCompanyWeb Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = strfldHideCompanyWeb
    End If
    Return oParam
  End Function
  Friend Shared Function LikeParamfldHideCompanyWeb(ByVal strfldHideCompanyWeb As String) As SqlClient.SqlParameter
    Return New SqlClient.SqlParameter With {.ParameterName = "@fldHideCompanyWeb", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldHideCompanyWeb) & "%"}
  End Function
#End Region
#Region "Param fldHideCompanyABN"
  ''' <summary>
  ''' The ABN value is sent as VarChar text, so any spaces in it reach the database exactly as
  ''' supplied.
  ''' </summary>
  Friend Shared Function ParamfldHideCompanyABN(ByVal strfldHideCompanyABN As String) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyABN"
    oParam.SqlDbType = SqlDbType.VarChar
    If strfldHideCompanyABN Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = strfldHideCompanyABN
    End If
    Return oParam
  End Function
  Friend Shared Function LikeParamfldHideCompanyABN(ByVal strfldHideCompanyABN As String) As SqlClient.SqlParameter
    Return New SqlClient.SqlParameter With {.ParameterName = "@fldHideCompanyABN", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldHideCompanyABN) & "%"}
  End Function
#End Region
#Region "Param fldHideCompanyContact1"
  ''' <summary>
  ''' Nullable VarChar builder for the first contact column, using the same Nothing-to-DBNull
  ''' mapping as the other optional text fields.
  ''' </summary>
  Friend Shared Function ParamfldHideCompanyContact1(ByVal strfldHideCompanyContact1 As String) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyContact1"
    oParam.SqlDbType = SqlDbType.VarChar
    If strfldHideCompanyContact1 Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = strfldHideCompanyContact1
    End If
    Return oParam
  End Function
  Friend Shared Function LikeParamfldHideCompanyContact1(ByVal strfldHideCompanyContact1 As String) As SqlClient.SqlParameter
    Return New SqlClient.SqlParameter With {.ParameterName = "@fldHideCompanyContact1", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldHideCompanyContact1) & "%"}
  End Function
#End Region
#Region "Param fldHideCompanyContact2"
  ''' <summary>
  ''' Nullable VarChar builder for the second contact column, with the same mapping as the first.
  ''' </summary>
  Friend Shared Function ParamfldHideCompanyContact2(ByVal strfldHideCompanyContact2 As String) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyContact2"
    oParam.SqlDbType = SqlDbType.VarChar
    If strfldHideCompanyContact2 Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = strfldHideCompanyContact2
    End If
    Return oParam
  End Function
  Friend Shared Function LikeParamfldHideCompanyContact2(ByVal strfldHideCompanyContact2 As String) As SqlClient.SqlParameter
    Return New SqlClient.SqlParameter With {.ParameterName = "@fldHideCompanyContact2", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldHideCompanyContact2) & "%"}
  End Function
#End Region
#Region "Param fldHideCompanyActive"
  ''' <summary>
  ''' A non-nullable Boolean mapped to Bit, so this column can only be sent as True or False, never
  ''' NULL. In LookupDataTableFromTable it takes the Boolean branch and is compared as 'True' or
  ''' 'False'.
  ''' </summary>
  Friend Shared Function ParamfldHideCompanyActive(ByVal blnfldHideCompanyActive As Boolean) As SqlClient.SqlParameter
    Return New SqlClient.SqlParameter With {.ParameterName = "@fldHideCompanyActive", .SqlDbType = SqlDbType.Bit, .Value = blnfldHideCompanyActive}
  End Function
#End Region
#Region "Param fldHideCompanyWeight1Min"
  ''' <summary>
  ''' Nullable Decimal mapped to Money. A Decimal? without a value becomes DBNull.Value. SQL Server
  ''' money keeps four decimal places, so a value such as 12.34567 does not reach the column with
  ''' all its digits.
  ''' </summary>
  Friend Shared Function ParamfldHideCompanyWeight1Min(ByVal decfldHideCompanyWeight1Min As Decimal?) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyWeight1Min"
    oParam.SqlDbType = SqlDbType.Money
    ' Testing Is Nothing on a Decimal? checks HasValue. Boxing a Decimal? that has a value yields
    ' a plain Decimal, so Value holds a Decimal and never a nullable wrapper.
    If decfldHideCompanyWeight1Min Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = decfldHideCompanyWeight1Min
    End If
    Return oParam
  End Function
#End Region
#Region "Param fldHideCompanyWeight1Price"
  ''' <summary>
  ''' Money parameter for the first price value, with the same nullable handling as the weight
  ''' builders.
  ''' </summary>
  Friend Shared Function ParamfldHideCompanyWeight1Price(ByVal decfldHideCompanyWeight1Price As Decimal?) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyWeight1Price"
    oParam.SqlDbType = SqlDbType.Money
    If decfldHideCompanyWeight1Price Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = decfldHideCompanyWeight1Price
    End If
    Return oParam
  End Function
#End Region
#Region "Param fldHideCompanyWeight2Min"
  ''' <summary>
  ''' Every weight and price builder from here on follows one pattern: a Money SqlDbType,
  ''' DBNull.Value for an empty Decimal?, and otherwise the decimal itself.
  ''' </summary>
  Friend Shared Function ParamfldHideCompanyWeight2Min(ByVal decfldHideCompanyWeight2Min As Decimal?) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyWeight2Min"
    oParam.SqlDbType = SqlDbType.Money
    If decfldHideCompanyWeight2Min Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = decfldHideCompanyWeight2Min
    End If
    Return oParam
  End Function
#End Region
#Region "Param fldHideCompanyWeight2Max"
  ''' <summary>
  ''' Parameter for the tier-two upper bound. Nothing is converted to DBNull, so the stored bound is
  ''' NULL rather than zero.
  ''' </summary>
  Friend Shared Function ParamfldHideCompanyWeight2Max(ByVal decfldHideCompanyWeight2Max As Decimal?) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyWeight2Max"
    oParam.SqlDbType = SqlDbType.Money
    If decfldHideCompanyWeight2Max Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = decfldHideCompanyWeight2Max
    End If
    Return oParam
  End Function
#End Region
#Region "Param fldHideCompanyWeight2Price"
  ''' <summary>
  ''' Price builder for tier two. A value of 0 is sent as 0, not NULL; only an empty Decimal? gives
  ''' DBNull.
  ''' </summary>
  Friend Shared Function ParamfldHideCompanyWeight2Price(ByVal decfldHideCompanyWeight2Price As Decimal?) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyWeight2Price"
    oParam.SqlDbType = SqlDbType.Money
    If decfldHideCompanyWeight2Price Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = decfldHideCompanyWeight2Price
    End If
    Return oParam
  End Function
#End Region
#Region "Param fldHideCompanyWeight3Min"
  Friend Shared Function ParamfldHideCompanyWeight3Min(ByVal decfldHideCompanyWeight3Min As Decimal?) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyWeight3Min"
    oParam.SqlDbType = SqlDbType.Money
    If decfldHideCompanyWeight3Min Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = decfldHideCompanyWeight3Min
    End If
    Return oParam
  End Function
#End Region
#Region "Param fldHideCompanyWeight3Max"
  Friend Shared Function ParamfldHideCompanyWeight3Max(ByVal decfldHideCompanyWeight3Max As Decimal?) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyWeight3Max"
    oParam.SqlDbType = SqlDbType.Money
    If decfldHideCompanyWeight3Max Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = decfldHideCompanyWeight3Max
    End If
    Return oParam
  End Function
#End Region
#Region "Param fldHideCompanyWeight3Price"
  Friend Shared Function ParamfldHideCompanyWeight3Price(ByVal decfldHideCompanyWeight3Price As Decimal?) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyWeight3Price"
    oParam.SqlDbType = SqlDbType.Money
    If decfldHideCompanyWeight3Price Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = decfldHideCompanyWeight3Price
    End If
    Return oParam
  End Function
#End Region
#Region "Param fldHideCompanyWeight4Min"
  Friend Shared Function ParamfldHideCompanyWeight4Min(ByVal decfldHideCompanyWeight4Min As Decimal?) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyWeight4Min"
    oParam.SqlDbType = SqlDbType.Money
    If decfldHideCompanyWeight4Min Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = decfldHideCompanyWeight4Min
    End If
    Return oParam
  End Function
#End Region
#Region "Param fldHideCompanyWeight4Max"
  Friend Shared Function ParamfldHideCompanyWeight4Max(ByVal decfldHideCompanyWeight4Max As Decimal?) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyWeight4Max"
    oParam.SqlDbType = SqlDbType.Money
    If decfldHideCompanyWeight4Max Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = decfldHideCompanyWeight4Max
    End If
    Return oParam
  End Function
#End Region
#Region "Param fldHideCompanyWeight4Price"
  Friend Shared Function ParamfldHideCompanyWeight4Price(ByVal decfldHideCompanyWeight4Price As Decimal?) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyWeight4Price"
    oParam.SqlDbType = SqlDbType.Money
    If decfldHideCompanyWeight4Price Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = decfldHideCompanyWeight4Price
    End If
    Return oParam
  End Function
#End Region
#Region "Param fldHideCompanyWeight5Min"
  ''' <summary>
  ''' A decimal stored here takes LookupDataTableFromTable's IsNumeric branch, so 7.25 filters as
  ''' fldHideCompanyWeight5Min = 7.25 using the invariant separator.
  ''' </summary>
  Friend Shared Function ParamfldHideCompanyWeight5Min(ByVal decfldHideCompanyWeight5Min As Decimal?) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyWeight5Min"
    oParam.SqlDbType = SqlDbType.Money
    If decfldHideCompanyWeight5Min Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = decfldHideCompanyWeight5Min
    End If
    Return oParam
  End Function
#End Region
#Region "Param fldHideCompanyWeight5Max"
  Friend Shared Function ParamfldHideCompanyWeight5Max(ByVal decfldHideCompanyWeight5Max As Decimal?) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyWeight5Max"
    oParam.SqlDbType = SqlDbType.Money
    If decfldHideCompanyWeight5Max Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = decfldHideCompanyWeight5Max
    End If
    Return oParam
  End Function
#End Region
#Region "Param fldHideCompanyWeight5Price"
  Friend Shared Function ParamfldHideCompanyWeight5Price(ByVal decfldHideCompanyWeight5Price As Decimal?) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyWeight5Price"
    oParam.SqlDbType = SqlDbType.Money
    If decfldHideCompanyWeight5Price Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = decfldHideCompanyWeight5Price
    End If
    Return oParam
  End Function
#End Region
#Region "Param fldHideCompanyWeight6Min"
  Friend Shared Function ParamfldHideCompanyWeight6Min(ByVal decfldHideCompanyWeight6Min As Decimal?) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyWeight6Min"
    oParam.SqlDbType = SqlDbType.Money
    If decfldHideCompanyWeight6Min Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = decfldHideCompanyWeight6Min
    End If
    Return oParam
  End Function
#End Region
#Region "Param fldHideCompanyWeight6Max"
  Friend Shared Function ParamfldHideCompanyWeight6Max(ByVal decfldHideCompanyWeight6Max As Decimal?) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyWeight6Max"
    oParam.SqlDbType = SqlDbType.Money
    If decfldHideCompanyWeight6Max Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = decfldHideCompanyWeight6Max
    End If
    Return oParam
  End Function
#End Region
#Region "Param fldHideCompanyWeight6Price"
  Friend Shared Function ParamfldHideCompanyWeight6Price(ByVal decfldHideCompanyWeight6Price As Decimal?) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyWeight6Price"
    oParam.SqlDbType = SqlDbType.Money
    If decfldHideCompanyWeight6Price Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = decfldHideCompanyWeight6Price
    End If
    Return oParam
  End Function
#End Region
#Region "Param fldHideCompanyWeight7Min"
  Friend Shared Function ParamfldHideCompanyWeight7Min(ByVal decfldHideCompanyWeight7Min As Decimal?) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyWeight7Min"
    oParam.SqlDbType = SqlDbType.Money
    If decfldHideCompanyWeight7Min Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = decfldHideCompanyWeight7Min
    End If
    Return oParam
  End Function
#End Region
#Region "Param fldHideCompanyWeight7Max"
  Friend Shared Function ParamfldHideCompanyWeight7Max(ByVal decfldHideCompanyWeight7Max As Decimal?) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyWeight7Max"
    oParam.SqlDbType = SqlDbType.Money
    If decfldHideCompanyWeight7Max Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = decfldHideCompanyWeight7Max
    End If
    Return oParam
  End Function
#End Region
#Region "Param fldHideCompanyWeight7Price"
  Friend Shared Function ParamfldHideCompanyWeight7Price(ByVal decfldHideCompanyWeight7Price As Decimal?) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyWeight7Price"
    oParam.SqlDbType = SqlDbType.Money
    If decfldHideCompanyWeight7Price Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = decfldHideCompanyWeight7Price
    End If
    Return oParam
  End Function
#End Region
#Region "Param fldHideCompanyWeight8Min"
  Friend Shared Function ParamfldHideCompanyWeight8Min(ByVal decfldHideCompanyWeight8Min As Decimal?) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyWeight8Min"
    oParam.SqlDbType = SqlDbType.Money
    If decfldHideCompanyWeight8Min Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = decfldHideCompanyWeight8Min
    End If
    Return oParam
  End Function
#End Region
#Region "Param fldHideCompanyWeight8Max"
  Friend Shared Function ParamfldHideCompanyWeight8Max(ByVal decfldHideCompanyWeight8Max As Decimal?) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyWeight8Max"
    oParam.SqlDbType = SqlDbType.Money
    If decfldHideCompanyWeight8Max Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = decfldHideCompanyWeight8Max
    End If
    Return oParam
  End Function
#End Region
#Region "Param fldHideCompanyWeight8Price"
  Friend Shared Function ParamfldHideCompanyWeight8Price(ByVal decfldHideCompanyWeight8Price As Decimal?) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyWeight8Price"
    oParam.SqlDbType = SqlDbType.Money
    If decfldHideCompanyWeight8Price Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = decfldHideCompanyWeight8Price
    End If
    Return oParam
  End Function
#End Region
#Region "Param fldHideCompanyWeight9Min"
  Friend Shared Function ParamfldHideCompanyWeight9Min(ByVal decfldHideCompanyWeight9Min As Decimal?) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyWeight9Min"
    oParam.SqlDbType = SqlDbType.Money
    If decfldHideCompanyWeight9Min Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = decfldHideCompanyWeight9Min
    End If
    Return oParam
  End Function
#End Region
#Region "Param fldHideCompanyWeight9Max"
  Friend Shared Function ParamfldHideCompanyWeight9Max(ByVal decfldHideCompanyWeight9Max As Decimal?) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyWeight9Max"
    oParam.SqlDbType = SqlDbType.Money
    If decfldHideCompanyWeight9Max Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = decfldHideCompanyWeight9Max
    End If
    Return oParam
  End Function
#End Region
#Region "Param fldHideCompanyWeight9Price"
  Friend Shared Function ParamfldHideCompanyWeight9Price(ByVal decfldHideCompanyWeight9Price As Decimal?) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyWeight9Price"
    oParam.SqlDbType = SqlDbType.Money
    If decfldHideCompanyWeight9Price Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = decfldHideCompanyWeight9Price
    End If
    Return oParam
  End Function
#End Region
#Region "Param fldHideCompanyWeight10Min"
  ''' <summary>
  ''' Last builder in the weight series, with the same Money and DBNull rules. The name must keep
  ''' its '@' prefix, since LookupDataTableFromTable strips the first character to find the column.
  ''' </summary>
  Friend Shared Function ParamfldHideCompanyWeight10Min(ByVal decfldHideCompanyWeight10Min As Decimal?) As SqlClient.SqlParameter
    Dim oParam As New SqlClient.SqlParameter
    oParam.ParameterName = "@fldHideCompanyWeight10Min"
    oParam.SqlDbType = SqlDbType.Money
    If decfldHideCompanyWeight10Min Is Nothing Then
      oParam.Value = DBNull.Value
    Else
      oParam.Value = decfldHideCompanyWeight10Min
    End If
    Return oParam
  End Function
#End Region
End Class
