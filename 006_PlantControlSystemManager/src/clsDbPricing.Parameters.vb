Partial Friend NotInheritable Class clsDbPricing

    ''' <summary>
    ''' Shared factory for the SqlParameter objects used by the pricing queries, and the
    ''' contains-search parameter for the pricing code. Every call builds a new parameter. An
    ''' ADO.NET parameter can sit in only one command's collection at a time, so each command has to
    ''' call the builder again rather than share an earlier result. Passing Nothing throws a
    ''' NullReferenceException at Replace, so callers must pass at least an empty string.
    ''' </summary>
    Friend Shared Function LikeParamfldPricingCode(ByVal strfldPricingCode As String) As SqlClient.SqlParameter
        ' The leading and trailing "%" make this a contains match. Each literal "%", "_" or "["
        ' in the input becomes "[%]", "[_]" or "[[]" so LIKE matches it as a character and not
        ' as a wildcard. For example, "A%1" becomes "%A[%]1%". An empty string becomes "%%",
        ' which matches every non-null code.
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldPricingCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldPricingCode) & "%"}
    End Function
    ''' <summary>
    ''' Exact-match parameter for the pricing name, with no wildcards added. This builder, unlike
    ''' the nullable builders below, does not convert Nothing to DBNull.
    ''' </summary>
    Friend Shared Function ParamfldPricingName(ByVal strfldPricingName As String) As SqlClient.SqlParameter
        ' The value is sent exactly as given, with no wildcards added and nothing escaped, so this
        ' builder fits an = comparison. For example, "Grade 5%" goes as those eight characters and
        ' matches only a name that is exactly "Grade 5%". No Size is set, so SqlClient sizes the
        ' parameter from the value on each call.
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldPricingName", .SqlDbType = SqlDbType.VarChar, .Value = strfldPricingName}
    End Function
    Friend Shared Function LikeParamfldPricingName(ByVal strfldPricingName As String) As SqlClient.SqlParameter
        ' Same wildcard wrapping and "%", "_" and "[" escaping as the code search. For
        ' example, "Grade 5%" becomes "%Grade 5[%]%".
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldPricingName", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldPricingName) & "%"}
    End Function
    ''' <summary>
    ''' All the nullable builders follow one pattern. The function name acts as the return variable,
    ''' so the parameter assigned to it is what the function returns. A missing value goes to the
    ''' database as NULL and never as zero.
    ''' </summary>
    Friend Shared Function ParamfldPricingMinWeight(ByVal decfldPricingMinWeight As Decimal?) As SqlClient.SqlParameter
        ' The object is created first, then named, typed and given a value in that order. The If
        ' below sets Value on both branches, so the parameter leaves the function fully configured
        ' whether or not a value was supplied.
        ParamfldPricingMinWeight = New SqlClient.SqlParameter
        ' The name, including its "@", has to match the placeholder in the SQL text. If the
        ' command text spells it differently, SQL Server reports an undeclared variable when the
        ' command runs, not when this parameter is built.
        ParamfldPricingMinWeight.ParameterName = "@fldPricingMinWeight"
        ' Money holds four decimal places. A weight given with more places than that does not keep
        ' them once stored.
        ParamfldPricingMinWeight.SqlDbType = SqlDbType.Money
        ' ADO.NET sends SQL NULL only for DBNull.Value, so an empty Decimal? has to be swapped for
        ' it explicitly.
        If Not decfldPricingMinWeight.HasValue Then
            ' Example: passing Nothing sets DBNull.Value here, so the row reads as NULL and a test
            ' such as IS NULL finds it. Passing 0D takes the Else branch and stores zero, which IS
            ' NULL does not find.
            ParamfldPricingMinWeight.Value = DBNull.Value
        Else
            ' Only reached when HasValue is true. The boxed value is the underlying Decimal.
            ParamfldPricingMinWeight.Value = decfldPricingMinWeight
        End If
    End Function
    ''' <summary>
    ''' Upper unit value for band 1 and the counterpart of ParamfldPricingMinWeightUnit. Its input
    ''' is a Decimal sent as Money, so it keeps at most four decimal places, the same as the weight
    ''' bounds.
    ''' </summary>
    Friend Shared Function ParamfldPricingMaxWeightUnit(ByVal decfldPricingMaxWeightUnit As Decimal?) As SqlClient.SqlParameter
        ParamfldPricingMaxWeightUnit = New SqlClient.SqlParameter
        ParamfldPricingMaxWeightUnit.ParameterName = "@fldPricingMaxWeightUnit"
        ParamfldPricingMaxWeightUnit.SqlDbType = SqlDbType.Money
        ' HasValue is the only test made. Zero and negative numbers are real values and go through
        ' the Else branch, so an empty field and a field set to 0 reach the database differently.
        If Not decfldPricingMaxWeightUnit.HasValue Then
            ParamfldPricingMaxWeightUnit.Value = DBNull.Value
        Else
            ' This assignment only stores the boxed Decimal. Conversion to Money happens when the
            ' command executes, so a value outside the Money range fails at execution and not
            ' inside this builder.
            ParamfldPricingMaxWeightUnit.Value = decfldPricingMaxWeightUnit
        End If
    End Function
    ''' <summary>
    ''' Fat scores are whole numbers and are sent as Int. An empty score is stored as NULL, the same
    ''' as the weights.
    ''' </summary>
    Friend Shared Function ParamfldPricingMinFat(ByVal intfldPricingMinFat As Integer?) As SqlClient.SqlParameter
        ' Integer? maps straight onto SQL Int, so no digits are lost the way places beyond the
        ' fourth can be with Money. A score of 7 goes as 7 and Nothing goes as NULL.
        ParamfldPricingMinFat = New SqlClient.SqlParameter
        ParamfldPricingMinFat.ParameterName = "@fldPricingMinFat"
        ParamfldPricingMinFat.SqlDbType = SqlDbType.Int
        If Not intfldPricingMinFat.HasValue Then
            ParamfldPricingMinFat.Value = DBNull.Value
        Else
            ' The boxed Integer passes through unchanged. No range is enforced here, so a score of
            ' -3 is sent as -3.
            ParamfldPricingMinFat.Value = intfldPricingMinFat
        End If
    End Function
    ''' <summary>
    ''' Penalty for a fat score below the minimum. Like the other penalties it is typed Money, and
    ''' it is NULL when no value is supplied.
    ''' </summary>
    Friend Shared Function ParamfldPricingMinFatPenalty(ByVal decfldPricingMinFatPenalty As Decimal?) As SqlClient.SqlParameter
        ' Paired with ParamfldPricingMinFat: the score goes as Int and this penalty goes as Money.
        ' Each becomes NULL on its own, so a score can be sent with a NULL penalty, or a penalty
        ' with a NULL score.
        ParamfldPricingMinFatPenalty = New SqlClient.SqlParameter
        ParamfldPricingMinFatPenalty.ParameterName = "@fldPricingMinFatPenalty"
        ParamfldPricingMinFatPenalty.SqlDbType = SqlDbType.Money
        If Not decfldPricingMinFatPenalty.HasValue Then
            ParamfldPricingMinFatPenalty.Value = DBNull.Value
        Else
            ParamfldPricingMinFatPenalty.Value = decfldPricingMinFatPenalty
        End If
    End Function
    ''' <summary>
    ''' Lower unit value for band 1. With ParamfldPricingMinWeight, ParamfldPricingMaxWeight and
    ''' ParamfldPricingMaxWeightUnit it forms the band-1 set without a numeric suffix, and each of
    ''' the four can be NULL independently of the others.
    ''' </summary>
    Friend Shared Function ParamfldPricingMinWeightUnit(ByVal decfldPricingMinWeightUnit As Decimal?) As SqlClient.SqlParameter
        ParamfldPricingMinWeightUnit = New SqlClient.SqlParameter
        ParamfldPricingMinWeightUnit.ParameterName = "@fldPricingMinWeightUnit"
        ParamfldPricingMinWeightUnit.SqlDbType = SqlDbType.Money
        If Not decfldPricingMinWeightUnit.HasValue Then
            ParamfldPricingMinWeightUnit.Value = DBNull.Value
        Else
            ' Example: 1.25D is sent as the Money value 1.2500. An empty Decimal? never reaches
            ' this line, because the branch above has already set DBNull.Value.
            ParamfldPricingMinWeightUnit.Value = decfldPricingMinWeightUnit
        End If
    End Function
    ''' <summary>
    ''' The MSA and denture builders take a non-nullable value, so they always send a number and
    ''' never NULL. A "no penalty" setting arrives as 0, which a query reads differently from a
    ''' missing value.
    ''' </summary>
    Friend Shared Function ParamfldPricingMSAPenalty(ByVal decfldPricingMSAPenalty As Decimal) As SqlClient.SqlParameter
        ' Example: a setting with no MSA penalty is passed as 0D and sent as 0, so a query that
        ' adds this value into a total gets a number rather than NULL. No argument to this builder
        ' can produce NULL.
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldPricingMSAPenalty", .SqlDbType = SqlDbType.Money, .Value = decfldPricingMSAPenalty}
    End Function
    ''' <summary>
    ''' The threshold is typed Money, even though the denture levels below are sent as Int.
    ''' </summary>
    Friend Shared Function ParamfldPricingDentureThreshold(ByVal decfldPricingDentureThreshold As Decimal) As SqlClient.SqlParameter
        ' A threshold of 2.5 is sent as the Money value 2.5000. Its companion
        ' ParamfldPricingDentureThresholdUnit takes an Integer, so the two halves of the threshold
        ' travel with different SQL types.
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldPricingDentureThreshold", .SqlDbType = SqlDbType.Money, .Value = decfldPricingDentureThreshold}
    End Function
    ''' <summary>
    ''' The parameter name must match the name in the SQL text character for character, so keep this
    ''' exact spelling on both sides.
    ''' </summary>
    Friend Shared Function ParamfldPricingDentureThersholdPenalty(ByVal decfldPricingDentureThersholdPenalty As Decimal) As SqlClient.SqlParameter
        ' The argument is a plain Decimal, so this parameter always carries a number. A penalty of
        ' 0 is sent as 0 and never as NULL.
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldPricingDentureThersholdPenalty", .SqlDbType = SqlDbType.Money, .Value = decfldPricingDentureThersholdPenalty}
    End Function
    ''' <summary>
    ''' Whole-number unit for the denture threshold. It is never NULL.
    ''' </summary>
    Friend Shared Function ParamfldPricingDentureThresholdUnit(ByVal intfldPricingDentureThresholdUnit As Integer) As SqlClient.SqlParameter
        ' The Integer goes to Int with no conversion. Because the argument cannot be Nothing, a
        ' caller with no unit still has to pass a number such as 0, and that 0 is stored.
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldPricingDentureThresholdUnit", .SqlDbType = SqlDbType.Int, .Value = intfldPricingDentureThresholdUnit}
    End Function
    ''' <summary>
    ''' Denture level 1 and level 2 each pair an Int level with a Money penalty. Both halves are
    ''' required values.
    ''' </summary>
    Friend Shared Function ParamfldPricingDentureLevel1(ByVal intfldPricingDentureLevel1 As Integer) As SqlClient.SqlParameter
        ' Levels 1 and 2 are separate parameters and nothing here compares them. Passing 5 for
        ' level 1 and 3 for level 2 sends both values as given.
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldPricingDentureLevel1", .SqlDbType = SqlDbType.Int, .Value = intfldPricingDentureLevel1}
    End Function
    ''' <summary>
    ''' Money penalty paired with ParamfldPricingDentureLevel1. A Decimal such as 1.5 goes as
    ''' 1.5000.
    ''' </summary>
    Friend Shared Function ParamfldPricingDentureLevel1Penalty(ByVal decfldPricingDentureLevel1Penalty As Decimal) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldPricingDentureLevel1Penalty", .SqlDbType = SqlDbType.Money, .Value = decfldPricingDentureLevel1Penalty}
    End Function
    ''' <summary>
    ''' Int value for level 2. It is built the same way as level 1 and is never NULL.
    ''' </summary>
    Friend Shared Function ParamfldPricingDentureLevel2(ByVal intfldPricingDentureLevel2 As Integer) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldPricingDentureLevel2", .SqlDbType = SqlDbType.Int, .Value = intfldPricingDentureLevel2}
    End Function
    ''' <summary>
    ''' Money penalty paired with ParamfldPricingDentureLevel2. Both level penalties share the Money
    ''' type with the threshold penalty, while the levels themselves are sent as Int.
    ''' </summary>
    Friend Shared Function ParamfldPricingDentureLevel2Penalty(ByVal decfldPricingDentureLevel2Penalty As Decimal) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldPricingDentureLevel2Penalty", .SqlDbType = SqlDbType.Money, .Value = decfldPricingDentureLevel2Penalty}
    End Function
    ''' <summary>
    ''' Second weight band. It has the same min/max/unit shape as the first band, and each bound can
    ''' be NULL on its own.
    ''' </summary>
    Friend Shared Function ParamfldPricingMinWeight2(ByVal decfldPricingMinWeight2 As Decimal?) As SqlClient.SqlParameter
        ' Band 2 names end in 2 on both the function and the parameter. A query that writes
        ' @fldPricingMinWeight instead of @fldPricingMinWeight2 binds band 1's lower bound, or
        ' fails if that parameter is not on the command.
        ParamfldPricingMinWeight2 = New SqlClient.SqlParameter
        ParamfldPricingMinWeight2.ParameterName = "@fldPricingMinWeight2"
        ParamfldPricingMinWeight2.SqlDbType = SqlDbType.Money
        If Not decfldPricingMinWeight2.HasValue Then
            ParamfldPricingMinWeight2.Value = DBNull.Value
        Else
            ParamfldPricingMinWeight2.Value = decfldPricingMinWeight2
        End If
    End Function
    ''' <summary>
    ''' Upper bound of band 2. Example: a band from 30 to 40 is sent as MinWeight2 30.0000 and
    ''' MaxWeight2 40.0000. If MaxWeight2 is left as Nothing, the band still sends its lower bound
    ''' and sends NULL as its upper one.
    ''' </summary>
    Friend Shared Function ParamfldPricingMaxWeight2(ByVal decfldPricingMaxWeight2 As Decimal?) As SqlClient.SqlParameter
        ParamfldPricingMaxWeight2 = New SqlClient.SqlParameter
        ParamfldPricingMaxWeight2.ParameterName = "@fldPricingMaxWeight2"
        ParamfldPricingMaxWeight2.SqlDbType = SqlDbType.Money
        If Not decfldPricingMaxWeight2.HasValue Then
            ParamfldPricingMaxWeight2.Value = DBNull.Value
        Else
            ParamfldPricingMaxWeight2.Value = decfldPricingMaxWeight2
        End If
    End Function
    ''' <summary>
    ''' Lower unit value for band 2. It is typed Money and is NULL when empty, the same as
    ''' ParamfldPricingMinWeightUnit for band 1.
    ''' </summary>
    Friend Shared Function ParamfldPricingMinWeightUnit2(ByVal decfldPricingMinWeightUnit2 As Decimal?) As SqlClient.SqlParameter
        ParamfldPricingMinWeightUnit2 = New SqlClient.SqlParameter
        ParamfldPricingMinWeightUnit2.ParameterName = "@fldPricingMinWeightUnit2"
        ParamfldPricingMinWeightUnit2.SqlDbType = SqlDbType.Money
        If Not decfldPricingMinWeightUnit2.HasValue Then
            ParamfldPricingMinWeightUnit2.Value = DBNull.Value
        Else
            ParamfldPricingMinWeightUnit2.Value = decfldPricingMinWeightUnit2
        End If
    End Function
    ''' <summary>
    ''' Upper unit value for band 2. Whether it is NULL depends only on its own argument, not on the
    ''' other band-2 values.
    ''' </summary>
    Friend Shared Function ParamfldPricingMaxWeightUnit2(ByVal decfldPricingMaxWeightUnit2 As Decimal?) As SqlClient.SqlParameter
        ParamfldPricingMaxWeightUnit2 = New SqlClient.SqlParameter
        ParamfldPricingMaxWeightUnit2.ParameterName = "@fldPricingMaxWeightUnit2"
        ParamfldPricingMaxWeightUnit2.SqlDbType = SqlDbType.Money
        If Not decfldPricingMaxWeightUnit2.HasValue Then
            ParamfldPricingMaxWeightUnit2.Value = DBNull.Value
        Else
            ParamfldPricingMaxWeightUnit2.Value = decfldPricingMaxWeightUnit2
        End If
    End Function
    ''' <summary>
    ''' Fat bands 1 to 5 each have a Min, a Max and a Penalty, and each is sent as a separate
    ''' nullable parameter. Nothing here checks that Min is at most Max or that bands do not
    ''' overlap.
    ''' </summary>
    Friend Shared Function ParamfldPricingFat1Min(ByVal intfldPricingFat1Min As Integer?) As SqlClient.SqlParameter
        ' Example: a fat band 1 running from 1 to 3 with a 0.50 penalty takes three calls:
        ' ParamfldPricingFat1Min(1), ParamfldPricingFat1Max(3) and
        ' ParamfldPricingFat1Penalty(0.5D). Each result is added to the command separately.
        ParamfldPricingFat1Min = New SqlClient.SqlParameter
        ParamfldPricingFat1Min.ParameterName = "@fldPricingFat1Min"
        ParamfldPricingFat1Min.SqlDbType = SqlDbType.Int
        If Not intfldPricingFat1Min.HasValue Then
            ParamfldPricingFat1Min.Value = DBNull.Value
        Else
            ' Min and Max are Integer? values sent as Int, so a score such as 2 arrives as the
            ' whole number 2.
            ParamfldPricingFat1Min.Value = intfldPricingFat1Min
        End If
    End Function
    ''' <summary>
    ''' Penalty for fat band 1. It is sent as Money and is NULL when no value is supplied.
    ''' </summary>
    Friend Shared Function ParamfldPricingFat1Penalty(ByVal decfldPricingFat1Penalty As Decimal?) As SqlClient.SqlParameter
        ' The fat builders are not laid out in band order here; Fat2Penalty sits between
        ' Fat1Penalty and Fat1Max. This has no effect on the query, because SqlClient binds
        ' parameters by name and not by the order in which they are added.
        ParamfldPricingFat1Penalty = New SqlClient.SqlParameter
        ParamfldPricingFat1Penalty.ParameterName = "@fldPricingFat1Penalty"
        ParamfldPricingFat1Penalty.SqlDbType = SqlDbType.Money
        If Not decfldPricingFat1Penalty.HasValue Then
            ParamfldPricingFat1Penalty.Value = DBNull.Value
        Else
            ParamfldPricingFat1Penalty.Value = decfldPricingFat1Penalty
        End If
    End Function
    ''' <summary>
    ''' Penalty for fat band 2. It is typed Money like the band 1 penalty and is NULL when empty.
    ''' </summary>
    Friend Shared Function ParamfldPricingFat2Penalty(ByVal decfldPricingFat2Penalty As Decimal?) As SqlClient.SqlParameter
        ParamfldPricingFat2Penalty = New SqlClient.SqlParameter
        ParamfldPricingFat2Penalty.ParameterName = "@fldPricingFat2Penalty"
        ParamfldPricingFat2Penalty.SqlDbType = SqlDbType.Money
        If Not decfldPricingFat2Penalty.HasValue Then
            ParamfldPricingFat2Penalty.Value = DBNull.Value
        Else
            ParamfldPricingFat2Penalty.Value = decfldPricingFat2Penalty
        End If
    End Function
    ''' <summary>
    ''' Upper score of fat band 1, sent as Int. With Min 1 and Max 3 the two parameters carry 1 and
    ''' 3. If the two values are passed the wrong way round, 3 and 1 are sent unchanged.
    ''' </summary>
    Friend Shared Function ParamfldPricingFat1Max(ByVal intfldPricingFat1Max As Integer?) As SqlClient.SqlParameter
        ParamfldPricingFat1Max = New SqlClient.SqlParameter
        ParamfldPricingFat1Max.ParameterName = "@fldPricingFat1Max"
        ParamfldPricingFat1Max.SqlDbType = SqlDbType.Int
        If Not intfldPricingFat1Max.HasValue Then
            ParamfldPricingFat1Max.Value = DBNull.Value
        Else
            ParamfldPricingFat1Max.Value = intfldPricingFat1Max
        End If
    End Function
    ''' <summary>
    ''' Upper score for fat band 2. It is typed Int and is NULL when empty.
    ''' </summary>
    Friend Shared Function ParamfldPricingFat2Max(ByVal intfldPricingFat2Max As Integer?) As SqlClient.SqlParameter
        ParamfldPricingFat2Max = New SqlClient.SqlParameter
        ParamfldPricingFat2Max.ParameterName = "@fldPricingFat2Max"
        ParamfldPricingFat2Max.SqlDbType = SqlDbType.Int
        If Not intfldPricingFat2Max.HasValue Then
            ParamfldPricingFat2Max.Value = DBNull.Value
        Else
            ParamfldPricingFat2Max.Value = intfldPricingFat2Max
        End If
    End Function
    ''' <summary>
    ''' Lower score for fat band 2. Example: a band 2 from 4 to 6 sends Fat2Min 4 and Fat2Max 6.
    ''' Leaving Fat2Min as Nothing sends NULL for it, while Fat2Max still goes as 6.
    ''' </summary>
    Friend Shared Function ParamfldPricingFat2Min(ByVal intfldPricingFat2Min As Integer?) As SqlClient.SqlParameter
        ParamfldPricingFat2Min = New SqlClient.SqlParameter
        ParamfldPricingFat2Min.ParameterName = "@fldPricingFat2Min"
        ParamfldPricingFat2Min.SqlDbType = SqlDbType.Int
        If Not intfldPricingFat2Min.HasValue Then
            ParamfldPricingFat2Min.Value = DBNull.Value
        Else
            ParamfldPricingFat2Min.Value = intfldPricingFat2Min
        End If
    End Function
    ''' <summary>
    ''' Lower score for fat band 3, typed Int. From band 3 onward the fat builders appear in Min,
    ''' Max, Penalty order.
    ''' </summary>
    Friend Shared Function ParamfldPricingFat3Min(ByVal intfldPricingFat3Min As Integer?) As SqlClient.SqlParameter
        ParamfldPricingFat3Min = New SqlClient.SqlParameter
        ParamfldPricingFat3Min.ParameterName = "@fldPricingFat3Min"
        ParamfldPricingFat3Min.SqlDbType = SqlDbType.Int
        If Not intfldPricingFat3Min.HasValue Then
            ParamfldPricingFat3Min.Value = DBNull.Value
        Else
            ParamfldPricingFat3Min.Value = intfldPricingFat3Min
        End If
    End Function
    ''' <summary>
    ''' Upper score for fat band 3. Each bound is decided only by its own HasValue, so a NULL here
    ''' and a number in Fat3Min are sent exactly that way.
    ''' </summary>
    Friend Shared Function ParamfldPricingFat3Max(ByVal intfldPricingFat3Max As Integer?) As SqlClient.SqlParameter
        ParamfldPricingFat3Max = New SqlClient.SqlParameter
        ParamfldPricingFat3Max.ParameterName = "@fldPricingFat3Max"
        ParamfldPricingFat3Max.SqlDbType = SqlDbType.Int
        If Not intfldPricingFat3Max.HasValue Then
            ParamfldPricingFat3Max.Value = DBNull.Value
        Else
            ParamfldPricingFat3Max.Value = intfldPricingFat3Max
        End If
    End Function
    ''' <summary>
    ''' Penalty for fat band 3, typed Money. For example, 0.75D goes as 0.7500 and Nothing goes as
    ''' NULL.
    ''' </summary>
    Friend Shared Function ParamfldPricingFat3Penalty(ByVal decfldPricingFat3Penalty As Decimal?) As SqlClient.SqlParameter
        ParamfldPricingFat3Penalty = New SqlClient.SqlParameter
        ParamfldPricingFat3Penalty.ParameterName = "@fldPricingFat3Penalty"
        ParamfldPricingFat3Penalty.SqlDbType = SqlDbType.Money
        If Not decfldPricingFat3Penalty.HasValue Then
            ParamfldPricingFat3Penalty.Value = DBNull.Value
        Else
            ParamfldPricingFat3Penalty.Value = decfldPricingFat3Penalty
        End If
    End Function
    ''' <summary>
    ''' Lower score for fat band 4. It is typed Int and is NULL when empty.
    ''' </summary>
    Friend Shared Function ParamfldPricingFat4Min(ByVal intfldPricingFat4Min As Integer?) As SqlClient.SqlParameter
        ParamfldPricingFat4Min = New SqlClient.SqlParameter
        ParamfldPricingFat4Min.ParameterName = "@fldPricingFat4Min"
        ParamfldPricingFat4Min.SqlDbType = SqlDbType.Int
        If Not intfldPricingFat4Min.HasValue Then
            ParamfldPricingFat4Min.Value = DBNull.Value
        Else
            ParamfldPricingFat4Min.Value = intfldPricingFat4Min
        End If
    End Function
    ''' <summary>
    ''' Upper score for fat band 4. Its Integer? argument maps to Int with no rounding step.
    ''' </summary>
    Friend Shared Function ParamfldPricingFat4Max(ByVal intfldPricingFat4Max As Integer?) As SqlClient.SqlParameter
        ParamfldPricingFat4Max = New SqlClient.SqlParameter
        ParamfldPricingFat4Max.ParameterName = "@fldPricingFat4Max"
        ParamfldPricingFat4Max.SqlDbType = SqlDbType.Int
        If Not intfldPricingFat4Max.HasValue Then
            ParamfldPricingFat4Max.Value = DBNull.Value
        Else
            ParamfldPricingFat4Max.Value = intfldPricingFat4Max
        End If
    End Function
    ''' <summary>
    ''' Penalty for fat band 4. Like the other fat penalties, its argument is a Decimal? and it is
    ''' sent as Money.
    ''' </summary>
    Friend Shared Function ParamfldPricingFat4Penalty(ByVal decfldPricingFat4Penalty As Decimal?) As SqlClient.SqlParameter
        ParamfldPricingFat4Penalty = New SqlClient.SqlParameter
        ParamfldPricingFat4Penalty.ParameterName = "@fldPricingFat4Penalty"
        ParamfldPricingFat4Penalty.SqlDbType = SqlDbType.Money
        If Not decfldPricingFat4Penalty.HasValue Then
            ParamfldPricingFat4Penalty.Value = DBNull.Value
        Else
            ParamfldPricingFat4Penalty.Value = decfldPricingFat4Penalty
        End If
    End Function
    ''' <summary>
    ''' Lower score for fat band 5, the highest fat band. It goes as an Int or as NULL.
    ''' </summary>
    Friend Shared Function ParamfldPricingFat5Min(ByVal intfldPricingFat5Min As Integer?) As SqlClient.SqlParameter
        ParamfldPricingFat5Min = New SqlClient.SqlParameter
        ParamfldPricingFat5Min.ParameterName = "@fldPricingFat5Min"
        ParamfldPricingFat5Min.SqlDbType = SqlDbType.Int
        If Not intfldPricingFat5Min.HasValue Then
            ParamfldPricingFat5Min.Value = DBNull.Value
        Else
            ParamfldPricingFat5Min.Value = intfldPricingFat5Min
        End If
    End Function
    ''' <summary>
    ''' Upper score for fat band 5. It is typed Int and is NULL when empty.
    ''' </summary>
    Friend Shared Function ParamfldPricingFat5Max(ByVal intfldPricingFat5Max As Integer?) As SqlClient.SqlParameter
        ParamfldPricingFat5Max = New SqlClient.SqlParameter
        ParamfldPricingFat5Max.ParameterName = "@fldPricingFat5Max"
        ParamfldPricingFat5Max.SqlDbType = SqlDbType.Int
        If Not intfldPricingFat5Max.HasValue Then
            ParamfldPricingFat5Max.Value = DBNull.Value
        Else
            ParamfldPricingFat5Max.Value = intfldPricingFat5Max
        End If
    End Function
    ''' <summary>
    ''' Penalty for fat band 5. Example: 1.125D goes as the Money value 1.1250. A penalty with more
    ''' than four decimal places, such as 1.12345D, does not keep the fifth place.
    ''' </summary>
    Friend Shared Function ParamfldPricingFat5Penalty(ByVal decfldPricingFat5Penalty As Decimal?) As SqlClient.SqlParameter
        ParamfldPricingFat5Penalty = New SqlClient.SqlParameter
        ParamfldPricingFat5Penalty.ParameterName = "@fldPricingFat5Penalty"
        ParamfldPricingFat5Penalty.SqlDbType = SqlDbType.Money
        If Not decfldPricingFat5Penalty.HasValue Then
            ParamfldPricingFat5Penalty.Value = DBNull.Value
        Else
            ParamfldPricingFat5Penalty.Value = decfldPricingFat5Penalty
        End If
    End Function
    ''' <summary>
    ''' Upper bound of the first weight band. The first band's builders are
    ''' ParamfldPricingMinWeight, ParamfldPricingMaxWeight and their Unit builders, which have no
    ''' numeric suffix.
    ''' </summary>
    Friend Shared Function ParamfldPricingMaxWeight(ByVal decfldPricingMaxWeight As Decimal?) As SqlClient.SqlParameter
        ' Example: a band-1 range of 20.5 to 30 is sent as MinWeight 20.5000 and MaxWeight
        ' 30.0000. Leaving this upper bound as Nothing sends NULL for it, while the lower bound
        ' still goes as a number.
        ParamfldPricingMaxWeight = New SqlClient.SqlParameter
        ParamfldPricingMaxWeight.ParameterName = "@fldPricingMaxWeight"
        ParamfldPricingMaxWeight.SqlDbType = SqlDbType.Money
        If Not decfldPricingMaxWeight.HasValue Then
            ParamfldPricingMaxWeight.Value = DBNull.Value
        Else
            ParamfldPricingMaxWeight.Value = decfldPricingMaxWeight
        End If
    End Function
    ''' <summary>
    ''' Third weight band. Same pattern as bands 1 and 2, typed Money.
    ''' </summary>
    Friend Shared Function ParamfldPricingMinWeight3(ByVal decfldPricingMinWeight3 As Decimal?) As SqlClient.SqlParameter
        ' Band 3 builders carry the suffix 3 on both the function and the parameter name, so the
        ' SQL placeholder must carry the same suffix.
        ParamfldPricingMinWeight3 = New SqlClient.SqlParameter
        ParamfldPricingMinWeight3.ParameterName = "@fldPricingMinWeight3"
        ParamfldPricingMinWeight3.SqlDbType = SqlDbType.Money
        If Not decfldPricingMinWeight3.HasValue Then
            ParamfldPricingMinWeight3.Value = DBNull.Value
        Else
            ParamfldPricingMinWeight3.Value = decfldPricingMinWeight3
        End If
    End Function
    ''' <summary>
    ''' Lower unit value for band 3. It is placed before the band's upper bound in this class, and
    ''' that order has no effect on binding.
    ''' </summary>
    Friend Shared Function ParamfldPricingMinWeightUnit3(ByVal decfldPricingMinWeightUnit3 As Decimal?) As SqlClient.SqlParameter
        ParamfldPricingMinWeightUnit3 = New SqlClient.SqlParameter
        ParamfldPricingMinWeightUnit3.ParameterName = "@fldPricingMinWeightUnit3"
        ParamfldPricingMinWeightUnit3.SqlDbType = SqlDbType.Money
        If Not decfldPricingMinWeightUnit3.HasValue Then
            ParamfldPricingMinWeightUnit3.Value = DBNull.Value
        Else
            ParamfldPricingMinWeightUnit3.Value = decfldPricingMinWeightUnit3
        End If
    End Function
    ''' <summary>
    ''' Upper bound for band 3. It is typed Money and is NULL when empty.
    ''' </summary>
    Friend Shared Function ParamfldPricingMaxWeight3(ByVal decfldPricingMaxWeight3 As Decimal?) As SqlClient.SqlParameter
        ParamfldPricingMaxWeight3 = New SqlClient.SqlParameter
        ParamfldPricingMaxWeight3.ParameterName = "@fldPricingMaxWeight3"
        ParamfldPricingMaxWeight3.SqlDbType = SqlDbType.Money
        If Not decfldPricingMaxWeight3.HasValue Then
            ParamfldPricingMaxWeight3.Value = DBNull.Value
        Else
            ParamfldPricingMaxWeight3.Value = decfldPricingMaxWeight3
        End If
    End Function
    ''' <summary>
    ''' Upper unit value for band 3. Its NULL state is independent of the band's other three values.
    ''' </summary>
    Friend Shared Function ParamfldPricingMaxWeightUnit3(ByVal decfldPricingMaxWeightUnit3 As Decimal?) As SqlClient.SqlParameter
        ParamfldPricingMaxWeightUnit3 = New SqlClient.SqlParameter
        ParamfldPricingMaxWeightUnit3.ParameterName = "@fldPricingMaxWeightUnit3"
        ParamfldPricingMaxWeightUnit3.SqlDbType = SqlDbType.Money
        If Not decfldPricingMaxWeightUnit3.HasValue Then
            ParamfldPricingMaxWeightUnit3.Value = DBNull.Value
        Else
            ParamfldPricingMaxWeightUnit3.Value = decfldPricingMaxWeightUnit3
        End If
    End Function
    ''' <summary>
    ''' Fourth weight band. It is the last band sent as Money.
    ''' </summary>
    Friend Shared Function ParamfldPricingMinWeight4(ByVal decfldPricingMinWeight4 As Decimal?) As SqlClient.SqlParameter
        ' Lower bound for band 4. The band 4 builders cover the lower bound, the lower unit, the
        ' upper unit and the upper bound, and each is Money typed and nullable.
        ParamfldPricingMinWeight4 = New SqlClient.SqlParameter
        ParamfldPricingMinWeight4.ParameterName = "@fldPricingMinWeight4"
        ParamfldPricingMinWeight4.SqlDbType = SqlDbType.Money
        If Not decfldPricingMinWeight4.HasValue Then
            ParamfldPricingMinWeight4.Value = DBNull.Value
        Else
            ParamfldPricingMinWeight4.Value = decfldPricingMinWeight4
        End If
    End Function
    ''' <summary>
    ''' Lower unit value for band 4. It is sent as Money, so 3.5D arrives as 3.5000.
    ''' </summary>
    Friend Shared Function ParamfldPricingMinWeightUnit4(ByVal decfldPricingMinWeightUnit4 As Decimal?) As SqlClient.SqlParameter
        ParamfldPricingMinWeightUnit4 = New SqlClient.SqlParameter
        ParamfldPricingMinWeightUnit4.ParameterName = "@fldPricingMinWeightUnit4"
        ParamfldPricingMinWeightUnit4.SqlDbType = SqlDbType.Money
        If Not decfldPricingMinWeightUnit4.HasValue Then
            ParamfldPricingMinWeightUnit4.Value = DBNull.Value
        Else
            ParamfldPricingMinWeightUnit4.Value = decfldPricingMinWeightUnit4
        End If
    End Function
    ''' <summary>
    ''' Upper unit value for band 4. It is placed before the band's upper bound, and that order has
    ''' no effect on binding.
    ''' </summary>
    Friend Shared Function ParamfldPricingMaxWeightUnit4(ByVal decfldPricingMaxWeightUnit4 As Decimal?) As SqlClient.SqlParameter
        ParamfldPricingMaxWeightUnit4 = New SqlClient.SqlParameter
        ParamfldPricingMaxWeightUnit4.ParameterName = "@fldPricingMaxWeightUnit4"
        ParamfldPricingMaxWeightUnit4.SqlDbType = SqlDbType.Money
        If Not decfldPricingMaxWeightUnit4.HasValue Then
            ParamfldPricingMaxWeightUnit4.Value = DBNull.Value
        Else
            ParamfldPricingMaxWeightUnit4.Value = decfldPricingMaxWeightUnit4
        End If
    End Function
    ''' <summary>
    ''' Upper bound for band 4 and the last weight bound typed Money. The bands after it switch to
    ''' Decimal.
    ''' </summary>
    Friend Shared Function ParamfldPricingMaxWeight4(ByVal decfldPricingMaxWeight4 As Decimal?) As SqlClient.SqlParameter
        ParamfldPricingMaxWeight4 = New SqlClient.SqlParameter
        ParamfldPricingMaxWeight4.ParameterName = "@fldPricingMaxWeight4"
        ParamfldPricingMaxWeight4.SqlDbType = SqlDbType.Money
        If Not decfldPricingMaxWeight4.HasValue Then
            ParamfldPricingMaxWeight4.Value = DBNull.Value
        Else
            ParamfldPricingMaxWeight4.Value = decfldPricingMaxWeight4
        End If
    End Function
    ''' <summary>
    ''' Weight penalty for the first band. The numbered WeightPenalty builders follow the numbered
    ''' weight bands.
    ''' </summary>
    Friend Shared Function ParamfldPricingWeightPenalty(ByVal decfldPricingWeightPenalty As Decimal?) As SqlClient.SqlParameter
        ' Penalty for band 1. It has no numeric suffix, which matches the band-1 bounds. Example:
        ' a penalty of 2D goes as 2.0000 Money, and Nothing goes as NULL.
        ParamfldPricingWeightPenalty = New SqlClient.SqlParameter
        ParamfldPricingWeightPenalty.ParameterName = "@fldPricingWeightPenalty"
        ParamfldPricingWeightPenalty.SqlDbType = SqlDbType.Money
        If Not decfldPricingWeightPenalty.HasValue Then
            ParamfldPricingWeightPenalty.Value = DBNull.Value
        Else
            ParamfldPricingWeightPenalty.Value = decfldPricingWeightPenalty
        End If
    End Function
    Friend Shared Function ParamfldPricingWeightPenalty2(ByVal decfldPricingWeightPenalty2 As Decimal?) As SqlClient.SqlParameter
        ParamfldPricingWeightPenalty2 = New SqlClient.SqlParameter
        ParamfldPricingWeightPenalty2.ParameterName = "@fldPricingWeightPenalty2"
        ParamfldPricingWeightPenalty2.SqlDbType = SqlDbType.Money
        If Not decfldPricingWeightPenalty2.HasValue Then
            ParamfldPricingWeightPenalty2.Value = DBNull.Value
        Else
            ParamfldPricingWeightPenalty2.Value = decfldPricingWeightPenalty2
        End If
    End Function
    ''' <summary>
    ''' Penalty for band 3. It is typed Money and is NULL when empty.
    ''' </summary>
    Friend Shared Function ParamfldPricingWeightPenalty3(ByVal decfldPricingWeightPenalty3 As Decimal?) As SqlClient.SqlParameter
        ParamfldPricingWeightPenalty3 = New SqlClient.SqlParameter
        ParamfldPricingWeightPenalty3.ParameterName = "@fldPricingWeightPenalty3"
        ParamfldPricingWeightPenalty3.SqlDbType = SqlDbType.Money
        If Not decfldPricingWeightPenalty3.HasValue Then
            ParamfldPricingWeightPenalty3.Value = DBNull.Value
        Else
            ParamfldPricingWeightPenalty3.Value = decfldPricingWeightPenalty3
        End If
    End Function
    ''' <summary>
    ''' Penalty for band 4 and the last weight penalty typed Money.
    ''' </summary>
    Friend Shared Function ParamfldPricingWeightPenalty4(ByVal decfldPricingWeightPenalty4 As Decimal?) As SqlClient.SqlParameter
        ParamfldPricingWeightPenalty4 = New SqlClient.SqlParameter
        ParamfldPricingWeightPenalty4.ParameterName = "@fldPricingWeightPenalty4"
        ParamfldPricingWeightPenalty4.SqlDbType = SqlDbType.Money
        If Not decfldPricingWeightPenalty4.HasValue Then
            ParamfldPricingWeightPenalty4.Value = DBNull.Value
        Else
            ParamfldPricingWeightPenalty4.Value = decfldPricingWeightPenalty4
        End If
    End Function
    ''' <summary>
    ''' From band 5 onward the weights, units and penalties are typed Decimal rather than Money.
    ''' Keep each builder's type in line with the column it feeds.
    ''' </summary>
    Friend Shared Function ParamfldPricingMinWeight5(ByVal decfldPricingMinWeight5 As Decimal?) As SqlClient.SqlParameter
        ' Unlike the Money builders above, a Decimal parameter does not itself limit the value to
        ' four decimal places, and no Precision or Scale is set here. Any rounding comes from the
        ' column that stores the value.
        ParamfldPricingMinWeight5 = New SqlClient.SqlParameter
        ParamfldPricingMinWeight5.ParameterName = "@fldPricingMinWeight5"
        ParamfldPricingMinWeight5.SqlDbType = SqlDbType.Decimal
        If Not decfldPricingMinWeight5.HasValue Then
            ParamfldPricingMinWeight5.Value = DBNull.Value
        Else
            ' Example: 12.34567D is passed through with all five of its decimal places. Whether
            ' they are kept depends on the scale of the target column.
            ParamfldPricingMinWeight5.Value = decfldPricingMinWeight5
        End If
    End Function
    ''' <summary>
    ''' Lower unit value for band 5. It is typed Decimal and is NULL when empty.
    ''' </summary>
    Friend Shared Function ParamfldPricingMinWeightUnit5(ByVal decfldPricingMinWeightUnit5 As Decimal?) As SqlClient.SqlParameter
        ParamfldPricingMinWeightUnit5 = New SqlClient.SqlParameter
        ParamfldPricingMinWeightUnit5.ParameterName = "@fldPricingMinWeightUnit5"
        ParamfldPricingMinWeightUnit5.SqlDbType = SqlDbType.Decimal
        If Not decfldPricingMinWeightUnit5.HasValue Then
            ParamfldPricingMinWeightUnit5.Value = DBNull.Value
        Else
            ParamfldPricingMinWeightUnit5.Value = decfldPricingMinWeightUnit5
        End If
    End Function
    ''' <summary>
    ''' Band 5 penalty, typed Decimal like the rest of band 5.
    ''' </summary>
    Friend Shared Function ParamfldPricingWeightPenalty5(ByVal decfldPricingWeightPenalty5 As Decimal?) As SqlClient.SqlParameter
        ' With the band's bounds and units also typed Decimal, all the band 5 values share one SQL
        ' type.
        ParamfldPricingWeightPenalty5 = New SqlClient.SqlParameter
        ParamfldPricingWeightPenalty5.ParameterName = "@fldPricingWeightPenalty5"
        ParamfldPricingWeightPenalty5.SqlDbType = SqlDbType.Decimal
        If Not decfldPricingWeightPenalty5.HasValue Then
            ParamfldPricingWeightPenalty5.Value = DBNull.Value
        Else
            ParamfldPricingWeightPenalty5.Value = decfldPricingWeightPenalty5
        End If
    End Function
    ''' <summary>
    ''' Upper bound for band 5. It is typed Decimal and is NULL when empty.
    ''' </summary>
    Friend Shared Function ParamfldPricingMaxWeight5(ByVal decfldPricingMaxWeight5 As Decimal?) As SqlClient.SqlParameter
        ParamfldPricingMaxWeight5 = New SqlClient.SqlParameter
        ParamfldPricingMaxWeight5.ParameterName = "@fldPricingMaxWeight5"
        ParamfldPricingMaxWeight5.SqlDbType = SqlDbType.Decimal
        If Not decfldPricingMaxWeight5.HasValue Then
            ParamfldPricingMaxWeight5.Value = DBNull.Value
        Else
            ParamfldPricingMaxWeight5.Value = decfldPricingMaxWeight5
        End If
    End Function
    ''' <summary>
    ''' Upper unit value for band 5. It is sent as Decimal, so it is not capped at four decimal
    ''' places the way the band 1 to 4 units are.
    ''' </summary>
    Friend Shared Function ParamfldPricingMaxWeightUnit5(ByVal decfldPricingMaxWeightUnit5 As Decimal?) As SqlClient.SqlParameter
        ParamfldPricingMaxWeightUnit5 = New SqlClient.SqlParameter
        ParamfldPricingMaxWeightUnit5.ParameterName = "@fldPricingMaxWeightUnit5"
        ParamfldPricingMaxWeightUnit5.SqlDbType = SqlDbType.Decimal
        If Not decfldPricingMaxWeightUnit5.HasValue Then
            ParamfldPricingMaxWeightUnit5.Value = DBNull.Value
        Else
            ParamfldPricingMaxWeightUnit5.Value = decfldPricingMaxWeightUnit5
        End If
    End Function
    ''' <summary>
    ''' Sixth weight band. Same Decimal typing and NULL handling as band 5.
    ''' </summary>
    Friend Shared Function ParamfldPricingMinWeight6(ByVal decfldPricingMinWeight6 As Decimal?) As SqlClient.SqlParameter
        ' Lower bound for band 6, typed Decimal. A query for band 6 has to use the suffix 6 on
        ' every placeholder.
        ParamfldPricingMinWeight6 = New SqlClient.SqlParameter
        ParamfldPricingMinWeight6.ParameterName = "@fldPricingMinWeight6"
        ParamfldPricingMinWeight6.SqlDbType = SqlDbType.Decimal
        If Not decfldPricingMinWeight6.HasValue Then
            ParamfldPricingMinWeight6.Value = DBNull.Value
        Else
            ParamfldPricingMinWeight6.Value = decfldPricingMinWeight6
        End If
    End Function
    ''' <summary>
    ''' Lower unit value for band 6. It is typed Decimal and is NULL when empty.
    ''' </summary>
    Friend Shared Function ParamfldPricingMinWeightUnit6(ByVal decfldPricingMinWeightUnit6 As Decimal?) As SqlClient.SqlParameter
        ParamfldPricingMinWeightUnit6 = New SqlClient.SqlParameter
        ParamfldPricingMinWeightUnit6.ParameterName = "@fldPricingMinWeightUnit6"
        ParamfldPricingMinWeightUnit6.SqlDbType = SqlDbType.Decimal
        If Not decfldPricingMinWeightUnit6.HasValue Then
            ParamfldPricingMinWeightUnit6.Value = DBNull.Value
        Else
            ParamfldPricingMinWeightUnit6.Value = decfldPricingMinWeightUnit6
        End If
    End Function
    ''' <summary>
    ''' Penalty for band 6. It is typed Decimal like the band 6 bounds.
    ''' </summary>
    Friend Shared Function ParamfldPricingWeightPenalty6(ByVal decfldPricingWeightPenalty6 As Decimal?) As SqlClient.SqlParameter
        ParamfldPricingWeightPenalty6 = New SqlClient.SqlParameter
        ParamfldPricingWeightPenalty6.ParameterName = "@fldPricingWeightPenalty6"
        ParamfldPricingWeightPenalty6.SqlDbType = SqlDbType.Decimal
        If Not decfldPricingWeightPenalty6.HasValue Then
            ParamfldPricingWeightPenalty6.Value = DBNull.Value
        Else
            ParamfldPricingWeightPenalty6.Value = decfldPricingWeightPenalty6
        End If
    End Function
    ''' <summary>
    ''' Upper bound for band 6. If this is left as Nothing, it sends NULL while MinWeight6 can still
    ''' carry a number.
    ''' </summary>
    Friend Shared Function ParamfldPricingMaxWeight6(ByVal decfldPricingMaxWeight6 As Decimal?) As SqlClient.SqlParameter
        ParamfldPricingMaxWeight6 = New SqlClient.SqlParameter
        ParamfldPricingMaxWeight6.ParameterName = "@fldPricingMaxWeight6"
        ParamfldPricingMaxWeight6.SqlDbType = SqlDbType.Decimal
        If Not decfldPricingMaxWeight6.HasValue Then
            ParamfldPricingMaxWeight6.Value = DBNull.Value
        Else
            ParamfldPricingMaxWeight6.Value = decfldPricingMaxWeight6
        End If
    End Function
    ''' <summary>
    ''' Upper unit value for band 6. It is typed Decimal and is NULL when empty.
    ''' </summary>
    Friend Shared Function ParamfldPricingMaxWeightUnit6(ByVal decfldPricingMaxWeightUnit6 As Decimal?) As SqlClient.SqlParameter
        ParamfldPricingMaxWeightUnit6 = New SqlClient.SqlParameter
        ParamfldPricingMaxWeightUnit6.ParameterName = "@fldPricingMaxWeightUnit6"
        ParamfldPricingMaxWeightUnit6.SqlDbType = SqlDbType.Decimal
        If Not decfldPricingMaxWeightUnit6.HasValue Then
            ParamfldPricingMaxWeightUnit6.Value = DBNull.Value
        Else
            ParamfldPricingMaxWeightUnit6.Value = decfldPricingMaxWeightUnit6
        End If
    End Function
    ''' <summary>
    ''' Seventh weight band minimum. It is typed Decimal and is NULL when empty.
    ''' </summary>
    Friend Shared Function ParamfldPricingMinWeight7(ByVal decfldPricingMinWeight7 As Decimal?) As SqlClient.SqlParameter
        ' Lower bound for band 7, built with the same Decimal typing and NULL swap as bands 5 and
        ' 6. For example, 55D goes as 55 and Nothing goes as NULL.
        ParamfldPricingMinWeight7 = New SqlClient.SqlParameter
        ParamfldPricingMinWeight7.ParameterName = "@fldPricingMinWeight7"
        ParamfldPricingMinWeight7.SqlDbType = SqlDbType.Decimal
        If Not decfldPricingMinWeight7.HasValue Then
            ParamfldPricingMinWeight7.Value = DBNull.Value
        Else
            ParamfldPricingMinWeight7.Value = decfldPricingMinWeight7
        End If
    End Function
End Class
