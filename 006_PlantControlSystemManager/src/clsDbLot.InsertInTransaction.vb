' Adds one row to the Lot table and returns the identity value the database assigned to it. The
' shared Insert function builds a fixed, parameterised INSERT statement and binds one typed
' SqlParameter per column from its arguments, sending Nothing in nullable values and in most
' optional strings as DBNull. It executes that statement, then runs a second command on the same
' connection and transaction to read @@Identity and returns the result as a Long. The caller
' supplies an already open connection and, when it has begun a transaction, that same transaction,
' so both commands run inside it. Any failure other than a thread abort is rethrown as an
' ApplicationException that names the method and table and keeps the original exception as its
' inner exception.
Imports System.Data.SqlClient
Imports System.Data.SqlDbType

Partial Friend NotInheritable Class clsDbLot

#Region "Data layer methods"

#Region "Insert methods"

    ''' <summary>
    ''' Inserts a new record inside table "Lot" with the provided field values.
    ''' </summary>
    ''' <param name="scConnection">
    ''' An open SQL Connection. If execution is inside a transaction, it should be the connection of that transaction.
    ''' </param>
    ''' <param name="stTransaction">An existing SQL Transaction (when inside a transaction), otherwise null.</param>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, _
                                  ByVal stTransaction As SqlTransaction, _
                                          ByVal dtfldDate As Date, _
                                          ByVal intfldLotNumber As Integer, _
                                          ByVal dtfldDeliveryDate As Nullable(Of Date), _
                                          ByVal strfldPen As String, _
                                          ByVal lngfldProducerID As Nullable(Of Long), _
                                          ByVal lngfldAgentID As Nullable(Of Long), _
                                          ByVal blnfldNLISMode As Boolean, _
                                          ByVal shtfldSpecieCode As Short, _
                                          ByVal strfldGradeFedCode As String, _
                                          ByVal intfldHeadCount As Integer, _
                                          ByVal intfldHeadCondemned As Nullable(Of Integer), _
                                          ByVal intfldHeadDOA As Nullable(Of Integer), _
                                          ByVal strfldTailtag As String, _
                                          ByVal shtfldTrim As Short, _
                                          ByVal strfldNote As String, _
                                          ByVal decfldDefaultPriceKG As Decimal, _
                                          ByVal blnfldGSTExempt As Nullable(Of Boolean), _
                                          ByVal decfldLevyPerHead As Nullable(Of Decimal), _
                                          ByVal intfldWeighBillNo As Nullable(Of Integer), _
                                          ByVal strfldMSANo As String, _
                                          ByVal shtfldMSABreedPerc As Nullable(Of Short), _
                                          ByVal blnfldMSAHGPStatus As Nullable(Of Boolean), _
                                          ByVal blnfldMSARinseFlush As Nullable(Of Boolean), _
                                          ByVal blnfldMSAMilkFedVealer As Nullable(Of Boolean), _
                                          ByVal strfldMSAHungMethod As String, _
                                          ByVal blnfldLotProcessed As Boolean, _
                                          ByVal decfldLevyPecentage As Nullable(Of Decimal), _
                                          ByVal blnfldMSRequired As Nullable(Of Boolean), _
                                          ByVal decfldLevyPerKilo As Nullable(Of Decimal), _
                                          ByVal strfldTest As String, _
                                          ByVal strfldComment As String, _
                                          ByVal decfldLevyPHD As Nullable(Of Decimal), _
                                          ByVal lngfldHideCompanyID As Nullable(Of Long), _
                                          ByVal blnfldMSASaleyard As Nullable(Of Boolean), _
                                          ByVal lngfldProcessorID As Nullable(Of Long), _
                                          ByVal blnfldPrivateKill As Nullable(Of Boolean), _
                                          ByVal decfldFemalePricePenalty As Nullable(Of Decimal), _
                                          ByVal strfldLotOrganicRegistrtionNo As String, _
                                          ByVal blnfldLotServiceKill As Nullable(Of Boolean), _
                                          ByVal strfldLotOrderNo As String, _
                                          ByVal strfldLotAdjustmentNote As String, _
                                          ByVal decfldLotAdjustmentPrice As Nullable(Of Decimal), _
                                          ByVal blnfldLotAdjustmentGST As Nullable(Of Boolean), _
                                          ByVal strfldPricingCode As String, _
                                          ByVal strfldLotFileMSA As String, _
                                          ByVal strfldLotFileNVD As String, _
                                          ByVal strfldLotFileOrganic As String, _
                                          ByVal decfldLotLevyBIO As Nullable(Of Decimal), _
                                          ByVal blnfldLotExport As Nullable(Of Boolean), _
                                          ByVal strfldLotTimeOwned As String, _
                                          ByVal blnfldLotVendorBread As Nullable(Of Boolean), _
                                          ByVal strfldLotBrand As String, _
                                          ByVal blnfldLotNLISUploaded As Nullable(Of Boolean), _
                                          ByVal strfldMSAFeedType As String, _
                                          ByVal intfldMSANoDaysOnFeed As Nullable(Of Integer), _
                                          ByVal intfldMSAVendorDecCount As Nullable(Of Integer), _
                                          ByVal lngfldMSAVendorDecSerial As Nullable(Of Long), _
                                          ByVal strfldMSANVDSNPrefix As String, _
                                          ByVal intfldLotLineNo As Nullable(Of Integer), _
                                          ByVal blnfldEnableHideCredit As Nullable(Of Boolean)) As Long

        ' Holds the new row's identity and is set only after both commands succeed. Any exception
        ' leaves the function before the Return, so a caller never receives the initial zero from
        ' a failed insert.
        Dim lngReturnValue As Long

        ' One Try covers both the insert and the identity read, so a failure in either goes
        ' through the same wrapping Catch. Nothing here rolls back the inserted row on error; that
        ' is left to whoever owns stTransaction, or to autocommit when there is none.
        Try

            '****************************************************
            '*** Insert Record
            '****************************************************

            Dim strSQL As String

            ' The column list and the VALUES list are matched by position, and each @name must
            ' also match a parameter added in the block below. Adding or removing a column
            ' therefore means changing the argument list, both lists here and the Parameters block
            ' together, or SQL Server rejects the statement. Column names are used exactly as they
            ' stand, spelling included, because they have to match the table. Only placeholders
            ' carry data, so argument text never becomes part of the SQL.
            strSQL = "INSERT INTO [Lot] (" & _
                     "[fldDate]" & _
                     ", [fldLotNumber]" & _
                     ", [fldDeliveryDate]" & _
                     ", [fldPen]" & _
                     ", [fldProducerID]" & _
                     ", [fldAgentID]" & _
                     ", [fldNLISMode]" & _
                     ", [fldSpecieCode]" & _
                     ", [fldGradeFedCode]" & _
                     ", [fldHeadCount]" & _
                     ", [fldHeadCondemned]" & _
                     ", [fldHeadDOA]" & _
                     ", [fldTailtag]" & _
                     ", [fldTrim]" & _
                     ", [fldNote]" & _
                     ", [fldDefaultPriceKG]" & _
                     ", [fldGSTExempt]" & _
                     ", [fldLevyPerHead]" & _
                     ", [fldWeighBillNo]" & _
                     ", [fldMSANo]" & _
                     ", [fldMSABreedPerc]" & _
                     ", [fldMSAHGPStatus]" & _
                     ", [fldMSARinseFlush]" & _
                     ", [fldMSAMilkFedVealer]" & _
                     ", [fldMSAHungMethod]" & _
                     ", [fldLotProcessed]" & _
                     ", [fldLevyPecentage]" & _
                     ", [fldMSRequired]" & _
                     ", [fldLevyPerKilo]" & _
                     ", [fldTest]" & _
                     ", [fldComment]" & _
                     ", [fldLevyPHD]" & _
                     ", [fldHideCompanyID]" & _
                     ", [fldMSASaleyard]" & _
                     ", [fldProcessorID]" & _
                     ", [fldPrivateKill]" & _
                     ", [fldFemalePricePenalty]" & _
                     ", [fldLotOrganicRegistrtionNo]" & _
                     ", [fldLotServiceKill]" & _
                     ", [fldLotOrderNo]" & _
                     ", [fldLotAdjustmentNote]" & _
                     ", [fldLotAdjustmentPrice]" & _
                     ", [fldLotAdjustmentGST]" & _
                     ", [fldPricingCode]" & _
                     ", [fldLotFileMSA]" & _
                     ", [fldLotFileNVD]" & _
                     ", [fldLotFileOrganic]" & _
                     ", [fldLotLevyBIO]" & _
                     ", [fldLotExport]" & _
                     ", [fldLotTimeOwned]" & _
                     ", [fldLotVendorBread]" & _
                     ", [fldLotBrand]" & _
                     ", [fldLotNLISUploaded]" & _
                     ", [fldMSAFeedType]" & _
                     ", [fldMSANoDaysOnFeed]" & _
                     ", [fldMSAVendorDecCount]" & _
                     ", [fldMSAVendorDecSerial]" & _
                     ", [fldMSANVDSNPrefix]" & _
                     ", [fldLotLineNo]" & _
                     ", [fldEnableHideCredit]" & _
                     ") VALUES (" & _
                     "@fldDate" & _
                     ", @fldLotNumber" & _
                     ", @fldDeliveryDate" & _
                     ", @fldPen" & _
                     ", @fldProducerID" & _
                     ", @fldAgentID" & _
                     ", @fldNLISMode" & _
                     ", @fldSpecieCode" & _
                     ", @fldGradeFedCode" & _
                     ", @fldHeadCount" & _
                     ", @fldHeadCondemned" & _
                     ", @fldHeadDOA" & _
                     ", @fldTailtag" & _
                     ", @fldTrim" & _
                     ", @fldNote" & _
                     ", @fldDefaultPriceKG" & _
                     ", @fldGSTExempt" & _
                     ", @fldLevyPerHead" & _
                     ", @fldWeighBillNo" & _
                     ", @fldMSANo" & _
                     ", @fldMSABreedPerc" & _
                     ", @fldMSAHGPStatus" & _
                     ", @fldMSARinseFlush" & _
                     ", @fldMSAMilkFedVealer" & _
                     ", @fldMSAHungMethod" & _
                     ", @fldLotProcessed" & _
                     ", @fldLevyPecentage" & _
                     ", @fldMSRequired" & _
                     ", @fldLevyPerKilo" & _
                     ", @fldTest" & _
                     ", @fldComment" & _
                     ", @fldLevyPHD" & _
                     ", @fldHideCompanyID" & _
                     ", @fldMSASaleyard" & _
                     ", @fldProcessorID" & _
                     ", @fldPrivateKill" & _
                     ", @fldFemalePricePenalty" & _
                     ", @fldLotOrganicRegistrtionNo" & _
                     ", @fldLotServiceKill" & _
                     ", @fldLotOrderNo" & _
                     ", @fldLotAdjustmentNote" & _
                     ", @fldLotAdjustmentPrice" & _
                     ", @fldLotAdjustmentGST" & _
                     ", @fldPricingCode" & _
                     ", @fldLotFileMSA" & _
                     ", @fldLotFileNVD" & _
                     ", @fldLotFileOrganic" & _
                     ", @fldLotLevyBIO" & _
                     ", @fldLotExport" & _
                     ", @fldLotTimeOwned" & _
                     ", @fldLotVendorBread" & _
                     ", @fldLotBrand" & _
                     ", @fldLotNLISUploaded" & _
                     ", @fldMSAFeedType" & _
                     ", @fldMSANoDaysOnFeed" & _
                     ", @fldMSAVendorDecCount" & _
                     ", @fldMSAVendorDecSerial" & _
                     ", @fldMSANVDSNPrefix" & _
                     ", @fldLotLineNo" & _
                     ", @fldEnableHideCredit" & _
                     ")"

            ' SqlClient refuses to run a command on a connection with a pending transaction unless
            ' the command carries that transaction, so stTransaction must be the caller's current
            ' one. When it is Nothing, the statement runs under autocommit. Using disposes only
            ' the command; the caller's connection stays open for the identity query and for
            ' whatever the caller does next.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                ' The timeout is in seconds. A lock wait or a slow insert longer than 30 seconds
                ' raises a SqlException, which the general Catch wraps.
                cmdToExecute.CommandTimeout = 30

                ' Every Add names an explicit SqlDbType instead of letting SqlClient infer one:
                ' Date goes as DateTime, Decimal as Money, Short as SmallInt, Long as BigInt and
                ' Boolean as Bit. Each name here must match a placeholder in strSQL exactly, and
                ' each branch of an If adds the parameter exactly once.
                With cmdToExecute.Parameters
                    ' Date is a value type, so a caller passing Nothing delivers its default of
                    ' year 1. That lies before the earliest SQL DateTime value, so SqlClient
                    ' raises an overflow error when the command runs, and the Catch reports it as
                    ' an insert failure.
                    .Add("@fldDate", SqlDbType.DateTime).Value = dtfldDate
                    .Add("@fldLotNumber", SqlDbType.Int).Value = intfldLotNumber
                    ' Nullable arguments all follow this pattern. Nothing is sent as DBNull.Value
                    ' so the column is stored as SQL NULL; otherwise the boxed Nullable carries
                    ' only its inner value. For example, a delivery date with no value stores
                    ' NULL, while one holding a date sends that date as DateTime.
                    If dtfldDeliveryDate Is Nothing Then
                        .Add("@fldDeliveryDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Add("@fldDeliveryDate", SqlDbType.DateTime).Value = dtfldDeliveryDate
                    End If
                    ' fldPen is assigned as given, without the Nothing-to-DBNull branch used for
                    ' the optional strings further down. fldGradeFedCode, fldTailtag, fldNote and
                    ' fldMSANo are handled the same way. VarChar is declared without a size, so
                    ' SqlClient sizes each string parameter from the value it receives.
                    .Add("@fldPen", SqlDbType.VarChar).Value = strfldPen
                    ' An absent producer ID is stored as NULL rather than as 0, so a lot with no
                    ' producer cannot be mistaken for one that refers to an ID of 0.
                    If lngfldProducerID Is Nothing Then
                        .Add("@fldProducerID", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        .Add("@fldProducerID", SqlDbType.BigInt).Value = lngfldProducerID
                    End If
                    ' The agent ID follows the same rule as the producer ID: Nothing gives NULL,
                    ' and any Long value is sent unchanged as BigInt.
                    If lngfldAgentID Is Nothing Then
                        .Add("@fldAgentID", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        .Add("@fldAgentID", SqlDbType.BigInt).Value = lngfldAgentID
                    End If
                    ' A Bit parameter stores True as 1 and False as 0. This flag is a plain
                    ' Boolean, so it can never be NULL, unlike the nullable flags later in the
                    ' list.
                    .Add("@fldNLISMode", SqlDbType.Bit).Value = blnfldNLISMode
                    ' The Short type already limits the specie code to SmallInt's range of -32768
                    ' to 32767, so no range check is needed before binding.
                    .Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                    .Add("@fldGradeFedCode", SqlDbType.VarChar).Value = strfldGradeFedCode
                    ' The head count is always bound because Integer cannot be Nothing. The
                    ' condemned and dead-on-arrival counts that follow are nullable and may be
                    ' stored as NULL.
                    .Add("@fldHeadCount", SqlDbType.Int).Value = intfldHeadCount
                    If intfldHeadCondemned Is Nothing Then
                        .Add("@fldHeadCondemned", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Add("@fldHeadCondemned", SqlDbType.Int).Value = intfldHeadCondemned
                    End If
                    If intfldHeadDOA Is Nothing Then
                        .Add("@fldHeadDOA", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Add("@fldHeadDOA", SqlDbType.Int).Value = intfldHeadDOA
                    End If
                    .Add("@fldTailtag", SqlDbType.VarChar).Value = strfldTailtag
                    ' fldTrim is a plain Short bound as SmallInt, so it is always sent and never
                    ' NULL.
                    .Add("@fldTrim", SqlDbType.SmallInt).Value = shtfldTrim
                    .Add("@fldNote", SqlDbType.VarChar).Value = strfldNote
                    ' Money is fixed-point with four decimal places and a range of roughly plus or
                    ' minus 922 trillion. A Decimal outside that range fails when the command
                    ' runs. This price is not nullable and is always sent.
                    .Add("@fldDefaultPriceKG", SqlDbType.Money).Value = decfldDefaultPriceKG
                    ' Nullable Boolean flags give three stored states: NULL when the argument is
                    ' Nothing, 0 for False and 1 for True.
                    If blnfldGSTExempt Is Nothing Then
                        .Add("@fldGSTExempt", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Add("@fldGSTExempt", SqlDbType.Bit).Value = blnfldGSTExempt
                    End If
                    ' Levy amounts use Money like the default price. The per-head levy stays NULL
                    ' when absent instead of being stored as zero.
                    If decfldLevyPerHead Is Nothing Then
                        .Add("@fldLevyPerHead", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldLevyPerHead", SqlDbType.Money).Value = decfldLevyPerHead
                    End If
                    ' The weigh-bill number is optional. Nothing stores NULL, and a value is sent
                    ' as Int.
                    If intfldWeighBillNo Is Nothing Then
                        .Add("@fldWeighBillNo", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Add("@fldWeighBillNo", SqlDbType.Int).Value = intfldWeighBillNo
                    End If
                    .Add("@fldMSANo", SqlDbType.VarChar).Value = strfldMSANo
                    ' A Short? fits SmallInt directly. Nothing stores NULL, so the breed
                    ' percentage may be left unset.
                    If shtfldMSABreedPerc Is Nothing Then
                        .Add("@fldMSABreedPerc", SqlDbType.SmallInt).Value = DBNull.Value
                    Else
                        .Add("@fldMSABreedPerc", SqlDbType.SmallInt).Value = shtfldMSABreedPerc
                    End If
                    If blnfldMSAHGPStatus Is Nothing Then
                        .Add("@fldMSAHGPStatus", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Add("@fldMSAHGPStatus", SqlDbType.Bit).Value = blnfldMSAHGPStatus
                    End If
                    If blnfldMSARinseFlush Is Nothing Then
                        .Add("@fldMSARinseFlush", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Add("@fldMSARinseFlush", SqlDbType.Bit).Value = blnfldMSARinseFlush
                    End If
                    If blnfldMSAMilkFedVealer Is Nothing Then
                        .Add("@fldMSAMilkFedVealer", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Add("@fldMSAMilkFedVealer", SqlDbType.Bit).Value = blnfldMSAMilkFedVealer
                    End If
                    ' From here on, optional strings are checked for a Nothing reference and sent
                    ' as DBNull in that case. Any other string is sent as VarChar unchanged.
                    If strfldMSAHungMethod Is Nothing Then
                        .Add("@fldMSAHungMethod", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldMSAHungMethod", SqlDbType.VarChar).Value = strfldMSAHungMethod
                    End If
                    ' fldLotProcessed is a plain Boolean, so a new lot always gets a definite 0 or
                    ' 1 here.
                    .Add("@fldLotProcessed", SqlDbType.Bit).Value = blnfldLotProcessed
                    ' This levy is bound as Money like the other levies, so it keeps four decimal
                    ' places. The argument name and the column name keep their spelling as they
                    ' stand.
                    If decfldLevyPecentage Is Nothing Then
                        .Add("@fldLevyPecentage", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldLevyPecentage", SqlDbType.Money).Value = decfldLevyPecentage
                    End If
                    If blnfldMSRequired Is Nothing Then
                        .Add("@fldMSRequired", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Add("@fldMSRequired", SqlDbType.Bit).Value = blnfldMSRequired
                    End If
                    ' The per-kilo levy follows the Money pattern: Nothing stores NULL, and a
                    ' value is sent with Money's precision.
                    If decfldLevyPerKilo Is Nothing Then
                        .Add("@fldLevyPerKilo", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldLevyPerKilo", SqlDbType.Money).Value = decfldLevyPerKilo
                    End If
                    If strfldTest Is Nothing Then
                        .Add("@fldTest", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldTest", SqlDbType.VarChar).Value = strfldTest
                    End If
                    If strfldComment Is Nothing Then
                        .Add("@fldComment", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldComment", SqlDbType.VarChar).Value = strfldComment
                    End If
                    If decfldLevyPHD Is Nothing Then
                        .Add("@fldLevyPHD", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldLevyPHD", SqlDbType.Money).Value = decfldLevyPHD
                    End If
                    ' Optional Long references such as the hide company ID go as BigInt. Nothing
                    ' stores NULL rather than a sentinel number.
                    If lngfldHideCompanyID Is Nothing Then
                        .Add("@fldHideCompanyID", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        .Add("@fldHideCompanyID", SqlDbType.BigInt).Value = lngfldHideCompanyID
                    End If
                    If blnfldMSASaleyard Is Nothing Then
                        .Add("@fldMSASaleyard", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Add("@fldMSASaleyard", SqlDbType.Bit).Value = blnfldMSASaleyard
                    End If
                    ' The processor ID follows the same BigInt pattern as the producer, agent and
                    ' hide company IDs.
                    If lngfldProcessorID Is Nothing Then
                        .Add("@fldProcessorID", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        .Add("@fldProcessorID", SqlDbType.BigInt).Value = lngfldProcessorID
                    End If
                    If blnfldPrivateKill Is Nothing Then
                        .Add("@fldPrivateKill", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Add("@fldPrivateKill", SqlDbType.Bit).Value = blnfldPrivateKill
                    End If
                    ' The female price penalty is a Decimal? bound as Money. Nothing stores NULL,
                    ' so "no penalty set" stays distinct from a penalty of zero.
                    If decfldFemalePricePenalty Is Nothing Then
                        .Add("@fldFemalePricePenalty", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldFemalePricePenalty", SqlDbType.Money).Value = decfldFemalePricePenalty
                    End If
                    ' The registration number uses the optional-string pattern, and the name is
                    ' used exactly as it stands in both the argument and the column.
                    If strfldLotOrganicRegistrtionNo Is Nothing Then
                        .Add("@fldLotOrganicRegistrtionNo", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldLotOrganicRegistrtionNo", SqlDbType.VarChar).Value = strfldLotOrganicRegistrtionNo
                    End If
                    If blnfldLotServiceKill Is Nothing Then
                        .Add("@fldLotServiceKill", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Add("@fldLotServiceKill", SqlDbType.Bit).Value = blnfldLotServiceKill
                    End If
                    If strfldLotOrderNo Is Nothing Then
                        .Add("@fldLotOrderNo", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldLotOrderNo", SqlDbType.VarChar).Value = strfldLotOrderNo
                    End If
                    If strfldLotAdjustmentNote Is Nothing Then
                        .Add("@fldLotAdjustmentNote", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldLotAdjustmentNote", SqlDbType.VarChar).Value = strfldLotAdjustmentNote
                    End If
                    ' The adjustment price and the adjustment GST flag just below are independent
                    ' nullable values. Either can be NULL while the other is set, and this code
                    ' does not check them against each other.
                    If decfldLotAdjustmentPrice Is Nothing Then
                        .Add("@fldLotAdjustmentPrice", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldLotAdjustmentPrice", SqlDbType.Money).Value = decfldLotAdjustmentPrice
                    End If
                    If blnfldLotAdjustmentGST Is Nothing Then
                        .Add("@fldLotAdjustmentGST", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Add("@fldLotAdjustmentGST", SqlDbType.Bit).Value = blnfldLotAdjustmentGST
                    End If
                    If strfldPricingCode Is Nothing Then
                        .Add("@fldPricingCode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldPricingCode", SqlDbType.VarChar).Value = strfldPricingCode
                    End If
                    ' The three file fields (MSA, NVD and organic) are each stored as VarChar
                    ' text, or as NULL when the argument is Nothing.
                    If strfldLotFileMSA Is Nothing Then
                        .Add("@fldLotFileMSA", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldLotFileMSA", SqlDbType.VarChar).Value = strfldLotFileMSA
                    End If
                    If strfldLotFileNVD Is Nothing Then
                        .Add("@fldLotFileNVD", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldLotFileNVD", SqlDbType.VarChar).Value = strfldLotFileNVD
                    End If
                    If strfldLotFileOrganic Is Nothing Then
                        .Add("@fldLotFileOrganic", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldLotFileOrganic", SqlDbType.VarChar).Value = strfldLotFileOrganic
                    End If
                    ' This Money levy follows the same nullable pattern as the other levies.
                    If decfldLotLevyBIO Is Nothing Then
                        .Add("@fldLotLevyBIO", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldLotLevyBIO", SqlDbType.Money).Value = decfldLotLevyBIO
                    End If
                    If blnfldLotExport Is Nothing Then
                        .Add("@fldLotExport", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Add("@fldLotExport", SqlDbType.Bit).Value = blnfldLotExport
                    End If
                    If strfldLotTimeOwned Is Nothing Then
                        .Add("@fldLotTimeOwned", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldLotTimeOwned", SqlDbType.VarChar).Value = strfldLotTimeOwned
                    End If
                    If blnfldLotVendorBread Is Nothing Then
                        .Add("@fldLotVendorBread", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Add("@fldLotVendorBread", SqlDbType.Bit).Value = blnfldLotVendorBread
                    End If
                    If strfldLotBrand Is Nothing Then
                        .Add("@fldLotBrand", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldLotBrand", SqlDbType.VarChar).Value = strfldLotBrand
                    End If
                    If blnfldLotNLISUploaded Is Nothing Then
                        .Add("@fldLotNLISUploaded", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Add("@fldLotNLISUploaded", SqlDbType.Bit).Value = blnfldLotNLISUploaded
                    End If
                    If strfldMSAFeedType Is Nothing Then
                        .Add("@fldMSAFeedType", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldMSAFeedType", SqlDbType.VarChar).Value = strfldMSAFeedType
                    End If
                    ' Nullable counts such as days on feed go as Int. Nothing stores NULL, which
                    ' is kept distinct from a count of 0.
                    If intfldMSANoDaysOnFeed Is Nothing Then
                        .Add("@fldMSANoDaysOnFeed", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Add("@fldMSANoDaysOnFeed", SqlDbType.Int).Value = intfldMSANoDaysOnFeed
                    End If
                    If intfldMSAVendorDecCount Is Nothing Then
                        .Add("@fldMSAVendorDecCount", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Add("@fldMSAVendorDecCount", SqlDbType.Int).Value = intfldMSAVendorDecCount
                    End If
                    ' The vendor declaration serial is a Long? sent as BigInt, so it can hold
                    ' values beyond Int's range of about 2.1 billion.
                    If lngfldMSAVendorDecSerial Is Nothing Then
                        .Add("@fldMSAVendorDecSerial", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        .Add("@fldMSAVendorDecSerial", SqlDbType.BigInt).Value = lngfldMSAVendorDecSerial
                    End If
                    If strfldMSANVDSNPrefix Is Nothing Then
                        .Add("@fldMSANVDSNPrefix", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldMSANVDSNPrefix", SqlDbType.VarChar).Value = strfldMSANVDSNPrefix
                    End If
                    If intfldLotLineNo Is Nothing Then
                        .Add("@fldLotLineNo", SqlDbType.Int).Value = DBNull.Value
                    Else
                        .Add("@fldLotLineNo", SqlDbType.Int).Value = intfldLotLineNo
                    End If
                    ' This is the last parameter added. After it, every placeholder in strSQL has
                    ' exactly one matching parameter.
                    If blnfldEnableHideCredit Is Nothing Then
                        .Add("@fldEnableHideCredit", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Add("@fldEnableHideCredit", SqlDbType.Bit).Value = blnfldEnableHideCredit
                    End If

                End With

                ' ExecuteNonQuery returns the number of affected rows, and that number is ignored
                ' here. A constraint, type or timeout error raises a SqlException instead, which
                ' skips the identity read and goes straight to the general Catch.
                cmdToExecute.ExecuteNonQuery()

            End Using

            '****************************************************
            '*** Get Insert Record ID
            '****************************************************

            'Return the last inserted Identity
            Using cmdToExecute As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

                ' @@Identity returns the last identity value created on this connection, so it is
                ' read right after the insert on the same connection and transaction. The result
                ' is a numeric value, and CLng converts it to Long. If no identity value exists,
                ' the scalar is DBNull, CLng throws, and the Catch wraps that error.
                cmdToExecute.CommandTimeout = 30

                'This value should be returned from the function.
                lngReturnValue = CLng(cmdToExecute.ExecuteScalar())

            End Using

        Catch exp As System.Threading.ThreadAbortException

            ' A thread abort is rethrown as it is, so it is not wrapped into an
            ' ApplicationException like other failures.
            Throw

        Catch exp As System.Exception

            ' The message prefixes the original text with the method and table. For example, a
            ' SqlException with message M becomes "clsDbLot.Insert: Error inserting record to
            ' table "Lot": M". The original stays as InnerException, so its type, SQL error number
            ' and stack trace remain available to callers.
            Throw New ApplicationException("clsDbLot.Insert: " & _
                                           "Error inserting record to table ""Lot"": " & _
                                           exp.Message, exp)

        End Try

        ' Reached only when both commands completed, so the value is the identity read for this
        ' insert.
        Return lngReturnValue

    End Function

#End Region

#End Region

End Class
