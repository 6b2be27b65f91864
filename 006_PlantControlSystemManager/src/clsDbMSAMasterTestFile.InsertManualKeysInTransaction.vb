' Writes one row of manually entered key values into the MSAMasterTestFile table, inside a SQL
' Server transaction that the caller supplies. InsertManualKeys builds a single parameterised
' INSERT statement that lists the target columns, with a matching @ placeholder for each in the
' VALUES clause. It then binds those placeholders by name to the values that the typed row returns
' for the class's FieldName constants, and executes the statement once. The command runs on the
' caller's open connection and inside the caller's transaction, so committing or rolling back
' stays with the caller. Failures other than a thread abort come back as an ApplicationException
' that wraps the original error.
Partial Friend NotInheritable Class clsDbMSAMasterTestFile

#Region "Public Methods"

    ''' -----------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Inserts the Manual Keys to the table: "MSAMasterTestFile".
    ''' </summary>
    ''' <param name="scConnection">The Connection to the database where the "MSAMasterTestFile" table sits.
    ''' </param>
    ''' <param name="stTransaction">The Transaction to which this load belongs.</param>
    ''' <param name="drRow">The Row that contains the Manual Key values.</param>
    ''' -----------------------------------------------------------------------------------------------------------
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, _
                                       ByVal stTransaction As SqlClient.SqlTransaction, _
                                       ByVal drRow As clsDbMSAMasterTestFile.clsDrMSAMasterTestFile)
        ' Building the statement, binding the values and executing all sit inside one Try, so any
        ' failure reaches the same handlers below. This includes an error reading the row, a value
        ' that cannot convert to its declared type, or a server error. The caller must pass an
        ' open connection and a transaction started on that same connection. SqlClient refuses to
        ' run a command on a connection with a pending local transaction unless the command
        ' carries that transaction, which is why the transaction goes into the SqlCommand
        ' constructor. Nothing here rolls back on error, so the caller decides what happens to
        ' rows already written in the transaction.
        Try
            'Create the SQL statement to insert the row.
            Dim myQuery As String = "INSERT INTO [MSAMasterTestFile] (" & _
                                    "[EQSREF], " & _
                                    "[Plant], " & _
                                    "[Killdate], " & _
                                    "[BodyNo], " & _
                                    "[Producer], " & _
                                    "[StratCode], " & _
                                    "[BoningGroup], " & _
                                    "[DaysAge], " & _
                                    "[Grader], " & _
                                    "[GradeDate], " & _
                                    "[LeftSideScanTime], " & _
                                    "[RightSideScanTime], " & _
                                    "[Hang], " & _
                                    "[HGP], " & _
                                    "[Sex], " & _
                                    "[Dent], " & _
                                    "[LeftSideHSCW], " & _
                                    "[RightSideHSCW], " & _
                                    "[HSCW], " & _
                                    "[Brand], " & _
                                    "[Dest], " & _
                                    "[VersionNo], " & _
                                    "[P8], " & _
                                    "[Lot], " & _
                                    "[TBC], " & _
                                    "[HumpCold], " & _
                                    "[EMA], " & _
                                    "[OSSCold], " & _
                                    "[AUSMB], " & _
                                    "[MSAMB], " & _
                                    "[MC], " & _
                                    "[FC], " & _
                                    "[RFTCold], " & _
                                    "[PH], " & _
                                    "[LoinTEMP], " & _
                                    "[MFV], " & _
                                    "[Rinse], " & _
                                    "[SaleYard], " & _
                                    "[RIB], " & _
                                    "[GradeCode], " & _
                                    "[SPN081GRL], " & _
                                    "[TDR062GRL], " & _
                                    "[CUB045GRL], " & _
                                    "[STA045GRL], " & _
                                    "[STP045GRL], " & _
                                    "[OYS036GRL], " & _
                                    "[BLD096GRL], " & _
                                    "[RMP131GRL], " & _
                                    "[RMP231GRL], " & _
                                    "[KNU066GRL], " & _
                                    "[KNU099GRL], " & _
                                    "[EYE075GRL], " & _
                                    "[TOP001GRL], " & _
                                    "[TOP033GRL], " & _
                                    "[TOP073GRL], " & _
                                    "[SPN081RST], " & _
                                    "[TDR062RST], " & _
                                    "[CUB045RST], " & _
                                    "[STA045RST], " & _
                                    "[STP045RST], " & _
                                    "[OYS036RST], " & _
                                    "[BLD096RST], " & _
                                    "[CTR085RST], " & _
                                    "[RMP131RST], " & _
                                    "[RMP231RST], " & _
                                    "[KNU066RST], " & _
                                    "[KNU099RST], " & _
                                    "[OUT005RST], " & _
                                    "[EYE075RST], " & _
                                    "[TOP073RST], " & _
                                    "[CHK078RST], " & _
                                    "[SPN081SFR], " & _
                                    "[TDR034SFR], " & _
                                    "[TDR062SFR], " & _
                                    "[CUB045SFR], " & _
                                    "[STA045SFR], " & _
                                    "[STP045SFR], " & _
                                    "[OYS036SFR], " & _
                                    "[BLD095SFR], " & _
                                    "[BLD096SFR], " & _
                                    "[CTR085SFR], " & _
                                    "[RMP131SFR], " & _
                                    "[RMP231SFR], " & _
                                    "[RMP005SFR], " & _
                                    "[RMP032SFR], " & _
                                    "[RMP087SFR], " & _
                                    "[KNU066SFR], " & _
                                    "[KNU098SFR], " & _
                                    "[KNU099SFR], " & _
                                    "[KNU100SFR], " & _
                                    "[OUT005SFR], " & _
                                    "[OUT029SFR], " & _
                                    "[EYE075SFR], " & _
                                    "[TOP001SFR], " & _
                                    "[TOP033SFR], " & _
                                    "[TOP073SFR], " & _
                                    "[CHK068SFR], " & _
                                    "[CHK074SFR], " & _
                                    "[CHK078SFR], " & _
                                    "[CHK081SFR], " & _
                                    "[CHK082SFR], " & _
                                    "[TFL051SFR], " & _
                                    "[TFL052SFR], " & _
                                    "[TFL064SFR], " & _
                                    "[RIB041SFR], " & _
                                    "[BRI056SFR], " & _
                                    "[BRI057SFR], " & _
                                    "[INT037SFR], " & _
                                    "[SPN081TSL], " & _
                                    "[CUB045TSL], " & _
                                    "[STA045TSL], " & _
                                    "[STP045TSL], " & _
                                    "[OYS036TSL], " & _
                                    "[BLD096TSL], " & _
                                    "[CTR085TSL], " & _
                                    "[RMP131TSL], " & _
                                    "[RMP231TSL], " & _
                                    "[RMP005TSL], " & _
                                    "[KNU066TSL], " & _
                                    "[KNU098TSL], " & _
                                    "[KNU099TSL], " & _
                                    "[KNU100TSL], " & _
                                    "[OUT005TSL], " & _
                                    "[OUT029TSL], " & _
                                    "[EYE075TSL], " & _
                                    "[TOP001TSL], " & _
                                    "[TOP033TSL], " & _
                                    "[TOP073TSL], " & _
                                    "[CHK068TSL], " & _
                                    "[CHK074TSL], " & _
                                    "[CHK078TSL], " & _
                                    "[BRI056TSL], " & _
                                    "[BRI057TSL], " & _
                                    "[BLD096SC], " & _
                                    "[CTR085SC], " & _
                                    "[KNU066SC], " & _
                                    "[KNU098SC], " & _
                                    "[KNU099SC], " & _
                                    "[KNU100SC], " & _
                                    "[OUT005SC], " & _
                                    "[OUT029SC], " & _
                                    "[EYE075SC], " & _
                                    "[TOP001SC], " & _
                                    "[TOP033SC], " & _
                                    "[TOP073SC], " & _
                                    "[CHK078SC], " & _
                                    "[TFL051SC], " & _
                                    "[TFL064SC], " & _
                                    "[BRI056SC], " & _
                                    "[BRI057SC], " & _
                                    "[FQshinSC], " & _
                                    "[HQshinSC], " & _
                                    "[OUT005CN], " & _
                                    "[EYE075CN], " & _
                                    "[BRI056CN], " & _
                                    "[TDR034GRL], " & _
                                    "[TDR063GRL], " & _
                                    "[RMP005GRL], " & _
                                    "[CHK074GRL], " & _
                                    "[CHK078GRL], " & _
                                    "[RMP087RST], " & _
                                    "[CHK074RST], " & _
                                    "[TDR062TSL], " & _
                                    "[RMP032TSL], " & _
                                    "[RMP087TSL], " & _
                                    "[CHK081TSL], " & _
                                    "[CHK082TSL], " & _
                                    "[TFL052TSL], " & _
                                    "[TFL064TSL], " & _
                                    "[RMP131SC], " & _
                                    "[RMP087SC], " & _
                                    "[CHK068SC], " & _
                                    "[CHK074SC], " & _
                                    "[CHK081SC], " & _
                                    "[TFL052SC], " & _
                                    "[NLIS], " & _
                                    "[Yield], " & _
                                    "[GradeMethod], " & _
                                    "[HumpHot], " & _
                                    "[OSSHot], " & _
                                    "[RFTHot], " & _
                                    "[OUT005GRL], " & _
                                    "[RMP005RST])" & _
                                    " VALUES (" & _
                                    "@EQSREF, " & _
                                    "@Plant, " & _
                                    "@Killdate, " & _
                                    "@BodyNo, " & _
                                    "@Producer, " & _
                                    "@StratCode, " & _
                                    "@BoningGroup, " & _
                                    "@DaysAge, " & _
                                    "@Grader, " & _
                                    "@GradeDate, " & _
                                    "@LeftSideScanTime, " & _
                                    "@RightSideScanTime, " & _
                                    "@Hang, " & _
                                    "@HGP, " & _
                                    "@Sex, " & _
                                    "@Dent, " & _
                                    "@LeftSideHSCW, " & _
                                    "@RightSideHSCW, " & _
                                    "@HSCW, " & _
                                    "@Brand, " & _
                                    "@Dest, " & _
                                    "@VersionNo, " & _
                                    "@P8, " & _
                                    "@Lot, " & _
                                    "@TBC, " & _
                                    "@HumpCold, " & _
                                    "@EMA, " & _
                                    "@OSSCold, " & _
                                    "@AUSMB, " & _
                                    "@MSAMB, " & _
                                    "@MC, " & _
                                    "@FC, " & _
                                    "@RFTCold, " & _
                                    "@PH, " & _
                                    "@LoinTEMP, " & _
                                    "@MFV, " & _
                                    "@Rinse, " & _
                                    "@SaleYard, " & _
                                    "@RIB, " & _
                                    "@GradeCode, " & _
                                    "@SPN081GRL, " & _
                                    "@TDR062GRL, " & _
                                    "@CUB045GRL, " & _
                                    "@STA045GRL, " & _
                                    "@STP045GRL, " & _
                                    "@OYS036GRL, " & _
                                    "@BLD096GRL, " & _
                                    "@RMP131GRL, " & _
                                    "@RMP231GRL, " & _
                                    "@KNU066GRL, " & _
                                    "@KNU099GRL, " & _
                                    "@EYE075GRL, " & _
                                    "@TOP001GRL, " & _
                                    "@TOP033GRL, " & _
                                    "@TOP073GRL, " & _
                                    "@SPN081RST, " & _
                                    "@TDR062RST, " & _
                                    "@CUB045RST, " & _
                                    "@STA045RST, " & _
                                    "@STP045RST, " & _
                                    "@OYS036RST, " & _
                                    "@BLD096RST, " & _
                                    "@CTR085RST, " & _
                                    "@RMP131RST, " & _
                                    "@RMP231RST, " & _
                                    "@KNU066RST, " & _
                                    "@KNU099RST, " & _
                                    "@OUT005RST, " & _
                                    "@EYE075RST, " & _
                                    "@TOP073RST, " & _
                                    "@CHK078RST, " & _
                                    "@SPN081SFR, " & _
                                    "@TDR034SFR, " & _
                                    "@TDR062SFR, " & _
                                    "@CUB045SFR, " & _
                                    "@STA045SFR, " & _
                                    "@STP045SFR, " & _
                                    "@OYS036SFR, " & _
                                    "@BLD095SFR, " & _
                                    "@BLD096SFR, " & _
                                    "@CTR085SFR, " & _
                                    "@RMP131SFR, " & _
                                    "@RMP231SFR, " & _
                                    "@RMP005SFR, " & _
                                    "@RMP032SFR, " & _
                                    "@RMP087SFR, " & _
                                    "@KNU066SFR, " & _
                                    "@KNU098SFR, " & _
                                    "@KNU099SFR, " & _
                                    "@KNU100SFR, " & _
                                    "@OUT005SFR, " & _
                                    "@OUT029SFR, " & _
                                    "@EYE075SFR, " & _
                                    "@TOP001SFR, " & _
                                    "@TOP033SFR, " & _
                                    "@TOP073SFR, " & _
                                    "@CHK068SFR, " & _
                                    "@CHK074SFR, " & _
                                    "@CHK078SFR, " & _
                                    "@CHK081SFR, " & _
                                    "@CHK082SFR, " & _
                                    "@TFL051SFR, " & _
                                    "@TFL052SFR, " & _
                                    "@TFL064SFR, " & _
                                    "@RIB041SFR, " & _
                                    "@BRI056SFR, " & _
                                    "@BRI057SFR, " & _
                                    "@INT037SFR, " & _
                                    "@SPN081TSL, " & _
                                    "@CUB045TSL, " & _
                                    "@STA045TSL, " & _
                                    "@STP045TSL, " & _
                                    "@OYS036TSL, " & _
                                    "@BLD096TSL, " & _
                                    "@CTR085TSL, " & _
                                    "@RMP131TSL, " & _
                                    "@RMP231TSL, " & _
                                    "@RMP005TSL, " & _
                                    "@KNU066TSL, " & _
                                    "@KNU098TSL, " & _
                                    "@KNU099TSL, " & _
                                    "@KNU100TSL, " & _
                                    "@OUT005TSL, " & _
                                    "@OUT029TSL, " & _
                                    "@EYE075TSL, " & _
                                    "@TOP001TSL, " & _
                                    "@TOP033TSL, " & _
                                    "@TOP073TSL, " & _
                                    "@CHK068TSL, " & _
                                    "@CHK074TSL, " & _
                                    "@CHK078TSL, " & _
                                    "@BRI056TSL, " & _
                                    "@BRI057TSL, " & _
                                    "@BLD096SC, " & _
                                    "@CTR085SC, " & _
                                    "@KNU066SC, " & _
                                    "@KNU098SC, " & _
                                    "@KNU099SC, " & _
                                    "@KNU100SC, " & _
                                    "@OUT005SC, " & _
                                    "@OUT029SC, " & _
                                    "@EYE075SC, " & _
                                    "@TOP001SC, " & _
                                    "@TOP033SC, " & _
                                    "@TOP073SC, " & _
                                    "@CHK078SC, " & _
                                    "@TFL051SC, " & _
                                    "@TFL064SC, " & _
                                    "@BRI056SC, " & _
                                    "@BRI057SC, " & _
                                    "@FQshinSC, " & _
                                    "@HQshinSC, " & _
                                    "@OUT005CN, " & _
                                    "@EYE075CN, " & _
                                    "@BRI056CN, " & _
                                    "@TDR034GRL, " & _
                                    "@TDR063GRL, " & _
                                    "@RMP005GRL, " & _
                                    "@CHK074GRL, " & _
                                    "@CHK078GRL, " & _
                                    "@RMP087RST, " & _
                                    "@CHK074RST, " & _
                                    "@TDR062TSL, " & _
                                    "@RMP032TSL, " & _
                                    "@RMP087TSL, " & _
                                    "@CHK081TSL, " & _
                                    "@CHK082TSL, " & _
                                    "@TFL052TSL, " & _
                                    "@TFL064TSL, " & _
                                    "@RMP131SC, " & _
                                    "@RMP087SC, " & _
                                    "@CHK068SC, " & _
                                    "@CHK074SC, " & _
                                    "@CHK081SC, " & _
                                    "@TFL052SC, " & _
                                    "@NLIS, " & _
                                    "@Yield, " & _
                                    "@GradeMethod, " & _
                                    "@HumpHot, " & _
                                    "@OSSHot, " & _
                                    "@RFTHot, " & _
                                    "@OUT005GRL, " & _
                                    "@RMP005RST)"

            ' Set up the insert command and assign the parameters
            Using myCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(myQuery, scConnection, stTransaction)
                ' Thirty seconds matches the SqlClient default, so this line only makes the limit
                ' explicit. If the insert waits longer, for example behind locks held by other
                ' work, SqlClient raises a timeout SqlException, and the general handler wraps it
                ' like any other failure. Later in the block, ExecuteNonQuery's affected-row count
                ' is discarded, so returning without an exception is the only sign that the row
                ' was written.
                myCommand.CommandTimeout = 30

                'Assign the parameters to the command.
                myCommand.Parameters.Add("@EQSREF", SqlDbType.Float).Value = drRow(FieldNameEQSREF)
                ' Parameters are matched to placeholders by name, not by position, so the order of
                ' these Add calls need not follow the column list. What must hold is that every
                ' @name in the VALUES clause has an Add call here with the identical name;
                ' otherwise execution fails with an undeclared-variable error. Each value comes
                ' from the typed row, indexed by a FieldName constant of this class, and is held
                ' as Object. SqlClient converts it to the declared SqlDbType only when
                ' ExecuteNonQuery runs, so conversion errors surface there and not at this point.
                myCommand.Parameters.Add("@Plant", SqlDbType.Float).Value = drRow(FieldNamePlant)
                ' Killdate is bound as Float, so the row must hold a value that converts to
                ' Double. A DateTime cannot be converted that way, and it would make the execute
                ' step fail and reach the general handler.
                myCommand.Parameters.Add("@Killdate", SqlDbType.Float).Value = drRow(FieldNameKilldate)
                ' A row field holding DBNull.Value is sent as SQL NULL, which the column must
                ' allow. A field whose value is Nothing behaves differently: SqlClient then treats
                ' the parameter as not supplied, and the INSERT fails naming that parameter before
                ' any row is written.
                myCommand.Parameters.Add("@BodyNo", SqlDbType.Float).Value = drRow(FieldNameBodyNo)
                myCommand.Parameters.Add("@Producer", SqlDbType.Float).Value = drRow(FieldNameProducer)
                myCommand.Parameters.Add("@StratCode", SqlDbType.Float).Value = drRow(FieldNameStratCode)
                ' This is the first text parameter. No Size is given for NVarChar, so SqlClient
                ' infers it from the value at execution; a three-character string such as "ABC"
                ' goes out with size 3. The column's declared length still governs storage, so a
                ' value longer than the column makes the INSERT fail with a truncation error
                ' rather than being silently cut.
                myCommand.Parameters.Add("@BoningGroup", SqlDbType.NVarChar).Value = drRow(FieldNameBoningGroup)
                ' Types alternate between Float and NVarChar through this first block, column by
                ' column. When adding or moving a field, copy the SqlDbType that belongs to its
                ' own column rather than the one used by the neighbouring line.
                myCommand.Parameters.Add("@DaysAge", SqlDbType.Float).Value = drRow(FieldNameDaysAge)
                myCommand.Parameters.Add("@Grader", SqlDbType.NVarChar).Value = drRow(FieldNameGrader)
                ' GradeDate is bound as Float, like Killdate, so the same numeric-only rule
                ' applies. The code does no date parsing or formatting of either value before
                ' binding.
                myCommand.Parameters.Add("@GradeDate", SqlDbType.Float).Value = drRow(FieldNameGradeDate)
                ' The two scan-time values go to separate Float columns. Nothing here compares
                ' them or requires one to be earlier than the other.
                myCommand.Parameters.Add("@LeftSideScanTime", SqlDbType.Float).Value = drRow(FieldNameLeftSideScanTime)
                myCommand.Parameters.Add("@RightSideScanTime", SqlDbType.Float).Value = drRow(FieldNameRightSideScanTime)
                ' Hang, HGP and Sex are text parameters. An empty string is sent as an empty
                ' nvarchar value, not as NULL, so queries that test these columns for NULL will
                ' not match it.
                myCommand.Parameters.Add("@Hang", SqlDbType.NVarChar).Value = drRow(FieldNameHang)
                myCommand.Parameters.Add("@HGP", SqlDbType.NVarChar).Value = drRow(FieldNameHGP)
                myCommand.Parameters.Add("@Sex", SqlDbType.NVarChar).Value = drRow(FieldNameSex)
                myCommand.Parameters.Add("@Dent", SqlDbType.Float).Value = drRow(FieldNameDent)
                ' The left-side, right-side and total HSCW values are bound independently from
                ' three row fields. The total is not recalculated from the sides here, so a row
                ' holding sides of 150 and 152 and a total of 300 is stored exactly as given. Any
                ' consistency between the three must come from whatever filled the row.
                myCommand.Parameters.Add("@LeftSideHSCW", SqlDbType.Float).Value = drRow(FieldNameLeftSideHSCW)
                myCommand.Parameters.Add("@RightSideHSCW", SqlDbType.Float).Value = drRow(FieldNameRightSideHSCW)
                myCommand.Parameters.Add("@HSCW", SqlDbType.Float).Value = drRow(FieldNameHSCW)
                ' Brand is numeric even though Dest after it is text. A string in the Brand field
                ' that is not a number fails conversion when the command executes and surfaces as
                ' the wrapped exception.
                myCommand.Parameters.Add("@Brand", SqlDbType.Float).Value = drRow(FieldNameBrand)
                myCommand.Parameters.Add("@Dest", SqlDbType.NVarChar).Value = drRow(FieldNameDest)
                ' VersionNo is copied from the row as a plain value. This method neither
                ' increments it nor compares it with an existing row, so no concurrency check
                ' happens on insert.
                myCommand.Parameters.Add("@VersionNo", SqlDbType.Float).Value = drRow(FieldNameVersionNo)
                myCommand.Parameters.Add("@P8", SqlDbType.Float).Value = drRow(FieldNameP8)
                myCommand.Parameters.Add("@Lot", SqlDbType.Float).Value = drRow(FieldNameLot)
                myCommand.Parameters.Add("@TBC", SqlDbType.NVarChar).Value = drRow(FieldNameTBC)
                ' From HumpCold through RFTCold, the measurements are sent as Float, with MC as
                ' the one text field among them. A Double such as 12.5 passes unchanged, while an
                ' Integer such as 12 is widened to 12.0 before it reaches the column.
                myCommand.Parameters.Add("@HumpCold", SqlDbType.Float).Value = drRow(FieldNameHumpCold)
                myCommand.Parameters.Add("@EMA", SqlDbType.Float).Value = drRow(FieldNameEMA)
                myCommand.Parameters.Add("@OSSCold", SqlDbType.Float).Value = drRow(FieldNameOSSCold)
                myCommand.Parameters.Add("@AUSMB", SqlDbType.Float).Value = drRow(FieldNameAUSMB)
                myCommand.Parameters.Add("@MSAMB", SqlDbType.Float).Value = drRow(FieldNameMSAMB)
                ' MC is text while FC right after it is Float. Check the Add line of each column
                ' rather than assuming that similar-looking neighbours share a type.
                myCommand.Parameters.Add("@MC", SqlDbType.NVarChar).Value = drRow(FieldNameMC)
                myCommand.Parameters.Add("@FC", SqlDbType.Float).Value = drRow(FieldNameFC)
                myCommand.Parameters.Add("@RFTCold", SqlDbType.Float).Value = drRow(FieldNameRFTCold)
                myCommand.Parameters.Add("@PH", SqlDbType.Float).Value = drRow(FieldNamePH)
                myCommand.Parameters.Add("@LoinTEMP", SqlDbType.Float).Value = drRow(FieldNameLoinTEMP)
                ' MFV, Rinse and SaleYard are text. A numeric value placed in one of these row
                ' fields is converted to its string form before sending, so an Integer 5 arrives
                ' as the text "5".
                myCommand.Parameters.Add("@MFV", SqlDbType.NVarChar).Value = drRow(FieldNameMFV)
                myCommand.Parameters.Add("@Rinse", SqlDbType.NVarChar).Value = drRow(FieldNameRinse)
                myCommand.Parameters.Add("@SaleYard", SqlDbType.NVarChar).Value = drRow(FieldNameSaleYard)
                ' RIB and GradeCode are the last Float parameters. From the next line to the end
                ' of the block, every parameter is NVarChar.
                myCommand.Parameters.Add("@RIB", SqlDbType.Float).Value = drRow(FieldNameRIB)
                myCommand.Parameters.Add("@GradeCode", SqlDbType.Float).Value = drRow(FieldNameGradeCode)
                ' This starts the first run of GRL-suffixed fields. Like the RST, SFR, TSL, SC and
                ' CN runs that follow, these are bound straight from the row with no parsing or
                ' validation, so an empty string is stored as empty and DBNull as NULL.
                myCommand.Parameters.Add("@SPN081GRL", SqlDbType.NVarChar).Value = drRow(FieldNameSPN081GRL)
                myCommand.Parameters.Add("@TDR062GRL", SqlDbType.NVarChar).Value = drRow(FieldNameTDR062GRL)
                myCommand.Parameters.Add("@CUB045GRL", SqlDbType.NVarChar).Value = drRow(FieldNameCUB045GRL)
                myCommand.Parameters.Add("@STA045GRL", SqlDbType.NVarChar).Value = drRow(FieldNameSTA045GRL)
                myCommand.Parameters.Add("@STP045GRL", SqlDbType.NVarChar).Value = drRow(FieldNameSTP045GRL)
                myCommand.Parameters.Add("@OYS036GRL", SqlDbType.NVarChar).Value = drRow(FieldNameOYS036GRL)
                myCommand.Parameters.Add("@BLD096GRL", SqlDbType.NVarChar).Value = drRow(FieldNameBLD096GRL)
                myCommand.Parameters.Add("@RMP131GRL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP131GRL)
                myCommand.Parameters.Add("@RMP231GRL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP231GRL)
                myCommand.Parameters.Add("@KNU066GRL", SqlDbType.NVarChar).Value = drRow(FieldNameKNU066GRL)
                myCommand.Parameters.Add("@KNU099GRL", SqlDbType.NVarChar).Value = drRow(FieldNameKNU099GRL)
                myCommand.Parameters.Add("@EYE075GRL", SqlDbType.NVarChar).Value = drRow(FieldNameEYE075GRL)
                myCommand.Parameters.Add("@TOP001GRL", SqlDbType.NVarChar).Value = drRow(FieldNameTOP001GRL)
                myCommand.Parameters.Add("@TOP033GRL", SqlDbType.NVarChar).Value = drRow(FieldNameTOP033GRL)
                myCommand.Parameters.Add("@TOP073GRL", SqlDbType.NVarChar).Value = drRow(FieldNameTOP073GRL)
                ' This is the first RST run. The column list and the VALUES list put these in the
                ' same sequence, and that positional pairing is what routes each value to its
                ' column. If a column is added to one list at a position that differs from its
                ' placeholder in the other, values land in the wrong columns without any error
                ' whenever the types are compatible.
                myCommand.Parameters.Add("@SPN081RST", SqlDbType.NVarChar).Value = drRow(FieldNameSPN081RST)
                myCommand.Parameters.Add("@TDR062RST", SqlDbType.NVarChar).Value = drRow(FieldNameTDR062RST)
                myCommand.Parameters.Add("@CUB045RST", SqlDbType.NVarChar).Value = drRow(FieldNameCUB045RST)
                myCommand.Parameters.Add("@STA045RST", SqlDbType.NVarChar).Value = drRow(FieldNameSTA045RST)
                myCommand.Parameters.Add("@STP045RST", SqlDbType.NVarChar).Value = drRow(FieldNameSTP045RST)
                myCommand.Parameters.Add("@OYS036RST", SqlDbType.NVarChar).Value = drRow(FieldNameOYS036RST)
                myCommand.Parameters.Add("@BLD096RST", SqlDbType.NVarChar).Value = drRow(FieldNameBLD096RST)
                myCommand.Parameters.Add("@CTR085RST", SqlDbType.NVarChar).Value = drRow(FieldNameCTR085RST)
                myCommand.Parameters.Add("@RMP131RST", SqlDbType.NVarChar).Value = drRow(FieldNameRMP131RST)
                myCommand.Parameters.Add("@RMP231RST", SqlDbType.NVarChar).Value = drRow(FieldNameRMP231RST)
                myCommand.Parameters.Add("@KNU066RST", SqlDbType.NVarChar).Value = drRow(FieldNameKNU066RST)
                myCommand.Parameters.Add("@KNU099RST", SqlDbType.NVarChar).Value = drRow(FieldNameKNU099RST)
                myCommand.Parameters.Add("@OUT005RST", SqlDbType.NVarChar).Value = drRow(FieldNameOUT005RST)
                myCommand.Parameters.Add("@EYE075RST", SqlDbType.NVarChar).Value = drRow(FieldNameEYE075RST)
                myCommand.Parameters.Add("@TOP073RST", SqlDbType.NVarChar).Value = drRow(FieldNameTOP073RST)
                myCommand.Parameters.Add("@CHK078RST", SqlDbType.NVarChar).Value = drRow(FieldNameCHK078RST)
                ' This is the SFR run. To add a new field in the middle of it, three edits must
                ' agree: the column name in the INSERT list, the placeholder at the same position
                ' in VALUES, and an Add call here with the same name and the right type.
                myCommand.Parameters.Add("@SPN081SFR", SqlDbType.NVarChar).Value = drRow(FieldNameSPN081SFR)
                myCommand.Parameters.Add("@TDR034SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTDR034SFR)
                myCommand.Parameters.Add("@TDR062SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTDR062SFR)
                myCommand.Parameters.Add("@CUB045SFR", SqlDbType.NVarChar).Value = drRow(FieldNameCUB045SFR)
                myCommand.Parameters.Add("@STA045SFR", SqlDbType.NVarChar).Value = drRow(FieldNameSTA045SFR)
                myCommand.Parameters.Add("@STP045SFR", SqlDbType.NVarChar).Value = drRow(FieldNameSTP045SFR)
                myCommand.Parameters.Add("@OYS036SFR", SqlDbType.NVarChar).Value = drRow(FieldNameOYS036SFR)
                myCommand.Parameters.Add("@BLD095SFR", SqlDbType.NVarChar).Value = drRow(FieldNameBLD095SFR)
                myCommand.Parameters.Add("@BLD096SFR", SqlDbType.NVarChar).Value = drRow(FieldNameBLD096SFR)
                myCommand.Parameters.Add("@CTR085SFR", SqlDbType.NVarChar).Value = drRow(FieldNameCTR085SFR)
                myCommand.Parameters.Add("@RMP131SFR", SqlDbType.NVarChar).Value = drRow(FieldNameRMP131SFR)
                myCommand.Parameters.Add("@RMP231SFR", SqlDbType.NVarChar).Value = drRow(FieldNameRMP231SFR)
                myCommand.Parameters.Add("@RMP005SFR", SqlDbType.NVarChar).Value = drRow(FieldNameRMP005SFR)
                myCommand.Parameters.Add("@RMP032SFR", SqlDbType.NVarChar).Value = drRow(FieldNameRMP032SFR)
                myCommand.Parameters.Add("@RMP087SFR", SqlDbType.NVarChar).Value = drRow(FieldNameRMP087SFR)
                myCommand.Parameters.Add("@KNU066SFR", SqlDbType.NVarChar).Value = drRow(FieldNameKNU066SFR)
                myCommand.Parameters.Add("@KNU098SFR", SqlDbType.NVarChar).Value = drRow(FieldNameKNU098SFR)
                myCommand.Parameters.Add("@KNU099SFR", SqlDbType.NVarChar).Value = drRow(FieldNameKNU099SFR)
                myCommand.Parameters.Add("@KNU100SFR", SqlDbType.NVarChar).Value = drRow(FieldNameKNU100SFR)
                myCommand.Parameters.Add("@OUT005SFR", SqlDbType.NVarChar).Value = drRow(FieldNameOUT005SFR)
                myCommand.Parameters.Add("@OUT029SFR", SqlDbType.NVarChar).Value = drRow(FieldNameOUT029SFR)
                myCommand.Parameters.Add("@EYE075SFR", SqlDbType.NVarChar).Value = drRow(FieldNameEYE075SFR)
                myCommand.Parameters.Add("@TOP001SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTOP001SFR)
                myCommand.Parameters.Add("@TOP033SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTOP033SFR)
                myCommand.Parameters.Add("@TOP073SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTOP073SFR)
                myCommand.Parameters.Add("@CHK068SFR", SqlDbType.NVarChar).Value = drRow(FieldNameCHK068SFR)
                myCommand.Parameters.Add("@CHK074SFR", SqlDbType.NVarChar).Value = drRow(FieldNameCHK074SFR)
                myCommand.Parameters.Add("@CHK078SFR", SqlDbType.NVarChar).Value = drRow(FieldNameCHK078SFR)
                myCommand.Parameters.Add("@CHK081SFR", SqlDbType.NVarChar).Value = drRow(FieldNameCHK081SFR)
                myCommand.Parameters.Add("@CHK082SFR", SqlDbType.NVarChar).Value = drRow(FieldNameCHK082SFR)
                myCommand.Parameters.Add("@TFL051SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTFL051SFR)
                myCommand.Parameters.Add("@TFL052SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTFL052SFR)
                myCommand.Parameters.Add("@TFL064SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTFL064SFR)
                myCommand.Parameters.Add("@RIB041SFR", SqlDbType.NVarChar).Value = drRow(FieldNameRIB041SFR)
                myCommand.Parameters.Add("@BRI056SFR", SqlDbType.NVarChar).Value = drRow(FieldNameBRI056SFR)
                myCommand.Parameters.Add("@BRI057SFR", SqlDbType.NVarChar).Value = drRow(FieldNameBRI057SFR)
                myCommand.Parameters.Add("@INT037SFR", SqlDbType.NVarChar).Value = drRow(FieldNameINT037SFR)
                ' This is the TSL run. TDR062TSL, RMP032TSL, RMP087TSL, CHK081TSL, CHK082TSL,
                ' TFL052TSL and TFL064TSL are not here; they are bound in the trailing run of
                ' later columns near the end. Search the whole block when looking for where a
                ' column is bound.
                myCommand.Parameters.Add("@SPN081TSL", SqlDbType.NVarChar).Value = drRow(FieldNameSPN081TSL)
                myCommand.Parameters.Add("@CUB045TSL", SqlDbType.NVarChar).Value = drRow(FieldNameCUB045TSL)
                myCommand.Parameters.Add("@STA045TSL", SqlDbType.NVarChar).Value = drRow(FieldNameSTA045TSL)
                myCommand.Parameters.Add("@STP045TSL", SqlDbType.NVarChar).Value = drRow(FieldNameSTP045TSL)
                myCommand.Parameters.Add("@OYS036TSL", SqlDbType.NVarChar).Value = drRow(FieldNameOYS036TSL)
                myCommand.Parameters.Add("@BLD096TSL", SqlDbType.NVarChar).Value = drRow(FieldNameBLD096TSL)
                myCommand.Parameters.Add("@CTR085TSL", SqlDbType.NVarChar).Value = drRow(FieldNameCTR085TSL)
                myCommand.Parameters.Add("@RMP131TSL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP131TSL)
                myCommand.Parameters.Add("@RMP231TSL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP231TSL)
                myCommand.Parameters.Add("@RMP005TSL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP005TSL)
                myCommand.Parameters.Add("@KNU066TSL", SqlDbType.NVarChar).Value = drRow(FieldNameKNU066TSL)
                myCommand.Parameters.Add("@KNU098TSL", SqlDbType.NVarChar).Value = drRow(FieldNameKNU098TSL)
                myCommand.Parameters.Add("@KNU099TSL", SqlDbType.NVarChar).Value = drRow(FieldNameKNU099TSL)
                myCommand.Parameters.Add("@KNU100TSL", SqlDbType.NVarChar).Value = drRow(FieldNameKNU100TSL)
                myCommand.Parameters.Add("@OUT005TSL", SqlDbType.NVarChar).Value = drRow(FieldNameOUT005TSL)
                myCommand.Parameters.Add("@OUT029TSL", SqlDbType.NVarChar).Value = drRow(FieldNameOUT029TSL)
                myCommand.Parameters.Add("@EYE075TSL", SqlDbType.NVarChar).Value = drRow(FieldNameEYE075TSL)
                myCommand.Parameters.Add("@TOP001TSL", SqlDbType.NVarChar).Value = drRow(FieldNameTOP001TSL)
                myCommand.Parameters.Add("@TOP033TSL", SqlDbType.NVarChar).Value = drRow(FieldNameTOP033TSL)
                myCommand.Parameters.Add("@TOP073TSL", SqlDbType.NVarChar).Value = drRow(FieldNameTOP073TSL)
                myCommand.Parameters.Add("@CHK068TSL", SqlDbType.NVarChar).Value = drRow(FieldNameCHK068TSL)
                myCommand.Parameters.Add("@CHK074TSL", SqlDbType.NVarChar).Value = drRow(FieldNameCHK074TSL)
                myCommand.Parameters.Add("@CHK078TSL", SqlDbType.NVarChar).Value = drRow(FieldNameCHK078TSL)
                myCommand.Parameters.Add("@BRI056TSL", SqlDbType.NVarChar).Value = drRow(FieldNameBRI056TSL)
                myCommand.Parameters.Add("@BRI057TSL", SqlDbType.NVarChar).Value = drRow(FieldNameBRI057TSL)
                ' This is the SC run, again all text. RMP131SC, RMP087SC, CHK068SC, CHK074SC,
                ' CHK081SC and TFL052SC are bound further down in the trailing run rather than
                ' here, matching their later positions in both SQL lists.
                myCommand.Parameters.Add("@BLD096SC", SqlDbType.NVarChar).Value = drRow(FieldNameBLD096SC)
                myCommand.Parameters.Add("@CTR085SC", SqlDbType.NVarChar).Value = drRow(FieldNameCTR085SC)
                myCommand.Parameters.Add("@KNU066SC", SqlDbType.NVarChar).Value = drRow(FieldNameKNU066SC)
                myCommand.Parameters.Add("@KNU098SC", SqlDbType.NVarChar).Value = drRow(FieldNameKNU098SC)
                myCommand.Parameters.Add("@KNU099SC", SqlDbType.NVarChar).Value = drRow(FieldNameKNU099SC)
                myCommand.Parameters.Add("@KNU100SC", SqlDbType.NVarChar).Value = drRow(FieldNameKNU100SC)
                myCommand.Parameters.Add("@OUT005SC", SqlDbType.NVarChar).Value = drRow(FieldNameOUT005SC)
                myCommand.Parameters.Add("@OUT029SC", SqlDbType.NVarChar).Value = drRow(FieldNameOUT029SC)
                myCommand.Parameters.Add("@EYE075SC", SqlDbType.NVarChar).Value = drRow(FieldNameEYE075SC)
                myCommand.Parameters.Add("@TOP001SC", SqlDbType.NVarChar).Value = drRow(FieldNameTOP001SC)
                myCommand.Parameters.Add("@TOP033SC", SqlDbType.NVarChar).Value = drRow(FieldNameTOP033SC)
                myCommand.Parameters.Add("@TOP073SC", SqlDbType.NVarChar).Value = drRow(FieldNameTOP073SC)
                myCommand.Parameters.Add("@CHK078SC", SqlDbType.NVarChar).Value = drRow(FieldNameCHK078SC)
                myCommand.Parameters.Add("@TFL051SC", SqlDbType.NVarChar).Value = drRow(FieldNameTFL051SC)
                myCommand.Parameters.Add("@TFL064SC", SqlDbType.NVarChar).Value = drRow(FieldNameTFL064SC)
                myCommand.Parameters.Add("@BRI056SC", SqlDbType.NVarChar).Value = drRow(FieldNameBRI056SC)
                myCommand.Parameters.Add("@BRI057SC", SqlDbType.NVarChar).Value = drRow(FieldNameBRI057SC)
                ' FQshinSC and HQshinSC share the SC suffix but not the prefix pattern of the
                ' other names. The placeholder spelling here must match the VALUES clause
                ' character for character for the binding to succeed.
                myCommand.Parameters.Add("@FQshinSC", SqlDbType.NVarChar).Value = drRow(FieldNameFQshinSC)
                myCommand.Parameters.Add("@HQshinSC", SqlDbType.NVarChar).Value = drRow(FieldNameHQshinSC)
                ' The CN fields close the suffix-grouped section. What follows are columns placed
                ' after the grouped ones, in the same order in both the column list and VALUES.
                myCommand.Parameters.Add("@OUT005CN", SqlDbType.NVarChar).Value = drRow(FieldNameOUT005CN)
                myCommand.Parameters.Add("@EYE075CN", SqlDbType.NVarChar).Value = drRow(FieldNameEYE075CN)
                myCommand.Parameters.Add("@BRI056CN", SqlDbType.NVarChar).Value = drRow(FieldNameBRI056CN)
                ' This is the second GRL run. These columns sit near the end of the INSERT column
                ' list rather than with the first GRL run, and their placeholders sit at the
                ' matching positions in VALUES. The order of the Add calls is free, but keeping it
                ' parallel to both lists makes a missing or misspelt name easier to spot.
                myCommand.Parameters.Add("@TDR034GRL", SqlDbType.NVarChar).Value = drRow(FieldNameTDR034GRL)
                myCommand.Parameters.Add("@TDR063GRL", SqlDbType.NVarChar).Value = drRow(FieldNameTDR063GRL)
                myCommand.Parameters.Add("@RMP005GRL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP005GRL)
                myCommand.Parameters.Add("@CHK074GRL", SqlDbType.NVarChar).Value = drRow(FieldNameCHK074GRL)
                myCommand.Parameters.Add("@CHK078GRL", SqlDbType.NVarChar).Value = drRow(FieldNameCHK078GRL)
                ' This is a second, short RST run that belongs to the trailing columns. It is
                ' bound the same way as the first.
                myCommand.Parameters.Add("@RMP087RST", SqlDbType.NVarChar).Value = drRow(FieldNameRMP087RST)
                myCommand.Parameters.Add("@CHK074RST", SqlDbType.NVarChar).Value = drRow(FieldNameCHK074RST)
                ' These are the trailing TSL fields that are left out of the main TSL run; they
                ' are bound as text like the rest of that suffix.
                myCommand.Parameters.Add("@TDR062TSL", SqlDbType.NVarChar).Value = drRow(FieldNameTDR062TSL)
                myCommand.Parameters.Add("@RMP032TSL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP032TSL)
                myCommand.Parameters.Add("@RMP087TSL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP087TSL)
                myCommand.Parameters.Add("@CHK081TSL", SqlDbType.NVarChar).Value = drRow(FieldNameCHK081TSL)
                myCommand.Parameters.Add("@CHK082TSL", SqlDbType.NVarChar).Value = drRow(FieldNameCHK082TSL)
                myCommand.Parameters.Add("@TFL052TSL", SqlDbType.NVarChar).Value = drRow(FieldNameTFL052TSL)
                myCommand.Parameters.Add("@TFL064TSL", SqlDbType.NVarChar).Value = drRow(FieldNameTFL064TSL)
                ' These are the trailing SC fields that are left out of the main SC run; they are
                ' bound as text like the rest of that suffix.
                myCommand.Parameters.Add("@RMP131SC", SqlDbType.NVarChar).Value = drRow(FieldNameRMP131SC)
                myCommand.Parameters.Add("@RMP087SC", SqlDbType.NVarChar).Value = drRow(FieldNameRMP087SC)
                myCommand.Parameters.Add("@CHK068SC", SqlDbType.NVarChar).Value = drRow(FieldNameCHK068SC)
                myCommand.Parameters.Add("@CHK074SC", SqlDbType.NVarChar).Value = drRow(FieldNameCHK074SC)
                myCommand.Parameters.Add("@CHK081SC", SqlDbType.NVarChar).Value = drRow(FieldNameCHK081SC)
                myCommand.Parameters.Add("@TFL052SC", SqlDbType.NVarChar).Value = drRow(FieldNameTFL052SC)
                ' NLIS, Yield and GradeMethod are text parameters. If the target column is
                ' numeric, SQL Server converts the text implicitly, and a non-numeric string then
                ' fails the whole insert.
                myCommand.Parameters.Add("@NLIS", SqlDbType.NVarChar).Value = drRow(FieldNameNLIS)
                myCommand.Parameters.Add("@Yield", SqlDbType.NVarChar).Value = drRow(FieldNameYield)
                myCommand.Parameters.Add("@GradeMethod", SqlDbType.NVarChar).Value = drRow(FieldNameGradeMethod)
                ' HumpHot, OSSHot and RFTHot are bound as NVarChar, whereas the Cold counterparts
                ' earlier are Float. The same value therefore goes through different conversions
                ' depending on which field holds it, and an Add line copied between the two groups
                ' needs its type changed.
                myCommand.Parameters.Add("@HumpHot", SqlDbType.NVarChar).Value = drRow(FieldNameHumpHot)
                myCommand.Parameters.Add("@OSSHot", SqlDbType.NVarChar).Value = drRow(FieldNameOSSHot)
                myCommand.Parameters.Add("@RFTHot", SqlDbType.NVarChar).Value = drRow(FieldNameRFTHot)
                ' OUT005GRL and RMP005RST are the last entries in both SQL lists, just before each
                ' closing parenthesis. A new trailing column must be added before that parenthesis
                ' in both the column list and VALUES, with a comma after the current last entry,
                ' and given its own Add call here.
                myCommand.Parameters.Add("@OUT005GRL", SqlDbType.NVarChar).Value = drRow(FieldNameOUT005GRL)
                myCommand.Parameters.Add("@RMP005RST", SqlDbType.NVarChar).Value = drRow(FieldNameRMP005RST)

                'Execute the insert.
                myCommand.ExecuteNonQuery()

            End Using

        Catch oEx As Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown unchanged, with its stack trace, so that it is
            ' not wrapped in the ApplicationException below. The runtime re-raises a thread abort
            ' at the end of the catch block anyway, and wrapping it would only hide its type from
            ' handlers further up.
            Throw
        Catch ex As Exception
            ' Any other failure is wrapped in an ApplicationException whose message puts the table
            ' name in front of the original message. That covers a conversion error on a parameter
            ' value, a key or constraint violation where the table enforces one, a timeout, or a
            ' connection problem. The original exception is kept as InnerException, so a caller
            ' that needs the SqlException number must look there. The transaction is not touched
            ' here.
            Throw New ApplicationException("clsDbMSAMasterTestFile.Insert: Error inserting record to table ""MSAMasterTestFile"": " & _
                ex.Message, ex)
        End Try

    End Sub

#End Region

End Class
