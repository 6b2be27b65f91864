Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSAMasterTestFile


#Region " SQLParameter Functions "


    Friend Shared Function ParamTOP033SFR(ByVal strTOP033SFR As String) As SqlParameter
        ' A new SqlParameter is made on every call. One SqlParameter can belong to only one
        ' command's Parameters collection at a time, so each command needs its own call rather
        ' than a shared, cached result.
        Dim paramTOP033SFR As New SqlParameter
        ' The name, including the @, must match the placeholder in the command text. If it
        ' differs, SQL Server rejects the batch with an undeclared-variable error instead of
        ' binding the value.
        paramTOP033SFR.ParameterName = "@TOP033SFR"
        ' The type is set explicitly so it never depends on the value. This matters when the value
        ' is DBNull, which carries no type of its own.
        paramTOP033SFR.SqlDbType = SqlDbType.NVarChar
        ' Only Nothing maps to NULL. An empty string is a real value and is stored as "" rather
        ' than NULL.
        If strTOP033SFR Is Nothing Then
            ' If a query compares this parameter with "=", NULL equals nothing under default
            ' ANSI_NULLS, so an exact lookup made with Nothing returns no rows.
            paramTOP033SFR.Value = DBNull.Value
        Else
            ' The argument is passed through with no trimming or padding. For example, "A7" is
            ' sent as the nvarchar value A7, and "" is sent as an empty nvarchar.
            paramTOP033SFR.Value = strTOP033SFR
        End If

        ' The caller receives the new object and must add it to a command's Parameters collection.
        ' Nothing here attaches it to a command or keeps a reference to it.
        Return paramTOP033SFR
    End Function

    Friend Shared Function LikeParamTOP033SFR(ByVal strTOP033SFR As String) As SqlParameter
        Dim paramTOP033SFR As New SqlParameter
        paramTOP033SFR.ParameterName = "@TOP033SFR"
        paramTOP033SFR.SqlDbType = SqlDbType.NVarChar
        ' The brackets make a literal % match in a T-SQL LIKE pattern, and the outer % signs allow
        ' any text on either side. Example: "12%" becomes "%12[%]%", which matches "A12%B" but not
        ' "A125B".
        paramTOP033SFR.Value = "%" & EscapeLikeWildcards(strTOP033SFR) & "%"

        ' The outer % signs are joined with the VB & operator, which treats a Nothing operand as
        ' an empty string. So whenever this method returns, its value is a String and never
        ' DBNull, unlike the exact builder above.
        Return paramTOP033SFR
    End Function

    Friend Shared Function ParamTOP073SFR(ByVal strTOP073SFR As String) As SqlParameter
        Dim paramTOP073SFR As New SqlParameter
        paramTOP073SFR.ParameterName = "@TOP073SFR"
        ' NVarChar sends the text as Unicode. If the target column is varchar, SQL Server's type
        ' precedence converts the column side to nvarchar for the comparison; the parameter is not
        ' narrowed.
        paramTOP073SFR.SqlDbType = SqlDbType.NVarChar
        If strTOP073SFR Is Nothing Then
            ' DBNull.Value is needed rather than leaving Value as Nothing. SqlClient treats a
            ' parameter whose Value is Nothing as not supplied, so the server would report a
            ' missing parameter instead of receiving NULL.
            paramTOP073SFR.Value = DBNull.Value
        Else
            paramTOP073SFR.Value = strTOP073SFR
        End If

        Return paramTOP073SFR
    End Function

    Friend Shared Function LikeParamTOP073SFR(ByVal strTOP073SFR As String) As SqlParameter
        Dim paramTOP073SFR As New SqlParameter
        paramTOP073SFR.ParameterName = "@TOP073SFR"
        paramTOP073SFR.SqlDbType = SqlDbType.NVarChar
        ' Replace runs on the bare argument before the outer % signs are added. Run on the wrapped
        ' text, it would bracket them too: "12" would become "[%]12[%]" and match only the literal
        ' text "%12%".
        paramTOP073SFR.Value = "%" & EscapeLikeWildcards(strTOP073SFR) & "%"

        ' The pattern starts with %, which gives SQL Server no fixed prefix to seek on. A
        ' predicate using this parameter is therefore evaluated by scanning rows or index entries.
        Return paramTOP073SFR
    End Function
    Friend Shared Function ParamCHK068SFR(ByVal strCHK068SFR As String) As SqlParameter
        Dim paramCHK068SFR As New SqlParameter
        paramCHK068SFR.ParameterName = "@CHK068SFR"
        paramCHK068SFR.SqlDbType = SqlDbType.NVarChar
        If strCHK068SFR Is Nothing Then
            ' If a value read back from the database as DBNull is later passed in again, it should
            ' become Nothing, not "". Otherwise a read-then-write round trip turns NULL into an
            ' empty string.
            paramCHK068SFR.Value = DBNull.Value
        Else
            paramCHK068SFR.Value = strCHK068SFR
        End If

        Return paramCHK068SFR
    End Function

    Friend Shared Function LikeParamCHK068SFR(ByVal strCHK068SFR As String) As SqlParameter
        Dim paramCHK068SFR As New SqlParameter
        paramCHK068SFR.ParameterName = "@CHK068SFR"
        paramCHK068SFR.SqlDbType = SqlDbType.NVarChar
        ' An empty argument gives "%%", which matches every non-NULL value, so an empty search
        ' string filters out only rows whose column is NULL.
        paramCHK068SFR.Value = "%" & EscapeLikeWildcards(strCHK068SFR) & "%"

        ' No length check is made here. The pattern is the escaped argument plus two characters,
        ' one % at each end.
        Return paramCHK068SFR
    End Function
    Friend Shared Function ParamCHK074SFR(ByVal strCHK074SFR As String) As SqlParameter
        Dim paramCHK074SFR As New SqlParameter
        paramCHK074SFR.ParameterName = "@CHK074SFR"
        paramCHK074SFR.SqlDbType = SqlDbType.NVarChar
        If strCHK074SFR Is Nothing Then
            paramCHK074SFR.Value = DBNull.Value
        Else
            ' A value longer than the column's declared length is not cut here. On insert or
            ' update, SQL Server rejects the statement with a truncation error, so length limits
            ' have to be checked before this call.
            paramCHK074SFR.Value = strCHK074SFR
        End If

        Return paramCHK074SFR
    End Function

    Friend Shared Function LikeParamCHK074SFR(ByVal strCHK074SFR As String) As SqlParameter
        Dim paramCHK074SFR As New SqlParameter
        paramCHK074SFR.ParameterName = "@CHK074SFR"
        paramCHK074SFR.SqlDbType = SqlDbType.NVarChar
        ' Trailing spaces in the argument stay in the pattern. For example, "AB " gives "%AB %",
        ' which matches "AB C" but not "ABC", whereas an "=" comparison in SQL Server ignores
        ' trailing spaces.
        paramCHK074SFR.Value = "%" & EscapeLikeWildcards(strCHK074SFR) & "%"

        Return paramCHK074SFR
    End Function
    Friend Shared Function ParamCHK078SFR(ByVal strCHK078SFR As String) As SqlParameter
        Dim paramCHK078SFR As New SqlParameter
        paramCHK078SFR.ParameterName = "@CHK078SFR"
        paramCHK078SFR.SqlDbType = SqlDbType.NVarChar
        If strCHK078SFR Is Nothing Then
            paramCHK078SFR.Value = DBNull.Value
        Else
            paramCHK078SFR.Value = strCHK078SFR
        End If

        ' Direction is left at its default of Input. The parameter only carries this value to the
        ' server, and nothing is read back from it after execution.
        Return paramCHK078SFR
    End Function

    Friend Shared Function LikeParamCHK078SFR(ByVal strCHK078SFR As String) As SqlParameter
        Dim paramCHK078SFR As New SqlParameter
        paramCHK078SFR.ParameterName = "@CHK078SFR"
        paramCHK078SFR.SqlDbType = SqlDbType.NVarChar
        paramCHK078SFR.Value = "%" & EscapeLikeWildcards(strCHK078SFR) & "%"

        Return paramCHK078SFR
    End Function
    Friend Shared Function ParamCHK081SFR(ByVal strCHK081SFR As String) As SqlParameter
        Dim paramCHK081SFR As New SqlParameter
        paramCHK081SFR.ParameterName = "@CHK081SFR"
        paramCHK081SFR.SqlDbType = SqlDbType.NVarChar
        If strCHK081SFR Is Nothing Then
            paramCHK081SFR.Value = DBNull.Value
        Else
            paramCHK081SFR.Value = strCHK081SFR
        End If

        ' Of each Param/LikeParam pair, only this exact builder can carry NULL to the server.
        Return paramCHK081SFR
    End Function

    Friend Shared Function LikeParamCHK081SFR(ByVal strCHK081SFR As String) As SqlParameter
        Dim paramCHK081SFR As New SqlParameter
        paramCHK081SFR.ParameterName = "@CHK081SFR"
        paramCHK081SFR.SqlDbType = SqlDbType.NVarChar
        paramCHK081SFR.Value = "%" & EscapeLikeWildcards(strCHK081SFR) & "%"

        Return paramCHK081SFR
    End Function
    Friend Shared Function ParamCHK082SFR(ByVal strCHK082SFR As String) As SqlParameter
        Dim paramCHK082SFR As New SqlParameter
        paramCHK082SFR.ParameterName = "@CHK082SFR"
        paramCHK082SFR.SqlDbType = SqlDbType.NVarChar
        If strCHK082SFR Is Nothing Then
            paramCHK082SFR.Value = DBNull.Value
        Else
            ' .NET strings are immutable, so the caller cannot later change the text this
            ' parameter holds through its own variable.
            paramCHK082SFR.Value = strCHK082SFR
        End If

        Return paramCHK082SFR
    End Function

    Friend Shared Function LikeParamCHK082SFR(ByVal strCHK082SFR As String) As SqlParameter
        Dim paramCHK082SFR As New SqlParameter
        paramCHK082SFR.ParameterName = "@CHK082SFR"
        paramCHK082SFR.SqlDbType = SqlDbType.NVarChar
        paramCHK082SFR.Value = "%" & EscapeLikeWildcards(strCHK082SFR) & "%"

        Return paramCHK082SFR
    End Function
    Friend Shared Function ParamTFL051SFR(ByVal strTFL051SFR As String) As SqlParameter
        Dim paramTFL051SFR As New SqlParameter
        paramTFL051SFR.ParameterName = "@TFL051SFR"
        paramTFL051SFR.SqlDbType = SqlDbType.NVarChar
        If strTFL051SFR Is Nothing Then
            paramTFL051SFR.Value = DBNull.Value
        Else
            paramTFL051SFR.Value = strTFL051SFR
        End If

        ' SqlClient reads Value when the command executes. If a caller changes Value on the
        ' returned object before then, the new value is what gets sent.
        Return paramTFL051SFR
    End Function

    Friend Shared Function LikeParamTFL051SFR(ByVal strTFL051SFR As String) As SqlParameter
        Dim paramTFL051SFR As New SqlParameter
        paramTFL051SFR.ParameterName = "@TFL051SFR"
        paramTFL051SFR.SqlDbType = SqlDbType.NVarChar
        paramTFL051SFR.Value = "%" & EscapeLikeWildcards(strTFL051SFR) & "%"

        Return paramTFL051SFR
    End Function
    Friend Shared Function ParamTFL052SFR(ByVal strTFL052SFR As String) As SqlParameter
        Dim paramTFL052SFR As New SqlParameter
        paramTFL052SFR.ParameterName = "@TFL052SFR"
        paramTFL052SFR.SqlDbType = SqlDbType.NVarChar
        If strTFL052SFR Is Nothing Then
            paramTFL052SFR.Value = DBNull.Value
        Else
            paramTFL052SFR.Value = strTFL052SFR
        End If

        Return paramTFL052SFR
    End Function

    Friend Shared Function LikeParamTFL052SFR(ByVal strTFL052SFR As String) As SqlParameter
        Dim paramTFL052SFR As New SqlParameter
        paramTFL052SFR.ParameterName = "@TFL052SFR"
        paramTFL052SFR.SqlDbType = SqlDbType.NVarChar
        paramTFL052SFR.Value = "%" & EscapeLikeWildcards(strTFL052SFR) & "%"

        Return paramTFL052SFR
    End Function
    Friend Shared Function ParamTFL064SFR(ByVal strTFL064SFR As String) As SqlParameter
        Dim paramTFL064SFR As New SqlParameter
        paramTFL064SFR.ParameterName = "@TFL064SFR"
        paramTFL064SFR.SqlDbType = SqlDbType.NVarChar
        If strTFL064SFR Is Nothing Then
            paramTFL064SFR.Value = DBNull.Value
        Else
            paramTFL064SFR.Value = strTFL064SFR
        End If

        Return paramTFL064SFR
    End Function

    Friend Shared Function LikeParamTFL064SFR(ByVal strTFL064SFR As String) As SqlParameter
        Dim paramTFL064SFR As New SqlParameter
        paramTFL064SFR.ParameterName = "@TFL064SFR"
        paramTFL064SFR.SqlDbType = SqlDbType.NVarChar
        paramTFL064SFR.Value = "%" & EscapeLikeWildcards(strTFL064SFR) & "%"

        Return paramTFL064SFR
    End Function
    Friend Shared Function ParamRIB041SFR(ByVal strRIB041SFR As String) As SqlParameter
        Dim paramRIB041SFR As New SqlParameter
        paramRIB041SFR.ParameterName = "@RIB041SFR"
        paramRIB041SFR.SqlDbType = SqlDbType.NVarChar
        If strRIB041SFR Is Nothing Then
            paramRIB041SFR.Value = DBNull.Value
        Else
            paramRIB041SFR.Value = strRIB041SFR
        End If

        Return paramRIB041SFR
    End Function

    Friend Shared Function LikeParamRIB041SFR(ByVal strRIB041SFR As String) As SqlParameter
        Dim paramRIB041SFR As New SqlParameter
        paramRIB041SFR.ParameterName = "@RIB041SFR"
        paramRIB041SFR.SqlDbType = SqlDbType.NVarChar
        paramRIB041SFR.Value = "%" & EscapeLikeWildcards(strRIB041SFR) & "%"

        Return paramRIB041SFR
    End Function

    Friend Shared Function ParamBRI056SFR(ByVal strBRI056SFR As String) As SqlParameter
        Dim paramBRI056SFR As New SqlParameter
        paramBRI056SFR.ParameterName = "@BRI056SFR"
        paramBRI056SFR.SqlDbType = SqlDbType.NVarChar
        If strBRI056SFR Is Nothing Then
            paramBRI056SFR.Value = DBNull.Value
        Else
            paramBRI056SFR.Value = strBRI056SFR
        End If

        Return paramBRI056SFR
    End Function

    Friend Shared Function LikeParamBRI056SFR(ByVal strBRI056SFR As String) As SqlParameter
        Dim paramBRI056SFR As New SqlParameter
        paramBRI056SFR.ParameterName = "@BRI056SFR"
        paramBRI056SFR.SqlDbType = SqlDbType.NVarChar
        paramBRI056SFR.Value = "%" & EscapeLikeWildcards(strBRI056SFR) & "%"

        Return paramBRI056SFR
    End Function


    Friend Shared Function ParamBRI057SFR(ByVal strBRI057SFR As String) As SqlParameter
        Dim paramBRI057SFR As New SqlParameter
        paramBRI057SFR.ParameterName = "@BRI057SFR"
        paramBRI057SFR.SqlDbType = SqlDbType.NVarChar
        If strBRI057SFR Is Nothing Then
            paramBRI057SFR.Value = DBNull.Value
        Else
            paramBRI057SFR.Value = strBRI057SFR
        End If

        Return paramBRI057SFR
    End Function

    Friend Shared Function LikeParamBRI057SFR(ByVal strBRI057SFR As String) As SqlParameter
        Dim paramBRI057SFR As New SqlParameter
        paramBRI057SFR.ParameterName = "@BRI057SFR"
        paramBRI057SFR.SqlDbType = SqlDbType.NVarChar
        paramBRI057SFR.Value = "%" & EscapeLikeWildcards(strBRI057SFR) & "%"

        Return paramBRI057SFR
    End Function
    Friend Shared Function ParamINT037SFR(ByVal strINT037SFR As String) As SqlParameter
        Dim paramINT037SFR As New SqlParameter
        paramINT037SFR.ParameterName = "@INT037SFR"
        paramINT037SFR.SqlDbType = SqlDbType.NVarChar
        If strINT037SFR Is Nothing Then
            paramINT037SFR.Value = DBNull.Value
        Else
            paramINT037SFR.Value = strINT037SFR
        End If

        Return paramINT037SFR
    End Function

    Friend Shared Function LikeParamINT037SFR(ByVal strINT037SFR As String) As SqlParameter
        Dim paramINT037SFR As New SqlParameter
        paramINT037SFR.ParameterName = "@INT037SFR"
        paramINT037SFR.SqlDbType = SqlDbType.NVarChar
        paramINT037SFR.Value = "%" & EscapeLikeWildcards(strINT037SFR) & "%"

        Return paramINT037SFR
    End Function


    ''' <summary>
    ''' The TSL-suffixed group starts here, following the same template: a fixed name, NVarChar, and
    ''' Nothing mapped to DBNull.
    ''' </summary>
    Friend Shared Function ParamSPN081TSL(ByVal strSPN081TSL As String) As SqlParameter
        Dim paramSPN081TSL As New SqlParameter
        paramSPN081TSL.ParameterName = "@SPN081TSL"
        paramSPN081TSL.SqlDbType = SqlDbType.NVarChar
        If strSPN081TSL Is Nothing Then
            paramSPN081TSL.Value = DBNull.Value
        Else
            paramSPN081TSL.Value = strSPN081TSL
        End If

        Return paramSPN081TSL
    End Function

    Friend Shared Function LikeParamSPN081TSL(ByVal strSPN081TSL As String) As SqlParameter
        Dim paramSPN081TSL As New SqlParameter
        paramSPN081TSL.ParameterName = "@SPN081TSL"
        paramSPN081TSL.SqlDbType = SqlDbType.NVarChar
        paramSPN081TSL.Value = "%" & EscapeLikeWildcards(strSPN081TSL) & "%"

        Return paramSPN081TSL
    End Function
    Friend Shared Function ParamCUB045TSL(ByVal strCUB045TSL As String) As SqlParameter
        Dim paramCUB045TSL As New SqlParameter
        paramCUB045TSL.ParameterName = "@CUB045TSL"
        paramCUB045TSL.SqlDbType = SqlDbType.NVarChar
        If strCUB045TSL Is Nothing Then
            paramCUB045TSL.Value = DBNull.Value
        Else
            paramCUB045TSL.Value = strCUB045TSL
        End If

        Return paramCUB045TSL
    End Function

    Friend Shared Function LikeParamCUB045TSL(ByVal strCUB045TSL As String) As SqlParameter
        Dim paramCUB045TSL As New SqlParameter
        paramCUB045TSL.ParameterName = "@CUB045TSL"
        paramCUB045TSL.SqlDbType = SqlDbType.NVarChar
        paramCUB045TSL.Value = "%" & EscapeLikeWildcards(strCUB045TSL) & "%"

        Return paramCUB045TSL
    End Function
    Friend Shared Function ParamSTA045TSL(ByVal strSTA045TSL As String) As SqlParameter
        Dim paramSTA045TSL As New SqlParameter
        paramSTA045TSL.ParameterName = "@STA045TSL"
        paramSTA045TSL.SqlDbType = SqlDbType.NVarChar
        If strSTA045TSL Is Nothing Then
            paramSTA045TSL.Value = DBNull.Value
        Else
            paramSTA045TSL.Value = strSTA045TSL
        End If

        Return paramSTA045TSL
    End Function

    Friend Shared Function LikeParamSTA045TSL(ByVal strSTA045TSL As String) As SqlParameter
        Dim paramSTA045TSL As New SqlParameter
        paramSTA045TSL.ParameterName = "@STA045TSL"
        paramSTA045TSL.SqlDbType = SqlDbType.NVarChar
        paramSTA045TSL.Value = "%" & EscapeLikeWildcards(strSTA045TSL) & "%"

        ' An explicit NVarChar type means the value is sent as Unicode even if it holds only ASCII
        ' characters.
        Return paramSTA045TSL
    End Function
    Friend Shared Function ParamSTP045TSL(ByVal strSTP045TSL As String) As SqlParameter
        Dim paramSTP045TSL As New SqlParameter
        paramSTP045TSL.ParameterName = "@STP045TSL"
        paramSTP045TSL.SqlDbType = SqlDbType.NVarChar
        If strSTP045TSL Is Nothing Then
            paramSTP045TSL.Value = DBNull.Value
        Else
            paramSTP045TSL.Value = strSTP045TSL
        End If

        Return paramSTP045TSL
    End Function

    Friend Shared Function LikeParamSTP045TSL(ByVal strSTP045TSL As String) As SqlParameter
        Dim paramSTP045TSL As New SqlParameter
        paramSTP045TSL.ParameterName = "@STP045TSL"
        paramSTP045TSL.SqlDbType = SqlDbType.NVarChar
        paramSTP045TSL.Value = "%" & EscapeLikeWildcards(strSTP045TSL) & "%"

        Return paramSTP045TSL
    End Function
    Friend Shared Function ParamOYS036TSL(ByVal strOYS036TSL As String) As SqlParameter
        Dim paramOYS036TSL As New SqlParameter
        paramOYS036TSL.ParameterName = "@OYS036TSL"
        paramOYS036TSL.SqlDbType = SqlDbType.NVarChar
        If strOYS036TSL Is Nothing Then
            paramOYS036TSL.Value = DBNull.Value
        Else
            paramOYS036TSL.Value = strOYS036TSL
        End If

        Return paramOYS036TSL
    End Function

    Friend Shared Function LikeParamOYS036TSL(ByVal strOYS036TSL As String) As SqlParameter
        Dim paramOYS036TSL As New SqlParameter
        paramOYS036TSL.ParameterName = "@OYS036TSL"
        paramOYS036TSL.SqlDbType = SqlDbType.NVarChar
        paramOYS036TSL.Value = "%" & EscapeLikeWildcards(strOYS036TSL) & "%"

        Return paramOYS036TSL
    End Function

    Friend Shared Function ParamBLD096TSL(ByVal strBLD096TSL As String) As SqlParameter
        Dim paramBLD096TSL As New SqlParameter
        paramBLD096TSL.ParameterName = "@BLD096TSL"
        paramBLD096TSL.SqlDbType = SqlDbType.NVarChar
        If strBLD096TSL Is Nothing Then
            paramBLD096TSL.Value = DBNull.Value
        Else
            paramBLD096TSL.Value = strBLD096TSL
        End If

        Return paramBLD096TSL
    End Function

    Friend Shared Function LikeParamBLD096TSL(ByVal strBLD096TSL As String) As SqlParameter
        Dim paramBLD096TSL As New SqlParameter
        paramBLD096TSL.ParameterName = "@BLD096TSL"
        paramBLD096TSL.SqlDbType = SqlDbType.NVarChar
        paramBLD096TSL.Value = "%" & EscapeLikeWildcards(strBLD096TSL) & "%"

        Return paramBLD096TSL
    End Function
    Friend Shared Function ParamCTR085TSL(ByVal strCTR085TSL As String) As SqlParameter
        Dim paramCTR085TSL As New SqlParameter
        paramCTR085TSL.ParameterName = "@CTR085TSL"
        paramCTR085TSL.SqlDbType = SqlDbType.NVarChar
        If strCTR085TSL Is Nothing Then
            paramCTR085TSL.Value = DBNull.Value
        Else
            paramCTR085TSL.Value = strCTR085TSL
        End If

        Return paramCTR085TSL
    End Function

    Friend Shared Function LikeParamCTR085TSL(ByVal strCTR085TSL As String) As SqlParameter
        Dim paramCTR085TSL As New SqlParameter
        paramCTR085TSL.ParameterName = "@CTR085TSL"
        paramCTR085TSL.SqlDbType = SqlDbType.NVarChar
        paramCTR085TSL.Value = "%" & EscapeLikeWildcards(strCTR085TSL) & "%"

        Return paramCTR085TSL
    End Function
    Friend Shared Function ParamRMP131TSL(ByVal strRMP131TSL As String) As SqlParameter
        Dim paramRMP131TSL As New SqlParameter
        paramRMP131TSL.ParameterName = "@RMP131TSL"
        paramRMP131TSL.SqlDbType = SqlDbType.NVarChar
        If strRMP131TSL Is Nothing Then
            paramRMP131TSL.Value = DBNull.Value
        Else
            paramRMP131TSL.Value = strRMP131TSL
        End If

        Return paramRMP131TSL
    End Function

    Friend Shared Function LikeParamRMP131TSL(ByVal strRMP131TSL As String) As SqlParameter
        Dim paramRMP131TSL As New SqlParameter
        paramRMP131TSL.ParameterName = "@RMP131TSL"
        paramRMP131TSL.SqlDbType = SqlDbType.NVarChar
        paramRMP131TSL.Value = "%" & EscapeLikeWildcards(strRMP131TSL) & "%"

        Return paramRMP131TSL
    End Function
    Friend Shared Function ParamRMP231TSL(ByVal strRMP231TSL As String) As SqlParameter
        Dim paramRMP231TSL As New SqlParameter
        paramRMP231TSL.ParameterName = "@RMP231TSL"
        paramRMP231TSL.SqlDbType = SqlDbType.NVarChar
        If strRMP231TSL Is Nothing Then
            paramRMP231TSL.Value = DBNull.Value
        Else
            paramRMP231TSL.Value = strRMP231TSL
        End If

        Return paramRMP231TSL
    End Function

    Friend Shared Function LikeParamRMP231TSL(ByVal strRMP231TSL As String) As SqlParameter
        Dim paramRMP231TSL As New SqlParameter
        paramRMP231TSL.ParameterName = "@RMP231TSL"
        paramRMP231TSL.SqlDbType = SqlDbType.NVarChar
        paramRMP231TSL.Value = "%" & EscapeLikeWildcards(strRMP231TSL) & "%"

        Return paramRMP231TSL
    End Function
    Friend Shared Function ParamRMP005TSL(ByVal strRMP005TSL As String) As SqlParameter
        Dim paramRMP005TSL As New SqlParameter
        paramRMP005TSL.ParameterName = "@RMP005TSL"
        paramRMP005TSL.SqlDbType = SqlDbType.NVarChar
        If strRMP005TSL Is Nothing Then
            paramRMP005TSL.Value = DBNull.Value
        Else
            paramRMP005TSL.Value = strRMP005TSL
        End If

        Return paramRMP005TSL
    End Function

    Friend Shared Function LikeParamRMP005TSL(ByVal strRMP005TSL As String) As SqlParameter
        Dim paramRMP005TSL As New SqlParameter
        paramRMP005TSL.ParameterName = "@RMP005TSL"
        paramRMP005TSL.SqlDbType = SqlDbType.NVarChar
        paramRMP005TSL.Value = "%" & EscapeLikeWildcards(strRMP005TSL) & "%"

        Return paramRMP005TSL
    End Function
    Friend Shared Function ParamKNU066TSL(ByVal strKNU066TSL As String) As SqlParameter
        Dim paramKNU066TSL As New SqlParameter
        paramKNU066TSL.ParameterName = "@KNU066TSL"
        paramKNU066TSL.SqlDbType = SqlDbType.NVarChar
        If strKNU066TSL Is Nothing Then
            paramKNU066TSL.Value = DBNull.Value
        Else
            paramKNU066TSL.Value = strKNU066TSL
        End If

        Return paramKNU066TSL
    End Function

    Friend Shared Function LikeParamKNU066TSL(ByVal strKNU066TSL As String) As SqlParameter
        Dim paramKNU066TSL As New SqlParameter
        paramKNU066TSL.ParameterName = "@KNU066TSL"
        paramKNU066TSL.SqlDbType = SqlDbType.NVarChar
        paramKNU066TSL.Value = "%" & EscapeLikeWildcards(strKNU066TSL) & "%"

        Return paramKNU066TSL
    End Function
    Friend Shared Function ParamKNU098TSL(ByVal strKNU098TSL As String) As SqlParameter
        Dim paramKNU098TSL As New SqlParameter
        paramKNU098TSL.ParameterName = "@KNU098TSL"
        paramKNU098TSL.SqlDbType = SqlDbType.NVarChar
        If strKNU098TSL Is Nothing Then
            paramKNU098TSL.Value = DBNull.Value
        Else
            paramKNU098TSL.Value = strKNU098TSL
        End If

        Return paramKNU098TSL
    End Function

    Friend Shared Function LikeParamKNU098TSL(ByVal strKNU098TSL As String) As SqlParameter
        Dim paramKNU098TSL As New SqlParameter
        paramKNU098TSL.ParameterName = "@KNU098TSL"
        paramKNU098TSL.SqlDbType = SqlDbType.NVarChar
        paramKNU098TSL.Value = "%" & EscapeLikeWildcards(strKNU098TSL) & "%"

        Return paramKNU098TSL
    End Function
    Friend Shared Function ParamKNU099TSL(ByVal strKNU099TSL As String) As SqlParameter
        Dim paramKNU099TSL As New SqlParameter
        paramKNU099TSL.ParameterName = "@KNU099TSL"
        paramKNU099TSL.SqlDbType = SqlDbType.NVarChar
        If strKNU099TSL Is Nothing Then
            paramKNU099TSL.Value = DBNull.Value
        Else
            paramKNU099TSL.Value = strKNU099TSL
        End If

        Return paramKNU099TSL
    End Function

    Friend Shared Function LikeParamKNU099TSL(ByVal strKNU099TSL As String) As SqlParameter
        Dim paramKNU099TSL As New SqlParameter
        paramKNU099TSL.ParameterName = "@KNU099TSL"
        paramKNU099TSL.SqlDbType = SqlDbType.NVarChar
        paramKNU099TSL.Value = "%" & EscapeLikeWildcards(strKNU099TSL) & "%"

        Return paramKNU099TSL
    End Function
    Friend Shared Function ParamKNU100TSL(ByVal strKNU100TSL As String) As SqlParameter
        Dim paramKNU100TSL As New SqlParameter
        paramKNU100TSL.ParameterName = "@KNU100TSL"
        paramKNU100TSL.SqlDbType = SqlDbType.NVarChar
        If strKNU100TSL Is Nothing Then
            paramKNU100TSL.Value = DBNull.Value
        Else
            paramKNU100TSL.Value = strKNU100TSL
        End If

        Return paramKNU100TSL
    End Function

    Friend Shared Function LikeParamKNU100TSL(ByVal strKNU100TSL As String) As SqlParameter
        Dim paramKNU100TSL As New SqlParameter
        paramKNU100TSL.ParameterName = "@KNU100TSL"
        paramKNU100TSL.SqlDbType = SqlDbType.NVarChar
        paramKNU100TSL.Value = "%" & EscapeLikeWildcards(strKNU100TSL) & "%"

        Return paramKNU100TSL
    End Function
    Friend Shared Function ParamOUT005TSL(ByVal strOUT005TSL As String) As SqlParameter
        Dim paramOUT005TSL As New SqlParameter
        paramOUT005TSL.ParameterName = "@OUT005TSL"
        paramOUT005TSL.SqlDbType = SqlDbType.NVarChar
        If strOUT005TSL Is Nothing Then
            paramOUT005TSL.Value = DBNull.Value
        Else
            paramOUT005TSL.Value = strOUT005TSL
        End If

        Return paramOUT005TSL
    End Function

    Friend Shared Function LikeParamOUT005TSL(ByVal strOUT005TSL As String) As SqlParameter
        Dim paramOUT005TSL As New SqlParameter
        paramOUT005TSL.ParameterName = "@OUT005TSL"
        paramOUT005TSL.SqlDbType = SqlDbType.NVarChar
        paramOUT005TSL.Value = "%" & EscapeLikeWildcards(strOUT005TSL) & "%"

        Return paramOUT005TSL
    End Function
    Friend Shared Function ParamOUT029TSL(ByVal strOUT029TSL As String) As SqlParameter
        Dim paramOUT029TSL As New SqlParameter
        paramOUT029TSL.ParameterName = "@OUT029TSL"
        paramOUT029TSL.SqlDbType = SqlDbType.NVarChar
        If strOUT029TSL Is Nothing Then
            paramOUT029TSL.Value = DBNull.Value
        Else
            paramOUT029TSL.Value = strOUT029TSL
        End If

        Return paramOUT029TSL
    End Function

    Friend Shared Function LikeParamOUT029TSL(ByVal strOUT029TSL As String) As SqlParameter
        Dim paramOUT029TSL As New SqlParameter
        paramOUT029TSL.ParameterName = "@OUT029TSL"
        paramOUT029TSL.SqlDbType = SqlDbType.NVarChar
        paramOUT029TSL.Value = "%" & EscapeLikeWildcards(strOUT029TSL) & "%"

        Return paramOUT029TSL
    End Function


    Friend Shared Function ParamEYE075TSL(ByVal strEYE075TSL As String) As SqlParameter
        Dim paramEYE075TSL As New SqlParameter
        paramEYE075TSL.ParameterName = "@EYE075TSL"
        paramEYE075TSL.SqlDbType = SqlDbType.NVarChar
        If strEYE075TSL Is Nothing Then
            paramEYE075TSL.Value = DBNull.Value
        Else
            paramEYE075TSL.Value = strEYE075TSL
        End If

        Return paramEYE075TSL
    End Function

    Friend Shared Function LikeParamEYE075TSL(ByVal strEYE075TSL As String) As SqlParameter
        Dim paramEYE075TSL As New SqlParameter
        paramEYE075TSL.ParameterName = "@EYE075TSL"
        paramEYE075TSL.SqlDbType = SqlDbType.NVarChar
        paramEYE075TSL.Value = "%" & EscapeLikeWildcards(strEYE075TSL) & "%"

        Return paramEYE075TSL
    End Function
    Friend Shared Function ParamTOP001TSL(ByVal strTOP001TSL As String) As SqlParameter
        Dim paramTOP001TSL As New SqlParameter
        paramTOP001TSL.ParameterName = "@TOP001TSL"
        paramTOP001TSL.SqlDbType = SqlDbType.NVarChar
        If strTOP001TSL Is Nothing Then
            paramTOP001TSL.Value = DBNull.Value
        Else
            paramTOP001TSL.Value = strTOP001TSL
        End If

        Return paramTOP001TSL
    End Function

    Friend Shared Function LikeParamTOP001TSL(ByVal strTOP001TSL As String) As SqlParameter
        Dim paramTOP001TSL As New SqlParameter
        paramTOP001TSL.ParameterName = "@TOP001TSL"
        paramTOP001TSL.SqlDbType = SqlDbType.NVarChar
        paramTOP001TSL.Value = "%" & EscapeLikeWildcards(strTOP001TSL) & "%"

        Return paramTOP001TSL
    End Function

    Friend Shared Function ParamTOP033TSL(ByVal strTOP033TSL As String) As SqlParameter
        Dim paramTOP033TSL As New SqlParameter
        paramTOP033TSL.ParameterName = "@TOP033TSL"
        paramTOP033TSL.SqlDbType = SqlDbType.NVarChar
        If strTOP033TSL Is Nothing Then
            paramTOP033TSL.Value = DBNull.Value
        Else
            paramTOP033TSL.Value = strTOP033TSL
        End If

        Return paramTOP033TSL
    End Function

    Friend Shared Function LikeParamTOP033TSL(ByVal strTOP033TSL As String) As SqlParameter
        Dim paramTOP033TSL As New SqlParameter
        paramTOP033TSL.ParameterName = "@TOP033TSL"
        paramTOP033TSL.SqlDbType = SqlDbType.NVarChar
        paramTOP033TSL.Value = "%" & EscapeLikeWildcards(strTOP033TSL) & "%"

        Return paramTOP033TSL
    End Function

    Friend Shared Function ParamTOP073TSL(ByVal strTOP073TSL As String) As SqlParameter
        Dim paramTOP073TSL As New SqlParameter
        paramTOP073TSL.ParameterName = "@TOP073TSL"
        paramTOP073TSL.SqlDbType = SqlDbType.NVarChar
        If strTOP073TSL Is Nothing Then
            paramTOP073TSL.Value = DBNull.Value
        Else
            paramTOP073TSL.Value = strTOP073TSL
        End If

        Return paramTOP073TSL
    End Function

    Friend Shared Function LikeParamTOP073TSL(ByVal strTOP073TSL As String) As SqlParameter
        Dim paramTOP073TSL As New SqlParameter
        paramTOP073TSL.ParameterName = "@TOP073TSL"
        paramTOP073TSL.SqlDbType = SqlDbType.NVarChar
        paramTOP073TSL.Value = "%" & EscapeLikeWildcards(strTOP073TSL) & "%"

        Return paramTOP073TSL
    End Function
    Friend Shared Function ParamCHK068TSL(ByVal strCHK068TSL As String) As SqlParameter
        Dim paramCHK068TSL As New SqlParameter
        paramCHK068TSL.ParameterName = "@CHK068TSL"
        paramCHK068TSL.SqlDbType = SqlDbType.NVarChar
        If strCHK068TSL Is Nothing Then
            paramCHK068TSL.Value = DBNull.Value
        Else
            paramCHK068TSL.Value = strCHK068TSL
        End If

        Return paramCHK068TSL
    End Function

    Friend Shared Function LikeParamCHK068TSL(ByVal strCHK068TSL As String) As SqlParameter
        Dim paramCHK068TSL As New SqlParameter
        paramCHK068TSL.ParameterName = "@CHK068TSL"
        paramCHK068TSL.SqlDbType = SqlDbType.NVarChar
        paramCHK068TSL.Value = "%" & EscapeLikeWildcards(strCHK068TSL) & "%"

        Return paramCHK068TSL
    End Function

    Friend Shared Function ParamCHK074TSL(ByVal strCHK074TSL As String) As SqlParameter
        Dim paramCHK074TSL As New SqlParameter
        paramCHK074TSL.ParameterName = "@CHK074TSL"
        paramCHK074TSL.SqlDbType = SqlDbType.NVarChar
        If strCHK074TSL Is Nothing Then
            paramCHK074TSL.Value = DBNull.Value
        Else
            paramCHK074TSL.Value = strCHK074TSL
        End If

        Return paramCHK074TSL
    End Function

    Friend Shared Function LikeParamCHK074TSL(ByVal strCHK074TSL As String) As SqlParameter
        Dim paramCHK074TSL As New SqlParameter
        paramCHK074TSL.ParameterName = "@CHK074TSL"
        paramCHK074TSL.SqlDbType = SqlDbType.NVarChar
        paramCHK074TSL.Value = "%" & EscapeLikeWildcards(strCHK074TSL) & "%"

        Return paramCHK074TSL
    End Function
    Friend Shared Function ParamCHK078TSL(ByVal strCHK078TSL As String) As SqlParameter
        Dim paramCHK078TSL As New SqlParameter
        paramCHK078TSL.ParameterName = "@CHK078TSL"
        paramCHK078TSL.SqlDbType = SqlDbType.NVarChar
        If strCHK078TSL Is Nothing Then
            paramCHK078TSL.Value = DBNull.Value
        Else
            paramCHK078TSL.Value = strCHK078TSL
        End If

        Return paramCHK078TSL
    End Function

    Friend Shared Function LikeParamCHK078TSL(ByVal strCHK078TSL As String) As SqlParameter
        Dim paramCHK078TSL As New SqlParameter
        paramCHK078TSL.ParameterName = "@CHK078TSL"
        paramCHK078TSL.SqlDbType = SqlDbType.NVarChar
        paramCHK078TSL.Value = "%" & EscapeLikeWildcards(strCHK078TSL) & "%"

        Return paramCHK078TSL
    End Function

    Friend Shared Function ParamBRI056TSL(ByVal strBRI056TSL As String) As SqlParameter
        Dim paramBRI056TSL As New SqlParameter
        paramBRI056TSL.ParameterName = "@BRI056TSL"
        paramBRI056TSL.SqlDbType = SqlDbType.NVarChar
        If strBRI056TSL Is Nothing Then
            paramBRI056TSL.Value = DBNull.Value
        Else
            paramBRI056TSL.Value = strBRI056TSL
        End If

        Return paramBRI056TSL
    End Function

#End Region

End Class
