' Builds one SqlParameter per product column, so commands on product rows can be filled without
' repeating the name, type and null handling at each call site. Each exact-match factory creates a
' new parameter, sets its @-prefixed name and SqlDbType, and turns an absent value into
' DBNull.Value: Nothing for strings, HasValue False for nullables. The non-nullable Long and
' Boolean factories always send their argument. The Like factories reuse the exact factory's
' parameter name but send a %-wrapped pattern passed through EscapeLikeWildcards, so a command
' uses one or the other for a column, not both. No factory keeps state, so calls can come in any
' order.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProduct

    Friend Shared Function ParamfldProductFixWeight(ByVal decfldProductFixWeight As Nullable(Of Decimal)) As SqlParameter
        ' A new parameter on every call matters because a SqlParameter can belong to only one
        ' SqlParameterCollection at a time, so adding one shared instance to a second command
        ' would throw.
        ParamfldProductFixWeight = New SqlParameter
        ParamfldProductFixWeight.ParameterName = "@fldProductFixWeight"
        ' The SQL money type is fixed-point with four decimal places and a range of about plus or
        ' minus 922 trillion, so a Decimal with finer fractions or a larger magnitude cannot be
        ' stored exactly as given.
        ParamfldProductFixWeight.SqlDbType = SqlDbType.Money
        ' An empty nullable must become DBNull.Value, because ADO.NET treats a Value of Nothing as
        ' a parameter that was not supplied rather than as SQL NULL.
        If (decfldProductFixWeight.HasValue = False) Then
            ParamfldProductFixWeight.Value = DBNull.Value
        Else
            ' Boxing a Nullable(Of Decimal) that has a value yields a plain boxed Decimal, so the
            ' parameter sees an ordinary number and not the wrapper.
            ParamfldProductFixWeight.Value = decfldProductFixWeight
        End If
    End Function

    ''' <summary>
    ''' Same shape as the fixed weight factory. Nothing gives NULL and any Decimal is sent as money,
    ''' with no comparison against the maximum weight here.
    ''' </summary>
    Friend Shared Function ParamfldProductMinWeight(ByVal decfldProductMinWeight As Nullable(Of Decimal)) As SqlParameter
        ParamfldProductMinWeight = New SqlParameter
        ParamfldProductMinWeight.ParameterName = "@fldProductMinWeight"
        ParamfldProductMinWeight.SqlDbType = SqlDbType.Money
        If (decfldProductMinWeight.HasValue = False) Then
            ParamfldProductMinWeight.Value = DBNull.Value
        Else
            ParamfldProductMinWeight.Value = decfldProductMinWeight
        End If
    End Function

    ''' <summary>
    ''' Built on its own like the minimum, so any ordering between the two limits has to be enforced
    ''' by the caller or the database.
    ''' </summary>
    Friend Shared Function ParamfldProductMaxWeight(ByVal decfldProductMaxWeight As Nullable(Of Decimal)) As SqlParameter
        ParamfldProductMaxWeight = New SqlParameter
        ParamfldProductMaxWeight.ParameterName = "@fldProductMaxWeight"
        ParamfldProductMaxWeight.SqlDbType = SqlDbType.Money
        If (decfldProductMaxWeight.HasValue = False) Then
            ParamfldProductMaxWeight.Value = DBNull.Value
        Else
            ParamfldProductMaxWeight.Value = decfldProductMaxWeight
        End If
    End Function

    ''' <summary>
    ''' Int16 maps exactly onto SmallInt, so every value the argument can hold, from -32768 to
    ''' 32767, fits the column type and nothing is narrowed. For example, CShort(3) is sent as 3 and
    ''' Nothing is sent as NULL.
    ''' </summary>
    Friend Shared Function ParamfldProductMSAGrade(ByVal shtfldProductMSAGrade As Nullable(Of Int16)) As SqlParameter
        ParamfldProductMSAGrade = New SqlParameter
        ParamfldProductMSAGrade.ParameterName = "@fldProductMSAGrade"
        ParamfldProductMSAGrade.SqlDbType = SqlDbType.SmallInt
        If (shtfldProductMSAGrade.HasValue = False) Then
            ParamfldProductMSAGrade.Value = DBNull.Value
        Else
            ParamfldProductMSAGrade.Value = shtfldProductMSAGrade
        End If
    End Function

    ''' <summary>
    ''' Only Nothing becomes NULL. An empty string is sent as an empty VarChar, so a caller that
    ''' wants NULL for blank input must convert it before calling.
    ''' </summary>
    Friend Shared Function ParamfldProductHungStyle(ByVal strfldProductHungStyle As String) As SqlParameter
        ParamfldProductHungStyle = New SqlParameter
        ParamfldProductHungStyle.ParameterName = "@fldProductHungStyle"
        ' No Size is set, so SqlClient takes the length from the value when the command runs, and
        ' a string longer than the column is left to the server.
        ParamfldProductHungStyle.SqlDbType = SqlDbType.VarChar
        If (strfldProductHungStyle Is Nothing) Then
            ParamfldProductHungStyle.Value = DBNull.Value
        Else
            ParamfldProductHungStyle.Value = strfldProductHungStyle
        End If
    End Function

    ''' <summary>
    ''' This builds a contains-search pattern. The text is wrapped in % so it matches anywhere in
    ''' the column, and any %, _ or [ in the input is bracketed so it matches literally. For
    ''' example, "50%" becomes "%50[%]%".
    ''' </summary>
    Friend Shared Function LikeParamfldProductHungStyle(ByVal strfldProductHungStyle As String) As SqlParameter
        LikeParamfldProductHungStyle = New SqlParameter
        ' This shares the name @fldProductHungStyle with the exact-match factory, so the SQL text
        ' decides whether it is compared with = or LIKE, and one command cannot carry both
        ' versions.
        LikeParamfldProductHungStyle.ParameterName = "@fldProductHungStyle"
        LikeParamfldProductHungStyle.SqlDbType = SqlDbType.VarChar
        ' Unlike the exact factory there is no Nothing branch, so the Value is always a pattern
        ' string and never DBNull.Value.
        LikeParamfldProductHungStyle.Value = "%" & EscapeLikeWildcards(strfldProductHungStyle) & "%"
    End Function

    ''' <summary>
    ''' The argument is a non-nullable Long, so this parameter can never carry NULL. Zero is sent as
    ''' 0, and a caller cannot express a missing grade through this factory.
    ''' </summary>
    Friend Shared Function ParamfldMSAGrillGradeID(ByVal lngfldMSAGrillGradeID As Long) As SqlParameter
        ParamfldMSAGrillGradeID = New SqlParameter
        ParamfldMSAGrillGradeID.ParameterName = "@fldMSAGrillGradeID"
        ' Long and BigInt are both signed 64-bit, so the value passes without any range loss.
        ParamfldMSAGrillGradeID.SqlDbType = SqlDbType.BigInt
        ParamfldMSAGrillGradeID.Value = lngfldMSAGrillGradeID
    End Function

    ''' <summary>
    ''' Same contract as the grill grade factory: always a BigInt and never NULL, with only the
    ''' parameter name differing.
    ''' </summary>
    Friend Shared Function ParamfldMSACornGradeID(ByVal lngfldMSACornGradeID As Long) As SqlParameter
        ParamfldMSACornGradeID = New SqlParameter
        ParamfldMSACornGradeID.ParameterName = "@fldMSACornGradeID"
        ParamfldMSACornGradeID.SqlDbType = SqlDbType.BigInt
        ParamfldMSACornGradeID.Value = lngfldMSACornGradeID
    End Function

    Friend Shared Function ParamfldMSARoastGradeID(ByVal lngfldMSARoastGradeID As Long) As SqlParameter
        ParamfldMSARoastGradeID = New SqlParameter
        ParamfldMSARoastGradeID.ParameterName = "@fldMSARoastGradeID"
        ParamfldMSARoastGradeID.SqlDbType = SqlDbType.BigInt
        ParamfldMSARoastGradeID.Value = lngfldMSARoastGradeID
    End Function

    ''' <summary>
    ''' Like its sibling grade IDs, any Long is accepted here without a range check.
    ''' </summary>
    Friend Shared Function ParamfldMSAStirFryGradeID(ByVal lngfldMSAStirFryGradeID As Long) As SqlParameter
        ParamfldMSAStirFryGradeID = New SqlParameter
        ParamfldMSAStirFryGradeID.ParameterName = "@fldMSAStirFryGradeID"
        ParamfldMSAStirFryGradeID.SqlDbType = SqlDbType.BigInt
        ParamfldMSAStirFryGradeID.Value = lngfldMSAStirFryGradeID
    End Function

    ''' <summary>
    ''' A caller with no slow-cook grade still has to pass some Long, because there is no nullable
    ''' path.
    ''' </summary>
    Friend Shared Function ParamfldMSASlowCookGradeID(ByVal lngfldMSASlowCookGradeID As Long) As SqlParameter
        ParamfldMSASlowCookGradeID = New SqlParameter
        ParamfldMSASlowCookGradeID.ParameterName = "@fldMSASlowCookGradeID"
        ParamfldMSASlowCookGradeID.SqlDbType = SqlDbType.BigInt
        ParamfldMSASlowCookGradeID.Value = lngfldMSASlowCookGradeID
    End Function

    ''' <summary>
    ''' This is the same BigInt pattern as the other grade IDs, with its own parameter name.
    ''' </summary>
    Friend Shared Function ParamfldMSAThinSliceGradeID(ByVal lngfldMSAThinSliceGradeID As Long) As SqlParameter
        ParamfldMSAThinSliceGradeID = New SqlParameter
        ParamfldMSAThinSliceGradeID.ParameterName = "@fldMSAThinSliceGradeID"
        ParamfldMSAThinSliceGradeID.SqlDbType = SqlDbType.BigInt
        ParamfldMSAThinSliceGradeID.Value = lngfldMSAThinSliceGradeID
    End Function

    ''' <summary>
    ''' Boolean maps to Bit, which SqlClient sends as 1 for True and 0 for False. With no nullable
    ''' wrapper, the active flag is always written.
    ''' </summary>
    Friend Shared Function ParamfldProductActive(ByVal blnfldProductActive As Boolean) As SqlParameter
        ParamfldProductActive = New SqlParameter
        ParamfldProductActive.ParameterName = "@fldProductActive"
        ParamfldProductActive.SqlDbType = SqlDbType.Bit
        ParamfldProductActive.Value = blnfldProductActive
    End Function

    ''' <summary>
    ''' This always sends 0 or 1, so a command that should leave this column unchanged must leave
    ''' out the parameter rather than pass a neutral value.
    ''' </summary>
    Friend Shared Function ParamfldProductEnterPieces(ByVal blnfldProductEnterPieces As Boolean) As SqlParameter
        ParamfldProductEnterPieces = New SqlParameter
        ParamfldProductEnterPieces.ParameterName = "@fldProductEnterPieces"
        ParamfldProductEnterPieces.SqlDbType = SqlDbType.Bit
        ParamfldProductEnterPieces.Value = blnfldProductEnterPieces
    End Function

    ''' <summary>
    ''' Price also uses money, so a price such as 12.345678D is stored to four decimal places, and
    ''' Nothing stores NULL rather than zero.
    ''' </summary>
    Friend Shared Function ParamfldProductPrice(ByVal decfldProductPrice As Nullable(Of Decimal)) As SqlParameter
        ParamfldProductPrice = New SqlParameter
        ParamfldProductPrice.ParameterName = "@fldProductPrice"
        ParamfldProductPrice.SqlDbType = SqlDbType.Money
        If (decfldProductPrice.HasValue = False) Then
            ParamfldProductPrice.Value = DBNull.Value
        Else
            ParamfldProductPrice.Value = decfldProductPrice
        End If
    End Function

    ''' <summary>
    ''' Non-nullable like the active flag, so the expiry switch is always written as 0 or 1.
    ''' </summary>
    Friend Shared Function ParamfldProductUseExpiry(ByVal blnfldProductUseExpiry As Boolean) As SqlParameter
        ParamfldProductUseExpiry = New SqlParameter
        ParamfldProductUseExpiry.ParameterName = "@fldProductUseExpiry"
        ParamfldProductUseExpiry.SqlDbType = SqlDbType.Bit
        ParamfldProductUseExpiry.Value = blnfldProductUseExpiry
    End Function

    ''' <summary>
    ''' A tare of 0 is a real value and is sent as 0; only Nothing produces NULL.
    ''' </summary>
    Friend Shared Function ParamfldProductTareWeight(ByVal decfldProductTareWeight As Nullable(Of Decimal)) As SqlParameter
        ParamfldProductTareWeight = New SqlParameter
        ParamfldProductTareWeight.ParameterName = "@fldProductTareWeight"
        ParamfldProductTareWeight.SqlDbType = SqlDbType.Money
        If (decfldProductTareWeight.HasValue = False) Then
            ParamfldProductTareWeight.Value = DBNull.Value
        Else
            ParamfldProductTareWeight.Value = decfldProductTareWeight
        End If
    End Function

    ''' <summary>
    ''' Integer and Int are both 32-bit, so nothing is narrowed. Nothing stores NULL, which is not
    ''' the same as a type ID of 0.
    ''' </summary>
    Friend Shared Function ParamfldProductTypeID(ByVal intfldProductTypeID As Nullable(Of Integer)) As SqlParameter
        ParamfldProductTypeID = New SqlParameter
        ParamfldProductTypeID.ParameterName = "@fldProductTypeID"
        ParamfldProductTypeID.SqlDbType = SqlDbType.Int
        If (intfldProductTypeID.HasValue = False) Then
            ParamfldProductTypeID.Value = DBNull.Value
        Else
            ParamfldProductTypeID.Value = intfldProductTypeID
        End If
    End Function


    ''' <summary>
    ''' Nullable(Of Boolean) gives this Bit three states: True is sent as 1, False as 0 and Nothing
    ''' as NULL. The active and expiry flags cannot be NULL.
    ''' </summary>
    Friend Shared Function ParamfldProductTax(ByVal blnfldProductTax As Nullable(Of Boolean)) As SqlParameter
        ParamfldProductTax = New SqlParameter
        ParamfldProductTax.ParameterName = "@fldProductTax"
        ParamfldProductTax.SqlDbType = SqlDbType.Bit
        If (blnfldProductTax.HasValue = False) Then
            ParamfldProductTax.Value = DBNull.Value
        Else
            ParamfldProductTax.Value = blnfldProductTax
        End If
    End Function

    ''' <summary>
    ''' This is also a three-state Bit, so SQL that tests the column for False will not match rows
    ''' written with Nothing.
    ''' </summary>
    Friend Shared Function ParamfldProductWeightBase(ByVal blnfldProductWeightBase As Nullable(Of Boolean)) As SqlParameter
        ParamfldProductWeightBase = New SqlParameter
        ParamfldProductWeightBase.ParameterName = "@fldProductWeightBase"
        ParamfldProductWeightBase.SqlDbType = SqlDbType.Bit
        If (blnfldProductWeightBase.HasValue = False) Then
            ParamfldProductWeightBase.Value = DBNull.Value
        Else
            ParamfldProductWeightBase.Value = blnfldProductWeightBase
        End If
    End Function

    ''' <summary>
    ''' Same SmallInt mapping as the grade factory: CShort(12) goes as 12 and Nothing goes as NULL.
    ''' </summary>
    Friend Shared Function ParamfldSpecieCode(ByVal shtfldSpecieCode As Nullable(Of Int16)) As SqlParameter
        ParamfldSpecieCode = New SqlParameter
        ParamfldSpecieCode.ParameterName = "@fldSpecieCode"
        ParamfldSpecieCode.SqlDbType = SqlDbType.SmallInt
        If (shtfldSpecieCode.HasValue = False) Then
            ParamfldSpecieCode.Value = DBNull.Value
        Else
            ParamfldSpecieCode.Value = shtfldSpecieCode
        End If
    End Function

    ''' <summary>
    ''' Exact-match string factory. Nothing gives NULL, and any other string, blank included, is
    ''' sent as written.
    ''' </summary>
    Friend Shared Function ParamfldProductPackage(ByVal strfldProductPackage As String) As SqlParameter
        ParamfldProductPackage = New SqlParameter
        ParamfldProductPackage.ParameterName = "@fldProductPackage"
        ParamfldProductPackage.SqlDbType = SqlDbType.VarChar
        If (strfldProductPackage Is Nothing) Then
            ParamfldProductPackage.Value = DBNull.Value
        Else
            ParamfldProductPackage.Value = strfldProductPackage
        End If
    End Function

    ''' <summary>
    ''' Wraps the escaped package text in %, so "box" becomes "%box%" and matches any value that
    ''' contains it. The result is never NULL.
    ''' </summary>
    Friend Shared Function LikeParamfldProductPackage(ByVal strfldProductPackage As String) As SqlParameter
        LikeParamfldProductPackage = New SqlParameter
        LikeParamfldProductPackage.ParameterName = "@fldProductPackage"
        LikeParamfldProductPackage.SqlDbType = SqlDbType.VarChar
        LikeParamfldProductPackage.Value = "%" & EscapeLikeWildcards(strfldProductPackage) & "%"
    End Function

    ''' <summary>
    ''' The grade here is free text sent as VarChar, separate from the numeric MSA grade above.
    ''' </summary>
    Friend Shared Function ParamfldProductGrade(ByVal strfldProductGrade As String) As SqlParameter
        ParamfldProductGrade = New SqlParameter
        ParamfldProductGrade.ParameterName = "@fldProductGrade"
        ParamfldProductGrade.SqlDbType = SqlDbType.VarChar
        If (strfldProductGrade Is Nothing) Then
            ParamfldProductGrade.Value = DBNull.Value
        Else
            ParamfldProductGrade.Value = strfldProductGrade
        End If
    End Function

    Friend Shared Function LikeParamfldProductGrade(ByVal strfldProductGrade As String) As SqlParameter
        LikeParamfldProductGrade = New SqlParameter
        LikeParamfldProductGrade.ParameterName = "@fldProductGrade"
        LikeParamfldProductGrade.SqlDbType = SqlDbType.VarChar
        LikeParamfldProductGrade.Value = "%" & EscapeLikeWildcards(strfldProductGrade) & "%"
    End Function

    ''' <summary>
    ''' Nothing gives NULL and an empty code is sent as an empty string, so the two stay distinct in
    ''' the column.
    ''' </summary>
    Friend Shared Function ParamfldProductAccountingCode(ByVal strfldProductAccountingCode As String) As SqlParameter
        ParamfldProductAccountingCode = New SqlParameter
        ParamfldProductAccountingCode.ParameterName = "@fldProductAccountingCode"
        ParamfldProductAccountingCode.SqlDbType = SqlDbType.VarChar
        If (strfldProductAccountingCode Is Nothing) Then
            ParamfldProductAccountingCode.Value = DBNull.Value
        Else
            ParamfldProductAccountingCode.Value = strfldProductAccountingCode
        End If
    End Function

    ''' <summary>
    ''' This builds a contains pattern for the accounting code, with any literal %, _ or [
    ''' bracketed. The argument must not be Nothing.
    ''' </summary>
    Friend Shared Function LikeParamfldProductAccountingCode(ByVal strfldProductAccountingCode As String) As SqlParameter
        ' The caller's SQL must use LIKE with this parameter for the contains match to work.
        ' Compared with =, the % signs would be matched literally and almost nothing would match.
        LikeParamfldProductAccountingCode = New SqlParameter
        LikeParamfldProductAccountingCode.ParameterName = "@fldProductAccountingCode"
        LikeParamfldProductAccountingCode.SqlDbType = SqlDbType.VarChar
        LikeParamfldProductAccountingCode.Value = "%" & EscapeLikeWildcards(strfldProductAccountingCode) & "%"
    End Function

    ''' <summary>
    ''' Money type again, so levels keep four decimal places, and Nothing stores NULL rather than
    ''' zero.
    ''' </summary>
    Friend Shared Function ParamfldProductMinLevel(ByVal decfldProductMinLevel As Nullable(Of Decimal)) As SqlParameter
        ParamfldProductMinLevel = New SqlParameter
        ParamfldProductMinLevel.ParameterName = "@fldProductMinLevel"
        ParamfldProductMinLevel.SqlDbType = SqlDbType.Money
        If (decfldProductMinLevel.HasValue = False) Then
            ParamfldProductMinLevel.Value = DBNull.Value
        Else
            ParamfldProductMinLevel.Value = decfldProductMinLevel
        End If
    End Function

    ''' <summary>
    ''' Same Nothing-to-NULL rule and money type as the price.
    ''' </summary>
    Friend Shared Function ParamfldProductValue(ByVal decfldProductValue As Nullable(Of Decimal)) As SqlParameter
        ParamfldProductValue = New SqlParameter
        ParamfldProductValue.ParameterName = "@fldProductValue"
        ParamfldProductValue.SqlDbType = SqlDbType.Money
        If (decfldProductValue.HasValue = False) Then
            ParamfldProductValue.Value = DBNull.Value
        Else
            ParamfldProductValue.Value = decfldProductValue
        End If
    End Function

    ''' <summary>
    ''' The level is sent as money like the other quantities, so it keeps up to four decimal places.
    ''' </summary>
    Friend Shared Function ParamfldProductLevel(ByVal decfldProductLevel As Nullable(Of Decimal)) As SqlParameter
        ParamfldProductLevel = New SqlParameter
        ParamfldProductLevel.ParameterName = "@fldProductLevel"
        ParamfldProductLevel.SqlDbType = SqlDbType.Money
        If (decfldProductLevel.HasValue = False) Then
            ParamfldProductLevel.Value = DBNull.Value
        Else
            ParamfldProductLevel.Value = decfldProductLevel
        End If
    End Function

    ''' <summary>
    ''' Pieces is a whole-number Int, unlike the money-typed weights and levels, so fractional
    ''' counts cannot be passed.
    ''' </summary>
    Friend Shared Function ParamfldProductPieces(ByVal intfldProductPieces As Nullable(Of Integer)) As SqlParameter
        ParamfldProductPieces = New SqlParameter
        ParamfldProductPieces.ParameterName = "@fldProductPieces"
        ParamfldProductPieces.SqlDbType = SqlDbType.Int
        If (intfldProductPieces.HasValue = False) Then
            ParamfldProductPieces.Value = DBNull.Value
        Else
            ParamfldProductPieces.Value = intfldProductPieces
        End If
    End Function

    Friend Shared Function ParamfldProductMinLevel2(ByVal decfldProductMinLevel2 As Nullable(Of Decimal)) As SqlParameter
        ParamfldProductMinLevel2 = New SqlParameter
        ParamfldProductMinLevel2.ParameterName = "@fldProductMinLevel2"
        ParamfldProductMinLevel2.SqlDbType = SqlDbType.Money
        If (decfldProductMinLevel2.HasValue = False) Then
            ParamfldProductMinLevel2.Value = DBNull.Value
        Else
            ParamfldProductMinLevel2.Value = decfldProductMinLevel2
        End If
    End Function

    ''' <summary>
    ''' No ordering between this maximum and either minimum level is checked here.
    ''' </summary>
    Friend Shared Function ParamfldProductMaxLevel(ByVal decfldProductMaxLevel As Nullable(Of Decimal)) As SqlParameter
        ParamfldProductMaxLevel = New SqlParameter
        ParamfldProductMaxLevel.ParameterName = "@fldProductMaxLevel"
        ParamfldProductMaxLevel.SqlDbType = SqlDbType.Money
        If (decfldProductMaxLevel.HasValue = False) Then
            ParamfldProductMaxLevel.Value = DBNull.Value
        Else
            ParamfldProductMaxLevel.Value = decfldProductMaxLevel
        End If
    End Function

    ''' <summary>
    ''' The level days value is text, not a number, so whatever format the caller builds is sent as
    ''' is, and only Nothing becomes NULL.
    ''' </summary>
    Friend Shared Function ParamfldProductLevelDays(ByVal strfldProductLevelDays As String) As SqlParameter
        ParamfldProductLevelDays = New SqlParameter
        ParamfldProductLevelDays.ParameterName = "@fldProductLevelDays"
        ParamfldProductLevelDays.SqlDbType = SqlDbType.VarChar
        If (strfldProductLevelDays Is Nothing) Then
            ParamfldProductLevelDays.Value = DBNull.Value
        Else
            ParamfldProductLevelDays.Value = strfldProductLevelDays
        End If
    End Function

    ''' <summary>
    ''' The argument is always turned into a contains pattern, so even an exact value such as "5"
    ''' also matches longer text that contains it.
    ''' </summary>
    Friend Shared Function LikeParamfldProductLevelDays(ByVal strfldProductLevelDays As String) As SqlParameter
        LikeParamfldProductLevelDays = New SqlParameter
        LikeParamfldProductLevelDays.ParameterName = "@fldProductLevelDays"
        LikeParamfldProductLevelDays.SqlDbType = SqlDbType.VarChar
        LikeParamfldProductLevelDays.Value = "%" & EscapeLikeWildcards(strfldProductLevelDays) & "%"
    End Function

    ''' <summary>
    ''' Second level days text with its own name; a blank string and Nothing still produce different
    ''' stored values.
    ''' </summary>
    Friend Shared Function ParamfldProductLevelDays2(ByVal strfldProductLevelDays2 As String) As SqlParameter
        ParamfldProductLevelDays2 = New SqlParameter
        ParamfldProductLevelDays2.ParameterName = "@fldProductLevelDays2"
        ParamfldProductLevelDays2.SqlDbType = SqlDbType.VarChar
        If (strfldProductLevelDays2 Is Nothing) Then
            ParamfldProductLevelDays2.Value = DBNull.Value
        Else
            ParamfldProductLevelDays2.Value = strfldProductLevelDays2
        End If
    End Function

    ''' <summary>
    ''' This builds a contains pattern with any literal %, _ or [ bracketed, and it needs a
    ''' non-Nothing argument.
    ''' </summary>
    Friend Shared Function LikeParamfldProductLevelDays2(ByVal strfldProductLevelDays2 As String) As SqlParameter
        ' This uses the same parameter name as the exact version, so the two are alternatives
        ' within one command.
        LikeParamfldProductLevelDays2 = New SqlParameter
        LikeParamfldProductLevelDays2.ParameterName = "@fldProductLevelDays2"
        LikeParamfldProductLevelDays2.SqlDbType = SqlDbType.VarChar
        LikeParamfldProductLevelDays2.Value = "%" & EscapeLikeWildcards(strfldProductLevelDays2) & "%"
    End Function

    Friend Shared Function ParamfldProductLastPrint(ByVal dtfldProductLastPrint As Nullable(Of Date)) As SqlParameter
        ParamfldProductLastPrint = New SqlParameter
        ParamfldProductLastPrint.ParameterName = "@fldProductLastPrint"
        ' SqlDbType.DateTime rounds to steps of about three milliseconds and cannot hold
        ' Date.MinValue, the default of an unassigned VB Date, so such a value fails when the
        ' command runs. Pass Nothing to get NULL instead.
        ParamfldProductLastPrint.SqlDbType = SqlDbType.DateTime
        If (dtfldProductLastPrint.HasValue = False) Then
            ParamfldProductLastPrint.Value = DBNull.Value
        Else
            ' The full Date, time of day included, is sent, and nothing here cuts it down to the
            ' day.
            ParamfldProductLastPrint.Value = dtfldProductLastPrint
        End If
    End Function

    ''' <summary>
    ''' This is a three-state Bit; Nothing is sent as NULL, which is neither 0 nor 1.
    ''' </summary>
    Friend Shared Function ParamfldProductTriger(ByVal blnfldProductTriger As Nullable(Of Boolean)) As SqlParameter
        ParamfldProductTriger = New SqlParameter
        ParamfldProductTriger.ParameterName = "@fldProductTriger"
        ParamfldProductTriger.SqlDbType = SqlDbType.Bit
        If (blnfldProductTriger.HasValue = False) Then
            ParamfldProductTriger.Value = DBNull.Value
        Else
            ParamfldProductTriger.Value = blnfldProductTriger
        End If
    End Function

    ''' <summary>
    ''' The same DateTime limits apply: millisecond detail is rounded, and only Nothing produces
    ''' NULL.
    ''' </summary>
    Friend Shared Function ParamfldProductLastWarning(ByVal dtfldProductLastWarning As Nullable(Of Date)) As SqlParameter
        ParamfldProductLastWarning = New SqlParameter
        ParamfldProductLastWarning.ParameterName = "@fldProductLastWarning"
        ParamfldProductLastWarning.SqlDbType = SqlDbType.DateTime
        If (dtfldProductLastWarning.HasValue = False) Then
            ParamfldProductLastWarning.Value = DBNull.Value
        Else
            ParamfldProductLastWarning.Value = dtfldProductLastWarning
        End If
    End Function

    Friend Shared Function ParamfldProductMaxLevel2(ByVal decfldProductMaxLevel2 As Nullable(Of Decimal)) As SqlParameter
        ParamfldProductMaxLevel2 = New SqlParameter
        ParamfldProductMaxLevel2.ParameterName = "@fldProductMaxLevel2"
        ParamfldProductMaxLevel2.SqlDbType = SqlDbType.Money
        If (decfldProductMaxLevel2.HasValue = False) Then
            ParamfldProductMaxLevel2.Value = DBNull.Value
        Else
            ParamfldProductMaxLevel2.Value = decfldProductMaxLevel2
        End If
    End Function

    ''' <summary>
    ''' The level weight is money-typed, so the same four-decimal limit applies as for the other
    ''' weights.
    ''' </summary>
    Friend Shared Function ParamfldProductLevelWeight(ByVal decfldProductLevelWeight As Nullable(Of Decimal)) As SqlParameter
        ParamfldProductLevelWeight = New SqlParameter
        ParamfldProductLevelWeight.ParameterName = "@fldProductLevelWeight"
        ParamfldProductLevelWeight.SqlDbType = SqlDbType.Money
        If (decfldProductLevelWeight.HasValue = False) Then
            ParamfldProductLevelWeight.Value = DBNull.Value
        Else
            ParamfldProductLevelWeight.Value = decfldProductLevelWeight
        End If
    End Function

    ''' <summary>
    ''' This counter flag is a Bit, despite its name, so it is sent as 1, 0 or NULL and never as a
    ''' count.
    ''' </summary>
    Friend Shared Function ParamfldProductCounter(ByVal blnfldProductCounter As Nullable(Of Boolean)) As SqlParameter
        ParamfldProductCounter = New SqlParameter
        ParamfldProductCounter.ParameterName = "@fldProductCounter"
        ParamfldProductCounter.SqlDbType = SqlDbType.Bit
        If (blnfldProductCounter.HasValue = False) Then
            ParamfldProductCounter.Value = DBNull.Value
        Else
            ParamfldProductCounter.Value = blnfldProductCounter
        End If
    End Function

    ''' <summary>
    ''' Shelf size is an Int, so a size of 0 is sent as 0 and is not the same as a missing size.
    ''' </summary>
    Friend Shared Function ParamfldProductShelfSize(ByVal intfldProductShelfSize As Nullable(Of Integer)) As SqlParameter
        ParamfldProductShelfSize = New SqlParameter
        ParamfldProductShelfSize.ParameterName = "@fldProductShelfSize"
        ParamfldProductShelfSize.SqlDbType = SqlDbType.Int
        If (intfldProductShelfSize.HasValue = False) Then
            ParamfldProductShelfSize.Value = DBNull.Value
        Else
            ParamfldProductShelfSize.Value = intfldProductShelfSize
        End If
    End Function

    ''' <summary>
    ''' Nothing gives NULL and any Integer, negatives included, is sent without a range check.
    ''' </summary>
    Friend Shared Function ParamfldProductPicked(ByVal intfldProductPicked As Nullable(Of Integer)) As SqlParameter
        ParamfldProductPicked = New SqlParameter
        ParamfldProductPicked.ParameterName = "@fldProductPicked"
        ParamfldProductPicked.SqlDbType = SqlDbType.Int
        If (intfldProductPicked.HasValue = False) Then
            ParamfldProductPicked.Value = DBNull.Value
        Else
            ParamfldProductPicked.Value = intfldProductPicked
        End If
    End Function

    ''' <summary>
    ''' Nullable(Of Long) lets a location ID be NULL, unlike the grade IDs, whose factories only
    ''' take a plain Long.
    ''' </summary>
    Friend Shared Function ParamfldProductLocationID(ByVal lngfldProductLocationID As Nullable(Of Long)) As SqlParameter
        ParamfldProductLocationID = New SqlParameter
        ParamfldProductLocationID.ParameterName = "@fldProductLocationID"
        ' BigInt matches Long in width, so large IDs pass through unchanged.
        ParamfldProductLocationID.SqlDbType = SqlDbType.BigInt
        If (lngfldProductLocationID.HasValue = False) Then
            ParamfldProductLocationID.Value = DBNull.Value
        Else
            ParamfldProductLocationID.Value = lngfldProductLocationID
        End If
    End Function

    ''' <summary>
    ''' The customer code is sent as VarChar; Nothing gives NULL and any other string is sent
    ''' unchanged, including leading or trailing spaces.
    ''' </summary>
    Friend Shared Function ParamfldProductCustCode(ByVal strfldProductCustCode As String) As SqlParameter
        ParamfldProductCustCode = New SqlParameter
        ParamfldProductCustCode.ParameterName = "@fldProductCustCode"
        ParamfldProductCustCode.SqlDbType = SqlDbType.VarChar
        If (strfldProductCustCode Is Nothing) Then
            ParamfldProductCustCode.Value = DBNull.Value
        Else
            ParamfldProductCustCode.Value = strfldProductCustCode
        End If
    End Function

    ''' <summary>
    ''' This builds a contains pattern with any literal %, _ or [ bracketed. The argument
    ''' must not be Nothing.
    ''' </summary>
    Friend Shared Function LikeParamfldProductCustCode(ByVal strfldProductCustCode As String) As SqlParameter
        ' This uses the same name as the exact customer code factory, so a command can hold only
        ' one of the two.
        LikeParamfldProductCustCode = New SqlParameter
        LikeParamfldProductCustCode.ParameterName = "@fldProductCustCode"
        LikeParamfldProductCustCode.SqlDbType = SqlDbType.VarChar
        LikeParamfldProductCustCode.Value = "%" & EscapeLikeWildcards(strfldProductCustCode) & "%"
    End Function

    ''' <summary>
    ''' This is a three-state Bit, so a query filtering on False does not return rows stored with
    ''' NULL.
    ''' </summary>
    Friend Shared Function ParamfldProductNonInventory(ByVal blnfldProductNonInventory As Nullable(Of Boolean)) As SqlParameter
        ParamfldProductNonInventory = New SqlParameter
        ParamfldProductNonInventory.ParameterName = "@fldProductNonInventory"
        ParamfldProductNonInventory.SqlDbType = SqlDbType.Bit
        If (blnfldProductNonInventory.HasValue = False) Then
            ParamfldProductNonInventory.Value = DBNull.Value
        Else
            ParamfldProductNonInventory.Value = blnfldProductNonInventory
        End If
    End Function

    ''' <summary>
    ''' Packets is money-typed, so fractional packet counts such as 1.5 keep up to four decimal
    ''' places.
    ''' </summary>
    Friend Shared Function ParamfldProductPackets(ByVal decfldProductPackets As Nullable(Of Decimal)) As SqlParameter
        ParamfldProductPackets = New SqlParameter
        ParamfldProductPackets.ParameterName = "@fldProductPackets"
        ParamfldProductPackets.SqlDbType = SqlDbType.Money
        If (decfldProductPackets.HasValue = False) Then
            ParamfldProductPackets.Value = DBNull.Value
        Else
            ParamfldProductPackets.Value = decfldProductPackets
        End If
    End Function

    ''' <summary>
    ''' Packed is money-typed like packets, so it allows fractions, unlike the Int pieces count.
    ''' </summary>
    Friend Shared Function ParamfldProductPacked(ByVal decfldProductPacked As Nullable(Of Decimal)) As SqlParameter
        ParamfldProductPacked = New SqlParameter
        ParamfldProductPacked.ParameterName = "@fldProductPacked"
        ParamfldProductPacked.SqlDbType = SqlDbType.Money
        If (decfldProductPacked.HasValue = False) Then
            ParamfldProductPacked.Value = DBNull.Value
        Else
            ParamfldProductPacked.Value = decfldProductPacked
        End If
    End Function

    ''' <summary>
    ''' The packed weight follows the same money and NULL handling as the other weights.
    ''' </summary>
    Friend Shared Function ParamfldProductPackedWeight(ByVal decfldProductPackedWeight As Nullable(Of Decimal)) As SqlParameter
        ParamfldProductPackedWeight = New SqlParameter
        ParamfldProductPackedWeight.ParameterName = "@fldProductPackedWeight"
        ParamfldProductPackedWeight.SqlDbType = SqlDbType.Money
        If (decfldProductPackedWeight.HasValue = False) Then
            ParamfldProductPackedWeight.Value = DBNull.Value
        Else
            ParamfldProductPackedWeight.Value = decfldProductPackedWeight
        End If
    End Function

    ''' <summary>
    ''' Allergen text is sent whole as VarChar, and its length is taken from the string because no
    ''' Size is set.
    ''' </summary>
    Friend Shared Function ParamfldProductNutritionAllergens(ByVal strfldProductNutritionAllergens As String) As SqlParameter
        ParamfldProductNutritionAllergens = New SqlParameter
        ParamfldProductNutritionAllergens.ParameterName = "@fldProductNutritionAllergens"
        ParamfldProductNutritionAllergens.SqlDbType = SqlDbType.VarChar
        If (strfldProductNutritionAllergens Is Nothing) Then
            ParamfldProductNutritionAllergens.Value = DBNull.Value
        Else
            ParamfldProductNutritionAllergens.Value = strfldProductNutritionAllergens
        End If
    End Function

    ''' <summary>
    ''' Example: "nut" becomes "%nut%", which matches any allergen text containing nut, such as a
    ''' longer word, because the match is on substrings.
    ''' </summary>
    Friend Shared Function LikeParamfldProductNutritionAllergens(ByVal strfldProductNutritionAllergens As String) As SqlParameter
        LikeParamfldProductNutritionAllergens = New SqlParameter
        LikeParamfldProductNutritionAllergens.ParameterName = "@fldProductNutritionAllergens"
        LikeParamfldProductNutritionAllergens.SqlDbType = SqlDbType.VarChar
        LikeParamfldProductNutritionAllergens.Value = "%" & EscapeLikeWildcards(strfldProductNutritionAllergens) & "%"
    End Function

    ''' <summary>
    ''' Same string rule: Nothing gives NULL and every other value, blank included, is sent as is.
    ''' </summary>
    Friend Shared Function ParamfldProductNutritionIngredients(ByVal strfldProductNutritionIngredients As String) As SqlParameter
        ParamfldProductNutritionIngredients = New SqlParameter
        ParamfldProductNutritionIngredients.ParameterName = "@fldProductNutritionIngredients"
        ParamfldProductNutritionIngredients.SqlDbType = SqlDbType.VarChar
        If (strfldProductNutritionIngredients Is Nothing) Then
            ParamfldProductNutritionIngredients.Value = DBNull.Value
        Else
            ParamfldProductNutritionIngredients.Value = strfldProductNutritionIngredients
        End If
    End Function

    ''' <summary>
    ''' This builds a contains pattern with any literal %, _ or [ bracketed. The argument
    ''' must not be Nothing.
    ''' </summary>
    Friend Shared Function LikeParamfldProductNutritionIngredients(ByVal strfldProductNutritionIngredients As String) As SqlParameter
        ' This shares @fldProductNutritionIngredients with the exact factory, so the SQL must use
        ' LIKE for the pattern to act as a contains match.
        LikeParamfldProductNutritionIngredients = New SqlParameter
        LikeParamfldProductNutritionIngredients.ParameterName = "@fldProductNutritionIngredients"
        LikeParamfldProductNutritionIngredients.SqlDbType = SqlDbType.VarChar
        LikeParamfldProductNutritionIngredients.Value = "%" & EscapeLikeWildcards(strfldProductNutritionIngredients) & "%"
    End Function

    ''' <summary>
    ''' The nutrition amounts from here on are all money-typed Decimals. Nothing gives NULL, and a
    ''' value of 0 is stored as 0.
    ''' </summary>
    Friend Shared Function ParamfldProductNutritionPotassium(ByVal decfldProductNutritionPotassium As Nullable(Of Decimal)) As SqlParameter
        ParamfldProductNutritionPotassium = New SqlParameter
        ParamfldProductNutritionPotassium.ParameterName = "@fldProductNutritionPotassium"
        ParamfldProductNutritionPotassium.SqlDbType = SqlDbType.Money
        If (decfldProductNutritionPotassium.HasValue = False) Then
            ParamfldProductNutritionPotassium.Value = DBNull.Value
        Else
            ParamfldProductNutritionPotassium.Value = decfldProductNutritionPotassium
        End If
    End Function

    ''' <summary>
    ''' The sodium amount keeps at most four decimal places once it is stored as money.
    ''' </summary>
    Friend Shared Function ParamfldProductNutritionSodium(ByVal decfldProductNutritionSodium As Nullable(Of Decimal)) As SqlParameter
        ParamfldProductNutritionSodium = New SqlParameter
        ParamfldProductNutritionSodium.ParameterName = "@fldProductNutritionSodium"
        ParamfldProductNutritionSodium.SqlDbType = SqlDbType.Money
        If (decfldProductNutritionSodium.HasValue = False) Then
            ParamfldProductNutritionSodium.Value = DBNull.Value
        Else
            ParamfldProductNutritionSodium.Value = decfldProductNutritionSodium
        End If
    End Function

    ''' <summary>
    ''' Same pattern as the other nutrition amounts; only the parameter name differs.
    ''' </summary>
    Friend Shared Function ParamfldProductNutritionSugars(ByVal decfldProductNutritionSugars As Nullable(Of Decimal)) As SqlParameter
        ParamfldProductNutritionSugars = New SqlParameter
        ParamfldProductNutritionSugars.ParameterName = "@fldProductNutritionSugars"
        ParamfldProductNutritionSugars.SqlDbType = SqlDbType.Money
        If (decfldProductNutritionSugars.HasValue = False) Then
            ParamfldProductNutritionSugars.Value = DBNull.Value
        Else
            ParamfldProductNutritionSugars.Value = decfldProductNutritionSugars
        End If
    End Function

    ''' <summary>
    ''' Total carbohydrate is a separate parameter from sugars; neither factory checks one against
    ''' the other.
    ''' </summary>
    Friend Shared Function ParamfldProductNutritionCarbTotal(ByVal decfldProductNutritionCarbTotal As Nullable(Of Decimal)) As SqlParameter
        ParamfldProductNutritionCarbTotal = New SqlParameter
        ParamfldProductNutritionCarbTotal.ParameterName = "@fldProductNutritionCarbTotal"
        ParamfldProductNutritionCarbTotal.SqlDbType = SqlDbType.Money
        If (decfldProductNutritionCarbTotal.HasValue = False) Then
            ParamfldProductNutritionCarbTotal.Value = DBNull.Value
        Else
            ParamfldProductNutritionCarbTotal.Value = decfldProductNutritionCarbTotal
        End If
    End Function

    ''' <summary>
    ''' Fat and total fat are separate parameters with separate names, and neither is derived from
    ''' the other.
    ''' </summary>
    Friend Shared Function ParamfldProductNutritionFat(ByVal decfldProductNutritionFat As Nullable(Of Decimal)) As SqlParameter
        ParamfldProductNutritionFat = New SqlParameter
        ParamfldProductNutritionFat.ParameterName = "@fldProductNutritionFat"
        ParamfldProductNutritionFat.SqlDbType = SqlDbType.Money
        If (decfldProductNutritionFat.HasValue = False) Then
            ParamfldProductNutritionFat.Value = DBNull.Value
        Else
            ParamfldProductNutritionFat.Value = decfldProductNutritionFat
        End If
    End Function

    ''' <summary>
    ''' Total fat is sent as given; no sum with the fat value is computed here.
    ''' </summary>
    Friend Shared Function ParamfldProductNutritionFatTotal(ByVal decfldProductNutritionFatTotal As Nullable(Of Decimal)) As SqlParameter
        ParamfldProductNutritionFatTotal = New SqlParameter
        ParamfldProductNutritionFatTotal.ParameterName = "@fldProductNutritionFatTotal"
        ParamfldProductNutritionFatTotal.SqlDbType = SqlDbType.Money
        If (decfldProductNutritionFatTotal.HasValue = False) Then
            ParamfldProductNutritionFatTotal.Value = DBNull.Value
        Else
            ParamfldProductNutritionFatTotal.Value = decfldProductNutritionFatTotal
        End If
    End Function

    ''' <summary>
    ''' Protein follows the same nullable-to-money mapping as the other nutrition values.
    ''' </summary>
    Friend Shared Function ParamfldProductNutritionProtein(ByVal decfldProductNutritionProtein As Nullable(Of Decimal)) As SqlParameter
        ParamfldProductNutritionProtein = New SqlParameter
        ParamfldProductNutritionProtein.ParameterName = "@fldProductNutritionProtein"
        ParamfldProductNutritionProtein.SqlDbType = SqlDbType.Money
        If (decfldProductNutritionProtein.HasValue = False) Then
            ParamfldProductNutritionProtein.Value = DBNull.Value
        Else
            ParamfldProductNutritionProtein.Value = decfldProductNutritionProtein
        End If
    End Function

    ''' <summary>
    ''' A negative energy passes through unchanged, because no range check is done before it is
    ''' sent.
    ''' </summary>
    Friend Shared Function ParamfldProductNutritionEnergy(ByVal decfldProductNutritionEnergy As Nullable(Of Decimal)) As SqlParameter
        ParamfldProductNutritionEnergy = New SqlParameter
        ParamfldProductNutritionEnergy.ParameterName = "@fldProductNutritionEnergy"
        ParamfldProductNutritionEnergy.SqlDbType = SqlDbType.Money
        If (decfldProductNutritionEnergy.HasValue = False) Then
            ParamfldProductNutritionEnergy.Value = DBNull.Value
        Else
            ParamfldProductNutritionEnergy.Value = decfldProductNutritionEnergy
        End If
    End Function

    ''' <summary>
    ''' The serving size uses the same money type, so any Decimal in money's range, with up to four
    ''' decimal places, is kept exactly.
    ''' </summary>
    Friend Shared Function ParamfldProductNutritionSize(ByVal decfldProductNutritionSize As Nullable(Of Decimal)) As SqlParameter
        ParamfldProductNutritionSize = New SqlParameter
        ParamfldProductNutritionSize.ParameterName = "@fldProductNutritionSize"
        ParamfldProductNutritionSize.SqlDbType = SqlDbType.Money
        If (decfldProductNutritionSize.HasValue = False) Then
            ParamfldProductNutritionSize.Value = DBNull.Value
        Else
            ParamfldProductNutritionSize.Value = decfldProductNutritionSize
        End If
    End Function

End Class
