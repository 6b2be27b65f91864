Partial Friend NotInheritable Class clsDbKill
    '-------------------------------------------------------------
    ' tblKill
    '-------------------------------------------------------------
    ' Kill Number (Buggered field since on Access BigInt was Int)
    Public Const FieldNamefldKillNumber As String = "fldKillNumber"
    ''' <summary>
    ''' Each FieldName constant pairs with the FieldType constant of the same suffix, and the
    ''' two are bound together on one parameter. BigInt is a 64-bit value, so use a Long; an
    ''' Integer overflows past 2,147,483,647.
    ''' </summary>
    Public Const FieldTypefldKillNumber As SqlDbType = SqlDbType.BigInt

    ' NLIS Number
    Public Const FieldNamefldKillNLISNo As String = "fldKillNLISNo"
    Public Const FieldTypefldKillNLISNo As SqlDbType = SqlDbType.VarChar

    ' Kill Date
    Public Const FieldNamefldKillDate As String = "fldKillDate"
    Public Const FieldTypefldKillDate As SqlDbType = SqlDbType.DateTime

    ' Kill Lumped weight
    Public Const FieldNamefldKillWeight As String = "fldKillWeight"
    ''' <summary>
    ''' Money keeps four decimal places, so a weight of 245.5 is stored as 245.5000. Pass a
    ''' Decimal rather than a Double so no binary rounding slips in.
    ''' </summary>
    Public Const FieldTypefldKillWeight As SqlDbType = SqlDbType.Money

    ' Kill Fat Score
    Public Const FieldNamefldKillFatScore As String = "fldKillFatScore"
    ''' <summary>
    ''' SmallInt ranges from -32,768 to 32,767. A larger score overflows when bound.
    ''' </summary>
    Public Const FieldTypefldKillFatScore As SqlDbType = SqlDbType.SmallInt

#Region " OLD - FIELDS IN USE "


    ' Operator Code (Person who did the kill based)
    Public Const FieldNamefldOperatorCode As String = "fldOperatorCode"
    Public Const FieldTypefldOperatorCode As SqlDbType = SqlDbType.SmallInt

    ' Has NLIS been exported for this kill
    ' This MUST be somewhere else other than the kill file
    Public Const FieldNamefldKillNLISExported As String = "fldKillNLISExported"
    Public Const FieldTypefldKillNLISExported As SqlDbType = SqlDbType.Bit

    ' RFID
    Public Const FieldNamefldRFID As String = "fldRFID"
    Public Const FieldTypefldRFID As SqlDbType = SqlDbType.VarChar

    ' Grade Code
    Public Const FieldNamefldGradeCode As String = "fldGradeCode"
    Public Const FieldTypefldGradeCode As SqlDbType = SqlDbType.VarChar

    ' Bruise Scores
    Public Const FieldNamefldBruiseRight As String = "fldBruiseRight"
    ''' <summary>
    ''' Bruise scores are text, so they sort and compare as strings, for example "10" before
    ''' "9".
    ''' </summary>
    Public Const FieldTypefldBruiseRight As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldBruiseLeft As String = "fldBruiseLeft"
    Public Const FieldTypefldBruiseLeft As SqlDbType = SqlDbType.VarChar

    ' Kill Carcase number for the day ( fldKillNumber / fldBodyNo )
    ' IAW so this is in the tblKill file as the fldKillNumber / 1000 as Long Int
    Public Const FieldNamefldBodyNo As String = "fldBodyNo"
    ''' <summary>
    ''' Int holds at most 2,147,483,647. A body number worked out from the BigInt kill number
    ''' must fall within that range before it is bound here.
    ''' </summary>
    Public Const FieldTypefldBodyNo As SqlDbType = SqlDbType.Int

    ' MSA OSS
    Public Const FieldNamefldMSAOSS As String = "fldMSAOSS"
    Public Const FieldTypefldMSAOSS As SqlDbType = SqlDbType.SmallInt

    ' MSA Fat Distributed
    Public Const FieldNamefldMSAFatDist As String = "fldMSAFatDist"
    Public Const FieldTypefldMSAFatDist As SqlDbType = SqlDbType.Bit

    ' MSA Hump Height
    Public Const FieldNamefldMSAHumpHeight As String = "fldMSAHumpHeight"
    Public Const FieldTypefldMSAHumpHeight As SqlDbType = SqlDbType.SmallInt

    ' MSA DNA Barcode
    Public Const FieldNamefldMSADNABarcode As String = "fldMSADNABarcode"
    Public Const FieldTypefldMSADNABarcode As SqlDbType = SqlDbType.VarChar

    ' MSA Meat Colour
    Public Const FieldNamefldMSAMeatColour As String = "fldMSAMeatColour"
    Public Const FieldTypefldMSAMeatColour As SqlDbType = SqlDbType.VarChar

    ' MSA PH Ultimate
    Public Const FieldNamefldMSAPHU As String = "fldMSAPHU"
    ''' <summary>
    ''' pH is stored as Money, which keeps four fixed decimal places, so 5.62 is held exactly as
    ''' 5.6200.
    ''' </summary>
    Public Const FieldTypefldMSAPHU As SqlDbType = SqlDbType.Money

    ' MSA AUS-MEAT Carcase Markbling
    Public Const FieldNamefldMSAAUSMB As String = "fldMSAAUSMB"
    ''' <summary>
    ''' AUS-MEAT marbling is Money and keeps decimals, while fldMSAMB below is a whole-number
    ''' Int. The two types are not interchangeable.
    ''' </summary>
    Public Const FieldTypefldMSAAUSMB As SqlDbType = SqlDbType.Money

    ' MSA MB
    Public Const FieldNamefldMSAMB As String = "fldMSAMB"
    Public Const FieldTypefldMSAMB As SqlDbType = SqlDbType.Int

    '------------------------------------------------------------------------

    ' RFID Trim Code
    Public Const FieldNamefldKillTrim As String = "fldKillTrim"
    Public Const FieldTypefldKillTrim As SqlDbType = SqlDbType.Int

    ' RFID Dentition Code
    Public Const FieldNamefldKillDentition As String = "fldKillDentition"
    Public Const FieldTypefldKillDentition As SqlDbType = SqlDbType.Int

    'Kill Note
    Public Const FieldNamefldKillNote As String = "fldKillNote"
    ''' <summary>
    ''' NVarChar is Unicode, so any text entered keeps its characters.
    ''' </summary>
    Public Const FieldTypefldKillNote As SqlDbType = SqlDbType.NVarChar

    ' RFID Price Adjust
    Public Const FieldNamefldPriceAdjust As String = "fldPriceAdjust"
    Public Const FieldTypefldPriceAdjust As SqlDbType = SqlDbType.Money

    ' RFID Muscle Score
    Public Const FieldNamefldMuscleScore As String = "fldMuscleScore"
    ''' <summary>
    ''' Muscle score is text, not a number, so compare it as a string.
    ''' </summary>
    Public Const FieldTypefldMuscleScore As SqlDbType = SqlDbType.VarChar

    'Lot ID
    Public Const FieldNamefldLotID As String = "fldLotID"
    ''' <summary>
    ''' The lot link is a 64-bit value, like the kill number, so hold it in a Long.
    ''' </summary>
    Public Const FieldTypefldLotID As SqlDbType = SqlDbType.BigInt

    'Right side body weight
    Public Const FieldNamefldKillRightSideWeight As String = "fldKillRightSideWeight"
    Public Const FieldTypefldKillRightSideWeight As SqlDbType = SqlDbType.Money

    'Left side body weight
    Public Const FieldNamefldKillLeftSideWeight As String = "fldKillLeftSideWeight"
    Public Const FieldTypefldKillLeftSideWeight As SqlDbType = SqlDbType.Money

    'MSA Boning Group
    Public Const FieldNamefldMSABoningGroup As String = "fldMSABoningGroup"
    Public Const FieldTypefldMSABoningGroup As SqlDbType = SqlDbType.VarChar

    'Manual Identification Entry in IAW
    Public Const FieldNamefldEarTag As String = "fldEarTag"
    Public Const FieldTypefldEarTag As SqlDbType = SqlDbType.VarChar

    'NLIS upload number
    Public Const FieldNamefldKillNLISUploadNo As String = "fldKillNLISUploadNo"
    Public Const FieldTypefldKillNLISUploadNo As SqlDbType = SqlDbType.VarChar

    'Condemed Left Reason Code
    Public Const FieldNamefldKillLeftCondemedReason As String = "fldKillLeftCondemedReason"
    Public Const FieldTypefldKillLeftCondemedReason As SqlDbType = SqlDbType.VarChar

    'Condemed Left 
    Public Const FieldNamefldKillLeftCondemed As String = "fldKillLeftCondemed"
    ''' <summary>
    ''' The condemned markers and reason codes are VarChar text, not Bit. Test them as strings,
    ''' unlike the stamp flags, which are True/False.
    ''' </summary>
    Public Const FieldTypefldKillLeftCondemed As SqlDbType = SqlDbType.VarChar

    'Condemed Right Reason Code
    Public Const FieldNamefldKillRightCondemedReason As String = "fldKillRightCondemedReason"
    Public Const FieldTypefldKillRightCondemedReason As SqlDbType = SqlDbType.VarChar

    'Condemed Right
    Public Const FieldNamefldKillRightCondemed As String = "fldKillRightCondemed"
    Public Const FieldTypefldKillRightCondemed As SqlDbType = SqlDbType.VarChar
    'Kill tailtag
    Public Const FieldNamefldKillTailtag As String = "fldKillTailtag"
    Public Const FieldTypefldKillTailtag As SqlDbType = SqlDbType.VarChar

    'Tare Weight
    Public Const FieldNamefldKillTareWeight As String = "fldKillTareWeight"
    Public Const FieldTypefldKillTareWeight As SqlDbType = SqlDbType.Money

    'field kill data modified
    Public Const FieldNamefldKillDataModified As String = "fldKillDataModified"
    ''' <summary>
    ''' Bit maps to Boolean, so this flag is only ever True or False when set.
    ''' </summary>
    Public Const FieldTypefldKillDataModified As SqlDbType = SqlDbType.Bit

    'new field MSA Grade Code
    Public Const FieldNamefldMSAGradeCode As String = "fldMSAGradeCode"
    Public Const FieldTypefldMSAGradeCode As SqlDbType = SqlDbType.SmallInt
    'new field MSA Rib
    Public Const FieldNamefldMSARib As String = "fldMSARib"
    Public Const FieldTypefldMSARib As SqlDbType = SqlDbType.SmallInt
    'new field MSA Rib Fat
    Public Const FieldNamefldMSARibFat As String = "fldMSARibFat"
    Public Const FieldTypefldMSARibFat As SqlDbType = SqlDbType.SmallInt
    'new field MSA EMA
    Public Const FieldNamefldMSAEMA As String = "fldMSAEMA"
    Public Const FieldTypefldMSAEMA As SqlDbType = SqlDbType.SmallInt
    'new field MSA Fat Colour
    Public Const FieldNamefldMSAFatColour As String = "fldMSAFatColour"
    Public Const FieldTypefldMSAFatColour As SqlDbType = SqlDbType.SmallInt
    'new field MSA Loin Temp
    Public Const FieldNamefldMSALoinTemp As String = "fldMSALoinTemp"
    ''' <summary>
    ''' Loin temperature keeps four decimal places as Money.
    ''' </summary>
    Public Const FieldTypefldMSALoinTemp As SqlDbType = SqlDbType.Money
    'new field MSA Grader
    Public Const FieldNamefldMSAGrader As String = "fldMSAGrader"
    Public Const FieldTypefldMSAGrader As SqlDbType = SqlDbType.VarChar
    'Kill Sex
    Public Const FieldNamefldKillSex As String = "fldKillSex"
    Public Const FieldTypefldKillSex As SqlDbType = SqlDbType.VarChar

    'MSA Chain Number
    Public Const FieldNamefldMSAChainNo As String = "fldMSAChainNo"
    Public Const FieldTypefldMSAChainNo As SqlDbType = SqlDbType.Int
    'MSA Hide Puller Damage
    Public Const FieldNamefldMSAHidePullerDamage As String = "fldMSAHidePullerDamage"
    Public Const FieldTypefldMSAHidePullerDamage As SqlDbType = SqlDbType.Int
    'MSA Fail Miscellaneous
    Public Const FieldNamefldMSAFailMisc As String = "fldMSAFailMisc"
    Public Const FieldTypefldMSAFailMisc As SqlDbType = SqlDbType.Int
    'MSA Butt Shape
    Public Const FieldNamefldMSAButtShape As String = "fldMSAButtShape"
    Public Const FieldTypefldMSAButtShape As SqlDbType = SqlDbType.VarChar
    'MSA Weight Class
    Public Const FieldNamefldMSAWeightClass As String = "fldMSAWeightClass"
    Public Const FieldTypefldMSAWeightClass As SqlDbType = SqlDbType.Int
    'MSA Index
    Public Const FieldNamefldMSAIndex As String = "fldMSAIndex"
    Public Const FieldTypefldMSAIndex As SqlDbType = SqlDbType.Int
    'MSA Fat Class
    Public Const FieldNamefldMSAFatClass As String = "fldMSAFatClass"
    Public Const FieldTypefldMSAFatClass As SqlDbType = SqlDbType.VarChar

    'fldKillDamageNote
    Public Const FieldNamefldKillDamageNote As String = "fldKillDamageNote"
    ''' <summary>
    ''' VarChar is non-Unicode, unlike the NVarChar kill note. Characters outside the database
    ''' code page may not be stored as entered.
    ''' </summary>
    Public Const FieldTypefldKillDamageNote As SqlDbType = SqlDbType.VarChar


    'fldKillDestinationID
    Public Const FieldNamefldKillDestinationID As String = "fldKillDestinationID"
    ''' <summary>
    ''' The destination ID is BigInt, so hold it in a Long as well.
    ''' </summary>
    Public Const FieldTypefldKillDestinationID As SqlDbType = SqlDbType.BigInt

    'fldKillLiveWgt
    Public Const FieldNamefldKillLiveWgt As String = "fldKillLiveWgt"
    ''' <summary>
    ''' Live weight is Decimal, unlike the other weights, which are Money. No precision or scale
    ''' is set here.
    ''' </summary>
    Public Const FieldTypefldKillLiveWgt As SqlDbType = SqlDbType.Decimal

    'During setup and grading
    Public Const FieldNameKillRFIDRight As String = "KillRFIDRight"
    Public Const FieldTypeKillRFIDRight As SqlDbType = SqlDbType.NVarChar

    ''' <summary>
    ''' Unlike the other columns, these names have no "fld" prefix. Always use these constants,
    ''' and never build column names by adding "fld" to a field name.
    ''' </summary>
    Public Const FieldNameKillRFIDLeft As String = "KillRFIDLeft"
    Public Const FieldTypeKillRFIDLeft As SqlDbType = SqlDbType.NVarChar

    'Kill stamping field
    Public Const FieldNamefldKillStampHalal As String = "fldKillStampHalal"
    Public Const FieldTypefldKillStampHalal As SqlDbType = SqlDbType.Bit

    'Kill stamping field
    Public Const FieldNamefldKillStampAA As String = "fldKillStampAA"
    Public Const FieldTypefldKillStampAA As SqlDbType = SqlDbType.Bit

    'Kill Group Name
    Public Const FieldNamefldKillGroupCode As String = "fldKillGroupCode"
    Public Const FieldTypefldKillGroupCode As SqlDbType = SqlDbType.NVarChar

#End Region

End Class
