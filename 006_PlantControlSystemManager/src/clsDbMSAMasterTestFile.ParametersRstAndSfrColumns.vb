Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSAMasterTestFile


    Friend Shared Function ParamTDR062RST(ByVal strTDR062RST As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        ' The name must match the placeholder in the command text exactly, including the at sign.
        ' SqlClient binds parameters by name, so a mismatch leaves the placeholder unbound and the
        ' command fails when it runs.
        sqlParam.ParameterName = "@TDR062RST"
        ' Setting the type explicitly keeps it NVarChar whatever Value holds, including
        ' DBNull, which carries no type of its own.
        sqlParam.SqlDbType = SqlDbType.NVarChar

        ' A Value of Nothing makes ADO.NET treat the parameter as not supplied, so the command
        ' fails or falls back to a default instead of writing NULL. DBNull.Value sends a real
        ' NULL. Only Nothing is mapped this way: an empty string is stored as an empty string,
        ' not NULL.
        If strTDR062RST Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            ' The string is passed through unchanged: nothing here trims it, checks its length or
            ' changes its case. A value such as "AB " keeps its trailing space, and the column's
            ' collation decides how case is matched.
            sqlParam.Value = strTDR062RST
        End If
        ' A new object is returned each time because a SqlParameter can belong to only one
        ' parameter collection at a time. Adding an instance that is already in another command's
        ' collection raises an ArgumentException.
        Return sqlParam
    End Function

    ''' <summary>
    ''' Gives the parameter the same name as ParamTDR062RST does. A command should hold only one of
    ''' the two for this column, because SQL Server rejects a parameter name that is declared twice.
    ''' </summary>
    Friend Shared Function LikeParamTDR062RST(ByVal strTDR062RST As String) As SqlParameter
        ' Square brackets make a percent sign literal in a SQL Server LIKE pattern. For
        ' example, "5%" becomes "%5[%]%" and finds only values that contain "5%". Underscore
        ' and an opening square bracket in the argument are bracketed the same way. The pattern is two characters longer than the argument, plus two
        ' more for each of these characters: the 2-character "5%" becomes 6 characters.
        Return New SqlParameter() With {.ParameterName = "@TDR062RST", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strTDR062RST) + "%"}
    End Function

    ''' <summary>
    ''' Has the same shape as ParamTDR062RST: a Nothing argument gives a Value of DBNull.Value, and
    ''' any other string is sent as it stands.
    ''' </summary>
    Friend Shared Function ParamCUB045RST(ByVal strCUB045RST As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@CUB045RST"
        ' NVarChar sends the value as Unicode. If the column is varchar, SQL Server converts the
        ' column side to nvarchar before comparing, because nvarchar ranks higher in data type
        ' precedence.
        sqlParam.SqlDbType = SqlDbType.NVarChar

        ' Worked cases: ParamCUB045RST(Nothing) gives Value = DBNull.Value, ParamCUB045RST("")
        ' gives Value = "", and ParamCUB045RST("7") gives Value = "7".
        If strCUB045RST Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strCUB045RST
        End If
        Return sqlParam
    End Function

    ''' <summary>
    ''' Unlike ParamCUB045RST, this builder has no Nothing check, so the result for a Nothing
    ''' argument depends entirely on what EscapeLikeWildcards returns for it.
    ''' </summary>
    Friend Shared Function LikeParamCUB045RST(ByVal strCUB045RST As String) As SqlParameter
        ' The two percent signs wrap whatever EscapeLikeWildcards returns. A returned "AB" becomes
        ' the pattern "%AB%", which matches values that contain AB at the start, in the middle or
        ' at the end.
        Return New SqlParameter() With {.ParameterName = "@CUB045RST", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strCUB045RST) + "%"}
    End Function

    Friend Shared Function ParamSTA045RST(ByVal strSTA045RST As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@STA045RST"
        ' None of these builders sets Size, so SqlClient takes it from the length of the assigned
        ' string when the command runs. A 3-character value is declared with a size of 3.
        sqlParam.SqlDbType = SqlDbType.NVarChar

        ' When this sends NULL into a comparison such as "STA045RST = @STA045RST", no row matches
        ' under SQL Server's default ANSI_NULLS setting, because comparing anything with NULL
        ' gives unknown. Matching NULL needs IS NULL.
        If strSTA045RST Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strSTA045RST
        End If
        Return sqlParam
    End Function

    ''' <summary>
    ''' Because the pattern starts with a percent sign, SQL Server cannot seek an index on this
    ''' column to find matches and has to scan the candidate rows.
    ''' </summary>
    Friend Shared Function LikeParamSTA045RST(ByVal strSTA045RST As String) As SqlParameter
        ' Rows where this column is NULL never match the pattern, because LIKE applied to NULL
        ' gives unknown rather than true.
        Return New SqlParameter() With {.ParameterName = "@STA045RST", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strSTA045RST) + "%"}
    End Function

    Friend Shared Function ParamSTP045RST(ByVal strSTP045RST As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@STP045RST"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        ' In an INSERT or UPDATE, DBNull.Value stores NULL, so the statement fails if the target
        ' column is NOT NULL. Nothing here checks for that; the database does.
        If strSTP045RST Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strSTP045RST
        End If
        Return sqlParam
    End Function

    ''' <summary>
    ''' Trailing spaces count in a LIKE pattern even though = ignores them. For example, 'AB ' =
    ''' 'AB' is true, but the pattern "%AB %" needs a space after AB in the stored value.
    ''' </summary>
    Friend Shared Function LikeParamSTP045RST(ByVal strSTP045RST As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@STP045RST", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strSTP045RST) + "%"}
    End Function

    ''' <summary>
    ''' Each builder sets ParameterName, SqlDbType and Value but leaves Direction at its default of
    ''' Input. A command therefore cannot return a value to the caller through these parameters.
    ''' </summary>
    Friend Shared Function ParamOYS036RST(ByVal strOYS036RST As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@OYS036RST"
        ' A string longer than 4000 characters is sent as nvarchar(max), because 4000 is the
        ' largest fixed nvarchar length that can be declared.
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strOYS036RST Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strOYS036RST
        End If
        Return sqlParam
    End Function

    ''' <summary>
    ''' LIKE matching follows the column's collation. With a case-insensitive collation, "%ab%" also
    ''' matches "AB"; the builder itself changes no case.
    ''' </summary>
    Friend Shared Function LikeParamOYS036RST(ByVal strOYS036RST As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@OYS036RST", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strOYS036RST) + "%"}
    End Function

    Friend Shared Function ParamBLD096RST(ByVal strBLD096RST As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@BLD096RST"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strBLD096RST Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strBLD096RST
        End If
        Return sqlParam
    End Function

    ''' <summary>
    ''' If EscapeLikeWildcards returns Nothing, Visual Basic string concatenation treats it as an
    ''' empty string. The result is then "%%", which matches every non-NULL value in the column.
    ''' </summary>
    Friend Shared Function LikeParamBLD096RST(ByVal strBLD096RST As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@BLD096RST", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strBLD096RST) + "%"}
    End Function

    ''' <summary>
    ''' Nothing here reads the database schema. If a column's type changes in the database,
    ''' SqlDbType in its builder still says NVarChar until it is edited.
    ''' </summary>
    Friend Shared Function ParamCTR085RST(ByVal strCTR085RST As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@CTR085RST"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strCTR085RST Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strCTR085RST
        End If
        Return sqlParam
    End Function

    Friend Shared Function LikeParamCTR085RST(ByVal strCTR085RST As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@CTR085RST", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strCTR085RST) + "%"}
    End Function

    Friend Shared Function ParamRMP131RST(ByVal strRMP131RST As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@RMP131RST"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strRMP131RST Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strRMP131RST
        End If
        Return sqlParam
    End Function

    ''' <summary>
    ''' Worked pattern: if EscapeLikeWildcards returns the 4 characters "R-12", the Value becomes
    ''' the 6-character "%R-12%". It matches "R-12" itself as well as "xR-12y".
    ''' </summary>
    Friend Shared Function LikeParamRMP131RST(ByVal strRMP131RST As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@RMP131RST", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strRMP131RST) + "%"}
    End Function

    ''' <summary>
    ''' The Nothing test is the only branch in the Param builders. No other input, whether blank or
    ''' whitespace only, changes what gets sent.
    ''' </summary>
    Friend Shared Function ParamRMP231RST(ByVal strRMP231RST As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@RMP231RST"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strRMP231RST Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strRMP231RST
        End If
        Return sqlParam
    End Function

    Friend Shared Function LikeParamRMP231RST(ByVal strRMP231RST As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@RMP231RST", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strRMP231RST) + "%"}
    End Function

    ''' <summary>
    ''' ParamKNU066RST and ParamKNU099RST differ only in the placeholder name they write. Each must
    ''' pair with its own placeholder in the command text, or its value binds to the wrong column.
    ''' </summary>
    Friend Shared Function ParamKNU066RST(ByVal strKNU066RST As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@KNU066RST"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strKNU066RST Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strKNU066RST
        End If
        Return sqlParam
    End Function

    ''' <summary>
    ''' Whenever EscapeLikeWildcards returns, the Value here is a String that begins and ends with a
    ''' literal percent sign. The parameter therefore carries text, never DBNull, even when the
    ''' search argument was Nothing.
    ''' </summary>
    Friend Shared Function LikeParamKNU066RST(ByVal strKNU066RST As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@KNU066RST", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strKNU066RST) + "%"}
    End Function

    Friend Shared Function ParamKNU099RST(ByVal strKNU099RST As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@KNU099RST"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strKNU099RST Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strKNU099RST
        End If
        Return sqlParam
    End Function

    Friend Shared Function LikeParamKNU099RST(ByVal strKNU099RST As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@KNU099RST", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strKNU099RST) + "%"}
    End Function

    Friend Shared Function ParamOUT005RST(ByVal strOUT005RST As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@OUT005RST"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strOUT005RST Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strOUT005RST
        End If
        Return sqlParam
    End Function

    ''' <summary>
    ''' Because the pattern matches anywhere in the stored value, a short search term can match many
    ''' rows. Nothing here limits the term's length or refuses an empty one.
    ''' </summary>
    Friend Shared Function LikeParamOUT005RST(ByVal strOUT005RST As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@OUT005RST", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strOUT005RST) + "%"}
    End Function

    ''' <summary>
    ''' The value is bound as a parameter instead of being spliced into the SQL text. A quote inside
    ''' it, as in "it's", reaches the column as data and needs no doubling.
    ''' </summary>
    Friend Shared Function ParamEYE075RST(ByVal strEYE075RST As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@EYE075RST"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strEYE075RST Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strEYE075RST
        End If
        Return sqlParam
    End Function

    Friend Shared Function LikeParamEYE075RST(ByVal strEYE075RST As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@EYE075RST", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strEYE075RST) + "%"}
    End Function

    Friend Shared Function ParamTOP073RST(ByVal strTOP073RST As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@TOP073RST"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strTOP073RST Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strTOP073RST
        End If
        Return sqlParam
    End Function

    Friend Shared Function LikeParamTOP073RST(ByVal strTOP073RST As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@TOP073RST", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strTOP073RST) + "%"}
    End Function

    Friend Shared Function ParamCHK078RST(ByVal strCHK078RST As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@CHK078RST"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strCHK078RST Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strCHK078RST
        End If
        Return sqlParam
    End Function

    ''' <summary>
    ''' Worked pattern for an empty argument: if EscapeLikeWildcards("") returns "", the Value is
    ''' the 2-character "%%", and the filter keeps every row whose column is not NULL.
    ''' </summary>
    Friend Shared Function LikeParamCHK078RST(ByVal strCHK078RST As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@CHK078RST", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strCHK078RST) + "%"}
    End Function

    ''' <summary>
    ''' The SFR builders repeat the same two shapes as the RST ones above: a Param builder that maps
    ''' Nothing to DBNull.Value and a LikeParam builder that wraps a pattern in percent signs.
    ''' </summary>
    Friend Shared Function ParamSPN081SFR(ByVal strSPN081SFR As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@SPN081SFR"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strSPN081SFR Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strSPN081SFR
        End If
        Return sqlParam
    End Function

    ''' <summary>
    ''' SqlClient takes the size of this pattern from the text as finally built, percent signs
    ''' included. A 3-character escaped term is therefore declared as 5 characters.
    ''' </summary>
    Friend Shared Function LikeParamSPN081SFR(ByVal strSPN081SFR As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@SPN081SFR", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strSPN081SFR) + "%"}
    End Function

    Friend Shared Function ParamTDR034SFR(ByVal strTDR034SFR As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@TDR034SFR"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strTDR034SFR Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strTDR034SFR
        End If
        Return sqlParam
    End Function

    Friend Shared Function LikeParamTDR034SFR(ByVal strTDR034SFR As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@TDR034SFR", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strTDR034SFR) + "%"}
    End Function

    ''' <summary>
    ''' ParamTDR062SFR and ParamTDR062RST write different placeholder names. A command that filters
    ''' on both columns can carry both parameters without the names clashing.
    ''' </summary>
    Friend Shared Function ParamTDR062SFR(ByVal strTDR062SFR As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@TDR062SFR"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strTDR062SFR Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strTDR062SFR
        End If
        Return sqlParam
    End Function

    Friend Shared Function LikeParamTDR062SFR(ByVal strTDR062SFR As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@TDR062SFR", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strTDR062SFR) + "%"}
    End Function

    Friend Shared Function ParamCUB045SFR(ByVal strCUB045SFR As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@CUB045SFR"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strCUB045SFR Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strCUB045SFR
        End If
        Return sqlParam
    End Function

    Friend Shared Function LikeParamCUB045SFR(ByVal strCUB045SFR As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@CUB045SFR", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strCUB045SFR) + "%"}
    End Function

    Friend Shared Function ParamSTA045SFR(ByVal strSTA045SFR As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@STA045SFR"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strSTA045SFR Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strSTA045SFR
        End If
        Return sqlParam
    End Function

    Friend Shared Function LikeParamSTA045SFR(ByVal strSTA045SFR As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@STA045SFR", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strSTA045SFR) + "%"}
    End Function

    ''' <summary>
    ''' Nothing and DBNull.Value are not interchangeable here. The caller passes Nothing, and only
    ''' this branch turns it into the database NULL marker that SqlClient sends.
    ''' </summary>
    Friend Shared Function ParamSTP045SFR(ByVal strSTP045SFR As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@STP045SFR"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strSTP045SFR Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strSTP045SFR
        End If
        Return sqlParam
    End Function

    Friend Shared Function LikeParamSTP045SFR(ByVal strSTP045SFR As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@STP045SFR", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strSTP045SFR) + "%"}
    End Function

    Friend Shared Function ParamOYS036SFR(ByVal strOYS036SFR As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@OYS036SFR"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strOYS036SFR Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strOYS036SFR
        End If
        Return sqlParam
    End Function

    Friend Shared Function LikeParamOYS036SFR(ByVal strOYS036SFR As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@OYS036SFR", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strOYS036SFR) + "%"}
    End Function

    ''' <summary>
    ''' ParamBLD095SFR and ParamBLD096SFR are built the same way and differ only in the placeholder
    ''' name. Passing an argument to the wrong one binds it to the other column.
    ''' </summary>
    Friend Shared Function ParamBLD095SFR(ByVal strBLD095SFR As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@BLD095SFR"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strBLD095SFR Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strBLD095SFR
        End If
        Return sqlParam
    End Function

    ''' <summary>
    ''' The With block sets each listed property on the new object before it is returned. This is
    ''' the same object the Param builders assemble step by step, without their Nothing check.
    ''' </summary>
    Friend Shared Function LikeParamBLD095SFR(ByVal strBLD095SFR As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@BLD095SFR", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strBLD095SFR) + "%"}
    End Function

    Friend Shared Function ParamBLD096SFR(ByVal strBLD096SFR As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@BLD096SFR"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strBLD096SFR Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strBLD096SFR
        End If
        Return sqlParam
    End Function

    Friend Shared Function LikeParamBLD096SFR(ByVal strBLD096SFR As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@BLD096SFR", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strBLD096SFR) + "%"}
    End Function

    Friend Shared Function ParamCTR085SFR(ByVal strCTR085SFR As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@CTR085SFR"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strCTR085SFR Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strCTR085SFR
        End If
        Return sqlParam
    End Function

    Friend Shared Function LikeParamCTR085SFR(ByVal strCTR085SFR As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@CTR085SFR", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strCTR085SFR) + "%"}
    End Function

    Friend Shared Function ParamRMP131SFR(ByVal strRMP131SFR As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@RMP131SFR"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strRMP131SFR Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strRMP131SFR
        End If
        Return sqlParam
    End Function

    Friend Shared Function LikeParamRMP131SFR(ByVal strRMP131SFR As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@RMP131SFR", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strRMP131SFR) + "%"}
    End Function

    Friend Shared Function ParamRMP231SFR(ByVal strRMP231SFR As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@RMP231SFR"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strRMP231SFR Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strRMP231SFR
        End If
        Return sqlParam
    End Function

    Friend Shared Function LikeParamRMP231SFR(ByVal strRMP231SFR As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@RMP231SFR", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strRMP231SFR) + "%"}
    End Function

    ''' <summary>
    ''' The builder keeps no reference to the parameter it returns. Later changes to its Value
    ''' affect only the command it was added to.
    ''' </summary>
    Friend Shared Function ParamRMP005SFR(ByVal strRMP005SFR As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@RMP005SFR"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strRMP005SFR Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strRMP005SFR
        End If
        Return sqlParam
    End Function

    Friend Shared Function LikeParamRMP005SFR(ByVal strRMP005SFR As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@RMP005SFR", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strRMP005SFR) + "%"}
    End Function

    Friend Shared Function ParamRMP032SFR(ByVal strRMP032SFR As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@RMP032SFR"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strRMP032SFR Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strRMP032SFR
        End If
        Return sqlParam
    End Function

    Friend Shared Function LikeParamRMP032SFR(ByVal strRMP032SFR As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@RMP032SFR", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strRMP032SFR) + "%"}
    End Function

    ''' <summary>
    ''' If the same Nothing argument reached ParamRMP087SFR and LikeParamRMP087SFR, the first would
    ''' send NULL and the second would send a percent-sign pattern. Callers get different query
    ''' results from the two.
    ''' </summary>
    Friend Shared Function ParamRMP087SFR(ByVal strRMP087SFR As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@RMP087SFR"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strRMP087SFR Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strRMP087SFR
        End If
        Return sqlParam
    End Function

    Friend Shared Function LikeParamRMP087SFR(ByVal strRMP087SFR As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@RMP087SFR", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strRMP087SFR) + "%"}
    End Function

    Friend Shared Function ParamKNU066SFR(ByVal strKNU066SFR As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@KNU066SFR"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strKNU066SFR Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strKNU066SFR
        End If
        Return sqlParam
    End Function

    Friend Shared Function LikeParamKNU066SFR(ByVal strKNU066SFR As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@KNU066SFR", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strKNU066SFR) + "%"}
    End Function

    Friend Shared Function ParamKNU098SFR(ByVal strKNU098SFR As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@KNU098SFR"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strKNU098SFR Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strKNU098SFR
        End If
        Return sqlParam
    End Function

    ''' <summary>
    ''' As a worked example, LikeParamKNU098SFR on a term that EscapeLikeWildcards returns as "9"
    ''' yields "%9%". It matches "9", "19" and "90", but not NULL.
    ''' </summary>
    Friend Shared Function LikeParamKNU098SFR(ByVal strKNU098SFR As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@KNU098SFR", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strKNU098SFR) + "%"}
    End Function

    Friend Shared Function ParamKNU099SFR(ByVal strKNU099SFR As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@KNU099SFR"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strKNU099SFR Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strKNU099SFR
        End If
        Return sqlParam
    End Function

    Friend Shared Function LikeParamKNU099SFR(ByVal strKNU099SFR As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@KNU099SFR", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strKNU099SFR) + "%"}
    End Function

    Friend Shared Function ParamKNU100SFR(ByVal strKNU100SFR As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@KNU100SFR"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strKNU100SFR Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strKNU100SFR
        End If
        Return sqlParam
    End Function

    Friend Shared Function LikeParamKNU100SFR(ByVal strKNU100SFR As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@KNU100SFR", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strKNU100SFR) + "%"}
    End Function

    ''' <summary>
    ''' ParamOUT005SFR("") sends an empty string, not NULL. A row whose column holds NULL does not
    ''' match it, and a row holding "" does.
    ''' </summary>
    Friend Shared Function ParamOUT005SFR(ByVal strOUT005SFR As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@OUT005SFR"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strOUT005SFR Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strOUT005SFR
        End If
        Return sqlParam
    End Function

    Friend Shared Function LikeParamOUT005SFR(ByVal strOUT005SFR As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@OUT005SFR", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strOUT005SFR) + "%"}
    End Function

    Friend Shared Function ParamOUT029SFR(ByVal strOUT029SFR As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@OUT029SFR"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strOUT029SFR Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strOUT029SFR
        End If
        Return sqlParam
    End Function

    Friend Shared Function LikeParamOUT029SFR(ByVal strOUT029SFR As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@OUT029SFR", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strOUT029SFR) + "%"}
    End Function

    ''' <summary>
    ''' SqlDbType is set explicitly before Value, so an empty string still goes out typed NVarChar,
    ''' with a size taken from its zero length.
    ''' </summary>
    Friend Shared Function ParamEYE075SFR(ByVal strEYE075SFR As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@EYE075SFR"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strEYE075SFR Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strEYE075SFR
        End If
        Return sqlParam
    End Function

    Friend Shared Function LikeParamEYE075SFR(ByVal strEYE075SFR As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@EYE075SFR", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strEYE075SFR) + "%"}
    End Function

    ''' <summary>
    ''' This last builder maps values the same way as every other Param builder here: Nothing
    ''' becomes DBNull.Value, and any other string, including "", is passed through.
    ''' </summary>
    Friend Shared Function ParamTOP001SFR(ByVal strTOP001SFR As String) As SqlParameter
        Dim sqlParam As New SqlParameter()
        sqlParam.ParameterName = "@TOP001SFR"
        sqlParam.SqlDbType = SqlDbType.NVarChar

        If strTOP001SFR Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = strTOP001SFR
        End If
        Return sqlParam
    End Function

    ''' <summary>
    ''' Like every LikeParam builder here, the pattern starts and ends with a percent sign, so it
    ''' finds the term anywhere in the column's text. An exact whole-value match needs
    ''' ParamTOP001SFR compared with =.
    ''' </summary>
    Friend Shared Function LikeParamTOP001SFR(ByVal strTOP001SFR As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@TOP001SFR", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strTOP001SFR) + "%"}
    End Function

End Class
