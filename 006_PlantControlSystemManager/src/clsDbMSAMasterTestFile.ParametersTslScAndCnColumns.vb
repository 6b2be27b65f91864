Partial Friend NotInheritable Class clsDbMSAMasterTestFile

    Friend Shared Function LikeParamBRI056TSL(ByVal strBRI056TSL As String) As SqlClient.SqlParameter
        ' Square brackets make SQL Server's LIKE treat a percent sign as a literal character, and
        ' the outer percent signs let the text match anywhere in the column. For example, "50%"
        ' becomes "%50[%]%". An empty string gives "%%", which matches every non-null value.
        ' Passing Nothing throws NullReferenceException at Replace, so callers must pass a string.
        Return New SqlClient.SqlParameter With {.ParameterName = "@BRI056TSL", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strBRI056TSL) & "%"}
    End Function


    Friend Shared Function ParamBRI057TSL(ByVal strBRI057TSL As String) As SqlClient.SqlParameter
        ' Assigning to the function name sets the return value, and the With block fills in that
        ' same object before it is returned.
        ParamBRI057TSL = New SqlClient.SqlParameter
        With ParamBRI057TSL
            ' The name, @ sign included, has to match the placeholder in the SQL text exactly. If
            ' no parameter of that name is added, SQL Server fails the statement because the
            ' variable was never declared.
            .ParameterName = "@BRI057TSL"
            ' Size is not set, so SqlClient takes it from the length of the value.
            .SqlDbType = SqlDbType.NVarChar
            ' A parameter whose Value is Nothing is not sent at all, so a missing value is mapped
            ' to DBNull.Value to reach the database as NULL. Under default ANSI_NULLS settings, an
            ' equality test against NULL matches no rows.
            If strBRI057TSL Is Nothing Then
                .Value = DBNull.Value
            Else
                ' An empty string is passed unchanged and stays distinct from NULL in the
                ' database.
                .Value = strBRI057TSL
            End If
        End With
    End Function

    ''' <summary>
    ''' Uses the same parameter name as ParamBRI057TSL, so the SQL text decides whether this field
    ''' is compared with "=" or LIKE. Nothing and empty input behave as in LikeParamBRI056TSL.
    ''' </summary>
    Friend Shared Function LikeParamBRI057TSL(ByVal strBRI057TSL As String) As SqlClient.SqlParameter
        ' Worked example: "A1" gives "%A1%", which matches stored values such as "A1", "XA1" and
        ' "A1-B", because each percent sign stands for zero or more characters on its side.
        Return New SqlClient.SqlParameter With {.ParameterName = "@BRI057TSL", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strBRI057TSL) & "%"}
    End Function


    Friend Shared Function ParamBLD096SC(ByVal strBLD096SC As String) As SqlClient.SqlParameter
        ParamBLD096SC = New SqlClient.SqlParameter
        With ParamBLD096SC
            ' SqlClient binds parameters to placeholders by name rather than by position, so the
            ' order in which callers add these parameters to a command does not matter.
            .ParameterName = "@BLD096SC"
            .SqlDbType = SqlDbType.NVarChar
            If strBLD096SC Is Nothing Then
                ' SqlDbType was set just before this, so the NULL still goes to the server
                ' declared as NVarChar instead of with a type inferred from the value.
                .Value = DBNull.Value
            Else
                .Value = strBLD096SC
            End If
        End With
    End Function

    Friend Shared Function LikeParamBLD096SC(ByVal strBLD096SC As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@BLD096SC", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strBLD096SC) & "%"}
    End Function


    Friend Shared Function ParamCTR085SC(ByVal strCTR085SC As String) As SqlClient.SqlParameter
        ParamCTR085SC = New SqlClient.SqlParameter
        ' With works on the object just assigned to the function name, so each property set inside
        ' the block lands on the value the function returns, and nothing more is needed before End
        ' Function.
        With ParamCTR085SC
            .ParameterName = "@CTR085SC"
            .SqlDbType = SqlDbType.NVarChar
            If strCTR085SC Is Nothing Then
                .Value = DBNull.Value
            Else
                ' The string is stored as given, with no trimming. Under "=", SQL Server ignores
                ' trailing spaces, so "AB" matches a stored "AB  ", but a leading space makes "
                ' AB" a different value.
                .Value = strCTR085SC
            End If
        End With
    End Function

    Friend Shared Function LikeParamCTR085SC(ByVal strCTR085SC As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@CTR085SC", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strCTR085SC) & "%"}
    End Function


    Friend Shared Function ParamKNU066SC(ByVal strKNU066SC As String) As SqlClient.SqlParameter
        ParamKNU066SC = New SqlClient.SqlParameter
        With ParamKNU066SC
            .ParameterName = "@KNU066SC"
            .SqlDbType = SqlDbType.NVarChar
            If strKNU066SC Is Nothing Then
                .Value = DBNull.Value
            Else
                ' Whether "abc" matches a stored "ABC" is decided by the column's collation on the
                ' server, not by anything in this code.
                .Value = strKNU066SC
            End If
        End With
    End Function

    Friend Shared Function LikeParamKNU066SC(ByVal strKNU066SC As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@KNU066SC", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strKNU066SC) & "%"}
    End Function


    Friend Shared Function ParamKNU098SC(ByVal strKNU098SC As String) As SqlClient.SqlParameter
        ParamKNU098SC = New SqlClient.SqlParameter
        With ParamKNU098SC
            .ParameterName = "@KNU098SC"
            ' Because the declared length follows each value, calls with "A" and with "ABCD" send
            ' differently declared parameters, and SQL Server may cache a separate plan for each
            ' length.
            .SqlDbType = SqlDbType.NVarChar
            If strKNU098SC Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strKNU098SC
            End If
        End With
    End Function

    Friend Shared Function LikeParamKNU098SC(ByVal strKNU098SC As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@KNU098SC", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strKNU098SC) & "%"}
    End Function


    Friend Shared Function ParamKNU099SC(ByVal strKNU099SC As String) As SqlClient.SqlParameter
        ParamKNU099SC = New SqlClient.SqlParameter
        With ParamKNU099SC
            ' A misspelled name here still compiles. It only shows up when the command runs,
            ' either as an undeclared-variable error or as a value bound to the wrong placeholder.
            .ParameterName = "@KNU099SC"
            .SqlDbType = SqlDbType.NVarChar
            If strKNU099SC Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strKNU099SC
            End If
        End With
    End Function

    Friend Shared Function LikeParamKNU099SC(ByVal strKNU099SC As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@KNU099SC", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strKNU099SC) & "%"}
    End Function


    Friend Shared Function ParamKNU100SC(ByVal strKNU100SC As String) As SqlClient.SqlParameter
        ParamKNU100SC = New SqlClient.SqlParameter
        With ParamKNU100SC
            .ParameterName = "@KNU100SC"
            .SqlDbType = SqlDbType.NVarChar
            If strKNU100SC Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strKNU100SC
            End If
        End With
    End Function

    Friend Shared Function LikeParamKNU100SC(ByVal strKNU100SC As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@KNU100SC", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strKNU100SC) & "%"}
    End Function


    Friend Shared Function ParamOUT005SC(ByVal strOUT005SC As String) As SqlClient.SqlParameter
        ParamOUT005SC = New SqlClient.SqlParameter
        With ParamOUT005SC
            .ParameterName = "@OUT005SC"
            .SqlDbType = SqlDbType.NVarChar
            ' Is Nothing checks only for a missing reference. A string made of spaces is not
            ' Nothing and is sent as spaces, not as NULL.
            If strOUT005SC Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strOUT005SC
            End If
        End With
    End Function

    Friend Shared Function LikeParamOUT005SC(ByVal strOUT005SC As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@OUT005SC", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strOUT005SC) & "%"}
    End Function


    Friend Shared Function ParamOUT029SC(ByVal strOUT029SC As String) As SqlClient.SqlParameter
        ParamOUT029SC = New SqlClient.SqlParameter
        With ParamOUT029SC
            .ParameterName = "@OUT029SC"
            .SqlDbType = SqlDbType.NVarChar
            If strOUT029SC Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strOUT029SC
            End If
        End With
    End Function

    Friend Shared Function LikeParamOUT029SC(ByVal strOUT029SC As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@OUT029SC", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strOUT029SC) & "%"}
    End Function


    Friend Shared Function ParamEYE075SC(ByVal strEYE075SC As String) As SqlClient.SqlParameter
        ParamEYE075SC = New SqlClient.SqlParameter
        With ParamEYE075SC
            .ParameterName = "@EYE075SC"
            .SqlDbType = SqlDbType.NVarChar
            If strEYE075SC Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strEYE075SC
            End If
        End With
    End Function

    Friend Shared Function LikeParamEYE075SC(ByVal strEYE075SC As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@EYE075SC", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strEYE075SC) & "%"}
    End Function


    Friend Shared Function ParamTOP001SC(ByVal strTOP001SC As String) As SqlClient.SqlParameter
        ParamTOP001SC = New SqlClient.SqlParameter
        With ParamTOP001SC
            .ParameterName = "@TOP001SC"
            .SqlDbType = SqlDbType.NVarChar
            If strTOP001SC Is Nothing Then
                .Value = DBNull.Value
            Else
                ' Value holds the caller's String instance. Strings are immutable, so later caller
                ' code cannot change what this parameter sends.
                .Value = strTOP001SC
            End If
        End With
    End Function

    Friend Shared Function LikeParamTOP001SC(ByVal strTOP001SC As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@TOP001SC", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strTOP001SC) & "%"}
    End Function


    Friend Shared Function ParamTOP033SC(ByVal strTOP033SC As String) As SqlClient.SqlParameter
        ParamTOP033SC = New SqlClient.SqlParameter
        With ParamTOP033SC
            .ParameterName = "@TOP033SC"
            .SqlDbType = SqlDbType.NVarChar
            If strTOP033SC Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strTOP033SC
            End If
        End With
    End Function

    Friend Shared Function LikeParamTOP033SC(ByVal strTOP033SC As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@TOP033SC", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strTOP033SC) & "%"}
    End Function


    Friend Shared Function ParamTOP073SC(ByVal strTOP073SC As String) As SqlClient.SqlParameter
        ParamTOP073SC = New SqlClient.SqlParameter
        With ParamTOP073SC
            .ParameterName = "@TOP073SC"
            .SqlDbType = SqlDbType.NVarChar
            If strTOP073SC Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strTOP073SC
            End If
        End With
    End Function

    Friend Shared Function LikeParamTOP073SC(ByVal strTOP073SC As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@TOP073SC", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strTOP073SC) & "%"}
    End Function


    Friend Shared Function ParamCHK078SC(ByVal strCHK078SC As String) As SqlClient.SqlParameter
        ParamCHK078SC = New SqlClient.SqlParameter
        With ParamCHK078SC
            .ParameterName = "@CHK078SC"
            .SqlDbType = SqlDbType.NVarChar
            If strCHK078SC Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strCHK078SC
            End If
        End With
    End Function

    Friend Shared Function LikeParamCHK078SC(ByVal strCHK078SC As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@CHK078SC", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strCHK078SC) & "%"}
    End Function


    Friend Shared Function ParamTFL051SC(ByVal strTFL051SC As String) As SqlClient.SqlParameter
        ParamTFL051SC = New SqlClient.SqlParameter
        With ParamTFL051SC
            .ParameterName = "@TFL051SC"
            .SqlDbType = SqlDbType.NVarChar
            If strTFL051SC Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strTFL051SC
            End If
        End With
    End Function

    Friend Shared Function LikeParamTFL051SC(ByVal strTFL051SC As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@TFL051SC", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strTFL051SC) & "%"}
    End Function


    Friend Shared Function ParamTFL064SC(ByVal strTFL064SC As String) As SqlClient.SqlParameter
        ParamTFL064SC = New SqlClient.SqlParameter
        With ParamTFL064SC
            .ParameterName = "@TFL064SC"
            .SqlDbType = SqlDbType.NVarChar
            If strTFL064SC Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strTFL064SC
            End If
        End With
    End Function

    Friend Shared Function LikeParamTFL064SC(ByVal strTFL064SC As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@TFL064SC", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strTFL064SC) & "%"}
    End Function


    Friend Shared Function ParamBRI056SC(ByVal strBRI056SC As String) As SqlClient.SqlParameter
        ParamBRI056SC = New SqlClient.SqlParameter
        With ParamBRI056SC
            .ParameterName = "@BRI056SC"
            .SqlDbType = SqlDbType.NVarChar
            If strBRI056SC Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strBRI056SC
            End If
        End With
    End Function

    Friend Shared Function LikeParamBRI056SC(ByVal strBRI056SC As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@BRI056SC", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strBRI056SC) & "%"}
    End Function


    Friend Shared Function ParamBRI057SC(ByVal strBRI057SC As String) As SqlClient.SqlParameter
        ParamBRI057SC = New SqlClient.SqlParameter
        With ParamBRI057SC
            .ParameterName = "@BRI057SC"
            .SqlDbType = SqlDbType.NVarChar
            If strBRI057SC Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strBRI057SC
            End If
        End With
    End Function

    Friend Shared Function LikeParamBRI057SC(ByVal strBRI057SC As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@BRI057SC", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strBRI057SC) & "%"}
    End Function


    Friend Shared Function ParamFQshinSC(ByVal strFQshinSC As String) As SqlClient.SqlParameter
        ParamFQshinSC = New SqlClient.SqlParameter
        With ParamFQshinSC
            .ParameterName = "@FQshinSC"
            .SqlDbType = SqlDbType.NVarChar
            If strFQshinSC Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strFQshinSC
            End If
        End With
    End Function

    Friend Shared Function LikeParamFQshinSC(ByVal strFQshinSC As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@FQshinSC", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strFQshinSC) & "%"}
    End Function


    Friend Shared Function ParamHQshinSC(ByVal strHQshinSC As String) As SqlClient.SqlParameter
        ParamHQshinSC = New SqlClient.SqlParameter
        With ParamHQshinSC
            .ParameterName = "@HQshinSC"
            .SqlDbType = SqlDbType.NVarChar
            If strHQshinSC Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strHQshinSC
            End If
        End With
    End Function

    Friend Shared Function LikeParamHQshinSC(ByVal strHQshinSC As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@HQshinSC", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strHQshinSC) & "%"}
    End Function


    Friend Shared Function ParamOUT005CN(ByVal strOUT005CN As String) As SqlClient.SqlParameter
        ParamOUT005CN = New SqlClient.SqlParameter
        With ParamOUT005CN
            .ParameterName = "@OUT005CN"
            .SqlDbType = SqlDbType.NVarChar
            If strOUT005CN Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strOUT005CN
            End If
        End With
    End Function

    Friend Shared Function LikeParamOUT005CN(ByVal strOUT005CN As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@OUT005CN", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strOUT005CN) & "%"}
    End Function


    Friend Shared Function ParamEYE075CN(ByVal strEYE075CN As String) As SqlClient.SqlParameter
        ParamEYE075CN = New SqlClient.SqlParameter
        With ParamEYE075CN
            .ParameterName = "@EYE075CN"
            .SqlDbType = SqlDbType.NVarChar
            If strEYE075CN Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strEYE075CN
            End If
        End With
    End Function

    Friend Shared Function LikeParamEYE075CN(ByVal strEYE075CN As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@EYE075CN", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strEYE075CN) & "%"}
    End Function


    Friend Shared Function ParamBRI056CN(ByVal strBRI056CN As String) As SqlClient.SqlParameter
        ParamBRI056CN = New SqlClient.SqlParameter
        With ParamBRI056CN
            .ParameterName = "@BRI056CN"
            .SqlDbType = SqlDbType.NVarChar
            If strBRI056CN Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strBRI056CN
            End If
        End With
    End Function

    Friend Shared Function LikeParamBRI056CN(ByVal strBRI056CN As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@BRI056CN", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strBRI056CN) & "%"}
    End Function


    Friend Shared Function ParamTDR034GRL(ByVal strTDR034GRL As String) As SqlClient.SqlParameter
        ParamTDR034GRL = New SqlClient.SqlParameter
        With ParamTDR034GRL
            .ParameterName = "@TDR034GRL"
            .SqlDbType = SqlDbType.NVarChar
            If strTDR034GRL Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strTDR034GRL
            End If
        End With
    End Function

    Friend Shared Function LikeParamTDR034GRL(ByVal strTDR034GRL As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@TDR034GRL", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strTDR034GRL) & "%"}
    End Function


    Friend Shared Function ParamTDR063GRL(ByVal strTDR063GRL As String) As SqlClient.SqlParameter
        ParamTDR063GRL = New SqlClient.SqlParameter
        With ParamTDR063GRL
            .ParameterName = "@TDR063GRL"
            .SqlDbType = SqlDbType.NVarChar
            If strTDR063GRL Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strTDR063GRL
            End If
        End With
    End Function

    Friend Shared Function LikeParamTDR063GRL(ByVal strTDR063GRL As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@TDR063GRL", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strTDR063GRL) & "%"}
    End Function


    Friend Shared Function ParamRMP005GRL(ByVal strRMP005GRL As String) As SqlClient.SqlParameter
        ParamRMP005GRL = New SqlClient.SqlParameter
        With ParamRMP005GRL
            .ParameterName = "@RMP005GRL"
            .SqlDbType = SqlDbType.NVarChar
            If strRMP005GRL Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strRMP005GRL
            End If
        End With
    End Function

    Friend Shared Function LikeParamRMP005GRL(ByVal strRMP005GRL As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@RMP005GRL", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strRMP005GRL) & "%"}
    End Function


    Friend Shared Function ParamCHK074GRL(ByVal strCHK074GRL As String) As SqlClient.SqlParameter
        ParamCHK074GRL = New SqlClient.SqlParameter
        With ParamCHK074GRL
            .ParameterName = "@CHK074GRL"
            .SqlDbType = SqlDbType.NVarChar
            If strCHK074GRL Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strCHK074GRL
            End If
        End With
    End Function

    Friend Shared Function LikeParamCHK074GRL(ByVal strCHK074GRL As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@CHK074GRL", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strCHK074GRL) & "%"}
    End Function


    Friend Shared Function ParamCHK078GRL(ByVal strCHK078GRL As String) As SqlClient.SqlParameter
        ParamCHK078GRL = New SqlClient.SqlParameter
        With ParamCHK078GRL
            .ParameterName = "@CHK078GRL"
            .SqlDbType = SqlDbType.NVarChar
            If strCHK078GRL Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strCHK078GRL
            End If
        End With
    End Function

    Friend Shared Function LikeParamCHK078GRL(ByVal strCHK078GRL As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@CHK078GRL", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strCHK078GRL) & "%"}
    End Function


    Friend Shared Function ParamRMP087RST(ByVal strRMP087RST As String) As SqlClient.SqlParameter
        ParamRMP087RST = New SqlClient.SqlParameter
        With ParamRMP087RST
            .ParameterName = "@RMP087RST"
            .SqlDbType = SqlDbType.NVarChar
            If strRMP087RST Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strRMP087RST
            End If
        End With
    End Function

    Friend Shared Function LikeParamRMP087RST(ByVal strRMP087RST As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@RMP087RST", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strRMP087RST) & "%"}
    End Function


    Friend Shared Function ParamCHK074RST(ByVal strCHK074RST As String) As SqlClient.SqlParameter
        ParamCHK074RST = New SqlClient.SqlParameter
        With ParamCHK074RST
            .ParameterName = "@CHK074RST"
            .SqlDbType = SqlDbType.NVarChar
            If strCHK074RST Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strCHK074RST
            End If
        End With
    End Function

    Friend Shared Function LikeParamCHK074RST(ByVal strCHK074RST As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@CHK074RST", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strCHK074RST) & "%"}
    End Function


    Friend Shared Function ParamTDR062TSL(ByVal strTDR062TSL As String) As SqlClient.SqlParameter
        ParamTDR062TSL = New SqlClient.SqlParameter
        With ParamTDR062TSL
            .ParameterName = "@TDR062TSL"
            .SqlDbType = SqlDbType.NVarChar
            If strTDR062TSL Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strTDR062TSL
            End If
        End With
    End Function

    Friend Shared Function LikeParamTDR062TSL(ByVal strTDR062TSL As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@TDR062TSL", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strTDR062TSL) & "%"}
    End Function


    Friend Shared Function ParamRMP032TSL(ByVal strRMP032TSL As String) As SqlClient.SqlParameter
        ParamRMP032TSL = New SqlClient.SqlParameter
        With ParamRMP032TSL
            .ParameterName = "@RMP032TSL"
            .SqlDbType = SqlDbType.NVarChar
            If strRMP032TSL Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strRMP032TSL
            End If
        End With
    End Function

    Friend Shared Function LikeParamRMP032TSL(ByVal strRMP032TSL As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@RMP032TSL", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strRMP032TSL) & "%"}
    End Function


    Friend Shared Function ParamRMP087TSL(ByVal strRMP087TSL As String) As SqlClient.SqlParameter
        ParamRMP087TSL = New SqlClient.SqlParameter
        With ParamRMP087TSL
            .ParameterName = "@RMP087TSL"
            .SqlDbType = SqlDbType.NVarChar
            If strRMP087TSL Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strRMP087TSL
            End If
        End With
    End Function

    Friend Shared Function LikeParamRMP087TSL(ByVal strRMP087TSL As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@RMP087TSL", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strRMP087TSL) & "%"}
    End Function


    Friend Shared Function ParamCHK081TSL(ByVal strCHK081TSL As String) As SqlClient.SqlParameter
        ParamCHK081TSL = New SqlClient.SqlParameter
        With ParamCHK081TSL
            .ParameterName = "@CHK081TSL"
            .SqlDbType = SqlDbType.NVarChar
            If strCHK081TSL Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strCHK081TSL
            End If
        End With
    End Function

    Friend Shared Function LikeParamCHK081TSL(ByVal strCHK081TSL As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@CHK081TSL", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strCHK081TSL) & "%"}
    End Function


    Friend Shared Function ParamCHK082TSL(ByVal strCHK082TSL As String) As SqlClient.SqlParameter
        ParamCHK082TSL = New SqlClient.SqlParameter
        With ParamCHK082TSL
            .ParameterName = "@CHK082TSL"
            .SqlDbType = SqlDbType.NVarChar
            If strCHK082TSL Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strCHK082TSL
            End If
        End With
    End Function

    Friend Shared Function LikeParamCHK082TSL(ByVal strCHK082TSL As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@CHK082TSL", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strCHK082TSL) & "%"}
    End Function


    Friend Shared Function ParamTFL052TSL(ByVal strTFL052TSL As String) As SqlClient.SqlParameter
        ParamTFL052TSL = New SqlClient.SqlParameter
        With ParamTFL052TSL
            .ParameterName = "@TFL052TSL"
            .SqlDbType = SqlDbType.NVarChar
            If strTFL052TSL Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strTFL052TSL
            End If
        End With
    End Function

    Friend Shared Function LikeParamTFL052TSL(ByVal strTFL052TSL As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@TFL052TSL", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strTFL052TSL) & "%"}
    End Function


    Friend Shared Function ParamTFL064TSL(ByVal strTFL064TSL As String) As SqlClient.SqlParameter
        ParamTFL064TSL = New SqlClient.SqlParameter
        With ParamTFL064TSL
            .ParameterName = "@TFL064TSL"
            .SqlDbType = SqlDbType.NVarChar
            If strTFL064TSL Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strTFL064TSL
            End If
        End With
    End Function

    Friend Shared Function LikeParamTFL064TSL(ByVal strTFL064TSL As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@TFL064TSL", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strTFL064TSL) & "%"}
    End Function


    Friend Shared Function ParamRMP131SC(ByVal strRMP131SC As String) As SqlClient.SqlParameter
        ParamRMP131SC = New SqlClient.SqlParameter
        With ParamRMP131SC
            .ParameterName = "@RMP131SC"
            .SqlDbType = SqlDbType.NVarChar
            If strRMP131SC Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strRMP131SC
            End If
        End With
    End Function


End Class
