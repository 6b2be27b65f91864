' Builds SqlParameter objects for SQL Server commands, one builder per column or search field. The
' plain builders take a nullable Double, sent as a float, or a String, sent as NVarChar. When a
' value is missing they send DBNull.Value, so the database stores or compares NULL. The LikeParam
' builders place the text returned by EscapeLikeWildcards between percent signs for contains-style
' LIKE searches. A plain builder and its LikeParam twin use the same parameter name, so one
' placeholder in the SQL text can be filled by either one. Each call returns a new parameter and
' keeps no state, so calls can come in any order.
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSAMasterTestFile

#Region "Param"
    Friend Shared Function LikeParamGrader(ByVal strGrader As String) As SqlParameter
        ' Visual Basic treats the function name as the return variable. Assigning to it creates
        ' the object that is returned, and the property set on the next line changes that same
        ' object.
        LikeParamGrader = New SqlParameter("@Grader", SqlDbType.NVarChar)
        ' No Size is set on this NVarChar parameter, so ADO.NET takes the size from the value. For
        ' "%AB%" that is four characters, so longer search terms are not cut short.
        LikeParamGrader.Value = "%" & EscapeLikeWildcards(strGrader) & "%"
    End Function
    ''' <summary>
    ''' The grade date is sent as a SQL float, not as a date type. The number given is written or
    ''' compared exactly as passed, and no date conversion happens in this builder.
    ''' </summary>
    Friend Shared Function ParamGradeDate(ByVal dblGradeDate As Nullable(Of Double)) As SqlParameter
        ParamGradeDate = New SqlParameter("@GradeDate", SqlDbType.Float)
        ' Nothing has to become DBNull.Value. ADO.NET treats a parameter whose Value is null as
        ' not supplied, so the command would not receive an explicit NULL for @GradeDate.
        If dblGradeDate Is Nothing Then
            ParamGradeDate.Value = DBNull.Value
        Else
            ' A Nullable(Of Double) that holds a value boxes to a plain Double when stored in the
            ' Object-typed Value. For example, 45123.5 reaches SQL Server as the float 45123.5.
            ParamGradeDate.Value = dblGradeDate
        End If
    End Function
    ''' <summary>
    ''' The left and right scan times are separate parameters with the same null handling. One side
    ''' can be NULL while the other carries a number, and neither value is derived from the other
    ''' here.
    ''' </summary>
    Friend Shared Function ParamLeftSideScanTime(ByVal dblLeftSideScanTime As Nullable(Of Double)) As SqlParameter
        ParamLeftSideScanTime = New SqlParameter("@LeftSideScanTime", SqlDbType.Float)
        If dblLeftSideScanTime Is Nothing Then
            ParamLeftSideScanTime.Value = DBNull.Value
        Else
            ParamLeftSideScanTime.Value = dblLeftSideScanTime
        End If
    End Function
    Friend Shared Function ParamRightSideScanTime(ByVal dblRightSideScanTime As Nullable(Of Double)) As SqlParameter
        ParamRightSideScanTime = New SqlParameter("@RightSideScanTime", SqlDbType.Float)
        If dblRightSideScanTime Is Nothing Then
            ParamRightSideScanTime.Value = DBNull.Value
        Else
            ParamRightSideScanTime.Value = dblRightSideScanTime
        End If
    End Function
    ''' <summary>
    ''' The string builders test only for Nothing, which is a reference check. A zero-length string
    ''' is not Nothing, so it is sent as a value rather than NULL.
    ''' </summary>
    Friend Shared Function ParamHang(ByVal strHang As String) As SqlParameter
        ParamHang = New SqlParameter("@Hang", SqlDbType.NVarChar)
        If strHang Is Nothing Then
            ParamHang.Value = DBNull.Value
        Else
            ' The text is passed unchanged, with no trimming and no wildcard handling. That is the
            ' difference from LikeParamHang, which builds a pattern from the same kind of input.
            ParamHang.Value = strHang
        End If
    End Function
    Friend Shared Function LikeParamHang(ByVal strHang As String) As SqlParameter
        LikeParamHang = New SqlParameter("@Hang", SqlDbType.NVarChar)
        LikeParamHang.Value = "%" & EscapeLikeWildcards(strHang) & "%"
    End Function
    Friend Shared Function ParamHGP(ByVal strHGP As String) As SqlParameter
        ParamHGP = New SqlParameter("@HGP", SqlDbType.NVarChar)
        If strHGP Is Nothing Then
            ParamHGP.Value = DBNull.Value
        Else
            ParamHGP.Value = strHGP
        End If
    End Function
    Friend Shared Function LikeParamHGP(ByVal strHGP As String) As SqlParameter
        LikeParamHGP = New SqlParameter("@HGP", SqlDbType.NVarChar)
        LikeParamHGP.Value = "%" & EscapeLikeWildcards(strHGP) & "%"
    End Function
    Friend Shared Function ParamSex(ByVal strSex As String) As SqlParameter
        ParamSex = New SqlParameter("@Sex", SqlDbType.NVarChar)
        If strSex Is Nothing Then
            ParamSex.Value = DBNull.Value
        Else
            ParamSex.Value = strSex
        End If
    End Function
    ''' <summary>
    ''' This is the pattern form of ParamSex. The percent signs on both sides make the LIKE match
    ''' any stored value that contains the escaped text.
    ''' </summary>
    Friend Shared Function LikeParamSex(ByVal strSex As String) As SqlParameter
        LikeParamSex = New SqlParameter("@Sex", SqlDbType.NVarChar)
        LikeParamSex.Value = "%" & EscapeLikeWildcards(strSex) & "%"
    End Function
    ''' <summary>
    ''' This is a float builder with the same null rule as the other numeric fields. Nothing gives
    ''' NULL, and a present value is sent as the underlying Double.
    ''' </summary>
    Friend Shared Function ParamDent(ByVal dblDent As Nullable(Of Double)) As SqlParameter
        ParamDent = New SqlParameter("@Dent", SqlDbType.Float)
        If dblDent Is Nothing Then
            ParamDent.Value = DBNull.Value
        Else
            ParamDent.Value = dblDent
        End If
    End Function
    Friend Shared Function ParamLeftSideHSCW(ByVal dblLeftSideHSCW As Nullable(Of Double)) As SqlParameter
        ParamLeftSideHSCW = New SqlParameter("@LeftSideHSCW", SqlDbType.Float)
        If dblLeftSideHSCW Is Nothing Then
            ParamLeftSideHSCW.Value = DBNull.Value
        Else
            ParamLeftSideHSCW.Value = dblLeftSideHSCW
        End If
    End Function
    Friend Shared Function ParamRightSideHSCW(ByVal dblRightSideHSCW As Nullable(Of Double)) As SqlParameter
        ParamRightSideHSCW = New SqlParameter("@RightSideHSCW", SqlDbType.Float)
        If dblRightSideHSCW Is Nothing Then
            ParamRightSideHSCW.Value = DBNull.Value
        Else
            ParamRightSideHSCW.Value = dblRightSideHSCW
        End If
    End Function
    Friend Shared Function ParamHSCW(ByVal dblHSCW As Nullable(Of Double)) As SqlParameter
        ParamHSCW = New SqlParameter("@HSCW", SqlDbType.Float)
        If dblHSCW Is Nothing Then
            ParamHSCW.Value = DBNull.Value
        Else
            ParamHSCW.Value = dblHSCW
        End If
    End Function
    ''' <summary>
    ''' Brand is sent as a float, so the caller passes a number rather than text. A value of 7
    ''' reaches the database as 7.0.
    ''' </summary>
    Friend Shared Function ParamBrand(ByVal dblBrand As Nullable(Of Double)) As SqlParameter
        ParamBrand = New SqlParameter("@Brand", SqlDbType.Float)
        If dblBrand Is Nothing Then
            ParamBrand.Value = DBNull.Value
        Else
            ParamBrand.Value = dblBrand
        End If
    End Function
    Friend Shared Function ParamDest(ByVal strDest As String) As SqlParameter
        ParamDest = New SqlParameter("@Dest", SqlDbType.NVarChar)
        If strDest Is Nothing Then
            ParamDest.Value = DBNull.Value
        Else
            ParamDest.Value = strDest
        End If
    End Function
    Friend Shared Function LikeParamDest(ByVal strDest As String) As SqlParameter
        LikeParamDest = New SqlParameter("@Dest", SqlDbType.NVarChar)
        LikeParamDest.Value = "%" & EscapeLikeWildcards(strDest) & "%"
    End Function
    ''' <summary>
    ''' The version number is sent as a float like the other numeric fields. A whole number such as
    ''' 3 is stored as 3.0, and a missing number becomes NULL.
    ''' </summary>
    Friend Shared Function ParamVersionNo(ByVal dblVersionNo As Nullable(Of Double)) As SqlParameter
        ParamVersionNo = New SqlParameter("@VersionNo", SqlDbType.Float)
        If dblVersionNo Is Nothing Then
            ParamVersionNo.Value = DBNull.Value
        Else
            ParamVersionNo.Value = dblVersionNo
        End If
    End Function
    Friend Shared Function ParamP8(ByVal dblP8 As Nullable(Of Double)) As SqlParameter
        ParamP8 = New SqlParameter("@P8", SqlDbType.Float)
        If dblP8 Is Nothing Then
            ParamP8.Value = DBNull.Value
        Else
            ParamP8.Value = dblP8
        End If
    End Function
    ''' <summary>
    ''' The lot is sent as a float, not an integer type. Any fractional part passed in goes to the
    ''' database as given.
    ''' </summary>
    Friend Shared Function ParamLot(ByVal dblLot As Nullable(Of Double)) As SqlParameter
        ParamLot = New SqlParameter("@Lot", SqlDbType.Float)
        If dblLot Is Nothing Then
            ParamLot.Value = DBNull.Value
        Else
            ParamLot.Value = dblLot
        End If
    End Function
    Friend Shared Function ParamTBC(ByVal strTBC As String) As SqlParameter
        ParamTBC = New SqlParameter("@TBC", SqlDbType.NVarChar)
        If strTBC Is Nothing Then
            ParamTBC.Value = DBNull.Value
        Else
            ParamTBC.Value = strTBC
        End If
    End Function
    ''' <summary>
    ''' The pattern is built the same way as for the other text fields: percent sign, escaped text,
    ''' percent sign.
    ''' </summary>
    Friend Shared Function LikeParamTBC(ByVal strTBC As String) As SqlParameter
        LikeParamTBC = New SqlParameter("@TBC", SqlDbType.NVarChar)
        LikeParamTBC.Value = "%" & EscapeLikeWildcards(strTBC) & "%"
    End Function
    ''' <summary>
    ''' This is a float builder. Nothing becomes NULL, so a missing reading is stored as NULL and
    ''' never as 0.
    ''' </summary>
    Friend Shared Function ParamHumpCold(ByVal dblHumpCold As Nullable(Of Double)) As SqlParameter
        ParamHumpCold = New SqlParameter("@HumpCold", SqlDbType.Float)
        If dblHumpCold Is Nothing Then
            ParamHumpCold.Value = DBNull.Value
        Else
            ParamHumpCold.Value = dblHumpCold
        End If
    End Function
    Friend Shared Function ParamEMA(ByVal dblEMA As Nullable(Of Double)) As SqlParameter
        ParamEMA = New SqlParameter("@EMA", SqlDbType.Float)
        If dblEMA Is Nothing Then
            ParamEMA.Value = DBNull.Value
        Else
            ParamEMA.Value = dblEMA
        End If
    End Function
    ''' <summary>
    ''' This is a float builder. NULL stands in for a value that was not provided.
    ''' </summary>
    Friend Shared Function ParamOSSCold(ByVal dblOSSCold As Nullable(Of Double)) As SqlParameter
        ParamOSSCold = New SqlParameter("@OSSCold", SqlDbType.Float)
        If dblOSSCold Is Nothing Then
            ParamOSSCold.Value = DBNull.Value
        Else
            ParamOSSCold.Value = dblOSSCold
        End If
    End Function
    Friend Shared Function ParamAUSMB(ByVal dblAUSMB As Nullable(Of Double)) As SqlParameter
        ParamAUSMB = New SqlParameter("@AUSMB", SqlDbType.Float)
        If dblAUSMB Is Nothing Then
            ParamAUSMB.Value = DBNull.Value
        Else
            ParamAUSMB.Value = dblAUSMB
        End If
    End Function
    Friend Shared Function ParamMSAMB(ByVal dblMSAMB As Nullable(Of Double)) As SqlParameter
        ParamMSAMB = New SqlParameter("@MSAMB", SqlDbType.Float)
        If dblMSAMB Is Nothing Then
            ParamMSAMB.Value = DBNull.Value
        Else
            ParamMSAMB.Value = dblMSAMB
        End If
    End Function
    Friend Shared Function ParamMC(ByVal strMC As String) As SqlParameter
        ParamMC = New SqlParameter("@MC", SqlDbType.NVarChar)
        If strMC Is Nothing Then
            ParamMC.Value = DBNull.Value
        Else
            ParamMC.Value = strMC
        End If
    End Function
    Friend Shared Function LikeParamMC(ByVal strMC As String) As SqlParameter
        LikeParamMC = New SqlParameter("@MC", SqlDbType.NVarChar)
        LikeParamMC.Value = "%" & EscapeLikeWildcards(strMC) & "%"
    End Function
    Friend Shared Function ParamFC(ByVal dblFC As Nullable(Of Double)) As SqlParameter
        ParamFC = New SqlParameter("@FC", SqlDbType.Float)
        If dblFC Is Nothing Then
            ParamFC.Value = DBNull.Value
        Else
            ParamFC.Value = dblFC
        End If
    End Function
    ''' <summary>
    ''' This is a float builder. A missing value becomes NULL rather than a placeholder number.
    ''' </summary>
    Friend Shared Function ParamRFTCold(ByVal dblRFTCold As Nullable(Of Double)) As SqlParameter
        ParamRFTCold = New SqlParameter("@RFTCold", SqlDbType.Float)
        If dblRFTCold Is Nothing Then
            ParamRFTCold.Value = DBNull.Value
        Else
            ParamRFTCold.Value = dblRFTCold
        End If
    End Function
    Friend Shared Function ParamPH(ByVal dblPH As Nullable(Of Double)) As SqlParameter
        ParamPH = New SqlParameter("@PH", SqlDbType.Float)
        If dblPH Is Nothing Then
            ParamPH.Value = DBNull.Value
        Else
            ParamPH.Value = dblPH
        End If
    End Function
    ''' <summary>
    ''' The temperature is sent as a float, so readings such as 6.5 keep their decimal part.
    ''' </summary>
    Friend Shared Function ParamLoinTEMP(ByVal dblLoinTEMP As Nullable(Of Double)) As SqlParameter
        ParamLoinTEMP = New SqlParameter("@LoinTEMP", SqlDbType.Float)
        If dblLoinTEMP Is Nothing Then
            ParamLoinTEMP.Value = DBNull.Value
        Else
            ParamLoinTEMP.Value = dblLoinTEMP
        End If
    End Function
    Friend Shared Function ParamMFV(ByVal strMFV As String) As SqlParameter
        ParamMFV = New SqlParameter("@MFV", SqlDbType.NVarChar)
        If strMFV Is Nothing Then
            ParamMFV.Value = DBNull.Value
        Else
            ParamMFV.Value = strMFV
        End If
    End Function
    Friend Shared Function LikeParamMFV(ByVal strMFV As String) As SqlParameter
        LikeParamMFV = New SqlParameter("@MFV", SqlDbType.NVarChar)
        LikeParamMFV.Value = "%" & EscapeLikeWildcards(strMFV) & "%"
    End Function
    Friend Shared Function ParamRinse(ByVal strRinse As String) As SqlParameter
        ParamRinse = New SqlParameter("@Rinse", SqlDbType.NVarChar)
        If strRinse Is Nothing Then
            ParamRinse.Value = DBNull.Value
        Else
            ParamRinse.Value = strRinse
        End If
    End Function
    Friend Shared Function LikeParamRinse(ByVal strRinse As String) As SqlParameter
        LikeParamRinse = New SqlParameter("@Rinse", SqlDbType.NVarChar)
        LikeParamRinse.Value = "%" & EscapeLikeWildcards(strRinse) & "%"
    End Function
    ''' <summary>
    ''' The sale yard name is sent as NVarChar, with its size inferred from the value.
    ''' </summary>
    Friend Shared Function ParamSaleYard(ByVal strSaleYard As String) As SqlParameter
        ParamSaleYard = New SqlParameter("@SaleYard", SqlDbType.NVarChar)
        If strSaleYard Is Nothing Then
            ParamSaleYard.Value = DBNull.Value
        Else
            ParamSaleYard.Value = strSaleYard
        End If
    End Function
    Friend Shared Function LikeParamSaleYard(ByVal strSaleYard As String) As SqlParameter
        LikeParamSaleYard = New SqlParameter("@SaleYard", SqlDbType.NVarChar)
        LikeParamSaleYard.Value = "%" & EscapeLikeWildcards(strSaleYard) & "%"
    End Function
    Friend Shared Function ParamRIB(ByVal dblRIB As Nullable(Of Double)) As SqlParameter
        ParamRIB = New SqlParameter("@RIB", SqlDbType.Float)
        If dblRIB Is Nothing Then
            ParamRIB.Value = DBNull.Value
        Else
            ParamRIB.Value = dblRIB
        End If
    End Function
    ''' <summary>
    ''' The grade code is numeric and sent as a float. A code of 12 arrives as 12.0, and a missing
    ''' code becomes NULL.
    ''' </summary>
    Friend Shared Function ParamGradeCode(ByVal dblGradeCode As Nullable(Of Double)) As SqlParameter
        ParamGradeCode = New SqlParameter("@GradeCode", SqlDbType.Float)
        If dblGradeCode Is Nothing Then
            ParamGradeCode.Value = DBNull.Value
        Else
            ParamGradeCode.Value = dblGradeCode
        End If
    End Function

    ''' <summary>
    ''' Every builder from here to the end handles an NVarChar field and comes with a LikeParam twin
    ''' that uses the same parameter name. Each plain builder maps Nothing to NULL.
    ''' </summary>
    Friend Shared Function ParamSPN081GRL(ByVal strSPN081GRL As String) As SqlParameter
        ParamSPN081GRL = New SqlParameter("@SPN081GRL", SqlDbType.NVarChar)
        If strSPN081GRL Is Nothing Then
            ParamSPN081GRL.Value = DBNull.Value
        Else
            ParamSPN081GRL.Value = strSPN081GRL
        End If
    End Function
    Friend Shared Function LikeParamSPN081GRL(ByVal strSPN081GRL As String) As SqlParameter
        LikeParamSPN081GRL = New SqlParameter("@SPN081GRL", SqlDbType.NVarChar)
        LikeParamSPN081GRL.Value = "%" & EscapeLikeWildcards(strSPN081GRL) & "%"
    End Function
    Friend Shared Function ParamTDR062GRL(ByVal strTDR062GRL As String) As SqlParameter
        ParamTDR062GRL = New SqlParameter("@TDR062GRL", SqlDbType.NVarChar)
        If strTDR062GRL Is Nothing Then
            ParamTDR062GRL.Value = DBNull.Value
        Else
            ParamTDR062GRL.Value = strTDR062GRL
        End If
    End Function
    Friend Shared Function LikeParamTDR062GRL(ByVal strTDR062GRL As String) As SqlParameter
        LikeParamTDR062GRL = New SqlParameter("@TDR062GRL", SqlDbType.NVarChar)
        LikeParamTDR062GRL.Value = "%" & EscapeLikeWildcards(strTDR062GRL) & "%"
    End Function
    Friend Shared Function ParamCUB045GRL(ByVal strCUB045GRL As String) As SqlParameter
        ParamCUB045GRL = New SqlParameter("@CUB045GRL", SqlDbType.NVarChar)
        If strCUB045GRL Is Nothing Then
            ParamCUB045GRL.Value = DBNull.Value
        Else
            ParamCUB045GRL.Value = strCUB045GRL
        End If
    End Function
    Friend Shared Function LikeParamCUB045GRL(ByVal strCUB045GRL As String) As SqlParameter
        LikeParamCUB045GRL = New SqlParameter("@CUB045GRL", SqlDbType.NVarChar)
        LikeParamCUB045GRL.Value = "%" & EscapeLikeWildcards(strCUB045GRL) & "%"
    End Function
    Friend Shared Function ParamSTA045GRL(ByVal strSTA045GRL As String) As SqlParameter
        ParamSTA045GRL = New SqlParameter("@STA045GRL", SqlDbType.NVarChar)
        If strSTA045GRL Is Nothing Then
            ParamSTA045GRL.Value = DBNull.Value
        Else
            ParamSTA045GRL.Value = strSTA045GRL
        End If
    End Function
    Friend Shared Function LikeParamSTA045GRL(ByVal strSTA045GRL As String) As SqlParameter
        LikeParamSTA045GRL = New SqlParameter("@STA045GRL", SqlDbType.NVarChar)
        LikeParamSTA045GRL.Value = "%" & EscapeLikeWildcards(strSTA045GRL) & "%"
    End Function
    Friend Shared Function ParamSTP045GRL(ByVal strSTP045GRL As String) As SqlParameter
        ParamSTP045GRL = New SqlParameter("@STP045GRL", SqlDbType.NVarChar)
        If strSTP045GRL Is Nothing Then
            ParamSTP045GRL.Value = DBNull.Value
        Else
            ParamSTP045GRL.Value = strSTP045GRL
        End If
    End Function
    Friend Shared Function LikeParamSTP045GRL(ByVal strSTP045GRL As String) As SqlParameter
        LikeParamSTP045GRL = New SqlParameter("@STP045GRL", SqlDbType.NVarChar)
        LikeParamSTP045GRL.Value = "%" & EscapeLikeWildcards(strSTP045GRL) & "%"
    End Function
    Friend Shared Function ParamOYS036GRL(ByVal strOYS036GRL As String) As SqlParameter
        ParamOYS036GRL = New SqlParameter("@OYS036GRL", SqlDbType.NVarChar)
        If strOYS036GRL Is Nothing Then
            ParamOYS036GRL.Value = DBNull.Value
        Else
            ParamOYS036GRL.Value = strOYS036GRL
        End If
    End Function
    Friend Shared Function LikeParamOYS036GRL(ByVal strOYS036GRL As String) As SqlParameter
        LikeParamOYS036GRL = New SqlParameter("@OYS036GRL", SqlDbType.NVarChar)
        LikeParamOYS036GRL.Value = "%" & EscapeLikeWildcards(strOYS036GRL) & "%"
    End Function
    Friend Shared Function ParamBLD096GRL(ByVal strBLD096GRL As String) As SqlParameter
        ParamBLD096GRL = New SqlParameter("@BLD096GRL", SqlDbType.NVarChar)
        If strBLD096GRL Is Nothing Then
            ParamBLD096GRL.Value = DBNull.Value
        Else
            ParamBLD096GRL.Value = strBLD096GRL
        End If
    End Function
    Friend Shared Function LikeParamBLD096GRL(ByVal strBLD096GRL As String) As SqlParameter
        LikeParamBLD096GRL = New SqlParameter("@BLD096GRL", SqlDbType.NVarChar)
        LikeParamBLD096GRL.Value = "%" & EscapeLikeWildcards(strBLD096GRL) & "%"
    End Function
    Friend Shared Function ParamRMP131GRL(ByVal strRMP131GRL As String) As SqlParameter
        ParamRMP131GRL = New SqlParameter("@RMP131GRL", SqlDbType.NVarChar)
        If strRMP131GRL Is Nothing Then
            ParamRMP131GRL.Value = DBNull.Value
        Else
            ParamRMP131GRL.Value = strRMP131GRL
        End If
    End Function
    Friend Shared Function LikeParamRMP131GRL(ByVal strRMP131GRL As String) As SqlParameter
        LikeParamRMP131GRL = New SqlParameter("@RMP131GRL", SqlDbType.NVarChar)
        LikeParamRMP131GRL.Value = "%" & EscapeLikeWildcards(strRMP131GRL) & "%"
    End Function
    Friend Shared Function ParamRMP231GRL(ByVal strRMP231GRL As String) As SqlParameter
        ParamRMP231GRL = New SqlParameter("@RMP231GRL", SqlDbType.NVarChar)
        If strRMP231GRL Is Nothing Then
            ParamRMP231GRL.Value = DBNull.Value
        Else
            ParamRMP231GRL.Value = strRMP231GRL
        End If
    End Function
    Friend Shared Function LikeParamRMP231GRL(ByVal strRMP231GRL As String) As SqlParameter
        LikeParamRMP231GRL = New SqlParameter("@RMP231GRL", SqlDbType.NVarChar)
        LikeParamRMP231GRL.Value = "%" & EscapeLikeWildcards(strRMP231GRL) & "%"
    End Function
    Friend Shared Function ParamKNU066GRL(ByVal strKNU066GRL As String) As SqlParameter
        ParamKNU066GRL = New SqlParameter("@KNU066GRL", SqlDbType.NVarChar)
        If strKNU066GRL Is Nothing Then
            ParamKNU066GRL.Value = DBNull.Value
        Else
            ParamKNU066GRL.Value = strKNU066GRL
        End If
    End Function
    Friend Shared Function LikeParamKNU066GRL(ByVal strKNU066GRL As String) As SqlParameter
        LikeParamKNU066GRL = New SqlParameter("@KNU066GRL", SqlDbType.NVarChar)
        LikeParamKNU066GRL.Value = "%" & EscapeLikeWildcards(strKNU066GRL) & "%"
    End Function
    Friend Shared Function ParamKNU099GRL(ByVal strKNU099GRL As String) As SqlParameter
        ParamKNU099GRL = New SqlParameter("@KNU099GRL", SqlDbType.NVarChar)
        If strKNU099GRL Is Nothing Then
            ParamKNU099GRL.Value = DBNull.Value
        Else
            ParamKNU099GRL.Value = strKNU099GRL
        End If
    End Function
    Friend Shared Function LikeParamKNU099GRL(ByVal strKNU099GRL As String) As SqlParameter
        LikeParamKNU099GRL = New SqlParameter("@KNU099GRL", SqlDbType.NVarChar)
        LikeParamKNU099GRL.Value = "%" & EscapeLikeWildcards(strKNU099GRL) & "%"
    End Function
    Friend Shared Function ParamEYE075GRL(ByVal strEYE075GRL As String) As SqlParameter
        ParamEYE075GRL = New SqlParameter("@EYE075GRL", SqlDbType.NVarChar)
        If strEYE075GRL Is Nothing Then
            ParamEYE075GRL.Value = DBNull.Value
        Else
            ParamEYE075GRL.Value = strEYE075GRL
        End If
    End Function
    Friend Shared Function LikeParamEYE075GRL(ByVal strEYE075GRL As String) As SqlParameter
        LikeParamEYE075GRL = New SqlParameter("@EYE075GRL", SqlDbType.NVarChar)
        LikeParamEYE075GRL.Value = "%" & EscapeLikeWildcards(strEYE075GRL) & "%"
    End Function

    Friend Shared Function ParamTOP001GRL(ByVal strTOP001GRL As String) As SqlParameter
        ParamTOP001GRL = New SqlParameter("@TOP001GRL", SqlDbType.NVarChar)
        If strTOP001GRL Is Nothing Then
            ParamTOP001GRL.Value = DBNull.Value
        Else
            ParamTOP001GRL.Value = strTOP001GRL
        End If
    End Function
    Friend Shared Function LikeParamTOP001GRL(ByVal strTOP001GRL As String) As SqlParameter
        LikeParamTOP001GRL = New SqlParameter("@TOP001GRL", SqlDbType.NVarChar)
        LikeParamTOP001GRL.Value = "%" & EscapeLikeWildcards(strTOP001GRL) & "%"
    End Function
    Friend Shared Function ParamTOP033GRL(ByVal strTOP033GRL As String) As SqlParameter
        ParamTOP033GRL = New SqlParameter("@TOP033GRL", SqlDbType.NVarChar)
        If strTOP033GRL Is Nothing Then
            ParamTOP033GRL.Value = DBNull.Value
        Else
            ParamTOP033GRL.Value = strTOP033GRL
        End If
    End Function
    Friend Shared Function LikeParamTOP033GRL(ByVal strTOP033GRL As String) As SqlParameter
        LikeParamTOP033GRL = New SqlParameter("@TOP033GRL", SqlDbType.NVarChar)
        LikeParamTOP033GRL.Value = "%" & EscapeLikeWildcards(strTOP033GRL) & "%"
    End Function
    Friend Shared Function ParamTOP073GRL(ByVal strTOP073GRL As String) As SqlParameter
        ParamTOP073GRL = New SqlParameter("@TOP073GRL", SqlDbType.NVarChar)
        If strTOP073GRL Is Nothing Then
            ParamTOP073GRL.Value = DBNull.Value
        Else
            ParamTOP073GRL.Value = strTOP073GRL
        End If
    End Function
    Friend Shared Function LikeParamTOP073GRL(ByVal strTOP073GRL As String) As SqlParameter
        LikeParamTOP073GRL = New SqlParameter("@TOP073GRL", SqlDbType.NVarChar)
        LikeParamTOP073GRL.Value = "%" & EscapeLikeWildcards(strTOP073GRL) & "%"
    End Function
    Friend Shared Function ParamSPN081RST(ByVal strSPN081RST As String) As SqlParameter
        ParamSPN081RST = New SqlParameter("@SPN081RST", SqlDbType.NVarChar)
        If strSPN081RST Is Nothing Then
            ParamSPN081RST.Value = DBNull.Value
        Else
            ParamSPN081RST.Value = strSPN081RST
        End If
    End Function
    ''' <summary>
    ''' This is the last pattern builder in the region. Like the others, it calls
    ''' EscapeLikeWildcards directly without checking for Nothing.
    ''' </summary>
    Friend Shared Function LikeParamSPN081RST(ByVal strSPN081RST As String) As SqlParameter
        LikeParamSPN081RST = New SqlParameter("@SPN081RST", SqlDbType.NVarChar)
        LikeParamSPN081RST.Value = "%" & EscapeLikeWildcards(strSPN081RST) & "%"
    End Function

#End Region

End Class
