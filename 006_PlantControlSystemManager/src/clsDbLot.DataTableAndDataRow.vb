' Defines a strongly typed ADO.NET table of lot records, clsDtLot, and its row class, clsDrLot,
' nested in clsDbLot. InitClass builds the schema, and the table keeps each DataColumn in a field;
' InitVars looks those fields up again by name when a copy is made through Clone. The table
' creates every row through NewRowFromBuilder, so each row is a clsDrLot, and AddLotRow fills a
' row by column position and appends it. Each row holds a reference to its owning table and reads
' and writes its values through that table's column properties. The row-change overrides pass the
' base events on as typed Lot events.
Partial Friend NotInheritable Class clsDbLot

    Partial Friend Class clsDtLot
        Inherits TypedTableBase(Of clsDrLot)

        ''' <summary>
        ''' Signature for the typed row events raised by the overrides below. Handlers receive
        ''' clsDtLotRowChangeEventArgs, which carries the row already cast to clsDrLot together with
        ''' the DataRowAction reported by the base event.
        ''' </summary>
        Public Delegate Sub LotRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtLotRowChangeEventArgs)

        ''' <summary>
        ''' Creates, fills and appends one lot row in a single call. Every column gets an argument,
        ''' but value-type parameters such as Date or Long cannot carry DBNull. To leave a nullable
        ''' column such as fldDeliveryDate empty, the caller must clear it afterwards with the
        ''' matching Set...Null method. The returned row is already attached, so its later edits
        ''' raise the table's change events.
        ''' </summary>
        Public Overloads Function AddLotRow( _
            ByVal fldLotID As Long, ByVal fldDate As Date, ByVal fldLotNumber As Integer, _
            ByVal fldDeliveryDate As Date, ByVal fldPen As String, ByVal fldProducerID As Long, _
            ByVal fldAgentID As Long, ByVal fldNLISMode As Boolean, ByVal fldSpecieCode As Short, _
            ByVal fldGradeFedCode As String, ByVal fldHeadCount As Integer, ByVal fldHeadCondemned As Integer, _
            ByVal fldHeadDOA As Integer, ByVal fldTailtag As String, ByVal fldTrim As Short, _
            ByVal fldNote As String, ByVal fldDefaultPriceKG As Decimal, ByVal fldGSTExempt As Boolean, _
            ByVal fldLevyPerHead As Decimal, ByVal fldWeighBillNo As Integer, ByVal fldMSANo As String, _
            ByVal fldMSABreedPerc As Short, ByVal fldMSAHGPStatus As Boolean, _
            ByVal fldMSARinseFlush As Boolean, ByVal fldMSAMilkFedVealer As Boolean, ByVal fldMSAHungMethod As String, _
            ByVal fldLotProcessed As Boolean, ByVal fldLevyPecentage As Decimal, _
            ByVal fldMSRequired As Boolean, ByVal fldLevyPerKilo As Decimal, ByVal fldTest As String, ByVal fldComment As String, ByVal fldLevyPHD As Decimal, _
            ByVal fldHideCompanyID As Long, ByVal fldMSASaleyard As Boolean, _
            ByVal fldProcessorID As Long, ByVal fldPrivateKill As Boolean, _
            ByVal fldFemalePricePenalty As Decimal, ByVal fldLotOrganicRegistrtionNo As String, _
            ByVal fldLotServiceKill As Boolean, ByVal fldLotOrderNo As String, ByVal fldLotAdjustmentNote As String, ByVal fldLotAdjustmentPrice As Decimal, ByVal fldLotAdjustmentGST As Boolean, _
            ByVal fldPricingCode As String, ByVal fldLotFileMSA As String, ByVal fldLotFileNVD As String, ByVal fldLotFileOrganic As String, ByVal fldLotLevyBIO As Decimal, _
            ByVal fldLotExport As Boolean, ByVal fldLotTimeOwned As String, ByVal fldLotVendorBread As Boolean, ByVal fldLotBrand As String, ByVal fldLotNLISUploaded As Boolean, _
            ByVal fldMSAFeedType As String, ByVal fldMSANoDaysOnFeed As Integer, ByVal fldMSAVendorDecCount As Integer, ByVal fldMSAVendorDecSerial As Long, ByVal fldMSANVDSNPrefix As String, _
            ByVal fldLotLineNo As Integer, ByVal fldEnableHideCredit As Boolean) As clsDrLot
            ' NewRow goes through NewRowFromBuilder, which always builds a clsDrLot, so this cast
            ' cannot fail. At this point the row is still detached and holds the columns' default
            ' values.
            Dim rowclsDrLot As clsDrLot = CType(Me.NewRow, clsDrLot)
            ' The array is matched to the columns by position, not by name. Element i goes into
            ' the i-th column added in InitClass. For example, fldLotID is element 0 and lands in
            ' the fldLotID column, and fldPen is element 4 and lands in fldPen. If a column were
            ' inserted in InitClass between fldDate and fldLotNumber without changing this list,
            ' fldLotNumber and every value after it would shift into the wrong column.
            Dim columnValuesArray() As Object = New Object() {fldLotID, fldDate, fldLotNumber, fldDeliveryDate, fldPen, fldProducerID, fldAgentID, fldNLISMode, fldSpecieCode, _
                                                              fldGradeFedCode, fldHeadCount, fldHeadCondemned, fldHeadDOA, fldTailtag, fldTrim, _
                                                              fldNote, fldDefaultPriceKG, fldGSTExempt, fldLevyPerHead, fldWeighBillNo, fldMSANo, _
                                                              fldMSABreedPerc, fldMSAHGPStatus, fldMSARinseFlush, fldMSAMilkFedVealer, fldMSAHungMethod, _
                                                              fldLotProcessed, fldLevyPecentage, fldMSRequired, fldLevyPerKilo, fldTest, fldComment, fldLevyPHD, fldHideCompanyID, fldMSASaleyard, fldProcessorID, _
                                                              fldPrivateKill, fldFemalePricePenalty, fldLotOrganicRegistrtionNo, fldLotServiceKill, fldLotOrderNo, fldLotAdjustmentNote, fldLotAdjustmentPrice, fldLotAdjustmentGST, _
                                                              fldPricingCode, fldLotFileMSA, fldLotFileNVD, fldLotFileOrganic, fldLotLevyBIO, fldLotExport, fldLotTimeOwned, fldLotVendorBread, fldLotBrand, fldLotNLISUploaded, _
                                                              fldMSAFeedType, fldMSANoDaysOnFeed, fldMSAVendorDecCount, fldMSAVendorDecSerial, fldMSANVDSNPrefix, fldLotLineNo, fldEnableHideCredit}

            ' Assigning ItemArray stores every element in its column in one operation. A value
            ' that cannot be stored in its column's data type raises an ArgumentException, and the
            ' row is not added.
            rowclsDrLot.ItemArray = columnValuesArray
            ' Adding the row raises RowChanging and RowChanged with DataRowAction.Add, so the
            ' typed LotRowChanging and LotRowChanged events fire from the overrides below. If a
            ' column marked AllowDBNull = False still holds DBNull, Add throws
            ' NoNullAllowedException.
            Me.Rows.Add(rowclsDrLot)
            ' The caller gets back the same instance that is now in Rows, so later property sets
            ' on it change the table directly.
            Return rowclsDrLot
        End Function
        ''' <summary>
        ''' DataTable.Clone copies only the schema, with no rows. It builds the new table through
        ''' CreateInstance, which is why the result can be cast back to clsDtLot.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            ' The cast depends on CreateInstance returning clsDtLot. Without that override the
            ' base would build a plain DataTable and this line would throw InvalidCastException.
            Dim cln As clsDtLot = CType(MyBase.Clone, clsDtLot)
            ' The cached column fields of the copy must point at the copy's own Columns. A row
            ' accessor that indexed a cloned row with a column object from another table would
            ' fail, so the fields are rebound by name here.
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' DataTable.Clone and Copy call this factory, so copies of the table keep the typed class,
        ''' its row factory and its typed events.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtLot
        End Function

        ''' <summary>
        ''' Points every cached column field at the column of the same name in this table's Columns
        ''' collection. Lookup is by name, so unlike AddLotRow the order here does not matter. A
        ''' name missing from Columns makes the indexer return Nothing, and that field stays Nothing
        ''' until the column exists.
        ''' </summary>
        Friend Sub InitVars()
            m_dcfldLotID = Me.Columns(FieldNamefldLotID)
            m_dcfldDate = Me.Columns(FieldNamefldDate)
            m_dcfldLotNumber = Me.Columns(FieldNamefldLotNumber)
            m_dcfldDeliveryDate = Me.Columns(FieldNamefldDeliveryDate)
            m_dcfldPen = Me.Columns(FieldNamefldPen)
            m_dcfldProducerID = Me.Columns(FieldNamefldProducerID)
            m_dcfldAgentID = Me.Columns(FieldNamefldAgentID)
            m_dcfldNLISMode = Me.Columns(FieldNamefldNLISMode)
            m_dcfldSpecieCode = Me.Columns(FieldNamefldSpecieCode)
            m_dcfldGradeFedCode = Me.Columns(FieldNamefldGradeFedCode)
            m_dcfldHeadCount = Me.Columns(FieldNamefldHeadCount)
            m_dcfldHeadCondemned = Me.Columns(FieldNamefldHeadCondemned)
            m_dcfldHeadDOA = Me.Columns(FieldNamefldHeadDOA)
            m_dcfldTailtag = Me.Columns(FieldNamefldTailtag)
            m_dcfldTrim = Me.Columns(FieldNamefldTrim)
            m_dcfldNote = Me.Columns(FieldNamefldNote)
            m_dcfldDefaultPriceKG = Me.Columns(FieldNamefldDefaultPriceKG)
            m_dcfldGSTExempt = Me.Columns(FieldNamefldGSTExempt)
            m_dcfldLevyPerHead = Me.Columns(FieldNamefldLevyPerHead)
            m_dcfldWeighBillNo = Me.Columns(FieldNamefldWeighBillNo)
            m_dcfldMSANo = Me.Columns(FieldNamefldMSANo)
            m_dcfldMSABreedPerc = Me.Columns(FieldNamefldMSABreedPerc)
            m_dcfldMSAHGPStatus = Me.Columns(FieldNamefldMSAHGPStatus)
            m_dcfldMSARinseFlush = Me.Columns(FieldNamefldMSARinseFlush)
            m_dcfldMSAMilkFedVealer = Me.Columns(FieldNamefldMSAMilkFedVealer)
            m_dcfldMSAHungMethod = Me.Columns(FieldNamefldMSAHungMethod)
            m_dcfldLotProcessed = Me.Columns(FieldNamefldLotProcessed)
            m_dcfldLevyPecentage = Me.Columns(FieldNamefldLevyPecentage)
            m_dcfldMSRequired = Me.Columns(FieldNamefldMSRequired)
            m_dcfldLevyPerKilo = Me.Columns(FieldNamefldLevyPerKilo)
            m_dcfldTest = Me.Columns(FieldNamefldTest)
            m_dcfldComment = Me.Columns(FieldNamefldComment)
            m_dcfldLevyPHD = Me.Columns(FieldNamefldLevyPHD)
            m_dcfldHideCompanyID = Me.Columns(FieldNamefldHideCompanyID)
            m_dcfldMSASaleyard = Me.Columns(FieldNamefldMSASaleyard)
            m_dcfldProcessorID = Me.Columns(FieldNamefldProcessorID)
            m_dcfldPrivateKill = Me.Columns(FieldNamefldPrivateKill)
            m_dcfldFemalePricePenalty = Me.Columns(FieldNamefldFemalePricePenalty)
            m_dcfldLotOrganicRegistrtionNo = Me.Columns(FieldNamefldLotOrganicRegistrtionNo)
            m_dcfldLotServiceKill = Me.Columns(FieldNamefldLotServiceKill)
            m_dcfldLotOrderNo = Me.Columns(FieldNamefldLotOrderNo)
            m_dcfldLotAdjustmentNote = Me.Columns(FieldNamefldLotAdjustmentNote)
            m_dcfldLotAdjustmentPrice = Me.Columns(FieldNamefldLotAdjustmentPrice)
            m_dcfldLotAdjustmentGST = Me.Columns(FieldNamefldLotAdjustmentGST)
            m_dcfldPricingCode = Me.Columns(FieldNamefldPricingCode)
            m_dcfldLotFileMSA = Me.Columns(FieldNamefldLotFileMSA)
            m_dcfldLotFileNVD = Me.Columns(FieldNamefldLotFileNVD)
            m_dcfldLotFileOrganic = Me.Columns(FieldNamefldLotFileOrganic)
            m_dcfldLotLevyBIO = Me.Columns(FieldNamefldLotLevyBIO)
            m_dcfldLotExport = Me.Columns(FieldNamefldLotExport)
            m_dcfldLotTimeOwned = Me.Columns(FieldNamefldLotTimeOwned)
            m_dcfldLotVendorBread = Me.Columns(FieldNamefldLotVendorBread)
            m_dcfldLotBrand = Me.Columns(FieldNamefldLotBrand)
            m_dcfldLotNLISUploaded = Me.Columns(FieldNamefldLotNLISUploaded)
            m_dcfldMSAFeedType = Me.Columns(FieldNamefldMSAFeedType)
            m_dcfldMSANoDaysOnFeed = Me.Columns(FieldNamefldMSANoDaysOnFeed)
            m_dcfldMSAVendorDecCount = Me.Columns(FieldNamefldMSAVendorDecCount)
            m_dcfldMSAVendorDecSerial = Me.Columns(FieldNamefldMSAVendorDecSerial)
            m_dcfldMSANVDSNPrefix = Me.Columns(FieldNamefldMSANVDSNPrefix)
            m_dcfldLotLineNo = Me.Columns(FieldNamefldLotLineNo)
            ' Any column added to InitClass also needs a lookup here. Otherwise tables produced by
            ' Clone keep that field unbound while the original table works.
            m_dcfldEnableHideCredit = Me.Columns(FieldNamefldEnableHideCredit)
        End Sub

        ''' <summary>
        ''' Builds the schema once per table. Each column is created with its CLR type and no
        ''' expression, so it holds stored data rather than a computed value. MappingType.Element
        ''' makes it serialize to XML as a child element. The order of the Columns.Add calls sets
        ''' the ordinal positions that AddLotRow's value array depends on.
        ''' </summary>
        Private Sub InitClass()
            m_dcfldLotID = New DataColumn(FieldNamefldLotID, GetType(Long), Nothing, MappingType.Element)
            ' The required columns are the ones with AllowDBNull = False: fldLotID, fldDate,
            ' fldLotNumber, fldPen, fldNLISMode, fldSpecieCode, fldGradeFedCode, fldHeadCount,
            ' fldTailtag, fldTrim, fldNote, fldDefaultPriceKG, fldMSANo and fldLotProcessed. A row
            ' whose value in any of these is DBNull is rejected when added.
            m_dcfldLotID.AllowDBNull = False
            Me.Columns.Add(m_dcfldLotID)
            m_dcfldDate = New DataColumn(FieldNamefldDate, GetType(Date), Nothing, MappingType.Element)
            m_dcfldDate.AllowDBNull = False
            Me.Columns.Add(m_dcfldDate)
            m_dcfldLotNumber = New DataColumn(FieldNamefldLotNumber, GetType(Integer), Nothing, MappingType.Element)
            m_dcfldLotNumber.AllowDBNull = False
            Me.Columns.Add(m_dcfldLotNumber)
            m_dcfldDeliveryDate = New DataColumn(FieldNamefldDeliveryDate, GetType(Date), Nothing, MappingType.Element)
            ' This column may hold DBNull, so clsDrLot pairs its property with
            ' IsfldDeliveryDateNull and SetfldDeliveryDateNull, and its getter turns a DBNull read
            ' into StrongTypingException.
            m_dcfldDeliveryDate.AllowDBNull = True
            Me.Columns.Add(m_dcfldDeliveryDate)
            m_dcfldPen = New DataColumn(FieldNamefldPen, GetType(String), Nothing, MappingType.Element)
            m_dcfldPen.AllowDBNull = False
            Me.Columns.Add(m_dcfldPen)
            m_dcfldProducerID = New DataColumn(FieldNamefldProducerID, GetType(Long), Nothing, MappingType.Element)
            m_dcfldProducerID.AllowDBNull = True
            Me.Columns.Add(m_dcfldProducerID)
            m_dcfldAgentID = New DataColumn(FieldNamefldAgentID, GetType(Long), Nothing, MappingType.Element)
            m_dcfldAgentID.AllowDBNull = True
            Me.Columns.Add(m_dcfldAgentID)
            m_dcfldNLISMode = New DataColumn(FieldNamefldNLISMode, GetType(Boolean), Nothing, MappingType.Element)
            m_dcfldNLISMode.AllowDBNull = False
            Me.Columns.Add(m_dcfldNLISMode)
            m_dcfldSpecieCode = New DataColumn(FieldNamefldSpecieCode, GetType(Short), Nothing, MappingType.Element)
            m_dcfldSpecieCode.AllowDBNull = False
            Me.Columns.Add(m_dcfldSpecieCode)
            m_dcfldGradeFedCode = New DataColumn(FieldNamefldGradeFedCode, GetType(String), Nothing, MappingType.Element)
            m_dcfldGradeFedCode.AllowDBNull = False
            Me.Columns.Add(m_dcfldGradeFedCode)
            m_dcfldHeadCount = New DataColumn(FieldNamefldHeadCount, GetType(Integer), Nothing, MappingType.Element)
            m_dcfldHeadCount.AllowDBNull = False
            Me.Columns.Add(m_dcfldHeadCount)
            m_dcfldHeadCondemned = New DataColumn(FieldNamefldHeadCondemned, GetType(Integer), Nothing, MappingType.Element)
            m_dcfldHeadCondemned.AllowDBNull = True
            Me.Columns.Add(m_dcfldHeadCondemned)
            m_dcfldHeadDOA = New DataColumn(FieldNamefldHeadDOA, GetType(Integer), Nothing, MappingType.Element)
            m_dcfldHeadDOA.AllowDBNull = True
            Me.Columns.Add(m_dcfldHeadDOA)
            m_dcfldTailtag = New DataColumn(FieldNamefldTailtag, GetType(String), Nothing, MappingType.Element)
            m_dcfldTailtag.AllowDBNull = False
            Me.Columns.Add(m_dcfldTailtag)
            m_dcfldTrim = New DataColumn(FieldNamefldTrim, GetType(Short), Nothing, MappingType.Element)
            m_dcfldTrim.AllowDBNull = False
            Me.Columns.Add(m_dcfldTrim)
            m_dcfldNote = New DataColumn(FieldNamefldNote, GetType(String), Nothing, MappingType.Element)
            m_dcfldNote.AllowDBNull = False
            Me.Columns.Add(m_dcfldNote)
            m_dcfldDefaultPriceKG = New DataColumn(FieldNamefldDefaultPriceKG, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldDefaultPriceKG.AllowDBNull = False
            Me.Columns.Add(m_dcfldDefaultPriceKG)
            m_dcfldGSTExempt = New DataColumn(FieldNamefldGSTExempt, GetType(Boolean), Nothing, MappingType.Element)
            m_dcfldGSTExempt.AllowDBNull = True
            Me.Columns.Add(m_dcfldGSTExempt)
            m_dcfldLevyPerHead = New DataColumn(FieldNamefldLevyPerHead, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldLevyPerHead.AllowDBNull = True
            Me.Columns.Add(m_dcfldLevyPerHead)
            m_dcfldWeighBillNo = New DataColumn(FieldNamefldWeighBillNo, GetType(Integer), Nothing, MappingType.Element)
            m_dcfldWeighBillNo.AllowDBNull = True
            Me.Columns.Add(m_dcfldWeighBillNo)
            m_dcfldMSANo = New DataColumn(FieldNamefldMSANo, GetType(String), Nothing, MappingType.Element)
            m_dcfldMSANo.AllowDBNull = False
            Me.Columns.Add(m_dcfldMSANo)
            m_dcfldMSABreedPerc = New DataColumn(FieldNamefldMSABreedPerc, GetType(Short), Nothing, MappingType.Element)
            m_dcfldMSABreedPerc.AllowDBNull = True
            Me.Columns.Add(m_dcfldMSABreedPerc)
            m_dcfldMSAHGPStatus = New DataColumn(FieldNamefldMSAHGPStatus, GetType(Boolean), Nothing, MappingType.Element)
            m_dcfldMSAHGPStatus.AllowDBNull = True
            Me.Columns.Add(m_dcfldMSAHGPStatus)
            m_dcfldMSARinseFlush = New DataColumn(FieldNamefldMSARinseFlush, GetType(Boolean), Nothing, MappingType.Element)
            m_dcfldMSARinseFlush.AllowDBNull = True
            Me.Columns.Add(m_dcfldMSARinseFlush)
            m_dcfldMSAMilkFedVealer = New DataColumn(FieldNamefldMSAMilkFedVealer, GetType(Boolean), Nothing, MappingType.Element)
            m_dcfldMSAMilkFedVealer.AllowDBNull = True
            Me.Columns.Add(m_dcfldMSAMilkFedVealer)
            m_dcfldMSAHungMethod = New DataColumn(FieldNamefldMSAHungMethod, GetType(String), Nothing, MappingType.Element)
            m_dcfldMSAHungMethod.AllowDBNull = True
            Me.Columns.Add(m_dcfldMSAHungMethod)
            m_dcfldLotProcessed = New DataColumn(FieldNamefldLotProcessed, GetType(Boolean), Nothing, MappingType.Element)
            m_dcfldLotProcessed.AllowDBNull = False
            Me.Columns.Add(m_dcfldLotProcessed)
            m_dcfldLevyPecentage = New DataColumn(FieldNamefldLevyPecentage, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldLevyPecentage.AllowDBNull = True
            Me.Columns.Add(m_dcfldLevyPecentage)
            m_dcfldMSRequired = New DataColumn(FieldNamefldMSRequired, GetType(Boolean), Nothing, MappingType.Element)
            m_dcfldMSRequired.AllowDBNull = True
            Me.Columns.Add(m_dcfldMSRequired)
            m_dcfldLevyPerKilo = New DataColumn(FieldNamefldLevyPerKilo, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldLevyPerKilo.AllowDBNull = True
            Me.Columns.Add(m_dcfldLevyPerKilo)
            m_dcfldTest = New DataColumn(FieldNamefldTest, GetType(String), Nothing, MappingType.Element)
            m_dcfldTest.AllowDBNull = True
            Me.Columns.Add(m_dcfldTest)
            m_dcfldComment = New DataColumn(FieldNamefldComment, GetType(String), Nothing, MappingType.Element)
            m_dcfldComment.AllowDBNull = True
            Me.Columns.Add(m_dcfldComment)
            m_dcfldLevyPHD = New DataColumn(FieldNamefldLevyPHD, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldLevyPHD.AllowDBNull = True
            Me.Columns.Add(m_dcfldLevyPHD)
            m_dcfldHideCompanyID = New DataColumn(FieldNamefldHideCompanyID, GetType(Long), Nothing, MappingType.Element)
            m_dcfldHideCompanyID.AllowDBNull = True
            Me.Columns.Add(m_dcfldHideCompanyID)
            m_dcfldMSASaleyard = New DataColumn(FieldNamefldMSASaleyard, GetType(Boolean), Nothing, MappingType.Element)
            m_dcfldMSASaleyard.AllowDBNull = True
            Me.Columns.Add(m_dcfldMSASaleyard)
            m_dcfldProcessorID = New DataColumn(FieldNamefldProcessorID, GetType(Long), Nothing, MappingType.Element)
            m_dcfldProcessorID.AllowDBNull = True
            Me.Columns.Add(m_dcfldProcessorID)
            m_dcfldPrivateKill = New DataColumn(FieldNamefldPrivateKill, GetType(Boolean), Nothing, MappingType.Element)
            m_dcfldPrivateKill.AllowDBNull = True
            Me.Columns.Add(m_dcfldPrivateKill)
            m_dcfldFemalePricePenalty = New DataColumn(FieldNamefldFemalePricePenalty, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldFemalePricePenalty.AllowDBNull = True
            Me.Columns.Add(m_dcfldFemalePricePenalty)
            m_dcfldLotOrganicRegistrtionNo = New DataColumn(FieldNamefldLotOrganicRegistrtionNo, GetType(String), Nothing, MappingType.Element)
            m_dcfldLotOrganicRegistrtionNo.AllowDBNull = True
            Me.Columns.Add(m_dcfldLotOrganicRegistrtionNo)
            m_dcfldLotServiceKill = New DataColumn(FieldNamefldLotServiceKill, GetType(Boolean), Nothing, MappingType.Element)
            m_dcfldLotServiceKill.AllowDBNull = True
            Me.Columns.Add(m_dcfldLotServiceKill)
            m_dcfldLotOrderNo = New DataColumn(FieldNamefldLotOrderNo, GetType(String), Nothing, MappingType.Element)
            m_dcfldLotOrderNo.AllowDBNull = True
            Me.Columns.Add(m_dcfldLotOrderNo)
            m_dcfldLotAdjustmentNote = New DataColumn(FieldNamefldLotAdjustmentNote, GetType(String), Nothing, MappingType.Element)
            m_dcfldLotAdjustmentNote.AllowDBNull = True
            Me.Columns.Add(m_dcfldLotAdjustmentNote)
            m_dcfldLotAdjustmentPrice = New DataColumn(FieldNamefldLotAdjustmentPrice, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldLotAdjustmentPrice.AllowDBNull = True
            Me.Columns.Add(m_dcfldLotAdjustmentPrice)
            m_dcfldLotAdjustmentGST = New DataColumn(FieldNamefldLotAdjustmentGST, GetType(Boolean), Nothing, MappingType.Element)
            m_dcfldLotAdjustmentGST.AllowDBNull = True
            Me.Columns.Add(m_dcfldLotAdjustmentGST)
            m_dcfldPricingCode = New DataColumn(FieldNamefldPricingCode, GetType(String), Nothing, MappingType.Element)
            m_dcfldPricingCode.AllowDBNull = True
            Me.Columns.Add(m_dcfldPricingCode)

            ' The columns from here onward follow fldPricingCode in the same order as the tail of
            ' AddLotRow's array. Both lists have to change together.
            m_dcfldLotFileMSA = New DataColumn(FieldNamefldLotFileMSA, GetType(String), Nothing, MappingType.Element)
            m_dcfldLotFileMSA.AllowDBNull = True
            Me.Columns.Add(m_dcfldLotFileMSA)
            m_dcfldLotFileNVD = New DataColumn(FieldNamefldLotFileNVD, GetType(String), Nothing, MappingType.Element)
            m_dcfldLotFileNVD.AllowDBNull = True
            Me.Columns.Add(m_dcfldLotFileNVD)
            m_dcfldLotFileOrganic = New DataColumn(FieldNamefldLotFileOrganic, GetType(String), Nothing, MappingType.Element)
            m_dcfldLotFileOrganic.AllowDBNull = True
            Me.Columns.Add(m_dcfldLotFileOrganic)
            m_dcfldLotLevyBIO = New DataColumn(FieldNamefldLotLevyBIO, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldLotLevyBIO.AllowDBNull = True
            Me.Columns.Add(m_dcfldLotLevyBIO)

            m_dcfldLotExport = New DataColumn(FieldNamefldLotExport, GetType(Boolean), Nothing, MappingType.Element)
            m_dcfldLotExport.AllowDBNull = True
            Me.Columns.Add(m_dcfldLotExport)

            m_dcfldLotTimeOwned = New DataColumn(FieldNamefldLotTimeOwned, GetType(String), Nothing, MappingType.Element)
            m_dcfldLotTimeOwned.AllowDBNull = True
            Me.Columns.Add(m_dcfldLotTimeOwned)

            m_dcfldLotVendorBread = New DataColumn(FieldNamefldLotVendorBread, GetType(Boolean), Nothing, MappingType.Element)
            m_dcfldLotVendorBread.AllowDBNull = True
            Me.Columns.Add(m_dcfldLotVendorBread)

            m_dcfldLotBrand = New DataColumn(FieldNamefldLotBrand, GetType(String), Nothing, MappingType.Element)
            m_dcfldLotBrand.AllowDBNull = True
            Me.Columns.Add(m_dcfldLotBrand)

            m_dcfldLotNLISUploaded = New DataColumn(FieldNamefldLotNLISUploaded, GetType(Boolean), Nothing, MappingType.Element)
            m_dcfldLotNLISUploaded.AllowDBNull = True
            Me.Columns.Add(m_dcfldLotNLISUploaded)

            m_dcfldMSAFeedType = New DataColumn(FieldNamefldMSAFeedType, GetType(String), Nothing, MappingType.Element)
            m_dcfldMSAFeedType.AllowDBNull = True
            Me.Columns.Add(m_dcfldMSAFeedType)

            m_dcfldMSANoDaysOnFeed = New DataColumn(FieldNamefldMSANoDaysOnFeed, GetType(Integer), Nothing, MappingType.Element)
            m_dcfldMSANoDaysOnFeed.AllowDBNull = True
            Me.Columns.Add(m_dcfldMSANoDaysOnFeed)

            m_dcfldMSAVendorDecCount = New DataColumn(FieldNamefldMSAVendorDecCount, GetType(Integer), Nothing, MappingType.Element)
            m_dcfldMSAVendorDecCount.AllowDBNull = True
            Me.Columns.Add(m_dcfldMSAVendorDecCount)
            m_dcfldMSAVendorDecSerial = New DataColumn(FieldNamefldMSAVendorDecSerial, GetType(Long), Nothing, MappingType.Element)
            m_dcfldMSAVendorDecSerial.AllowDBNull = True
            Me.Columns.Add(m_dcfldMSAVendorDecSerial)
            m_dcfldMSANVDSNPrefix = New DataColumn(FieldNamefldMSANVDSNPrefix, GetType(String), Nothing, MappingType.Element)
            m_dcfldMSANVDSNPrefix.AllowDBNull = True
            Me.Columns.Add(m_dcfldMSANVDSNPrefix)

            m_dcfldLotLineNo = New DataColumn(FieldNamefldLotLineNo, GetType(Integer), Nothing, MappingType.Element)
            m_dcfldLotLineNo.AllowDBNull = True
            Me.Columns.Add(m_dcfldLotLineNo)

            ' This is the last column added, so it receives the last element of AddLotRow's array,
            ' fldEnableHideCredit.
            m_dcfldEnableHideCredit = New DataColumn(FieldNamefldEnableHideCredit, GetType(Boolean), Nothing, MappingType.Element)
            m_dcfldEnableHideCredit.AllowDBNull = True
            Me.Columns.Add(m_dcfldEnableHideCredit)
        End Sub

        ''' <summary>
        ''' Returns a detached clsDrLot that has the schema but is not yet in Rows. The caller sets
        ''' its values and then adds it, for example with Rows.Add. Until then, the row raises none
        ''' of the table's change events.
        ''' </summary>
        Public Function NewLotRow() As clsDrLot
            Return CType(Me.NewRow, clsDrLot)
        End Function

        ''' <summary>
        ''' The DataTable base calls this whenever it materializes a row, whether through NewRow,
        ''' Rows.Add of values or loading. Because of that, every row in this table is a clsDrLot.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrLot(builder)
        End Function

        ''' <summary>
        ''' The base uses this type when it creates row arrays, for example the result of Select.
        ''' Those arrays then hold clsDrLot elements.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrLot)
        End Function

        ''' <summary>
        ''' The base raises the untyped RowChanged event first, and only then is the typed event
        ''' raised. The cast of e.Row holds because NewRowFromBuilder makes every row a clsDrLot.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' LotRowChangedEvent is the event's backing delegate and is Nothing while no handler
            ' is attached. Testing it first avoids creating the event-args object when nobody is
            ' listening.
            If LotRowChangedEvent IsNot Nothing Then
                RaiseEvent LotRowChanged(Me, New clsDtLotRowChangeEventArgs(CType(e.Row, clsDrLot), e.Action))
            End If
        End Sub
        ''' <summary>
        ''' Fires before a change is committed, so a handler that throws here stops the change,
        ''' including the Rows.Add in AddLotRow.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If LotRowChangingEvent IsNot Nothing Then
                RaiseEvent LotRowChanging(Me, New clsDtLotRowChangeEventArgs(CType(e.Row, clsDrLot), e.Action))
            End If
        End Sub
        ''' <summary>
        ''' Raised after deletion. The row is then in the Deleted state, so handlers cannot read its
        ''' current column values.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If LotRowDeletedEvent IsNot Nothing Then
                RaiseEvent LotRowDeleted(Me, New clsDtLotRowChangeEventArgs(CType(e.Row, clsDrLot), e.Action))
            End If
        End Sub
        ''' <summary>
        ''' Raised before the delete takes effect. The row's values can still be read in a handler.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If LotRowDeletingEvent IsNot Nothing Then
                RaiseEvent LotRowDeleting(Me, New clsDtLotRowChangeEventArgs(CType(e.Row, clsDrLot), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' DataRowCollection.Remove deletes the row and accepts that deletion at once, so the row
        ''' leaves the collection without staying as a pending delete. The deleting and deleted
        ''' events still fire.
        ''' </summary>
        Public Sub RemoveLotRow(ByVal row As clsDrLot)
            Me.Rows.Remove(row)
        End Sub
    End Class

    Partial Friend Class clsDrLot
        Inherits DataRow
        ''' <summary>
        ''' Called only from clsDtLot.NewRowFromBuilder, so the owning table is always a clsDtLot.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The row keeps this typed table reference so that every property below can index by
            ' the table's column objects instead of by name.
            m_dtLot = CType(Me.Table, clsDtLot)
        End Sub

        ''' <summary>
        ''' fldLotID has AllowDBNull = False, so a row in the table always holds a Long here and the
        ''' getter has no DBNull guard.
        ''' </summary>
        Public Property fldLotID() As Long
            Get
                Return CType(Me(m_dtLot.fldLotIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(m_dtLot.fldLotIDColumn) = value
            End Set
        End Property

        Public Property fldDate() As Date
            Get
                Return CType(Me(m_dtLot.fldDateColumn), Date)
            End Get
            Set(ByVal value As Date)
                Me(m_dtLot.fldDateColumn) = value
            End Set
        End Property

        Public Property fldLotNumber() As Integer
            Get
                Return CType(Me(m_dtLot.fldLotNumberColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(m_dtLot.fldLotNumberColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Getter for a nullable column. Check IsfldDeliveryDateNull first, because a DBNull value
        ''' cannot be converted to Date.
        ''' </summary>
        Public Property fldDeliveryDate() As Date
            Get
                ' CType of DBNull.Value to Date throws InvalidCastException. The Catch turns that
                ' into the data-set-specific StrongTypingException.
                Try
                    Return CType(Me(m_dtLot.fldDeliveryDateColumn), Date)
                Catch e As InvalidCastException
                    ' The original InvalidCastException is kept as the inner exception of the
                    ' StrongTypingException.
                    Throw New StrongTypingException("The value for column 'fldDeliveryDate' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                ' The parameter is a Date, so this setter cannot store DBNull.
                ' SetfldDeliveryDateNull is the only way shown here to clear the value.
                Me(m_dtLot.fldDeliveryDateColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Returns True when the stored value is DBNull. For example, after SetfldDeliveryDateNull
        ''' it returns True, and the getter above would then throw.
        ''' </summary>
        Public Function IsfldDeliveryDateNull() As Boolean
            Return Me.IsNull(m_dtLot.fldDeliveryDateColumn)
        End Function

        ''' <summary>
        ''' Convert.DBNull is DBNull.Value. Storing it marks the delivery date as absent, which the
        ''' column allows.
        ''' </summary>
        Public Sub SetfldDeliveryDateNull()
            Me(m_dtLot.fldDeliveryDateColumn) = System.Convert.DBNull
        End Sub


        ''' <summary>
        ''' fldPen is a required column and has no DBNull guard. On a detached row from NewLotRow,
        ''' set it before reading it, because the row starts with the column default and a DBNull
        ''' cannot be converted to String.
        ''' </summary>
        Public Property fldPen() As String
            Get
                Return CType(Me(m_dtLot.fldPenColumn), String)
            End Get
            Set(ByVal value As String)
                Me(m_dtLot.fldPenColumn) = value
            End Set
        End Property
    End Class

End Class
