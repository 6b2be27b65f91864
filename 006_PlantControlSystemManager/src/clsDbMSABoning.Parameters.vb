' Static helpers that each build one SqlParameter for a column of the MSABoning group table, so
' commands can bind values without repeating parameter names and types. Each exact-match helper
' sets ParameterName, SqlDbType and Value from its one argument and returns a new parameter on
' every call. The two Like helpers escape the argument, wrap it in percent signs and reuse the
' exact helper's name. A caller picks one form per command, because adding both to one command
' gives two parameters with the same name.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSABoning
#Region "Parameters"
    Friend Shared Function ParamfldMSABoningGroupOSSMin(ByVal decfldMSABoningGroupOSSMin As Decimal) As SqlParameter
        ' Decimal values go out as SQL money, which holds four decimal places, so digits past the
        ' fourth are not kept. The weight, EMA and loin temperature helpers below use the same
        ' mapping.
        Return New SqlParameter() With {.ParameterName = "@fldMSABoningGroupOSSMin", .SqlDbType = SqlDbType.Money, .Value = decfldMSABoningGroupOSSMin}
    End Function
    Friend Shared Function ParamfldMSABoningGroupOSSMax(ByVal decfldMSABoningGroupOSSMax As Decimal) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldMSABoningGroupOSSMax", .SqlDbType = SqlDbType.Money, .Value = decfldMSABoningGroupOSSMax}
    End Function
    Friend Shared Function ParamfldMSABoningGroupMinWeight(ByVal decfldMSABoningGroupMinWeight As Decimal) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldMSABoningGroupMinWeight", .SqlDbType = SqlDbType.Money, .Value = decfldMSABoningGroupMinWeight}
    End Function
    Friend Shared Function ParamfldMSABoningGroupMaxWeight(ByVal decfldMSABoningGroupMaxWeight As Decimal) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldMSABoningGroupMaxWeight", .SqlDbType = SqlDbType.Money, .Value = decfldMSABoningGroupMaxWeight}
    End Function
    Friend Shared Function ParamfldMSABoningGroupEMAMin(ByVal decfldMSABoningGroupEMAMin As Decimal) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldMSABoningGroupEMAMin", .SqlDbType = SqlDbType.Money, .Value = decfldMSABoningGroupEMAMin}
    End Function
    Friend Shared Function ParamfldMSABoningGroupEMAMAx(ByVal decfldMSABoningGroupEMAMAx As Decimal) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldMSABoningGroupEMAMAx", .SqlDbType = SqlDbType.Money, .Value = decfldMSABoningGroupEMAMAx}
    End Function
    Friend Shared Function ParamfldMSABoningGroupEQSRef(ByVal blnfldMSABoningGroupEQSRef As Boolean) As SqlParameter
        ' Boolean maps to bit, so True is sent as 1 and False as 0; the Active and Brand helpers
        ' work the same way.
        Return New SqlParameter() With {.ParameterName = "@fldMSABoningGroupEQSRef", .SqlDbType = SqlDbType.Bit, .Value = blnfldMSABoningGroupEQSRef}
    End Function
    Friend Shared Function ParamfldMSABoningGroupDescription(ByVal strfldMSABoningGroupDescription As String) As SqlParameter
        ' No Size is set, so the parameter's size follows the length of the string passed. A
        ' Nothing argument leaves Value as Nothing and is not turned into DBNull.Value.
        Return New SqlParameter() With {.ParameterName = "@fldMSABoningGroupDescription", .SqlDbType = SqlDbType.VarChar, .Value = strfldMSABoningGroupDescription}
    End Function
    ''' <summary>
    ''' Builds a contains-match value for a LIKE comparison. It uses the same parameter name as the
    ''' exact-match form, so a query written for either form accepts it. Literal percent signs,
    ''' underscores and brackets are bracketed so they match themselves: "50%" becomes "%50[%]%".
    ''' An empty string gives "%%", which matches every non-null value. A Nothing argument throws
    ''' NullReferenceException from Replace.
    ''' </summary>
    Friend Shared Function LikeParamfldMSABoningGroupDescription(ByVal strfldMSABoningGroupDescription As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldMSABoningGroupDescription", .SqlDbType = SqlDbType.VarChar, .Value = "%" + EscapeLikeWildcards(strfldMSABoningGroupDescription) + "%"}
    End Function
    Friend Shared Function ParamfldMSABoningGroupLoinTempMin(ByVal decfldMSABoningGroupLoinTempMin As Decimal) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldMSABoningGroupLoinTempMin", .SqlDbType = SqlDbType.Money, .Value = decfldMSABoningGroupLoinTempMin}
    End Function
    Friend Shared Function ParamfldMSABoningGroupLoinTempMax(ByVal decfldMSABoningGroupLoinTempMax As Decimal) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldMSABoningGroupLoinTempMax", .SqlDbType = SqlDbType.Money, .Value = decfldMSABoningGroupLoinTempMax}
    End Function
    Friend Shared Function ParamfldMSABoningGroupActive(ByVal blnfldMSABoningGroupActive As Boolean) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldMSABoningGroupActive", .SqlDbType = SqlDbType.Bit, .Value = blnfldMSABoningGroupActive}
    End Function
    Friend Shared Function ParamfldMSABoningGroupNo(ByVal strfldMSABoningGroupNo As String) As SqlParameter
        ' Exact-match counterpart of LikeParamfldMSABoningGroupNo; both are named
        ' @fldMSABoningGroupNo, so the command text decides whether the value is compared with =
        ' or LIKE.
        Return New SqlParameter() With {.ParameterName = "@fldMSABoningGroupNo", .SqlDbType = SqlDbType.VarChar, .Value = strfldMSABoningGroupNo}
    End Function
    Friend Shared Function LikeParamfldMSABoningGroupNo(ByVal strfldMSABoningGroupNo As String) As SqlParameter
        ' Builds the value the same way as the description form: an input of 12 gives "%12%",
        ' which matches any group number containing 12, such as 112 or 1203.
        Return New SqlParameter() With {.ParameterName = "@fldMSABoningGroupNo", .SqlDbType = SqlDbType.VarChar, .Value = "%" + EscapeLikeWildcards(strfldMSABoningGroupNo) + "%"}
    End Function
    Friend Shared Function ParamfldMSABoningGroupBrand(ByVal blnfldMSABoningGroupBrand As Boolean) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldMSABoningGroupBrand", .SqlDbType = SqlDbType.Bit, .Value = blnfldMSABoningGroupBrand}
    End Function
#End Region

End Class
