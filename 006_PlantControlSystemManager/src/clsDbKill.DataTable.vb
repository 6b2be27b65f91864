' Defines the typed table of kill records, nested inside clsDbKill, whose rows are clsDrKill
' objects. InitClass builds the schema of 61 typed columns and keeps a reference to each in an
' m_dc field. InitVars re-reads those references by name after cloning. Rows are created through
' NewRowFromBuilder, filled either field by field or positionally by the long AddKillRow overload,
' and then added to Rows. Every base row event is forwarded after the base handling as a strongly
' typed Kill event carrying the clsDrKill row and its action.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Shared


Partial Friend NotInheritable Class clsDbKill

    Partial Friend Class clsDtKill
        Inherits TypedTableBase(Of clsDrKill)

        ''' <summary>
        ''' Raised from OnRowDeleting while the row still holds its current values, so handlers can
        ''' inspect it before the delete is applied.
        ''' </summary>
        Public Event KillRowDeleting As KillRowChangeEventHandler

        ''' <summary>
        ''' Raised from OnRowDeleted after the row is marked deleted; handlers can no longer read
        ''' its current values and must use DataRowVersion.Original.
        ''' </summary>
        Public Event KillRowDeleted As KillRowChangeEventHandler

        ''' <summary>
        ''' Adds a row already filled by the caller, normally one obtained from NewKillRow.
        ''' DataTable rejects a row that belongs to another table or is already in this one, so a
        ''' row cannot be added twice.
        ''' </summary>
        Public Overloads Sub AddKillRow(ByVal row As clsDrKill)
            Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Builds, fills and adds a row in one call and returns it. Every numeric, date and Boolean
        ''' parameter is a value type, so this overload can never leave those columns as DBNull; to
        ''' keep a nullable column empty, use NewKillRow, set only the wanted fields and pass the
        ''' row to the other overload.
        ''' </summary>
        Public Overloads Function AddKillRow( _
                    ByVal fldKillNumber As Long, _
                    ByVal fldKillNLISNo As String, _
                    ByVal fldKillDate As DateTime, _
                    ByVal fldKillWeight As Decimal, _
                    ByVal fldKillFatScore As Short, _
                    ByVal fldOperatorCode As Short, _
                    ByVal fldKillNLISExported As Boolean, _
                    ByVal fldRFID As String, _
                    ByVal fldGradeCode As String, _
                    ByVal fldBruiseRight As String, _
                    ByVal fldBruiseLeft As String, _
                    ByVal fldBodyNo As Integer, _
                    ByVal fldMSAOSS As Short, _
                    ByVal fldMSAFatDist As Boolean, _
                    ByVal fldMSAHumpHeight As Short, _
                    ByVal fldMSADNABarcode As String, _
                    ByVal fldMSAMeatColour As String, _
                    ByVal fldMSAPHU As Decimal, _
                    ByVal fldMSAAUSMB As Decimal, _
                    ByVal fldMSAMB As Integer, _
                    ByVal fldKillTrim As Integer, _
                    ByVal fldKillDentition As Integer, _
                    ByVal fldKillNote As String, _
                    ByVal fldPriceAdjust As Decimal, _
                    ByVal fldMuscleScore As String, _
                    ByVal fldLotID As Long, _
                    ByVal fldKillRightSideWeight As Decimal, _
                    ByVal fldKillLeftSideWeight As Decimal, _
                    ByVal fldMSABoningGroup As String, _
                    ByVal fldEarTag As String, _
                    ByVal fldKillNLISUploadNo As String, _
                    ByVal fldKillLeftCondemedReason As String, _
                    ByVal fldKillLeftCondemed As String, _
                    ByVal fldKillRightCondemedReason As String, _
                    ByVal fldKillRightCondemed As String, _
                    ByVal fldKillTailtag As String, _
                    ByVal fldKillTareWeight As Decimal, _
                    ByVal fldKillDataModified As Boolean, _
                    ByVal fldMSAGradeCode As Short, _
                    ByVal fldMSARib As Short, _
                    ByVal fldMSARibFat As Short, _
                    ByVal fldMSAEMA As Short, _
                    ByVal fldMSAFatColour As Short, _
                    ByVal fldMSALoinTemp As Decimal, _
                    ByVal fldMSAGrader As String, _
                    ByVal fldKillSex As String, _
                    ByVal fldMSAChainNo As Integer, _
                    ByVal fldMSAHidePullerDamage As Integer, _
                    ByVal fldMSAFailMisc As Integer, _
                    ByVal fldMSAButtShape As String, _
                    ByVal fldMSAWeightClass As Integer, _
                    ByVal fldMSAIndex As Integer, _
                    ByVal fldMSAFatClass As String, _
                    ByVal fldKillDamageNote As String, _
                   ByVal fldKillDestinationID As Long, _
                   ByVal fldKillLiveWgt As Decimal, _
                   ByVal KillRFIDRight As String, _
                   ByVal KillRFIDLeft As String, _
                   ByVal fldKillStampHalal As Boolean, _
                   ByVal fldKillStampAA As Boolean, _
                   ByVal fldKillGroupCode As String) As clsDrKill
            ' NewRow goes through NewRowFromBuilder, so the cast to clsDrKill always succeeds for
            ' rows made by this table.
            Dim rowclsDrKill As clsDrKill = CType(NewRow, clsDrKill)
            ' Values are positional: the array's order must match the order in which InitClass
            ' adds the columns, from fldKillNumber first to fldKillGroupCode last. Adding a column
            ' or reordering the parameters without updating both places writes values into the
            ' wrong columns, or fails the type conversion on assignment.
            Dim columnValuesArray() As Object = New Object() {fldKillNumber, fldKillNLISNo, fldKillDate, fldKillWeight, fldKillFatScore, fldOperatorCode, fldKillNLISExported, fldRFID, fldGradeCode, fldBruiseRight, fldBruiseLeft, fldBodyNo, fldMSAOSS, fldMSAFatDist, fldMSAHumpHeight, fldMSADNABarcode, fldMSAMeatColour, fldMSAPHU, fldMSAAUSMB, fldMSAMB, fldKillTrim, fldKillDentition, fldKillNote, fldPriceAdjust, fldMuscleScore, fldLotID, fldKillRightSideWeight, fldKillLeftSideWeight, fldMSABoningGroup, fldEarTag, fldKillNLISUploadNo, fldKillLeftCondemedReason, fldKillLeftCondemed, fldKillRightCondemedReason, fldKillRightCondemed, fldKillTailtag, fldKillTareWeight, fldKillDataModified, fldMSAGradeCode, fldMSARib, fldMSARibFat, fldMSAEMA, fldMSAFatColour, fldMSALoinTemp, fldMSAGrader, fldKillSex, fldMSAChainNo, fldMSAHidePullerDamage, fldMSAFailMisc, fldMSAButtShape, fldMSAWeightClass, fldMSAIndex, fldMSAFatClass, fldKillDamageNote, fldKillDestinationID, fldKillLiveWgt, KillRFIDRight, KillRFIDLeft, fldKillStampHalal, fldKillStampAA, fldKillGroupCode}
            ' Assigning ItemArray converts each value to its column's type and raises an exception
            ' if the array holds more values than the table has columns or if a value cannot be
            ' converted.
            rowclsDrKill.ItemArray = columnValuesArray
            ' Constraints such as the non-null columns are checked here, when the row joins the
            ' table, not when ItemArray is set.
            Rows.Add(rowclsDrKill)
            Return rowclsDrKill
        End Function

        ''' <summary>
        ''' The base Clone copies only the schema, not the rows, and makes the new instance through
        ''' CreateInstance, so the result is a clsDtKill.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtKill = CType(MyBase.Clone, clsDtKill)
            ' Without this step the clone's m_dc fields would not point at the clone's own
            ' DataColumn objects, so typed access through them would fail or touch the wrong
            ' table's columns.
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Called by the base class during Clone and Copy; returning the derived type keeps copies
        ''' typed.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtKill()
        End Function

        ''' <summary>
        ''' Rebinds each cached column field by name to the column now in Columns. It is needed
        ''' whenever the columns come from somewhere other than InitClass, such as the schema copied
        ''' by Clone. A name that is not found yields Nothing rather than an error, so a renamed
        ''' column surfaces later as a null column reference.
        ''' </summary>
        Friend Sub InitVars()
            m_dcfldKillNumber = Columns(FieldNamefldKillNumber)
            m_dcfldKillNLISNo = Columns(FieldNamefldKillNLISNo)
            m_dcfldKillDate = Columns(FieldNamefldKillDate)
            m_dcfldKillWeight = Columns(FieldNamefldKillWeight)
            m_dcfldKillFatScore = Columns(FieldNamefldKillFatScore)
            m_dcfldOperatorCode = Columns(FieldNamefldOperatorCode)
            m_dcfldKillNLISExported = Columns(FieldNamefldKillNLISExported)
            m_dcfldRFID = Columns(FieldNamefldRFID)
            m_dcfldGradeCode = Columns(FieldNamefldGradeCode)
            m_dcfldBruiseRight = Columns(FieldNamefldBruiseRight)
            m_dcfldBruiseLeft = Columns(FieldNamefldBruiseLeft)
            m_dcfldBodyNo = Columns(FieldNamefldBodyNo)
            m_dcfldMSAOSS = Columns(FieldNamefldMSAOSS)
            m_dcfldMSAFatDist = Columns(FieldNamefldMSAFatDist)
            m_dcfldMSAHumpHeight = Columns(FieldNamefldMSAHumpHeight)
            m_dcfldMSADNABarcode = Columns(FieldNamefldMSADNABarcode)
            m_dcfldMSAMeatColour = Columns(FieldNamefldMSAMeatColour)
            m_dcfldMSAPHU = Columns(FieldNamefldMSAPHU)
            m_dcfldMSAAUSMB = Columns(FieldNamefldMSAAUSMB)
            m_dcfldMSAMB = Columns(FieldNamefldMSAMB)
            m_dcfldKillTrim = Columns(FieldNamefldKillTrim)
            m_dcfldKillDentition = Columns(FieldNamefldKillDentition)
            m_dcfldKillNote = Columns(FieldNamefldKillNote)
            m_dcfldPriceAdjust = Columns(FieldNamefldPriceAdjust)
            m_dcfldMuscleScore = Columns(FieldNamefldMuscleScore)
            m_dcfldLotID = Columns(FieldNamefldLotID)
            m_dcfldKillRightSideWeight = Columns(FieldNamefldKillRightSideWeight)
            m_dcfldKillLeftSideWeight = Columns(FieldNamefldKillLeftSideWeight)
            m_dcfldMSABoningGroup = Columns(FieldNamefldMSABoningGroup)
            m_dcfldEarTag = Columns(FieldNamefldEarTag)
            m_dcfldKillNLISUploadNo = Columns(FieldNamefldKillNLISUploadNo)
            m_dcfldKillLeftCondemedReason = Columns(FieldNamefldKillLeftCondemedReason)
            m_dcfldKillLeftCondemed = Columns(FieldNamefldKillLeftCondemed)
            m_dcfldKillRightCondemedReason = Columns(FieldNamefldKillRightCondemedReason)
            m_dcfldKillRightCondemed = Columns(FieldNamefldKillRightCondemed)
            m_dcfldKillTailtag = Columns(FieldNamefldKillTailtag)
            m_dcfldKillTareWeight = Columns(FieldNamefldKillTareWeight)
            m_dcfldKillDataModified = Columns(FieldNamefldKillDataModified)
            m_dcfldMSAGradeCode = Columns(FieldNamefldMSAGradeCode)
            m_dcfldMSARib = Columns(FieldNamefldMSARib)
            m_dcfldMSARibFat = Columns(FieldNamefldMSARibFat)
            m_dcfldMSAEMA = Columns(FieldNamefldMSAEMA)
            m_dcfldMSAFatColour = Columns(FieldNamefldMSAFatColour)
            m_dcfldMSALoinTemp = Columns(FieldNamefldMSALoinTemp)
            m_dcfldMSAGrader = Columns(FieldNamefldMSAGrader)
            m_dcfldKillSex = Columns(FieldNamefldKillSex)
            m_dcfldMSAChainNo = Columns(FieldNamefldMSAChainNo)
            m_dcfldMSAHidePullerDamage = Columns(FieldNamefldMSAHidePullerDamage)
            m_dcfldMSAFailMisc = Columns(FieldNamefldMSAFailMisc)
            m_dcfldMSAButtShape = Columns(FieldNamefldMSAButtShape)
            m_dcfldMSAWeightClass = Columns(FieldNamefldMSAWeightClass)
            m_dcfldMSAIndex = Columns(FieldNamefldMSAIndex)
            m_dcfldMSAFatClass = Columns(FieldNamefldMSAFatClass)
            m_dcfldKillDamageNote = Columns(FieldNamefldKillDamageNote)
            m_dcfldKillDestinationID = Columns(FieldNamefldKillDestinationID)
            m_dcfldKillLiveWgt = Columns(FieldNamefldKillLiveWgt)
            m_dcKillRFIDRight = Columns(FieldNameKillRFIDRight)
            m_dcKillRFIDLeft = Columns(FieldNameKillRFIDLeft)

            ' The last three columns are bound the same way as the others; the blank line has no
            ' effect.
            m_dcfldKillStampHalal = Columns(FieldNamefldKillStampHalal)
            m_dcfldKillStampAA = Columns(FieldNamefldKillStampAA)
            m_dcfldKillGroupCode = Columns(FieldNamefldKillGroupCode)
        End Sub

        ''' <summary>
        ''' Creates the schema from scratch. The order of the Columns.Add calls fixes each column's
        ''' ordinal, which AddKillRow's value array and ItemArray depend on. Only 8 columns refuse
        ''' DBNull: fldKillNumber, fldKillDate, fldKillWeight, fldKillFatScore, fldOperatorCode,
        ''' fldGradeCode, fldBruiseRight and fldBruiseLeft; all the others accept it.
        ''' </summary>
        Private Sub InitClass()
            ' Each column is typed, has no expression (Nothing), so it is stored rather than
            ' computed, and is written as an XML element when the table is serialized.
            m_dcfldKillNumber = New DataColumn(FieldNamefldKillNumber, GetType(Long), Nothing, MappingType.Element)
            ' With AllowDBNull False, adding a row that leaves this column empty fails, so every
            ' kill row must carry a number.
            m_dcfldKillNumber.AllowDBNull = False
            Columns.Add(m_dcfldKillNumber)

            ' First of the optional columns; rows may omit it and it stays DBNull until set.
            m_dcfldKillNLISNo = New DataColumn(FieldNamefldKillNLISNo, GetType(String), Nothing, MappingType.Element)
            m_dcfldKillNLISNo.AllowDBNull = True
            Columns.Add(m_dcfldKillNLISNo)

            m_dcfldKillDate = New DataColumn(FieldNamefldKillDate, GetType(DateTime), Nothing, MappingType.Element)
            m_dcfldKillDate.AllowDBNull = False
            Columns.Add(m_dcfldKillDate)

            m_dcfldKillWeight = New DataColumn(FieldNamefldKillWeight, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldKillWeight.AllowDBNull = False
            Columns.Add(m_dcfldKillWeight)

            m_dcfldKillFatScore = New DataColumn(FieldNamefldKillFatScore, GetType(Short), Nothing, MappingType.Element)
            m_dcfldKillFatScore.AllowDBNull = False
            Columns.Add(m_dcfldKillFatScore)

            m_dcfldOperatorCode = New DataColumn(FieldNamefldOperatorCode, GetType(Short), Nothing, MappingType.Element)
            m_dcfldOperatorCode.AllowDBNull = False
            Columns.Add(m_dcfldOperatorCode)

            m_dcfldKillNLISExported = New DataColumn(FieldNamefldKillNLISExported, GetType(Boolean), Nothing, MappingType.Element)
            m_dcfldKillNLISExported.AllowDBNull = True
            Columns.Add(m_dcfldKillNLISExported)

            m_dcfldRFID = New DataColumn(FieldNamefldRFID, GetType(String), Nothing, MappingType.Element)
            m_dcfldRFID.AllowDBNull = True
            Columns.Add(m_dcfldRFID)

            ' A grade code string is mandatory, unlike most other string columns; Nothing or
            ' DBNull here makes Rows.Add fail.
            m_dcfldGradeCode = New DataColumn(FieldNamefldGradeCode, GetType(String), Nothing, MappingType.Element)
            m_dcfldGradeCode.AllowDBNull = False
            Columns.Add(m_dcfldGradeCode)

            ' Both bruise columns are mandatory strings, so a row must set the right and the left
            ' value before it is added.
            m_dcfldBruiseRight = New DataColumn(FieldNamefldBruiseRight, GetType(String), Nothing, MappingType.Element)
            m_dcfldBruiseRight.AllowDBNull = False

            Columns.Add(m_dcfldBruiseRight)

            m_dcfldBruiseLeft = New DataColumn(FieldNamefldBruiseLeft, GetType(String), Nothing, MappingType.Element)
            m_dcfldBruiseLeft.AllowDBNull = False

            Columns.Add(m_dcfldBruiseLeft)

            ' Integer body number, optional; from here the remaining columns up to
            ' fldKillGroupCode all allow DBNull.
            m_dcfldBodyNo = New DataColumn(FieldNamefldBodyNo, GetType(Integer), Nothing, MappingType.Element)
            m_dcfldBodyNo.AllowDBNull = True

            Columns.Add(m_dcfldBodyNo)

            m_dcfldMSAOSS = New DataColumn(FieldNamefldMSAOSS, GetType(Short), Nothing, MappingType.Element)
            m_dcfldMSAOSS.AllowDBNull = True

            Columns.Add(m_dcfldMSAOSS)

            m_dcfldMSAFatDist = New DataColumn(FieldNamefldMSAFatDist, GetType(Boolean), Nothing, MappingType.Element)
            m_dcfldMSAFatDist.AllowDBNull = True
            Columns.Add(m_dcfldMSAFatDist)

            m_dcfldMSAHumpHeight = New DataColumn(FieldNamefldMSAHumpHeight, GetType(Short), Nothing, MappingType.Element)
            m_dcfldMSAHumpHeight.AllowDBNull = True
            Columns.Add(m_dcfldMSAHumpHeight)

            m_dcfldMSADNABarcode = New DataColumn(FieldNamefldMSADNABarcode, GetType(String), Nothing, MappingType.Element)
            m_dcfldMSADNABarcode.AllowDBNull = True
            Columns.Add(m_dcfldMSADNABarcode)

            m_dcfldMSAMeatColour = New DataColumn(FieldNamefldMSAMeatColour, GetType(String), Nothing, MappingType.Element)
            m_dcfldMSAMeatColour.AllowDBNull = True
            Columns.Add(m_dcfldMSAMeatColour)

            m_dcfldMSAPHU = New DataColumn(FieldNamefldMSAPHU, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldMSAPHU.AllowDBNull = True
            Columns.Add(m_dcfldMSAPHU)

            m_dcfldMSAAUSMB = New DataColumn(FieldNamefldMSAAUSMB, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldMSAAUSMB.AllowDBNull = True
            Columns.Add(m_dcfldMSAAUSMB)

            m_dcfldMSAMB = New DataColumn(FieldNamefldMSAMB, GetType(Integer), Nothing, MappingType.Element)
            m_dcfldMSAMB.AllowDBNull = True
            Columns.Add(m_dcfldMSAMB)

            m_dcfldKillTrim = New DataColumn(FieldNamefldKillTrim, GetType(Integer), Nothing, MappingType.Element)
            m_dcfldKillTrim.AllowDBNull = True
            Columns.Add(m_dcfldKillTrim)

            m_dcfldKillDentition = New DataColumn(FieldNamefldKillDentition, GetType(Integer), Nothing, MappingType.Element)
            m_dcfldKillDentition.AllowDBNull = True
            Columns.Add(m_dcfldKillDentition)

            m_dcfldKillNote = New DataColumn(FieldNamefldKillNote, GetType(String), Nothing, MappingType.Element)
            m_dcfldKillNote.AllowDBNull = True
            Columns.Add(m_dcfldKillNote)

            m_dcfldPriceAdjust = New DataColumn(FieldNamefldPriceAdjust, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldPriceAdjust.AllowDBNull = True
            Columns.Add(m_dcfldPriceAdjust)

            m_dcfldMuscleScore = New DataColumn(FieldNamefldMuscleScore, GetType(String), Nothing, MappingType.Element)
            m_dcfldMuscleScore.AllowDBNull = True
            Columns.Add(m_dcfldMuscleScore)

            m_dcfldLotID = New DataColumn(FieldNamefldLotID, GetType(Long), Nothing, MappingType.Element)
            m_dcfldLotID.AllowDBNull = True
            Columns.Add(m_dcfldLotID)

            ' Side weights are separate optional Decimal columns; nothing in this table relates
            ' them to fldKillWeight or fldKillTareWeight.
            m_dcfldKillRightSideWeight = New DataColumn(FieldNamefldKillRightSideWeight, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldKillRightSideWeight.AllowDBNull = True
            Columns.Add(m_dcfldKillRightSideWeight)

            m_dcfldKillLeftSideWeight = New DataColumn(FieldNamefldKillLeftSideWeight, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldKillLeftSideWeight.AllowDBNull = True
            Columns.Add(m_dcfldKillLeftSideWeight)

            m_dcfldMSABoningGroup = New DataColumn(FieldNamefldMSABoningGroup, GetType(String), Nothing, MappingType.Element)
            m_dcfldMSABoningGroup.AllowDBNull = True
            Columns.Add(m_dcfldMSABoningGroup)

            m_dcfldEarTag = New DataColumn(FieldNamefldEarTag, GetType(String), Nothing, MappingType.Element)
            m_dcfldEarTag.AllowDBNull = True
            Columns.Add(m_dcfldEarTag)

            m_dcfldKillNLISUploadNo = New DataColumn(FieldNamefldKillNLISUploadNo, GetType(String), Nothing, MappingType.Element)
            m_dcfldKillNLISUploadNo.AllowDBNull = True
            Columns.Add(m_dcfldKillNLISUploadNo)

            m_dcfldKillLeftCondemedReason = New DataColumn(FieldNamefldKillLeftCondemedReason, GetType(String), Nothing, MappingType.Element)
            m_dcfldKillLeftCondemedReason.AllowDBNull = True
            Columns.Add(m_dcfldKillLeftCondemedReason)

            m_dcfldKillLeftCondemed = New DataColumn(FieldNamefldKillLeftCondemed, GetType(String), Nothing, MappingType.Element)
            m_dcfldKillLeftCondemed.AllowDBNull = True
            Columns.Add(m_dcfldKillLeftCondemed)

            m_dcfldKillRightCondemedReason = New DataColumn(FieldNamefldKillRightCondemedReason, GetType(String), Nothing, MappingType.Element)
            m_dcfldKillRightCondemedReason.AllowDBNull = True
            Columns.Add(m_dcfldKillRightCondemedReason)

            m_dcfldKillRightCondemed = New DataColumn(FieldNamefldKillRightCondemed, GetType(String), Nothing, MappingType.Element)
            m_dcfldKillRightCondemed.AllowDBNull = True
            Columns.Add(m_dcfldKillRightCondemed)

            m_dcfldKillTailtag = New DataColumn(FieldNamefldKillTailtag, GetType(String), Nothing, MappingType.Element)
            m_dcfldKillTailtag.AllowDBNull = True
            Columns.Add(m_dcfldKillTailtag)

            m_dcfldKillTareWeight = New DataColumn(FieldNamefldKillTareWeight, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldKillTareWeight.AllowDBNull = True
            Columns.Add(m_dcfldKillTareWeight)

            m_dcfldKillDataModified = New DataColumn(FieldNamefldKillDataModified, GetType(Boolean), Nothing, MappingType.Element)
            m_dcfldKillDataModified.AllowDBNull = True
            Columns.Add(m_dcfldKillDataModified)

            m_dcfldMSAGradeCode = New DataColumn(FieldNamefldMSAGradeCode, GetType(Short), Nothing, MappingType.Element)
            m_dcfldMSAGradeCode.AllowDBNull = True
            Columns.Add(m_dcfldMSAGradeCode)

            m_dcfldMSARib = New DataColumn(FieldNamefldMSARib, GetType(Short), Nothing, MappingType.Element)
            m_dcfldMSARib.AllowDBNull = True
            Columns.Add(m_dcfldMSARib)

            m_dcfldMSARibFat = New DataColumn(FieldNamefldMSARibFat, GetType(Short), Nothing, MappingType.Element)
            m_dcfldMSARibFat.AllowDBNull = True
            Columns.Add(m_dcfldMSARibFat)

            m_dcfldMSAEMA = New DataColumn(FieldNamefldMSAEMA, GetType(Short), Nothing, MappingType.Element)
            m_dcfldMSAEMA.AllowDBNull = True
            Columns.Add(m_dcfldMSAEMA)

            m_dcfldMSAFatColour = New DataColumn(FieldNamefldMSAFatColour, GetType(Short), Nothing, MappingType.Element)
            m_dcfldMSAFatColour.AllowDBNull = True
            Columns.Add(m_dcfldMSAFatColour)

            m_dcfldMSALoinTemp = New DataColumn(FieldNamefldMSALoinTemp, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldMSALoinTemp.AllowDBNull = True
            Columns.Add(m_dcfldMSALoinTemp)

            m_dcfldMSAGrader = New DataColumn(FieldNamefldMSAGrader, GetType(String), Nothing, MappingType.Element)
            m_dcfldMSAGrader.AllowDBNull = True
            Columns.Add(m_dcfldMSAGrader)

            m_dcfldKillSex = New DataColumn(FieldNamefldKillSex, GetType(String), Nothing, MappingType.Element)
            m_dcfldKillSex.AllowDBNull = True
            Columns.Add(m_dcfldKillSex)

            m_dcfldMSAChainNo = New DataColumn(FieldNamefldMSAChainNo, GetType(Integer), Nothing, MappingType.Element)
            m_dcfldMSAChainNo.AllowDBNull = True
            Columns.Add(m_dcfldMSAChainNo)

            m_dcfldMSAHidePullerDamage = New DataColumn(FieldNamefldMSAHidePullerDamage, GetType(Integer), Nothing, MappingType.Element)
            m_dcfldMSAHidePullerDamage.AllowDBNull = True
            Columns.Add(m_dcfldMSAHidePullerDamage)

            m_dcfldMSAFailMisc = New DataColumn(FieldNamefldMSAFailMisc, GetType(Integer), Nothing, MappingType.Element)
            m_dcfldMSAFailMisc.AllowDBNull = True
            Columns.Add(m_dcfldMSAFailMisc)

            m_dcfldMSAButtShape = New DataColumn(FieldNamefldMSAButtShape, GetType(String), Nothing, MappingType.Element)
            m_dcfldMSAButtShape.AllowDBNull = True
            Columns.Add(m_dcfldMSAButtShape)

            m_dcfldMSAWeightClass = New DataColumn(FieldNamefldMSAWeightClass, GetType(Integer), Nothing, MappingType.Element)
            m_dcfldMSAWeightClass.AllowDBNull = True
            Columns.Add(m_dcfldMSAWeightClass)

            m_dcfldMSAIndex = New DataColumn(FieldNamefldMSAIndex, GetType(Integer), Nothing, MappingType.Element)
            m_dcfldMSAIndex.AllowDBNull = True
            Columns.Add(m_dcfldMSAIndex)

            m_dcfldMSAFatClass = New DataColumn(FieldNamefldMSAFatClass, GetType(String), Nothing, MappingType.Element)
            m_dcfldMSAFatClass.AllowDBNull = True
            Columns.Add(m_dcfldMSAFatClass)

            m_dcfldKillDamageNote = New DataColumn(FieldNamefldKillDamageNote, GetType(String), Nothing, MappingType.Element)
            m_dcfldKillDamageNote.AllowDBNull = True
            Columns.Add(m_dcfldKillDamageNote)

            m_dcfldKillDestinationID = New DataColumn(FieldNamefldKillDestinationID, GetType(Long), Nothing, MappingType.Element)
            m_dcfldKillDestinationID.AllowDBNull = True
            Columns.Add(m_dcfldKillDestinationID)

            m_dcfldKillLiveWgt = New DataColumn(FieldNamefldKillLiveWgt, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldKillLiveWgt.AllowDBNull = True
            Columns.Add(m_dcfldKillLiveWgt)

            ' These two RFID columns have names without the fld prefix used elsewhere; code
            ' reaching them by name must use FieldNameKillRFIDRight and FieldNameKillRFIDLeft as
            ' they stand.
            m_dcKillRFIDRight = New DataColumn(FieldNameKillRFIDRight, GetType(String), Nothing, MappingType.Element)
            m_dcKillRFIDRight.AllowDBNull = True
            Columns.Add(m_dcKillRFIDRight)

            m_dcKillRFIDLeft = New DataColumn(FieldNameKillRFIDLeft, GetType(String), Nothing, MappingType.Element)
            m_dcKillRFIDLeft.AllowDBNull = True
            Columns.Add(m_dcKillRFIDLeft)

            ' The two stamp flags are nullable Booleans, so a row can hold True, False or DBNull
            ' for each.
            m_dcfldKillStampHalal = New DataColumn(FieldNamefldKillStampHalal, GetType(Boolean), Nothing, MappingType.Element)
            m_dcfldKillStampHalal.AllowDBNull = True
            Columns.Add(m_dcfldKillStampHalal)

            m_dcfldKillStampAA = New DataColumn(FieldNamefldKillStampAA, GetType(Boolean), Nothing, MappingType.Element)
            m_dcfldKillStampAA.AllowDBNull = True
            Columns.Add(m_dcfldKillStampAA)

            ' Last column added, so it is the final entry AddKillRow's value array must supply.
            m_dcfldKillGroupCode = New DataColumn(FieldNamefldKillGroupCode, GetType(String), Nothing, MappingType.Element)
            m_dcfldKillGroupCode.AllowDBNull = True
            Columns.Add(m_dcfldKillGroupCode)
        End Sub

        ''' <summary>
        ''' Returns a new detached row with this table's schema and default values; it is not in
        ''' Rows until passed to AddKillRow.
        ''' </summary>
        Public Function NewKillRow() As clsDrKill
            Return CType(NewRow, clsDrKill)
        End Function

        ''' <summary>
        ''' Factory the base DataTable calls for every new row, including rows made by NewRow, Clone
        ''' and loads, which is what makes all rows clsDrKill.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrKill(builder)
        End Function

        ''' <summary>
        ''' Tells the base class the row type so it creates typed row arrays, for example in Select
        ''' results.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrKill)
        End Function

        ''' <summary>
        ''' Calls the base first so handlers of the plain RowChanged event run before the typed
        ''' KillRowChanged handlers.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' The typed event arguments are built only when a handler is attached, so no argument
            ' object is allocated otherwise.
            If Not (KillRowChangedEvent Is Nothing) Then
                ' The base row is cast to clsDrKill; this holds because NewRowFromBuilder creates
                ' all rows of this table.
                RaiseEvent KillRowChanged(Me, New clsDtKillRowChangeEventArgs(CType(e.Row, clsDrKill), e.Action))
            End If

        End Sub

        ''' <summary>
        ''' Same pattern before a change is committed; an exception thrown by a KillRowChanging
        ''' handler propagates out of the change and stops it.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If Not (KillRowChangingEvent Is Nothing) Then
                RaiseEvent KillRowChanging(Me, New clsDtKillRowChangeEventArgs(CType(e.Row, clsDrKill), e.Action))
            End If

        End Sub

        ''' <summary>
        ''' Forwards the base deleted notification with the row already in the Deleted state, after
        ''' base handlers have run.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If Not (KillRowDeletedEvent Is Nothing) Then
                RaiseEvent KillRowDeleted(Me, New clsDtKillRowChangeEventArgs(CType(e.Row, clsDrKill), e.Action))
            End If

        End Sub

        ''' <summary>
        ''' Forwards the deleting notification while the row's current values are still readable; an
        ''' exception thrown from a handler stops the delete.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If Not (KillRowDeletingEvent Is Nothing) Then
                RaiseEvent KillRowDeleting(Me, New clsDtKillRowChangeEventArgs(CType(e.Row, clsDrKill), e.Action))
            End If

        End Sub

    End Class

End Class
