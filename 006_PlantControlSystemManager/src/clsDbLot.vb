Partial Friend NotInheritable Class clsDbLot

    ''' <summary>
    ''' BigInt maps to Long. An Integer key widens to it without loss, but a Long key from the
    ''' database may not fit back into an Integer.
    ''' </summary>
    Public Const FieldTypefldLotID = SqlDbType.BigInt

    ''' <summary>
    ''' DateTime maps to the .NET DateTime, but SQL Server stores this type only to about 3
    ''' milliseconds, so a value read back may differ slightly from the one written.
    ''' </summary>
    Public Const FieldTypefldDate = SqlDbType.DateTime

    ''' <summary>
    ''' Int maps to Integer, so a lot number can be at most 2,147,483,647.
    ''' </summary>
    Public Const FieldTypefldLotNumber = SqlDbType.Int

    Public Const FieldTypefldDeliveryDate = SqlDbType.DateTime

    ''' <summary>
    ''' VarChar is non-Unicode, so characters outside the database code page may not survive a round
    ''' trip, and this constant carries no length.
    ''' </summary>
    Public Const FieldTypefldPen = SqlDbType.VarChar

    ''' <summary>
    ''' This uses the same BigInt type as fldLotID, so producer keys also read back as Long.
    ''' </summary>
    Public Const FieldTypefldProducerID = SqlDbType.BigInt

    Public Const FieldTypefldAgentID = SqlDbType.BigInt

    ''' <summary>
    ''' Bit maps to Boolean, and any nonzero value written is stored as 1 and read back as True.
    ''' </summary>
    Public Const FieldTypefldNLISMode = SqlDbType.Bit

    ''' <summary>
    ''' SmallInt maps to Short, so an Integer code has to fit that range before it is sent.
    ''' </summary>
    Public Const FieldTypefldSpecieCode = SqlDbType.SmallInt

    Public Const FieldTypefldGradeFedCode = SqlDbType.VarChar

    Public Const FieldTypefldHeadCount = SqlDbType.Int

    Public Const FieldTypefldHeadCondemned = SqlDbType.Int

    Public Const FieldTypefldHeadDOA = SqlDbType.Int

    Public Const FieldTypefldTailtag = SqlDbType.VarChar

    Public Const FieldTypefldTrim = SqlDbType.SmallInt

    Public Const FieldTypefldNote = SqlDbType.VarChar

    ''' <summary>
    ''' Money maps to Decimal and keeps four decimal places, so a price of 4.56789 per kilogram is
    ''' stored as 4.5679.
    ''' </summary>
    Public Const FieldTypefldDefaultPriceKG = SqlDbType.Money

    Public Const FieldTypefldGSTExempt = SqlDbType.Bit

    Public Const FieldTypefldLevyPerHead = SqlDbType.Money

    Public Const FieldTypefldWeighBillNo = SqlDbType.Int

    Public Const FieldTypefldMSANo = SqlDbType.VarChar

    ''' <summary>
    ''' SmallInt holds only -32,768 to 32,767, and values outside that range fail when the parameter
    ''' is converted.
    ''' </summary>
    Public Const FieldTypefldMSABreedPerc = SqlDbType.SmallInt

    Public Const FieldTypefldMSAHGPStatus = SqlDbType.Bit

    Public Const FieldTypefldMSARinseFlush = SqlDbType.Bit

    Public Const FieldTypefldMSAMilkFedVealer = SqlDbType.Bit

    Public Const FieldTypefldMSAHungMethod = SqlDbType.VarChar

    Public Const FieldTypefldLotProcessed = SqlDbType.Bit

    ''' <summary>
    ''' This percentage also uses Money, so like the other levy fields it keeps only four decimal
    ''' places.
    ''' </summary>
    Public Const FieldTypefldLevyPecentage = SqlDbType.Money

    Public Const FieldTypefldMSRequired = SqlDbType.Bit

    Public Const FieldTypefldLevyPerKilo = SqlDbType.Money

    Public Const FieldTypefldTest = SqlDbType.VarChar

    Public Const FieldTypefldComment = SqlDbType.VarChar

    Public Const FieldTypefldLevyPHD = SqlDbType.Money

    Public Const FieldTypefldHideCompanyID = SqlDbType.BigInt

    Public Const FieldTypefldMSASaleyard = SqlDbType.Bit

    Public Const FieldTypefldProcessorID = SqlDbType.BigInt

    Public Const FieldTypefldPrivateKill = SqlDbType.Bit

    Public Const FieldTypefldFemalePricePenalty = SqlDbType.Money

    Public Const FieldTypefldLotOrganicRegistrtionNo = SqlDbType.VarChar

    Public Const FieldTypefldLotServiceKill = SqlDbType.Bit

    Public Const FieldTypefldLotOrderNo = SqlDbType.VarChar

    Public Const FieldTypefldLotAdjustmentNote = SqlDbType.VarChar

    Public Const FieldTypefldLotAdjustmentPrice = SqlDbType.Money

    Public Const FieldTypefldLotAdjustmentGST = SqlDbType.Bit

    Public Const FieldTypefldPricingCode = SqlDbType.VarChar

    Public Const FieldTypefldLotFileMSA = SqlDbType.VarChar

    Public Const FieldTypefldLotFileNVD = SqlDbType.VarChar

    Public Const FieldTypefldLotFileOrganic = SqlDbType.VarChar

    ''' <summary>
    ''' This levy uses the same Money type as the other levy fields and reads back as Decimal.
    ''' </summary>
    Public Const FieldTypefldLotLevyBIO = SqlDbType.Money

    Public Const FieldTypefldLotExport = SqlDbType.Bit

    Public Const FieldTypefldLotTimeOwned = SqlDbType.VarChar

    Public Const FieldTypefldLotVendorBread = SqlDbType.Bit

    Public Const FieldTypefldLotBrand = SqlDbType.VarChar

    Public Const FieldTypefldLotNLISUploaded = SqlDbType.Bit

    Public Const FieldTypefldMSAFeedType = SqlDbType.VarChar

    ''' <summary>
    ''' Int holds the day count as an Integer, and the type itself does not reject negative values.
    ''' </summary>
    Public Const FieldTypefldMSANoDaysOnFeed = SqlDbType.Int

    Public Const FieldTypefldMSAVendorDecCount = SqlDbType.Int

    ''' <summary>
    ''' This is BigInt like the key fields, so a serial beyond Integer range fits here but would not
    ''' fit fldMSAVendorDecCount's Int.
    ''' </summary>
    Public Const FieldTypefldMSAVendorDecSerial = SqlDbType.BigInt

    Public Const FieldTypefldMSANVDSNPrefix = SqlDbType.VarChar

    Public Const FieldTypefldLotLineNo = SqlDbType.Int

    ''' <summary>
    ''' This is Bit like the other flag fields, so it reads back as a Boolean.
    ''' </summary>
    Public Const FieldTypefldEnableHideCredit = SqlDbType.Bit

End Class
