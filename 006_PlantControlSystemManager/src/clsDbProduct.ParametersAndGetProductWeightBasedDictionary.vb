' Turns nullable .NET values into named, typed SqlParameter objects for product, price and POS
' fields, and adds two routines that read and change stock data in the Product table. Each Param
' builder maps Nothing to DBNull.Value so that a missing value reaches SQL as NULL, while each
' LikeParam builder wraps its text in percent signs for a contains-style LIKE match.
' RemoveItemFromStock runs inside a connection and transaction that the caller owns, so it can be
' combined with other writes and rolled back with them. GetProductWeightBasedDictionary opens its
' own connection, loads the barcode and weight flag of every active product, and returns them as
' an in-memory lookup. Both routines rethrow thread aborts unchanged and wrap any other failure in
' an ApplicationException naming the routine.
Imports System.Data.SqlClient
Imports System.Threading
Partial Friend NotInheritable Class clsDbProduct
#Region "Constants"
#End Region
#Region "Parameters"
    ''' <summary>
    ''' The name carries the @ prefix so it binds to the matching placeholder in whatever SQL text
    ''' the caller attaches it to, and SqlDbType.Money fixes the type sent to the server instead of
    ''' letting the provider infer Decimal from the value.
    ''' </summary>
    Friend Shared Function ParamfldProductNutritionServes(ByVal decfldProductNutritionServes As Nullable(Of Decimal)) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldProductNutritionServes"
        pmParam.SqlDbType = SqlDbType.Money
        ' A Nullable without a value compares as Nothing here; SqlClient treats a parameter whose
        ' Value is Nothing as not supplied, so DBNull.Value is what makes it carry SQL NULL.
        If decfldProductNutritionServes Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            ' Assigning the Nullable to the Object-typed Value boxes the underlying Decimal, so
            ' for example 2.5 goes out as the Money value 2.5.
            pmParam.Value = decfldProductNutritionServes
        End If

        Return pmParam
    End Function
    ''' <summary>
    ''' Same null-to-DBNull pattern with BigInt to match the 64-bit Long; a category ID of Nothing
    ''' writes NULL rather than 0.
    ''' </summary>
    Friend Shared Function ParamfldProductCategoryID(ByVal lngfldProductCategoryID As Nullable(Of Long)) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldProductCategoryID"
        pmParam.SqlDbType = SqlDbType.BigInt
        If lngfldProductCategoryID Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = lngfldProductCategoryID
        End If

        Return pmParam
    End Function
    ''' <summary>
    ''' No Size is set, so SqlClient takes the length from the string it carries, and an empty
    ''' string stays an empty string rather than becoming NULL.
    ''' </summary>
    Friend Shared Function ParamfldProductCustom1(ByVal strfldProductCustom1 As String) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldProductCustom1"
        pmParam.SqlDbType = SqlDbType.VarChar
        If strfldProductCustom1 Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = strfldProductCustom1
        End If

        Return pmParam
    End Function
    Friend Shared Function LikeParamfldProductCustom1(ByVal strfldProductCustom1 As String) As SqlParameter
        Dim pmParam As New SqlParameter

        pmParam.ParameterName = "@fldProductCustom1"
        pmParam.SqlDbType = SqlDbType.VarChar
        ' The text goes through EscapeLikeWildcards and is then wrapped in percent signs, so input
        ' AB whose escaped form is AB becomes %AB% and matches any value containing AB; unlike the
        ' plain builder there is no Nothing branch, so whenever the helper returns, the value is a
        ' pattern string and never DBNull.
        pmParam.Value = "%" & EscapeLikeWildcards(strfldProductCustom1) & "%"

        Return pmParam
    End Function
    Friend Shared Function ParamfldProductCustom2(ByVal strfldProductCustom2 As String) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldProductCustom2"
        pmParam.SqlDbType = SqlDbType.VarChar
        If strfldProductCustom2 Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = strfldProductCustom2
        End If

        Return pmParam
    End Function
    Friend Shared Function LikeParamfldProductCustom2(ByVal strfldProductCustom2 As String) As SqlParameter
        Dim pmParam As New SqlParameter

        pmParam.ParameterName = "@fldProductCustom2"
        pmParam.SqlDbType = SqlDbType.VarChar
        pmParam.Value = "%" & EscapeLikeWildcards(strfldProductCustom2) & "%"

        Return pmParam
    End Function
    Friend Shared Function ParamfldProductCustom3(ByVal strfldProductCustom3 As String) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldProductCustom3"
        pmParam.SqlDbType = SqlDbType.VarChar
        If strfldProductCustom3 Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = strfldProductCustom3
        End If

        Return pmParam
    End Function
    Friend Shared Function LikeParamfldProductCustom3(ByVal strfldProductCustom3 As String) As SqlParameter
        Dim pmParam As New SqlParameter

        pmParam.ParameterName = "@fldProductCustom3"
        pmParam.SqlDbType = SqlDbType.VarChar
        pmParam.Value = "%" & EscapeLikeWildcards(strfldProductCustom3) & "%"

        Return pmParam
    End Function
    ''' <summary>
    ''' The CustomText fields use the same VarChar mapping as the Custom fields, so the server
    ''' receives them as non-Unicode text, unlike ProductLabel further down which is NVarChar.
    ''' </summary>
    Friend Shared Function ParamfldProductCustomText1(ByVal strfldProductCustomText1 As String) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldProductCustomText1"
        pmParam.SqlDbType = SqlDbType.VarChar
        If strfldProductCustomText1 Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = strfldProductCustomText1
        End If

        Return pmParam
    End Function
    Friend Shared Function LikeParamfldProductCustomText1(ByVal strfldProductCustomText1 As String) As SqlParameter
        Dim pmParam As New SqlParameter

        pmParam.ParameterName = "@fldProductCustomText1"
        pmParam.SqlDbType = SqlDbType.VarChar
        pmParam.Value = "%" & EscapeLikeWildcards(strfldProductCustomText1) & "%"

        Return pmParam
    End Function
    Friend Shared Function ParamfldProductCustomText2(ByVal strfldProductCustomText2 As String) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldProductCustomText2"
        pmParam.SqlDbType = SqlDbType.VarChar
        If strfldProductCustomText2 Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = strfldProductCustomText2
        End If

        Return pmParam
    End Function
    ''' <summary>
    ''' Search builder for CustomText2; the same name is shared with the plain builder above, so
    ''' only one of the two belongs on a given command.
    ''' </summary>
    Friend Shared Function LikeParamfldProductCustomText2(ByVal strfldProductCustomText2 As String) As SqlParameter
        Dim pmParam As New SqlParameter

        pmParam.ParameterName = "@fldProductCustomText2"
        pmParam.SqlDbType = SqlDbType.VarChar
        pmParam.Value = "%" & EscapeLikeWildcards(strfldProductCustomText2) & "%"

        Return pmParam
    End Function
    ''' <summary>
    ''' Nothing becomes NULL, while any other string, including an empty one, is stored exactly as
    ''' given.
    ''' </summary>
    Friend Shared Function ParamfldProductRetailReadyPackage(ByVal strfldProductRetailReadyPackage As String) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldProductRetailReadyPackage"
        pmParam.SqlDbType = SqlDbType.VarChar
        If strfldProductRetailReadyPackage Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = strfldProductRetailReadyPackage
        End If

        Return pmParam
    End Function
    Friend Shared Function LikeParamfldProductRetailReadyPackage(ByVal strfldProductRetailReadyPackage As String) As SqlParameter
        Dim pmParam As New SqlParameter

        pmParam.ParameterName = "@fldProductRetailReadyPackage"
        pmParam.SqlDbType = SqlDbType.VarChar
        pmParam.Value = "%" & EscapeLikeWildcards(strfldProductRetailReadyPackage) & "%"

        Return pmParam
    End Function
    ''' <summary>
    ''' Price fields use Money, which holds four digits after the decimal point; a value with more
    ''' scale is reduced to that on conversion, and a value beyond the Money range makes the command
    ''' fail when it runs.
    ''' </summary>
    Friend Shared Function ParamfldPriceRetailCost(ByVal decfldPriceRetailCost As Nullable(Of Decimal)) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldPriceRetailCost"
        pmParam.SqlDbType = SqlDbType.Money
        If decfldPriceRetailCost Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = decfldPriceRetailCost
        End If

        Return pmParam
    End Function
    ''' <summary>
    ''' RetailPrice1 to RetailPrice10 are separate builders of the same shape that differ only in
    ''' parameter name, so the caller must pick the one whose name matches the placeholder in its
    ''' SQL.
    ''' </summary>
    Friend Shared Function ParamfldPriceRetailPrice1(ByVal decfldPriceRetailPrice1 As Nullable(Of Decimal)) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldPriceRetailPrice1"
        pmParam.SqlDbType = SqlDbType.Money
        If decfldPriceRetailPrice1 Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = decfldPriceRetailPrice1
        End If

        Return pmParam
    End Function
    Friend Shared Function ParamfldPriceRetailPrice2(ByVal decfldPriceRetailPrice2 As Nullable(Of Decimal)) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldPriceRetailPrice2"
        pmParam.SqlDbType = SqlDbType.Money
        If decfldPriceRetailPrice2 Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = decfldPriceRetailPrice2
        End If

        Return pmParam
    End Function
    Friend Shared Function ParamfldPriceRetailPrice3(ByVal decfldPriceRetailPrice3 As Nullable(Of Decimal)) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldPriceRetailPrice3"
        pmParam.SqlDbType = SqlDbType.Money
        If decfldPriceRetailPrice3 Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = decfldPriceRetailPrice3
        End If

        Return pmParam
    End Function
    Friend Shared Function ParamfldPriceRetailPrice4(ByVal decfldPriceRetailPrice4 As Nullable(Of Decimal)) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldPriceRetailPrice4"
        pmParam.SqlDbType = SqlDbType.Money
        If decfldPriceRetailPrice4 Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = decfldPriceRetailPrice4
        End If

        Return pmParam
    End Function
    Friend Shared Function ParamfldPriceRetailPrice5(ByVal decfldPriceRetailPrice5 As Nullable(Of Decimal)) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldPriceRetailPrice5"
        pmParam.SqlDbType = SqlDbType.Money
        If decfldPriceRetailPrice5 Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = decfldPriceRetailPrice5
        End If

        Return pmParam
    End Function
    Friend Shared Function ParamfldPriceRetailPrice6(ByVal decfldPriceRetailPrice6 As Nullable(Of Decimal)) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldPriceRetailPrice6"
        pmParam.SqlDbType = SqlDbType.Money
        If decfldPriceRetailPrice6 Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = decfldPriceRetailPrice6
        End If

        Return pmParam
    End Function
    ''' <summary>
    ''' The description is VarChar like the package field; Nothing yields NULL and an empty string
    ''' is sent as empty text.
    ''' </summary>
    Friend Shared Function ParamfldProductRetailReadyDescription(ByVal strfldProductRetailReadyDescription As String) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldProductRetailReadyDescription"
        pmParam.SqlDbType = SqlDbType.VarChar
        If strfldProductRetailReadyDescription Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = strfldProductRetailReadyDescription
        End If

        Return pmParam
    End Function
    Friend Shared Function LikeParamfldProductRetailReadyDescription(ByVal strfldProductRetailReadyDescription As String) As SqlParameter
        Dim pmParam As New SqlParameter

        pmParam.ParameterName = "@fldProductRetailReadyDescription"
        pmParam.SqlDbType = SqlDbType.VarChar
        pmParam.Value = "%" & EscapeLikeWildcards(strfldProductRetailReadyDescription) & "%"

        Return pmParam
    End Function
    ''' <summary>
    ''' Int is 32-bit; Nothing writes NULL, so a picked target of 0 and a missing one stay
    ''' distinguishable in the database.
    ''' </summary>
    Friend Shared Function ParamfldProductPickedTarget(ByVal intfldProductPickedTarget As Nullable(Of Int32)) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldProductPickedTarget"
        pmParam.SqlDbType = SqlDbType.Int
        If intfldProductPickedTarget Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = intfldProductPickedTarget
        End If

        Return pmParam
    End Function
    ''' <summary>
    ''' The target weight is sent as Money, with the same four-digit scale as the price fields.
    ''' </summary>
    Friend Shared Function ParamfldProductPickedTargetWeight(ByVal decfldProductPickedTargetWeight As Nullable(Of Decimal)) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldProductPickedTargetWeight"
        pmParam.SqlDbType = SqlDbType.Money
        If decfldProductPickedTargetWeight Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = decfldProductPickedTargetWeight
        End If

        Return pmParam
    End Function
    Friend Shared Function ParamfldProductRetailReadyFixWeight(ByVal decfldProductRetailReadyFixWeight As Nullable(Of Decimal)) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldProductRetailReadyFixWeight"
        pmParam.SqlDbType = SqlDbType.Money
        If decfldProductRetailReadyFixWeight Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = decfldProductRetailReadyFixWeight
        End If

        Return pmParam
    End Function
    ''' <summary>
    ''' Bit sends True as 1 and False as 0, and Nothing as NULL, giving the column three possible
    ''' states.
    ''' </summary>
    Friend Shared Function ParamfldProductPiecesDependent(ByVal blnfldProductPiecesDependent As Nullable(Of Boolean)) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldProductPiecesDependent"
        pmParam.SqlDbType = SqlDbType.Bit
        If blnfldProductPiecesDependent Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = blnfldProductPiecesDependent
        End If

        Return pmParam
    End Function
    ''' <summary>
    ''' Continues the retail price series with the same Money mapping and NULL handling.
    ''' </summary>
    Friend Shared Function ParamfldPriceRetailPrice7(ByVal decfldPriceRetailPrice7 As Nullable(Of Decimal)) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldPriceRetailPrice7"
        pmParam.SqlDbType = SqlDbType.Money
        If decfldPriceRetailPrice7 Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = decfldPriceRetailPrice7
        End If

        Return pmParam
    End Function
    Friend Shared Function ParamfldPriceRetailPrice8(ByVal decfldPriceRetailPrice8 As Nullable(Of Decimal)) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldPriceRetailPrice8"
        pmParam.SqlDbType = SqlDbType.Money
        If decfldPriceRetailPrice8 Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = decfldPriceRetailPrice8
        End If

        Return pmParam
    End Function
    Friend Shared Function ParamfldPriceRetailPrice9(ByVal decfldPriceRetailPrice9 As Nullable(Of Decimal)) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldPriceRetailPrice9"
        pmParam.SqlDbType = SqlDbType.Money
        If decfldPriceRetailPrice9 Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = decfldPriceRetailPrice9
        End If

        Return pmParam
    End Function
    Friend Shared Function ParamfldPriceRetailPrice10(ByVal decfldPriceRetailPrice10 As Nullable(Of Decimal)) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldPriceRetailPrice10"
        pmParam.SqlDbType = SqlDbType.Money
        If decfldPriceRetailPrice10 Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = decfldPriceRetailPrice10
        End If

        Return pmParam
    End Function
    ''' <summary>
    ''' Another three-state Bit flag: True, False or NULL.
    ''' </summary>
    Friend Shared Function ParamfldProductHideReplenishment(ByVal blnfldProductHideReplenishment As Nullable(Of Boolean)) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldProductHideReplenishment"
        pmParam.SqlDbType = SqlDbType.Bit
        If blnfldProductHideReplenishment Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = blnfldProductHideReplenishment
        End If

        Return pmParam
    End Function
    ''' <summary>
    ''' Warning days as Int; negative or zero values are passed through unchanged since no range
    ''' check is made here.
    ''' </summary>
    Friend Shared Function ParamfldProductWarningDays(ByVal intfldProductWarningDays As Nullable(Of Int32)) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldProductWarningDays"
        pmParam.SqlDbType = SqlDbType.Int
        If intfldProductWarningDays Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = intfldProductWarningDays
        End If

        Return pmParam
    End Function
    ''' <summary>
    ''' Unlike the builders above, this takes a plain Long, so there is no NULL path: every call
    ''' sends a number, and 0 is sent as 0.
    ''' </summary>
    Friend Shared Function ParamfldMSAShabuShabuGradeID(ByVal lngfldMSAShabuShabuGradeID As Long) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldMSAShabuShabuGradeID"
        pmParam.SqlDbType = SqlDbType.BigInt
        pmParam.Value = lngfldMSAShabuShabuGradeID
        Return pmParam
    End Function
    ''' <summary>
    ''' Same non-nullable shape as the Shabu Shabu grade builder; the caller cannot express NULL
    ''' through it.
    ''' </summary>
    Friend Shared Function ParamfldMSAYakinikuGradeID(ByVal lngfldMSAYakinikuGradeID As Long) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldMSAYakinikuGradeID"
        pmParam.SqlDbType = SqlDbType.BigInt
        pmParam.Value = lngfldMSAYakinikuGradeID
        Return pmParam
    End Function
    ''' <summary>
    ''' Bit flag with NULL for Nothing, matching the other Boolean builders.
    ''' </summary>
    Friend Shared Function ParamfldProductFrozen(ByVal blnfldProductFrozen As Nullable(Of Boolean)) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldProductFrozen"
        pmParam.SqlDbType = SqlDbType.Bit
        If blnfldProductFrozen Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = blnfldProductFrozen
        End If

        Return pmParam
    End Function
    Friend Shared Function ParamfldProductExport(ByVal blnfldProductExport As Nullable(Of Boolean)) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldProductExport"
        pmParam.SqlDbType = SqlDbType.Bit
        If blnfldProductExport Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = blnfldProductExport
        End If

        Return pmParam
    End Function
    ''' <summary>
    ''' Custom4 and Custom5 repeat the VarChar plain and search pair used for Custom1 to Custom3.
    ''' </summary>
    Friend Shared Function ParamfldProductCustom4(ByVal strfldProductCustom4 As String) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldProductCustom4"
        pmParam.SqlDbType = SqlDbType.VarChar
        If strfldProductCustom4 Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = strfldProductCustom4
        End If

        Return pmParam
    End Function
    Friend Shared Function LikeParamfldProductCustom4(ByVal strfldProductCustom4 As String) As SqlParameter
        Dim pmParam As New SqlParameter

        pmParam.ParameterName = "@fldProductCustom4"
        pmParam.SqlDbType = SqlDbType.VarChar
        pmParam.Value = "%" & EscapeLikeWildcards(strfldProductCustom4) & "%"

        Return pmParam
    End Function
    Friend Shared Function ParamfldProductCustom5(ByVal strfldProductCustom5 As String) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@fldProductCustom5"
        pmParam.SqlDbType = SqlDbType.VarChar
        If strfldProductCustom5 Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = strfldProductCustom5
        End If

        Return pmParam
    End Function
    ''' <summary>
    ''' Search builder for Custom5, bound to the same name as its plain counterpart.
    ''' </summary>
    Friend Shared Function LikeParamfldProductCustom5(ByVal strfldProductCustom5 As String) As SqlParameter
        Dim pmParam As New SqlParameter

        pmParam.ParameterName = "@fldProductCustom5"
        pmParam.SqlDbType = SqlDbType.VarChar
        pmParam.Value = "%" & EscapeLikeWildcards(strfldProductCustom5) & "%"

        Return pmParam
    End Function
    Friend Shared Function ParamProductIsSynch(ByVal blnProductIsSynch As Nullable(Of Boolean)) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@ProductIsSynch"
        pmParam.SqlDbType = SqlDbType.Bit
        If blnProductIsSynch Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = blnProductIsSynch
        End If

        Return pmParam
    End Function
    ''' <summary>
    ''' NVarChar sends the label as Unicode, so characters outside the server's code page are kept,
    ''' which the VarChar fields above do not guarantee.
    ''' </summary>
    Friend Shared Function ParamProductLabel(ByVal strProductLabel As String) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@ProductLabel"
        pmParam.SqlDbType = SqlDbType.NVarChar
        If strProductLabel Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = strProductLabel
        End If

        Return pmParam
    End Function
    ''' <summary>
    ''' The LIKE pattern is sent as NVarChar to match the plain label builder, so a Unicode search
    ''' term keeps its characters.
    ''' </summary>
    Friend Shared Function LikeParamProductLabel(ByVal strProductLabel As String) As SqlParameter
        Dim pmParam As New SqlParameter

        pmParam.ParameterName = "@ProductLabel"
        pmParam.SqlDbType = SqlDbType.NVarChar
        pmParam.Value = "%" & EscapeLikeWildcards(strProductLabel) & "%"

        Return pmParam
    End Function
    ''' <summary>
    ''' Decimal rather than Money; no Precision or Scale is set, so SqlClient takes them from the
    ''' value, for example 12.345 goes out with scale 3.
    ''' </summary>
    Friend Shared Function ParamProductPrice2(ByVal decProductPrice2 As Nullable(Of Decimal)) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@ProductPrice2"
        pmParam.SqlDbType = SqlDbType.Decimal
        If decProductPrice2 Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = decProductPrice2
        End If

        Return pmParam
    End Function
    ''' <summary>
    ''' Char with no Size set, so the length of the sent value comes from the string itself.
    ''' </summary>
    Friend Shared Function ParamProductPosForeColor(ByVal strProductPosForeColor As String) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@ProductPosForeColor"
        pmParam.SqlDbType = SqlDbType.Char
        If strProductPosForeColor Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = strProductPosForeColor
        End If

        Return pmParam
    End Function
    Friend Shared Function LikeParamProductPosForeColor(ByVal strProductPosForeColor As String) As SqlParameter
        Dim pmParam As New SqlParameter

        pmParam.ParameterName = "@ProductPosForeColor"
        pmParam.SqlDbType = SqlDbType.Char
        pmParam.Value = "%" & EscapeLikeWildcards(strProductPosForeColor) & "%"

        Return pmParam
    End Function
    Friend Shared Function ParamProductPosBackColor(ByVal strProductPosBackColor As String) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@ProductPosBackColor"
        pmParam.SqlDbType = SqlDbType.Char
        If strProductPosBackColor Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = strProductPosBackColor
        End If

        Return pmParam
    End Function
    ''' <summary>
    ''' Pattern built the same way as the fore colour search, sent as Char.
    ''' </summary>
    Friend Shared Function LikeParamProductPosBackColor(ByVal strProductPosBackColor As String) As SqlParameter
        Dim pmParam As New SqlParameter

        pmParam.ParameterName = "@ProductPosBackColor"
        pmParam.SqlDbType = SqlDbType.Char
        pmParam.Value = "%" & EscapeLikeWildcards(strProductPosBackColor) & "%"

        Return pmParam
    End Function
    ''' <summary>
    ''' Sort order as a nullable Int; NULL and 0 remain different values.
    ''' </summary>
    Friend Shared Function ParamProductPosSortOrder(ByVal intProductPosSortOrder As Nullable(Of Int32)) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@ProductPosSortOrder"
        pmParam.SqlDbType = SqlDbType.Int
        If intProductPosSortOrder Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = intProductPosSortOrder
        End If

        Return pmParam
    End Function
    ''' <summary>
    ''' Same Decimal mapping as ProductPrice2, with precision and scale inferred from the value.
    ''' </summary>
    Friend Shared Function ParamProductMinPrice(ByVal decProductMinPrice As Nullable(Of Decimal)) As SqlParameter
        Dim pmParam As New SqlParameter
        pmParam.ParameterName = "@ProductMinPrice"
        pmParam.SqlDbType = SqlDbType.Decimal
        If decProductMinPrice Is Nothing Then
            pmParam.Value = DBNull.Value
        Else
            pmParam.Value = decProductMinPrice
        End If

        Return pmParam
    End Function
#End Region
    ''' <summary>
    ''' Takes an already open connection and its transaction from the caller, and subtracts a
    ''' quantity and a weight from the stock of the active product with the given barcode.
    ''' </summary>
    Friend Shared Sub RemoveItemFromStock(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, strBarcode As String, intQuantity As Integer, decWeight As Decimal)
        Dim strSQL As String

        Try
            ' The subtraction is done by the server in one UPDATE, so concurrent callers do not
            ' overwrite each other's changes as a read-then-write would. Example: level 10 and
            ' weight 5.5 with quantity 2 and weight 1.25 become 8 and 4.25. There is no floor, so
            ' stock can go negative; a negative argument adds stock; no matching row changes
            ' nothing; several active rows with the same barcode are all decremented.
            strSQL = "UPDATE [Product] " & _
                    "SET [fldProductLevel] = [fldProductLevel] - @Quantity, " & _
                        "[fldProductLevelWeight] = [fldProductLevelWeight] - @Weight " & _
                    "WHERE [fldProductEANBarcode] = @fldProductEANBarcode " & _
                    "AND [fldProductActive] = 1"

            ' If the connection has a pending transaction, SqlClient requires the command to be
            ' given that same transaction; the Using block disposes only the command, leaving the
            ' connection and transaction to the caller.
            Using scUpdate As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' AddWithValue infers types from the values: the barcode String goes as NVarChar,
                ' the Integer as Int and the Decimal as Decimal.
                scUpdate.Parameters.AddWithValue("@fldProductEANBarcode", strBarcode)
                scUpdate.Parameters.AddWithValue("@Quantity", intQuantity)
                scUpdate.Parameters.AddWithValue("@Weight", decWeight)

                ' The affected-row count is discarded, so the caller cannot tell whether any
                ' product matched.
                scUpdate.ExecuteNonQuery()
            End Using
        Catch ex1 As ThreadAbortException
            ' Rethrown as is so the abort is not hidden inside an ApplicationException; the
            ' runtime re-raises it at the end of the Catch in any case.
            Throw

        Catch ex As Exception
            ' Any other error is wrapped with the original kept as InnerException; rolling back
            ' the transaction is left to the caller.
            Throw New ApplicationException("clsDbProduct.RemoveItemFromStock: Error updating record in table ""Product"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Returns a lookup from barcode to the weight-based flag for all active products, built from a
    ''' single query on a connection that this method opens and closes itself.
    ''' </summary>
    Friend Shared Function GetProductWeightBasedDictionary() As Dictionary(Of String, Boolean)
        Dim strSQL As String
        Dim dicProductWeightBasedDictionary As Dictionary(Of String, Boolean)
        Dim drItem As DataRow

        Try
            ' There is no ORDER BY, so when two active rows share a barcode, the flag kept is that
            ' of whichever row the server returns last.
            strSQL = "SELECT [fldProductEANBarcode], " & _
                    "[fldProductWeightBase] " & _
                "FROM [Product] " & _
                "WHERE [fldProductActive] = 1"

            ' Created before the query, so an empty result gives an empty dictionary rather than
            ' Nothing; keys use the default string comparer, so lookups are exact and
            ' case-sensitive.
            dicProductWeightBasedDictionary = New Dictionary(Of String, Boolean)
            '** The below database object and data structures are the smallest that possibly can be used for retrieving the data. They 
            '** are to be used not only to retrieve but also immediatly to convert into objects and be disposed
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Because the connection is opened here, Fill uses it and leaves it open, instead
                ' of opening and closing it on its own.
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        Using dtProducts As New DataTable("Product")
                            ' Fill loads every matching row into memory before the loop starts.
                            daAdapter.Fill(dtProducts)

                            For Each drItem In dtProducts.Rows()
                                ' The field name constants must resolve to the two selected
                                ' columns, or reading the row throws. CStr on a NULL barcode or
                                ' CBool on a NULL flag throws too, and the outer Catch turns that
                                ' into an ApplicationException, so one bad row fails the whole
                                ' load.
                                If dicProductWeightBasedDictionary.ContainsKey(CStr(drItem(FieldNamefldProductEANBarcode))) = True Then
                                    ' A repeated barcode overwrites the earlier entry instead of
                                    ' failing as Add would; rows (A, True) then (A, False) leave A
                                    ' mapped to False.
                                    dicProductWeightBasedDictionary(CStr(drItem(FieldNamefldProductEANBarcode))) = CBool(drItem(FieldNamefldProductWeightBase))
                                Else
                                    dicProductWeightBasedDictionary.Add(CStr(drItem(FieldNamefldProductEANBarcode)), CBool(drItem(FieldNamefldProductWeightBase)))
                                End If
                            Next drItem
                        End Using
                    End Using
                End Using

                '** IMPORTANT: Data reader objects and database connection objects are the only database objects we will need to 
                '** return. All others must have been already disposed at the point we return
                scConnection.Close()
            End Using
        Catch ex1 As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProduct.GetProductWeightBasedDictionary: Error retrieving data from table ""Product"": " & ex.Message, ex)

        End Try

        ' The Return sits outside the Try; every path that reaches it has assigned the dictionary,
        ' because each Catch ends in a throw.
        Return dicProductWeightBasedDictionary
    End Function
#Region "Properties"
#End Region

End Class
