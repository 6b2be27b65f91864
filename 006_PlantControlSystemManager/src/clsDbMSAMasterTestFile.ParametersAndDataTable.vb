' Builds SqlClient parameters for filtering MSAMasterTestFile queries, and declares a typed
' DataTable that holds that table's columns. Most filter fields have a pair of builders. The Param
' form sends the string unchanged, or DBNull when it is Nothing. The LikeParam form passes the
' string through EscapeLikeWildcards and wraps the result in percent signs. Both forms of a pair
' use the same parameter name, so the caller's SQL text decides whether the value is compared with
' = or LIKE. The nested clsDtMSAMasterTestFile derives from TypedTableBase over
' clsDrMSAMasterTestFile rows and keeps one DataColumn field per column, each exposed through a
' read-only Column property.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSAMasterTestFile

#Region " Public Function "

#Region " Temp Filter "

    '--------------------------------------------------------------------------------------------------
    ' clsDbMSAMasterTestFile.LikeParamRMP131SC
    '
    ''' <summary>Create a like filter for RMP131SC.
    ''' <para>Create Date: 20110901</para></summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '--------------------------------------------------------------------------------------------------
    Friend Shared Function LikeParamRMP131SC(ByVal strRMP131SC As String) As SqlClient.SqlParameter
        ' Builds the LIKE form for @RMP131SC in one expression. The argument goes through
        ' EscapeLikeWildcards, and the result is wrapped in percent signs so the pattern matches
        ' the value anywhere in the column. For example, if EscapeLikeWildcards returns 12, Value
        ' becomes %12%, which matches 123 and 912 alike. There is no DBNull branch: VB's &
        ' operator always yields a String, so Value is always a pattern that begins and ends with
        ' a percent sign.
        Return New SqlClient.SqlParameter("@RMP131SC", SqlDbType.NVarChar) With {
            .Value = "%" & EscapeLikeWildcards(strRMP131SC) & "%"
        }

    End Function

#End Region

#Region " Production Result Maintenance: Other Cooking Layer/Thickness 1 Filter "

    '-----------------------------------------------------------------------------------------------
    ' clsDbMSAMasterTestFile.ParamRMP087SC
    '
    ''' <summary>Create a param for RMP087SC.
    ''' <para>Create Date: 20120112</para></summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '-----------------------------------------------------------------------------------------------
    Friend Shared Function ParamRMP087SC(ByVal strRMP087SC As String) As SqlClient.SqlParameter
        ' Fixes the name and the NVarChar type in an object initializer, so only Value depends on
        ' the argument. Size is left unset, so SqlClient derives the size from whatever value is
        ' assigned below.
        Dim spParam As New SqlClient.SqlParameter With {
            .ParameterName = "@RMP087SC",
            .SqlDbType = SqlDbType.NVarChar}

        ' The test uses Is, not =, so only a true Nothing becomes NULL. An empty string fails this
        ' test, takes the Else branch and is sent as a zero-length NVarChar value.
        If strRMP087SC Is Nothing Then
            ' DBNull.Value is assigned because a parameter whose Value is Nothing is treated as
            ' having no value at execution. DBNull sends SQL NULL instead.
            spParam.Value = DBNull.Value
        Else
            ' Non-null input is stored exactly as given, with no escaping, trimming or wildcards,
            ' because this form is for exact comparison.
            spParam.Value = strRMP087SC
        End If

        ' A new SqlParameter is created on every call. The caller can therefore add it to one
        ' command without it already belonging to another command's parameter collection.
        Return spParam

    End Function

    '--------------------------------------------------------------------------------------------------------
    ' clsDbMSAMasterTestFile.LikeParamRMP087SC
    '
    ''' <summary>Create a like filter for RMP087SC.
    ''' <para>Create Date: 20110901</para></summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '--------------------------------------------------------------------------------------------------------
    Friend Shared Function LikeParamRMP087SC(ByVal strRMP087SC As String) As SqlClient.SqlParameter
        ' Uses the same @RMP087SC name as ParamRMP087SC, so one query text binds to either
        ' builder, and the caller picks exact or pattern matching by which one it calls. The
        ' percent signs are added outside the EscapeLikeWildcards result, so they act as wildcards
        ' whatever that helper does to the argument.
        Return New SqlClient.SqlParameter("@RMP087SC", SqlDbType.NVarChar) With {
            .Value = "%" & EscapeLikeWildcards(strRMP087SC) & "%"
        }

    End Function

#End Region

#Region " Production Result Maintenance: Other Heat Treate/Hot Water Soak 1 Filter "

    '-----------------------------------------------------------------------------------------------
    ' clsDbMSAMasterTestFile.ParamCHK068SC
    '
    ''' <summary>Create a param for CHK068SC.
    ''' <para>Create Date: 20120113</para></summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '-----------------------------------------------------------------------------------------------
    Friend Shared Function ParamCHK068SC(ByVal strCHK068SC As String) As SqlClient.SqlParameter
        ' Has the same shape as ParamRMP087SC, but produces @CHK068SC. Name and type are constant,
        ' and the If below only chooses between DBNull and the raw string.
        Dim spParam As New SqlClient.SqlParameter With {
            .ParameterName = "@CHK068SC",
            .SqlDbType = SqlDbType.NVarChar}

        ' Nothing maps to DBNull. Every other string, including an empty one, is sent unchanged.
        If strCHK068SC Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strCHK068SC
        End If

        ' Returns the finished parameter. No command is touched here, so adding it to
        ' SqlCommand.Parameters is left to the caller.
        Return spParam

    End Function

    '--------------------------------------------------------------------------------------------------------
    ' clsDbMSAMasterTestFile.LikeParamCHK068SC
    '
    ''' <summary>Create a like filter for CHK068SC.
    ''' <para>Create Date: 20120113</para></summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '--------------------------------------------------------------------------------------------------------
    Friend Shared Function LikeParamCHK068SC(ByVal strCHK068SC As String) As SqlClient.SqlParameter
        ' Worked trace: if EscapeLikeWildcards returns A1, Value becomes %A1%. A LIKE comparison
        ' against it matches A1, XA1 and A1Y, but not A2. A command should carry this or
        ' ParamCHK068SC, not both, because both are named @CHK068SC.
        Return New SqlClient.SqlParameter("@CHK068SC", SqlDbType.NVarChar) With {
            .Value = "%" & EscapeLikeWildcards(strCHK068SC) & "%"
        }

    End Function

#End Region

#Region " Production Result Maintenance: Other Heat Treate/Hot Water Soak 2 Filter "

    '-----------------------------------------------------------------------------------------------
    ' clsDbMSAMasterTestFile.ParamCHK074SC
    '
    ''' <summary>Create a param for CHK074SC.
    ''' <para>Create Date: 20120130</para></summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '-----------------------------------------------------------------------------------------------
    Friend Shared Function ParamCHK074SC(ByVal strCHK074SC As String) As SqlClient.SqlParameter
        ' Builds the exact-match @CHK074SC parameter. The type is set explicitly, so even a DBNull
        ' value goes out as NVarChar rather than leaving the type to be inferred from the value.
        Dim spParam As New SqlClient.SqlParameter With {
            .ParameterName = "@CHK074SC",
            .SqlDbType = SqlDbType.NVarChar}

        ' Checks for Nothing before assigning. Value is typed as Object, so it would accept
        ' Nothing without complaint, and the problem would surface only at execution.
        If strCHK074SC Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            ' The string is kept as it is, so the query's exact comparison sees the same
            ' characters the caller passed in.
            spParam.Value = strCHK074SC
        End If

        Return spParam

    End Function

    '--------------------------------------------------------------------------------------------------------
    ' clsDbMSAMasterTestFile.LikeParamCHK074SC
    '
    ''' <summary>Create a like filter for CHK074SC.
    ''' <para>Create Date: 20120130</para></summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '--------------------------------------------------------------------------------------------------------
    Friend Shared Function LikeParamCHK074SC(ByVal strCHK074SC As String) As SqlClient.SqlParameter
        ' Same pattern as the other LIKE builders. The percent signs come from the literals here,
        ' not from the argument, so a short input such as X still gives a three-character pattern,
        ' %X%, assuming EscapeLikeWildcards returns X for it.
        Return New SqlClient.SqlParameter("@CHK074SC", SqlDbType.NVarChar) With {
            .Value = "%" & EscapeLikeWildcards(strCHK074SC) & "%"
        }

    End Function

#End Region

#Region " Production Result Maintenance: Other Hive 2 Filter "

    '-----------------------------------------------------------------------------------------------
    ' clsDbMSAMasterTestFile.ParamCHK081SC
    '
    ''' <summary>Create a param for CHK081SC.
    ''' <para>Create Date: 20120113</para></summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '-----------------------------------------------------------------------------------------------
    Friend Shared Function ParamCHK081SC(ByVal strCHK081SC As String) As SqlClient.SqlParameter
        ' Builds the exact-match parameter for CHK081SC. Its name matches the m_dcCHK081SC column
        ' declared in the table class below.
        Dim spParam As New SqlClient.SqlParameter With {
            .ParameterName = "@CHK081SC",
            .SqlDbType = SqlDbType.NVarChar}

        ' The only branch in this builder separates Nothing from every other input. No other value
        ' is special-cased, whitespace included.
        If strCHK081SC Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strCHK081SC
        End If

        ' The returned object is independent of any earlier call, so changing its Value later does
        ' not affect parameters already handed out.
        Return spParam

    End Function

    '--------------------------------------------------------------------------------------------------------
    ' clsDbMSAMasterTestFile.LikeParamCHK081SC
    '
    ''' <summary>Create a like filter for CHK081SC.
    ''' <para>Create Date: 20120113</para></summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '--------------------------------------------------------------------------------------------------------
    Friend Shared Function LikeParamCHK081SC(ByVal strCHK081SC As String) As SqlClient.SqlParameter
        ' This builder has no Nothing check of its own. Whatever EscapeLikeWildcards returns for
        ' Nothing is concatenated, and & treats a Nothing operand as an empty string.
        Return New SqlClient.SqlParameter("@CHK081SC", SqlDbType.NVarChar) With {
            .Value = "%" & EscapeLikeWildcards(strCHK081SC) & "%"
        }

    End Function

#End Region

#Region " Production Result Maintenance: Other Tray from Tray track/Loin from Loin track 2 Filter "

    '-----------------------------------------------------------------------------------------------
    ' clsDbMSAMasterTestFile.ParamTFL052SC
    '
    ''' <summary>Create a param for TFL052SC.
    ''' <para>Create Date: 20120112</para></summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '-----------------------------------------------------------------------------------------------
    Friend Shared Function ParamTFL052SC(ByVal strTFL052SC As String) As SqlClient.SqlParameter
        ' Builds the exact-match parameter for TFL052SC. It keeps the same name and type rules as
        ' the other Param builders, so callers can switch between fields without changing how they
        ' add parameters.
        Dim spParam As New SqlClient.SqlParameter With {
            .ParameterName = "@TFL052SC",
            .SqlDbType = SqlDbType.NVarChar}

        ' For example, Nothing gives Value DBNull.Value, while T1 gives Value T1.
        If strTFL052SC Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strTFL052SC
        End If

        Return spParam

    End Function

    '--------------------------------------------------------------------------------------------------------
    ' clsDbMSAMasterTestFile.LikeParamTFL052SC
    '
    ''' <summary>Create a like filter for TFL052SC.
    ''' <para>Create Date: 20120112</para></summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '--------------------------------------------------------------------------------------------------------
    Friend Shared Function LikeParamTFL052SC(ByVal strTFL052SC As String) As SqlClient.SqlParameter
        ' The LIKE counterpart of ParamTFL052SC. The leading and trailing wildcards make this a
        ' contains-match, so a value found in the middle of the column text still qualifies.
        Return New SqlClient.SqlParameter("@TFL052SC", SqlDbType.NVarChar) With {
            .Value = "%" & EscapeLikeWildcards(strTFL052SC) & "%"
        }

    End Function

#End Region

#Region " Master Test Find "

    '--------------------------------------------------------------------------------------------------------
    ' clsDbMSAMasterTestFile.ParamNLIS
    '
    ''' <summary>Create a param for NLIS.
    ''' <para>Create Date: 20120514</para></summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '--------------------------------------------------------------------------------------------------------
    Friend Shared Function ParamNLIS(ByVal strNLIS As String) As SqlClient.SqlParameter
        ' Builds the exact-match @NLIS parameter. It is typed NVarChar, so the text is sent as
        ' Unicode whatever characters the input holds.
        Dim spParam As New SqlClient.SqlParameter With {
            .ParameterName = "@NLIS",
            .SqlDbType = SqlDbType.NVarChar}

        ' Follows the same Nothing-to-DBNull rule as the other Param builders, so callers can pass
        ' an unset string and get NULL.
        If strNLIS Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            ' Stored without conversion, so any padding or case in the input reaches the query
            ' unchanged.
            spParam.Value = strNLIS
        End If

        Return spParam

    End Function

    '--------------------------------------------------------------------------------------------------------
    ' clsDbMSAMasterTestFile.LikeParamNLIS
    '
    ''' <summary>Create a like filter for NLIS.
    ''' <para>Create Date: 20120514</para></summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '--------------------------------------------------------------------------------------------------------
    Friend Shared Function LikeParamNLIS(ByVal strNLIS As String) As SqlClient.SqlParameter
        ' Worked trace: if EscapeLikeWildcards returns 98 for the argument, Value is %98%. That
        ' matches any NLIS text that contains 98 anywhere.
        Return New SqlClient.SqlParameter("@NLIS", SqlDbType.NVarChar) With {
            .Value = "%" & EscapeLikeWildcards(strNLIS) & "%"
        }

    End Function

#End Region

#Region " Mode Manual Grading Servay "
    '-----------------------------------------------------------------------------------------------
    ' clsDbMSAMasterTestFile.ParamYield
    '
    ''' <summary>Create a param for ParamYield.
    ''' <para>Create Date: 20111105</para></summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '-----------------------------------------------------------------------------------------------
    Friend Shared Function ParamYield(ByVal strYield As String) As SqlClient.SqlParameter
        ' Builds @Yield as NVarChar even though the value is passed in as a String, so any
        ' conversion to a number is left to the SQL that uses it.
        Dim spParam As New SqlClient.SqlParameter With {
            .ParameterName = "@Yield",
            .SqlDbType = SqlDbType.NVarChar}

        ' Nothing becomes DBNull here, while LikeParamYield never yields DBNull. The two builders
        ' therefore behave differently for the same Nothing input.
        If strYield Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strYield
        End If

        ' Returns a parameter whose Value is never Nothing, because both branches above assign it.
        Return spParam

    End Function

    '--------------------------------------------------------------------------------------------------------
    ' clsDbMSAMasterTestFile.LikeParamYield
    '
    ''' <summary>Create a like filter for ParamYield.
    ''' <para>Create Date: 20111105</para></summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '--------------------------------------------------------------------------------------------------------
    Friend Shared Function LikeParamYield(ByVal strYield As String) As SqlClient.SqlParameter
        ' Builds the pattern form of @Yield. Because the wildcard wraps the text, a short fragment
        ' matches many values; for example, %5% matches 5, 15 and 50.
        Return New SqlClient.SqlParameter("@Yield", SqlDbType.NVarChar) With {
            .Value = "%" & EscapeLikeWildcards(strYield) & "%"
        }

    End Function

    '-----------------------------------------------------------------------------------------------
    ' clsDbMSAMasterTestFile.ParamGradeMethod
    '
    ''' <summary>Create a param for ParamGradeMethod.
    ''' <para>Create Date: 20111107</para></summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '-----------------------------------------------------------------------------------------------
    Friend Shared Function ParamGradeMethod(ByVal strGradeMethod As String) As SqlClient.SqlParameter
        ' Builds the exact-match @GradeMethod parameter with the same fixed name and type setup as
        ' the other Param builders.
        Dim spParam As New SqlClient.SqlParameter With {
            .ParameterName = "@GradeMethod",
            .SqlDbType = SqlDbType.NVarChar}

        ' Is Nothing is the only test, so a value of only spaces is sent as spaces rather than as
        ' NULL.
        If strGradeMethod Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strGradeMethod
        End If

        ' Each call produces a fresh, unshared parameter, ready to be added to exactly one
        ' command.
        Return spParam

    End Function

    '--------------------------------------------------------------------------------------------------------
    ' clsDbMSAMasterTestFile.LikeParamGradeMethod
    '
    ''' <summary>Create a like filter for ParamGradeMethod.
    ''' <para>Create Date: 20111107</para></summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '--------------------------------------------------------------------------------------------------------
    Friend Shared Function LikeParamGradeMethod(ByVal strGradeMethod As String) As SqlClient.SqlParameter
        ' LIKE form of @GradeMethod. The two percent literals are constant, so the resulting
        ' pattern is always two characters longer than the EscapeLikeWildcards result.
        Return New SqlClient.SqlParameter("@GradeMethod", SqlDbType.NVarChar) With {
            .Value = "%" & EscapeLikeWildcards(strGradeMethod) & "%"
        }

    End Function

    '-----------------------------------------------------------------------------------------------
    ' clsDbMSAMasterTestFile.ParamHumpHot
    '
    ''' <summary>Create a param for ParamHumpHot.
    ''' <para>Create Date: 20111113</para></summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '-----------------------------------------------------------------------------------------------
    Friend Shared Function ParamHumpHot(ByVal strHumpHot As String) As SqlClient.SqlParameter
        ' Builds the exact-match @HumpHot parameter. Its name matches the m_dcHumpHot column field
        ' declared below.
        Dim spParam As New SqlClient.SqlParameter With {
            .ParameterName = "@HumpHot",
            .SqlDbType = SqlDbType.NVarChar}

        ' A missing value becomes DBNull so that the parameter is still supplied to the command.
        If strHumpHot Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strHumpHot
        End If

        Return spParam

    End Function

    '--------------------------------------------------------------------------------------------------------
    ' clsDbMSAMasterTestFile.LikeParamHumpHot
    '
    ''' <summary>Create a like filter for ParamHumpHot.
    ''' <para>Create Date: 20111113</para></summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '--------------------------------------------------------------------------------------------------------
    Friend Shared Function LikeParamHumpHot(ByVal strHumpHot As String) As SqlClient.SqlParameter
        ' Contains-match for HumpHot. The argument is not checked for Nothing here; it is handed
        ' straight to EscapeLikeWildcards.
        Return New SqlClient.SqlParameter("@HumpHot", SqlDbType.NVarChar) With {
            .Value = "%" & EscapeLikeWildcards(strHumpHot) & "%"
        }

    End Function

    '-----------------------------------------------------------------------------------------------
    ' clsDbMSAMasterTestFile.ParamOSSHot
    '
    ''' <summary>Create a param for ParamOSSHot.
    ''' <para>Create Date: 20111113</para></summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '-----------------------------------------------------------------------------------------------
    Friend Shared Function ParamOSSHot(ByVal strOSSHot As String) As SqlClient.SqlParameter
        ' Builds the exact-match @OSSHot parameter, with the name and type fixed in the
        ' initializer.
        Dim spParam As New SqlClient.SqlParameter With {
            .ParameterName = "@OSSHot",
            .SqlDbType = SqlDbType.NVarChar}

        ' Chooses between DBNull and the raw string. There is no other transformation of the
        ' value.
        If strOSSHot Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strOSSHot
        End If

        Return spParam

    End Function

    '--------------------------------------------------------------------------------------------------------
    ' clsDbMSAMasterTestFile.LikeParamOSSHot
    '
    ''' <summary>Create a like filter for ParamOSSHot.
    ''' <para>Create Date: 20111113</para></summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '--------------------------------------------------------------------------------------------------------
    Friend Shared Function LikeParamOSSHot(ByVal strOSSHot As String) As SqlClient.SqlParameter
        ' Pattern form of @OSSHot. It shares its name with ParamOSSHot, so only one of the two
        ' belongs in a single command.
        Return New SqlClient.SqlParameter("@OSSHot", SqlDbType.NVarChar) With {
            .Value = "%" & EscapeLikeWildcards(strOSSHot) & "%"
        }

    End Function

    '-----------------------------------------------------------------------------------------------
    ' clsDbMSAMasterTestFile.ParamRFTHot
    '
    ''' <summary>Create a param for ParamRFTHot.
    ''' <para>Create Date: 20111113</para></summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '-----------------------------------------------------------------------------------------------
    Friend Shared Function ParamRFTHot(ByVal strRFTHot As String) As SqlClient.SqlParameter
        ' Builds the exact-match @RFTHot parameter. It has the same NULL handling as the
        ' neighbouring HumpHot and OSSHot builders.
        Dim spParam As New SqlClient.SqlParameter With {
            .ParameterName = "@RFTHot",
            .SqlDbType = SqlDbType.NVarChar}

        ' Only Nothing turns into NULL. Any string value, even an empty one, is sent as a string.
        If strRFTHot Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strRFTHot
        End If

        Return spParam

    End Function

    '--------------------------------------------------------------------------------------------------------
    ' clsDbMSAMasterTestFile.LikeParamRFTHot
    '
    ''' <summary>Create a like filter for ParamRFTHot.
    ''' <para>Create Date: 20111113</para></summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '--------------------------------------------------------------------------------------------------------
    Friend Shared Function LikeParamRFTHot(ByVal strRFTHot As String) As SqlClient.SqlParameter
        ' Contains-match for RFTHot. For example, if EscapeLikeWildcards returns 7, the pattern is
        ' %7%, which matches 7, 17 and 70.
        Return New SqlClient.SqlParameter("@RFTHot", SqlDbType.NVarChar) With {
            .Value = "%" & EscapeLikeWildcards(strRFTHot) & "%"
        }

    End Function
#End Region

#Region " Mode Reweigh Servay "

    '-----------------------------------------------------------------------------------------------
    ' clsDbMSAMasterTestFile.ParamOUT005GRL
    '
    ''' <summary>Create a param for OUT005GRL.
    ''' <para>Create Date: 20111121</para></summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '-----------------------------------------------------------------------------------------------
    Friend Shared Function ParamOUT005GRL(ByVal strOUT005GRL As String) As SqlClient.SqlParameter
        ' Builds the exact-match @OUT005GRL parameter. Its name is shared with the m_dcOUT005GRL
        ' column field in the table class.
        Dim spParam As New SqlClient.SqlParameter With {
            .ParameterName = "@OUT005GRL",
            .SqlDbType = SqlDbType.NVarChar}

        ' Maps Nothing to DBNull, so callers need not convert a missing value before passing it
        ' in.
        If strOUT005GRL Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strOUT005GRL
        End If

        ' Hands back a new parameter object. The caller owns it and adds it to the command it
        ' executes.
        Return spParam

    End Function

    '--------------------------------------------------------------------------------------------------------
    ' clsDbMSAMasterTestFile.LikeParamOUT005GRL
    '
    ''' <summary>Create a like filter for OUT005GRL.
    ''' <para>Create Date: 20111121</para></summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '--------------------------------------------------------------------------------------------------------
    Friend Shared Function LikeParamOUT005GRL(ByVal strOUT005GRL As String) As SqlClient.SqlParameter
        ' Pattern form of @OUT005GRL. The literal wildcards surround the EscapeLikeWildcards
        ' result, so the match is not anchored to either end of the column text.
        Return New SqlClient.SqlParameter("@OUT005GRL", SqlDbType.NVarChar) With {
            .Value = "%" & EscapeLikeWildcards(strOUT005GRL) & "%"
        }

    End Function
#End Region

#Region " Production Result Maintenance Reweigh R/eye Muscle 1 "

    '--------------------------------------------------------------------------------------------------------
    ' clsDbMSAMasterTestFile.ParamRMP005RST
    '
    ''' <summary>Create a param for ParamRMP005RST.</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '--------------------------------------------------------------------------------------------------------
    Friend Shared Function ParamRMP005RST(ByVal strRMP005RST As String) As SqlClient.SqlParameter
        ' Builds the exact-match @RMP005RST parameter in the same shape as every other Param
        ' builder in this file.
        Dim spParam As New SqlClient.SqlParameter With {
            .ParameterName = "@RMP005RST",
            .SqlDbType = SqlDbType.NVarChar}

        ' The Nothing check is what separates this form from LikeParamRMP005RST, which always
        ' sends a pattern string.
        If strRMP005RST Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strRMP005RST
        End If

        Return spParam

    End Function

    '--------------------------------------------------------------------------------------------------------
    ' clsDbMSAMasterTestFile.LikeParamRMP005RST
    '
    ''' <summary>Create a like filter for ParamRMP005RST.
    ''' <para>Create Date: 20111121</para></summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    '--------------------------------------------------------------------------------------------------------
    Friend Shared Function LikeParamRMP005RST(ByVal strRMP005RST As String) As SqlClient.SqlParameter
        ' Contains-match for RMP005RST. A search for a fragment finds every row whose value holds
        ' it anywhere.
        Return New SqlClient.SqlParameter("@RMP005RST", SqlDbType.NVarChar) With {
            .Value = "%" & EscapeLikeWildcards(strRMP005RST) & "%"
        }

    End Function

#End Region

#End Region

#Region " Table: MSAMasterTestFile "

    '******************************************************************************************************
    ' #Table: MSAMasterTestFile
    '******************************************************************************************************

    Partial Friend Class clsDtMSAMasterTestFile
        Inherits TypedTableBase(Of clsDrMSAMasterTestFile)

        ''' <summary>
        ''' Holds one DataColumn reference per column of MSAMasterTestFile. Each field is read only
        ''' through its matching Column property below, and that property returns Nothing until the
        ''' field is assigned.
        ''' </summary>
        Private m_dcEQSREF As DataColumn
        Private m_dcPlant As DataColumn
        Private m_dcKilldate As DataColumn
        Private m_dcBodyNo As DataColumn
        Private m_dcProducer As DataColumn
        Private m_dcStratCode As DataColumn
        Private m_dcBoningGroup As DataColumn
        Private m_dcDaysAge As DataColumn
        Private m_dcGrader As DataColumn
        Private m_dcGradeDate As DataColumn
        Private m_dcLeftSideScanTime As DataColumn
        Private m_dcRightSideScanTime As DataColumn
        Private m_dcHang As DataColumn
        Private m_dcHGP As DataColumn
        Private m_dcSex As DataColumn
        Private m_dcDent As DataColumn
        Private m_dcLeftSideHSCW As DataColumn
        Private m_dcRightSideHSCW As DataColumn
        Private m_dcHSCW As DataColumn
        Private m_dcBrand As DataColumn
        Private m_dcDest As DataColumn
        Private m_dcVersionNo As DataColumn
        Private m_dcP8 As DataColumn
        Private m_dcLot As DataColumn
        Private m_dcTBC As DataColumn
        Private m_dcHumpCold As DataColumn
        Private m_dcEMA As DataColumn
        Private m_dcOSSCold As DataColumn
        Private m_dcAUSMB As DataColumn
        Private m_dcMSAMB As DataColumn
        Private m_dcMC As DataColumn
        Private m_dcFC As DataColumn
        Private m_dcRFTCold As DataColumn
        Private m_dcPH As DataColumn
        Private m_dcLoinTEMP As DataColumn
        Private m_dcMFV As DataColumn
        Private m_dcRinse As DataColumn
        Private m_dcSaleYard As DataColumn
        Private m_dcRIB As DataColumn
        Private m_dcGradeCode As DataColumn
        ''' <summary>
        ''' From here the column names combine a repeated code, such as SPN081 or TDR062, with a
        ''' suffix such as GRL, RST, SFR, TSL or SC. The same code therefore appears as several
        ''' separate columns.
        ''' </summary>
        Private m_dcSPN081GRL As DataColumn
        Private m_dcTDR062GRL As DataColumn
        Private m_dcCUB045GRL As DataColumn
        Private m_dcSTA045GRL As DataColumn
        Private m_dcSTP045GRL As DataColumn
        Private m_dcOYS036GRL As DataColumn
        Private m_dcBLD096GRL As DataColumn
        Private m_dcRMP131GRL As DataColumn
        Private m_dcRMP231GRL As DataColumn
        Private m_dcKNU066GRL As DataColumn
        Private m_dcKNU099GRL As DataColumn
        Private m_dcEYE075GRL As DataColumn
        Private m_dcTOP001GRL As DataColumn
        Private m_dcTOP033GRL As DataColumn
        Private m_dcTOP073GRL As DataColumn
        Private m_dcSPN081RST As DataColumn
        Private m_dcTDR062RST As DataColumn
        Private m_dcCUB045RST As DataColumn
        Private m_dcSTA045RST As DataColumn
        Private m_dcSTP045RST As DataColumn
        Private m_dcOYS036RST As DataColumn
        Private m_dcBLD096RST As DataColumn
        Private m_dcCTR085RST As DataColumn
        Private m_dcRMP131RST As DataColumn
        Private m_dcRMP231RST As DataColumn
        Private m_dcKNU066RST As DataColumn
        Private m_dcKNU099RST As DataColumn
        Private m_dcOUT005RST As DataColumn
        Private m_dcEYE075RST As DataColumn
        Private m_dcTOP073RST As DataColumn
        Private m_dcCHK078RST As DataColumn
        Private m_dcSPN081SFR As DataColumn
        Private m_dcTDR034SFR As DataColumn
        Private m_dcTDR062SFR As DataColumn
        Private m_dcCUB045SFR As DataColumn
        Private m_dcSTA045SFR As DataColumn
        Private m_dcSTP045SFR As DataColumn
        Private m_dcOYS036SFR As DataColumn
        Private m_dcBLD095SFR As DataColumn
        Private m_dcBLD096SFR As DataColumn
        Private m_dcCTR085SFR As DataColumn
        Private m_dcRMP131SFR As DataColumn
        Private m_dcRMP231SFR As DataColumn
        Private m_dcRMP005SFR As DataColumn
        Private m_dcRMP032SFR As DataColumn
        Private m_dcRMP087SFR As DataColumn
        Private m_dcKNU066SFR As DataColumn
        Private m_dcKNU098SFR As DataColumn
        Private m_dcKNU099SFR As DataColumn
        Private m_dcKNU100SFR As DataColumn
        Private m_dcOUT005SFR As DataColumn
        Private m_dcOUT029SFR As DataColumn
        Private m_dcEYE075SFR As DataColumn
        Private m_dcTOP001SFR As DataColumn
        Private m_dcTOP033SFR As DataColumn
        Private m_dcTOP073SFR As DataColumn
        Private m_dcCHK068SFR As DataColumn
        Private m_dcCHK074SFR As DataColumn
        Private m_dcCHK078SFR As DataColumn
        Private m_dcCHK081SFR As DataColumn
        Private m_dcCHK082SFR As DataColumn
        Private m_dcTFL051SFR As DataColumn
        Private m_dcTFL052SFR As DataColumn
        Private m_dcTFL064SFR As DataColumn
        Private m_dcRIB041SFR As DataColumn
        Private m_dcBRI056SFR As DataColumn
        Private m_dcBRI057SFR As DataColumn
        Private m_dcINT037SFR As DataColumn
        Private m_dcSPN081TSL As DataColumn
        Private m_dcCUB045TSL As DataColumn
        Private m_dcSTA045TSL As DataColumn
        Private m_dcSTP045TSL As DataColumn
        Private m_dcOYS036TSL As DataColumn
        Private m_dcBLD096TSL As DataColumn
        Private m_dcCTR085TSL As DataColumn
        Private m_dcRMP131TSL As DataColumn
        Private m_dcRMP231TSL As DataColumn
        Private m_dcRMP005TSL As DataColumn
        Private m_dcKNU066TSL As DataColumn
        Private m_dcKNU098TSL As DataColumn
        Private m_dcKNU099TSL As DataColumn
        Private m_dcKNU100TSL As DataColumn
        Private m_dcOUT005TSL As DataColumn
        Private m_dcOUT029TSL As DataColumn
        Private m_dcEYE075TSL As DataColumn
        Private m_dcTOP001TSL As DataColumn
        Private m_dcTOP033TSL As DataColumn
        Private m_dcTOP073TSL As DataColumn
        Private m_dcCHK068TSL As DataColumn
        Private m_dcCHK074TSL As DataColumn
        Private m_dcCHK078TSL As DataColumn
        Private m_dcBRI056TSL As DataColumn
        Private m_dcBRI057TSL As DataColumn
        Private m_dcBLD096SC As DataColumn
        Private m_dcCTR085SC As DataColumn
        Private m_dcKNU066SC As DataColumn
        Private m_dcKNU098SC As DataColumn
        Private m_dcKNU099SC As DataColumn
        Private m_dcKNU100SC As DataColumn
        Private m_dcOUT005SC As DataColumn
        Private m_dcOUT029SC As DataColumn
        Private m_dcEYE075SC As DataColumn
        Private m_dcTOP001SC As DataColumn
        Private m_dcTOP033SC As DataColumn
        Private m_dcTOP073SC As DataColumn
        Private m_dcCHK078SC As DataColumn
        Private m_dcTFL051SC As DataColumn
        Private m_dcTFL064SC As DataColumn
        Private m_dcBRI056SC As DataColumn
        Private m_dcBRI057SC As DataColumn
        Private m_dcFQshinSC As DataColumn
        Private m_dcHQshinSC As DataColumn
        ''' <summary>
        ''' The CN suffix appears on only three codes: OUT005, EYE075 and BRI056.
        ''' </summary>
        Private m_dcOUT005CN As DataColumn
        Private m_dcEYE075CN As DataColumn
        Private m_dcBRI056CN As DataColumn
        Private m_dcTDR034GRL As DataColumn
        Private m_dcTDR063GRL As DataColumn
        Private m_dcRMP005GRL As DataColumn
        Private m_dcCHK074GRL As DataColumn
        Private m_dcCHK078GRL As DataColumn
        Private m_dcRMP087RST As DataColumn
        Private m_dcCHK074RST As DataColumn
        Private m_dcTDR062TSL As DataColumn
        Private m_dcRMP032TSL As DataColumn
        Private m_dcRMP087TSL As DataColumn
        Private m_dcCHK081TSL As DataColumn
        Private m_dcCHK082TSL As DataColumn
        Private m_dcTFL052TSL As DataColumn
        Private m_dcTFL064TSL As DataColumn
        Private m_dcRMP131SC As DataColumn
        Private m_dcRMP087SC As DataColumn
        Private m_dcCHK068SC As DataColumn
        Private m_dcCHK074SC As DataColumn
        Private m_dcCHK081SC As DataColumn
        Private m_dcTFL052SC As DataColumn
        ''' <summary>
        ''' NLIS, Yield, GradeMethod, HumpHot, OSSHot, RFTHot, OUT005GRL and RMP005RST also have
        ''' parameter builders above with matching names.
        ''' </summary>
        Private m_dcNLIS As DataColumn
        Private m_dcYield As DataColumn
        Private m_dcGradeMethod As DataColumn
        Private m_dcHumpHot As DataColumn
        Private m_dcOSSHot As DataColumn
        Private m_dcRFTHot As DataColumn
        Private m_dcOUT005GRL As DataColumn
        Private m_dcRMP005RST As DataColumn
        ''' <summary>
        ''' All four row events share MSAMasterTestFileRowChangeEventHandler, so a single handler
        ''' signature serves the changing, changed, deleting and deleted notifications.
        ''' </summary>
        Public Event MSAMasterTestFileRowChanging As MSAMasterTestFileRowChangeEventHandler
        Public Event MSAMasterTestFileRowChanged As MSAMasterTestFileRowChangeEventHandler
        Public Event MSAMasterTestFileRowDeleting As MSAMasterTestFileRowChangeEventHandler
        Public Event MSAMasterTestFileRowDeleted As MSAMasterTestFileRowChangeEventHandler

        '-----------------------------------------------------------------------------------------------
        ' clsDtMSAMasterTestFile.New
        '
        ''' <summary> Constructor.
        ''' <para>Create Date: 20110704</para></summary>
        '''	<remarks>Used by Visual Designer.</remarks>
        '-----------------------------------------------------------------------------------------------
        Public Sub New()
            ' MyBase.New creates an empty typed table. TableName is set immediately afterwards, so
            ' the name is already in place while InitClass runs.
            MyBase.New()
            Me.TableName = "MSAMasterTestFile"
            ' BeginInit and EndInit bracket InitClass, so the table's initialization is treated as
            ' one unit. EndInit must come after InitClass for that unit to complete.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        '-----------------------------------------------------------------------------------------------
        ' clsDtMSAMasterTestFile.New
        '
        ''' <summary> Constructor.
        ''' <para>Create Date: 20110704</para></summary>
        '-----------------------------------------------------------------------------------------------
        '''<param name="table">The source table.</param>
        Friend Sub New(ByVal table As DataTable)
            ' Copies table-level settings from an existing DataTable. It never copies its columns
            ' or rows.
            MyBase.New()
            Me.TableName = table.TableName
            ' table.DataSet is read without a check, so the source table must belong to a DataSet
            ' or this line throws a NullReferenceException. CaseSensitive is copied only when the
            ' source overrides its DataSet's setting.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their ToString names, so two CultureInfo objects for the
            ' same culture count as equal. For example, en-AU against en-AU is not copied, while
            ' en-AU against en-US is.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            ' Namespace follows the same rule: it is copied only when the source differs from its
            ' DataSet, so an inherited namespace stays inherited.
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix and MinimumCapacity are copied unconditionally, with no comparison against
            ' the DataSet, unlike the three settings above.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        '-----------------------------------------------------------------------------------------------
        ' clsDtMSAMasterTestFile.New
        '
        ''' <summary> Constructor.
        ''' <para>Create Date: 20110704</para></summary>
        '-----------------------------------------------------------------------------------------------
        '''<param name="info">SerializationInfo</param>
        '''<param name="context">StreamingContext</param>
        Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            ' The base constructor rebuilds the table from the serialized info. InitVars runs only
            ' after that, so it sees the restored state. Unlike the parameterless constructor,
            ' this one does not call InitClass.
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

#Region " --- Columns --- "

        ''' <summary>
        ''' Returns the cached field rather than searching Columns by name, so repeated calls are
        ''' cheap and always return the same DataColumn object.
        ''' </summary>
        Public ReadOnly Property EQSREFColumn() As DataColumn
            Get
                Return m_dcEQSREF
            End Get
        End Property
        Public ReadOnly Property PlantColumn() As DataColumn
            Get
                Return m_dcPlant
            End Get
        End Property
        Public ReadOnly Property KilldateColumn() As DataColumn
            Get
                Return m_dcKilldate
            End Get
        End Property
        Public ReadOnly Property BodyNoColumn() As DataColumn
            Get
                Return m_dcBodyNo
            End Get
        End Property
        Public ReadOnly Property ProducerColumn() As DataColumn
            Get
                Return m_dcProducer
            End Get
        End Property
        Public ReadOnly Property StratCodeColumn() As DataColumn
            Get
                Return m_dcStratCode
            End Get
        End Property
        Public ReadOnly Property BoningGroupColumn() As DataColumn
            Get
                Return m_dcBoningGroup
            End Get
        End Property
        Public ReadOnly Property DaysAgeColumn() As DataColumn
            Get
                Return m_dcDaysAge
            End Get
        End Property
        Public ReadOnly Property GraderColumn() As DataColumn
            Get
                Return m_dcGrader
            End Get
        End Property
        ''' <summary>
        ''' Like every accessor here, it is read-only. Callers can change settings on the returned
        ''' DataColumn but cannot swap which column the table uses.
        ''' </summary>
        Public ReadOnly Property GradeDateColumn() As DataColumn
            Get
                Return m_dcGradeDate
            End Get
        End Property
        Public ReadOnly Property LeftSideScanTimeColumn() As DataColumn
            Get
                Return m_dcLeftSideScanTime
            End Get
        End Property
        Public ReadOnly Property RightSideScanTimeColumn() As DataColumn
            Get
                Return m_dcRightSideScanTime
            End Get
        End Property
        Public ReadOnly Property HangColumn() As DataColumn
            Get
                Return m_dcHang
            End Get
        End Property
        Public ReadOnly Property HGPColumn() As DataColumn
            Get
                Return m_dcHGP
            End Get
        End Property
        Public ReadOnly Property SexColumn() As DataColumn
            Get
                Return m_dcSex
            End Get
        End Property
        Public ReadOnly Property DentColumn() As DataColumn
            Get
                Return m_dcDent
            End Get
        End Property
        Public ReadOnly Property LeftSideHSCWColumn() As DataColumn
            Get
                Return m_dcLeftSideHSCW
            End Get
        End Property
        Public ReadOnly Property RightSideHSCWColumn() As DataColumn
            Get
                Return m_dcRightSideHSCW
            End Get
        End Property
        ''' <summary>
        ''' Returns only m_dcHSCW. The left-side and right-side HSCW columns are exposed separately
        ''' above, each through its own field.
        ''' </summary>
        Public ReadOnly Property HSCWColumn() As DataColumn
            Get
                Return m_dcHSCW
            End Get
        End Property
        Public ReadOnly Property BrandColumn() As DataColumn
            Get
                Return m_dcBrand
            End Get
        End Property
        Public ReadOnly Property DestColumn() As DataColumn
            Get
                Return m_dcDest
            End Get
        End Property
        Public ReadOnly Property VersionNoColumn() As DataColumn
            Get
                Return m_dcVersionNo
            End Get
        End Property
        Public ReadOnly Property P8Column() As DataColumn
            Get
                Return m_dcP8
            End Get
        End Property
        Public ReadOnly Property LotColumn() As DataColumn
            Get
                Return m_dcLot
            End Get
        End Property
        Public ReadOnly Property TBCColumn() As DataColumn
            Get
                Return m_dcTBC
            End Get
        End Property
        Public ReadOnly Property HumpColdColumn() As DataColumn
            Get
                Return m_dcHumpCold
            End Get
        End Property
        Public ReadOnly Property EMAColumn() As DataColumn
            Get
                Return m_dcEMA
            End Get
        End Property
        Public ReadOnly Property OSSColdColumn() As DataColumn
            Get
                Return m_dcOSSCold
            End Get
        End Property
        Public ReadOnly Property AUSMBColumn() As DataColumn
            Get
                Return m_dcAUSMB
            End Get
        End Property
        Public ReadOnly Property MSAMBColumn() As DataColumn
            Get
                Return m_dcMSAMB
            End Get
        End Property
        Public ReadOnly Property MCColumn() As DataColumn
            Get
                Return m_dcMC
            End Get
        End Property
        Public ReadOnly Property FCColumn() As DataColumn
            Get
                Return m_dcFC
            End Get
        End Property
        Public ReadOnly Property RFTColdColumn() As DataColumn
            Get
                Return m_dcRFTCold
            End Get
        End Property
        Public ReadOnly Property PHColumn() As DataColumn
            Get
                Return m_dcPH
            End Get
        End Property
        Public ReadOnly Property LoinTEMPColumn() As DataColumn
            Get
                Return m_dcLoinTEMP
            End Get
        End Property
        Public ReadOnly Property MFVColumn() As DataColumn
            Get
                Return m_dcMFV
            End Get
        End Property
        Public ReadOnly Property RinseColumn() As DataColumn
            Get
                Return m_dcRinse
            End Get
        End Property
        Public ReadOnly Property SaleYardColumn() As DataColumn
            Get
                Return m_dcSaleYard
            End Get
        End Property
        Public ReadOnly Property RIBColumn() As DataColumn
            Get
                Return m_dcRIB
            End Get
        End Property
        ''' <summary>
        ''' Returns m_dcGradeCode directly. If the field has not been assigned yet, the caller
        ''' receives Nothing.
        ''' </summary>
        Public ReadOnly Property GradeCodeColumn() As DataColumn
            Get
                Return m_dcGradeCode
            End Get
        End Property
        Public ReadOnly Property SPN081GRLColumn() As DataColumn
            Get
                Return m_dcSPN081GRL
            End Get
        End Property
        Public ReadOnly Property TDR062GRLColumn() As DataColumn
            Get
                Return m_dcTDR062GRL
            End Get
        End Property
        Public ReadOnly Property CUB045GRLColumn() As DataColumn
            Get
                Return m_dcCUB045GRL
            End Get
        End Property
        Public ReadOnly Property STA045GRLColumn() As DataColumn
            Get
                Return m_dcSTA045GRL
            End Get
        End Property
        Public ReadOnly Property STP045GRLColumn() As DataColumn
            Get
                Return m_dcSTP045GRL
            End Get
        End Property
        Public ReadOnly Property OYS036GRLColumn() As DataColumn
            Get
                Return m_dcOYS036GRL
            End Get
        End Property
        Public ReadOnly Property BLD096GRLColumn() As DataColumn
            Get
                Return m_dcBLD096GRL
            End Get
        End Property
        ''' <summary>
        ''' RMP131 appears as several columns with different suffixes, so RMP131GRL and the RMP131SC
        ''' filter target are different DataColumn objects.
        ''' </summary>
        Public ReadOnly Property RMP131GRLColumn() As DataColumn
            Get
                Return m_dcRMP131GRL
            End Get
        End Property
        Public ReadOnly Property RMP231GRLColumn() As DataColumn
            Get
                Return m_dcRMP231GRL
            End Get
        End Property
        Public ReadOnly Property KNU066GRLColumn() As DataColumn
            Get
                Return m_dcKNU066GRL
            End Get
        End Property
        Public ReadOnly Property KNU099GRLColumn() As DataColumn
            Get
                Return m_dcKNU099GRL
            End Get
        End Property
        Public ReadOnly Property EYE075GRLColumn() As DataColumn
            Get
                Return m_dcEYE075GRL
            End Get
        End Property
        Public ReadOnly Property TOP001GRLColumn() As DataColumn
            Get
                Return m_dcTOP001GRL
            End Get
        End Property
        Public ReadOnly Property TOP033GRLColumn() As DataColumn
            Get
                Return m_dcTOP033GRL
            End Get
        End Property
        Public ReadOnly Property TOP073GRLColumn() As DataColumn
            Get
                Return m_dcTOP073GRL
            End Get
        End Property
        ''' <summary>
        ''' RSTColumn begins the RST accessors. Each one returns the field of the same name, with no
        ''' lookup by column name.
        ''' </summary>
        Public ReadOnly Property SPN081RSTColumn() As DataColumn
            Get
                Return m_dcSPN081RST
            End Get
        End Property
        Public ReadOnly Property TDR062RSTColumn() As DataColumn
            Get
                Return m_dcTDR062RST
            End Get
        End Property
        Public ReadOnly Property CUB045RSTColumn() As DataColumn
            Get
                Return m_dcCUB045RST
            End Get
        End Property
        Public ReadOnly Property STA045RSTColumn() As DataColumn
            Get
                Return m_dcSTA045RST
            End Get
        End Property
        Public ReadOnly Property STP045RSTColumn() As DataColumn
            Get
                Return m_dcSTP045RST
            End Get
        End Property
        Public ReadOnly Property OYS036RSTColumn() As DataColumn
            Get
                Return m_dcOYS036RST
            End Get
        End Property
        Public ReadOnly Property BLD096RSTColumn() As DataColumn
            Get
                Return m_dcBLD096RST
            End Get
        End Property
        Public ReadOnly Property CTR085RSTColumn() As DataColumn
            Get
                Return m_dcCTR085RST
            End Get
        End Property
        Public ReadOnly Property RMP131RSTColumn() As DataColumn
            Get
                Return m_dcRMP131RST
            End Get
        End Property
        Public ReadOnly Property RMP231RSTColumn() As DataColumn
            Get
                Return m_dcRMP231RST
            End Get
        End Property
        Public ReadOnly Property KNU066RSTColumn() As DataColumn
            Get
                Return m_dcKNU066RST
            End Get
        End Property
        Public ReadOnly Property KNU099RSTColumn() As DataColumn
            Get
                Return m_dcKNU099RST
            End Get
        End Property
        Public ReadOnly Property OUT005RSTColumn() As DataColumn
            Get
                Return m_dcOUT005RST
            End Get
        End Property
        Public ReadOnly Property EYE075RSTColumn() As DataColumn
            Get
                Return m_dcEYE075RST
            End Get
        End Property
        Public ReadOnly Property TOP073RSTColumn() As DataColumn
            Get
                Return m_dcTOP073RST
            End Get
        End Property
        Public ReadOnly Property CHK078RSTColumn() As DataColumn
            Get
                Return m_dcCHK078RST
            End Get
        End Property
        ''' <summary>
        ''' SPN081SFRColumn begins the SFR accessors. As with every property in this region, the
        ''' returned object is the one stored in m_dcSPN081SFR.
        ''' </summary>
        Public ReadOnly Property SPN081SFRColumn() As DataColumn
            Get
                Return m_dcSPN081SFR
            End Get
        End Property
        ''' <summary>
        ''' Returns the m_dcTDR034SFR field. TDR034 also has a GRL column, declared as m_dcTDR034GRL
        ''' among the fields above.
        ''' </summary>
        Public ReadOnly Property TDR034SFRColumn() As DataColumn
            Get
                Return m_dcTDR034SFR
            End Get
        End Property
#End Region
    End Class

#End Region

End Class
