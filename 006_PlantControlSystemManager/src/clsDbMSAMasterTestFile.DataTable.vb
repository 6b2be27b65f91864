' Defines a strongly typed data table, nested in the clsDbMSAMasterTestFile container, whose rows
' are clsDrMSAMasterTestFile records. Callers reach each column through a read-only property that
' hands back a stored DataColumn reference, and they read rows by position through Count and the
' default Item property. Rows enter in one of two ways: as a row object the caller has already
' built, or as a long positional argument list. That list is packed into an object array and
' assigned through ItemArray, so the argument order must follow the column ordinal order. Clone
' and CreateInstance work together so that schema copies made by the base DataTable keep this
' typed class, and InitVars is run on each clone before it is returned.
Partial Friend NotInheritable Class clsDbMSAMasterTestFile
    Partial Friend Class clsDtMSAMasterTestFile
        Inherits TypedTableBase(Of clsDrMSAMasterTestFile)

        '*** Column names
        Public ReadOnly Property TDR062SFRColumn As DataColumn
            Get
                ' Returns the stored column reference instead of searching Columns by name on
                ' every call, so repeated access is cheap. If the field has not been assigned, the
                ' result is Nothing, and indexing a DataRow with a Nothing column throws
                ' ArgumentNullException.
                Return m_dcTDR062SFR
            End Get
        End Property
        ''' <summary>
        ''' The value handed back is this table's own DataColumn object, not a copy. Setting
        ''' properties such as DefaultValue or AllowDBNull through it changes the schema for every
        ''' row in this table.
        ''' </summary>
        Public ReadOnly Property CUB045SFRColumn As DataColumn
            Get
                ' Column accessors only expose schema. To read a value, index a row with the
                ' column, as in row(table.CUB045SFRColumn), which avoids misspelling a name
                ' string.
                Return m_dcCUB045SFR
            End Get
        End Property
        ''' <summary>
        ''' The SFR accessors match String parameters of the positional add function, so these
        ''' columns receive text from that path whatever their declared DataType is.
        ''' </summary>
        Public ReadOnly Property STA045SFRColumn As DataColumn
            Get
                Return m_dcSTA045SFR
            End Get
        End Property
        Public ReadOnly Property STP045SFRColumn As DataColumn
            Get
                Return m_dcSTP045SFR
            End Get
        End Property
        Public ReadOnly Property OYS036SFRColumn As DataColumn
            Get
                ' Reference equality holds between this result and the matching entry in Columns,
                ' so it can be used with Columns.IndexOf to find the ordinal that ItemArray writes
                ' to.
                Return m_dcOYS036SFR
            End Get
        End Property
        Public ReadOnly Property BLD095SFRColumn As DataColumn
            Get
                Return m_dcBLD095SFR
            End Get
        End Property
        Public ReadOnly Property BLD096SFRColumn As DataColumn
            Get
                Return m_dcBLD096SFR
            End Get
        End Property
        Public ReadOnly Property CTR085SFRColumn As DataColumn
            Get
                Return m_dcCTR085SFR
            End Get
        End Property
        Public ReadOnly Property RMP131SFRColumn As DataColumn
            Get
                ' The accessor carries no validation. Any value written through the returned
                ' column is checked only by the column's own DataType, MaxLength and AllowDBNull
                ' settings.
                Return m_dcRMP131SFR
            End Get
        End Property
        Public ReadOnly Property RMP231SFRColumn As DataColumn
            Get
                Return m_dcRMP231SFR
            End Get
        End Property
        Public ReadOnly Property RMP005SFRColumn As DataColumn
            Get
                Return m_dcRMP005SFR
            End Get
        End Property
        Public ReadOnly Property RMP032SFRColumn As DataColumn
            Get
                Return m_dcRMP032SFR
            End Get
        End Property
        Public ReadOnly Property RMP087SFRColumn As DataColumn
            Get
                Return m_dcRMP087SFR
            End Get
        End Property
        Public ReadOnly Property KNU066SFRColumn As DataColumn
            Get
                Return m_dcKNU066SFR
            End Get
        End Property
        Public ReadOnly Property KNU098SFRColumn As DataColumn
            Get
                Return m_dcKNU098SFR
            End Get
        End Property
        Public ReadOnly Property KNU099SFRColumn As DataColumn
            Get
                Return m_dcKNU099SFR
            End Get
        End Property
        Public ReadOnly Property KNU100SFRColumn As DataColumn
            Get
                ' Each accessor is read-only, so a caller cannot repoint a property at another
                ' column. Only the stored field decides what is returned.
                Return m_dcKNU100SFR
            End Get
        End Property
        Public ReadOnly Property OUT005SFRColumn As DataColumn
            Get
                Return m_dcOUT005SFR
            End Get
        End Property
        Public ReadOnly Property OUT029SFRColumn As DataColumn
            Get
                Return m_dcOUT029SFR
            End Get
        End Property
        Public ReadOnly Property EYE075SFRColumn As DataColumn
            Get
                Return m_dcEYE075SFR
            End Get
        End Property
        Public ReadOnly Property TOP001SFRColumn As DataColumn
            Get
                Return m_dcTOP001SFR
            End Get
        End Property
        Public ReadOnly Property TOP033SFRColumn As DataColumn
            Get
                Return m_dcTOP033SFR
            End Get
        End Property
        Public ReadOnly Property TOP073SFRColumn As DataColumn
            Get
                Return m_dcTOP073SFR
            End Get
        End Property
        Public ReadOnly Property CHK068SFRColumn As DataColumn
            Get
                Return m_dcCHK068SFR
            End Get
        End Property
        Public ReadOnly Property CHK074SFRColumn As DataColumn
            Get
                Return m_dcCHK074SFR
            End Get
        End Property
        Public ReadOnly Property CHK078SFRColumn As DataColumn
            Get
                Return m_dcCHK078SFR
            End Get
        End Property
        Public ReadOnly Property CHK081SFRColumn As DataColumn
            Get
                Return m_dcCHK081SFR
            End Get
        End Property
        Public ReadOnly Property CHK082SFRColumn As DataColumn
            Get
                Return m_dcCHK082SFR
            End Get
        End Property
        Public ReadOnly Property TFL051SFRColumn As DataColumn
            Get
                ' The TFL SFR columns appear here in the same relative order as their arguments in
                ' the positional add function: TFL051, TFL052, then TFL064.
                Return m_dcTFL051SFR
            End Get
        End Property
        Public ReadOnly Property TFL052SFRColumn As DataColumn
            Get
                Return m_dcTFL052SFR
            End Get
        End Property
        Public ReadOnly Property TFL064SFRColumn As DataColumn
            Get
                Return m_dcTFL064SFR
            End Get
        End Property
        Public ReadOnly Property RIB041SFRColumn As DataColumn
            Get
                Return m_dcRIB041SFR
            End Get
        End Property
        Public ReadOnly Property BRI056SFRColumn As DataColumn
            Get
                Return m_dcBRI056SFR
            End Get
        End Property
        Public ReadOnly Property BRI057SFRColumn As DataColumn
            Get
                Return m_dcBRI057SFR
            End Get
        End Property
        Public ReadOnly Property INT037SFRColumn As DataColumn
            Get
                ' INT037SFR is the last SFR argument in the positional list, and SPN081TSL follows
                ' it directly.
                Return m_dcINT037SFR
            End Get
        End Property
        ''' <summary>
        ''' A DataColumn belongs to exactly one table. Using the column from another instance, such
        ''' as a clone, to index a row of this table throws ArgumentException, so fetch the accessor
        ''' from the same table that owns the row.
        ''' </summary>
        Public ReadOnly Property SPN081TSLColumn As DataColumn
            Get
                Return m_dcSPN081TSL
            End Get
        End Property
        Public ReadOnly Property CUB045TSLColumn As DataColumn
            Get
                Return m_dcCUB045TSL
            End Get
        End Property
        Public ReadOnly Property STA045TSLColumn As DataColumn
            Get
                Return m_dcSTA045TSL
            End Get
        End Property
        Public ReadOnly Property STP045TSLColumn As DataColumn
            Get
                ' Like the SFR group, the TSL accessors correspond to String parameters in the
                ' positional add function.
                Return m_dcSTP045TSL
            End Get
        End Property
        Public ReadOnly Property OYS036TSLColumn As DataColumn
            Get
                Return m_dcOYS036TSL
            End Get
        End Property
        Public ReadOnly Property BLD096TSLColumn As DataColumn
            Get
                Return m_dcBLD096TSL
            End Get
        End Property
        Public ReadOnly Property CTR085TSLColumn As DataColumn
            Get
                Return m_dcCTR085TSL
            End Get
        End Property
        Public ReadOnly Property RMP131TSLColumn As DataColumn
            Get
                Return m_dcRMP131TSL
            End Get
        End Property
        Public ReadOnly Property RMP231TSLColumn As DataColumn
            Get
                Return m_dcRMP231TSL
            End Get
        End Property
        Public ReadOnly Property RMP005TSLColumn As DataColumn
            Get
                Return m_dcRMP005TSL
            End Get
        End Property
        Public ReadOnly Property KNU066TSLColumn As DataColumn
            Get
                Return m_dcKNU066TSL
            End Get
        End Property
        Public ReadOnly Property KNU098TSLColumn As DataColumn
            Get
                Return m_dcKNU098TSL
            End Get
        End Property
        Public ReadOnly Property KNU099TSLColumn As DataColumn
            Get
                Return m_dcKNU099TSL
            End Get
        End Property
        Public ReadOnly Property KNU100TSLColumn As DataColumn
            Get
                Return m_dcKNU100TSL
            End Get
        End Property
        ''' <summary>
        ''' For example, to read this value from the third row: table(2)(table.OUT005TSLColumn).
        ''' Item and this accessor must come from the same table instance.
        ''' </summary>
        Public ReadOnly Property OUT005TSLColumn As DataColumn
            Get
                Return m_dcOUT005TSL
            End Get
        End Property
        Public ReadOnly Property OUT029TSLColumn As DataColumn
            Get
                Return m_dcOUT029TSL
            End Get
        End Property
        Public ReadOnly Property EYE075TSLColumn As DataColumn
            Get
                Return m_dcEYE075TSL
            End Get
        End Property
        Public ReadOnly Property TOP001TSLColumn As DataColumn
            Get
                Return m_dcTOP001TSL
            End Get
        End Property
        Public ReadOnly Property TOP033TSLColumn As DataColumn
            Get
                Return m_dcTOP033TSL
            End Get
        End Property
        Public ReadOnly Property TOP073TSLColumn As DataColumn
            Get
                Return m_dcTOP073TSL
            End Get
        End Property
        Public ReadOnly Property CHK068TSLColumn As DataColumn
            Get
                Return m_dcCHK068TSL
            End Get
        End Property
        Public ReadOnly Property CHK074TSLColumn As DataColumn
            Get
                Return m_dcCHK074TSL
            End Get
        End Property
        Public ReadOnly Property CHK078TSLColumn As DataColumn
            Get
                Return m_dcCHK078TSL
            End Get
        End Property
        Public ReadOnly Property BRI056TSLColumn As DataColumn
            Get
                Return m_dcBRI056TSL
            End Get
        End Property
        Public ReadOnly Property BRI057TSLColumn As DataColumn
            Get
                Return m_dcBRI057TSL
            End Get
        End Property
        ''' <summary>
        ''' The SC accessors begin here. In the positional list, BLD096SC comes right after
        ''' BRI057TSL, and the SC values run through HQshinSC before the CN values begin.
        ''' </summary>
        Public ReadOnly Property BLD096SCColumn As DataColumn
            Get
                Return m_dcBLD096SC
            End Get
        End Property
        Public ReadOnly Property CTR085SCColumn As DataColumn
            Get
                Return m_dcCTR085SC
            End Get
        End Property
        Public ReadOnly Property KNU066SCColumn As DataColumn
            Get
                Return m_dcKNU066SC
            End Get
        End Property
        Public ReadOnly Property KNU098SCColumn As DataColumn
            Get
                Return m_dcKNU098SC
            End Get
        End Property
        Public ReadOnly Property KNU099SCColumn As DataColumn
            Get
                Return m_dcKNU099SC
            End Get
        End Property
        Public ReadOnly Property KNU100SCColumn As DataColumn
            Get
                Return m_dcKNU100SC
            End Get
        End Property
        Public ReadOnly Property OUT005SCColumn As DataColumn
            Get
                Return m_dcOUT005SC
            End Get
        End Property
        Public ReadOnly Property OUT029SCColumn As DataColumn
            Get
                Return m_dcOUT029SC
            End Get
        End Property
        Public ReadOnly Property EYE075SCColumn As DataColumn
            Get
                Return m_dcEYE075SC
            End Get
        End Property
        Public ReadOnly Property TOP001SCColumn As DataColumn
            Get
                Return m_dcTOP001SC
            End Get
        End Property
        Public ReadOnly Property TOP033SCColumn As DataColumn
            Get
                Return m_dcTOP033SC
            End Get
        End Property
        Public ReadOnly Property TOP073SCColumn As DataColumn
            Get
                Return m_dcTOP073SC
            End Get
        End Property
        Public ReadOnly Property CHK078SCColumn As DataColumn
            Get
                Return m_dcCHK078SC
            End Get
        End Property
        Public ReadOnly Property TFL051SCColumn As DataColumn
            Get
                Return m_dcTFL051SC
            End Get
        End Property
        Public ReadOnly Property TFL064SCColumn As DataColumn
            Get
                Return m_dcTFL064SC
            End Get
        End Property
        Public ReadOnly Property BRI056SCColumn As DataColumn
            Get
                Return m_dcBRI056SC
            End Get
        End Property
        Public ReadOnly Property BRI057SCColumn As DataColumn
            Get
                Return m_dcBRI057SC
            End Get
        End Property
        ''' <summary>
        ''' FQshinSC and HQshinSC are used exactly as spelled. Their argument slots sit between
        ''' BRI057SC and OUT005CN in the positional list.
        ''' </summary>
        Public ReadOnly Property FQshinSCColumn As DataColumn
            Get
                Return m_dcFQshinSC
            End Get
        End Property
        Public ReadOnly Property HQshinSCColumn As DataColumn
            Get
                Return m_dcHQshinSC
            End Get
        End Property
        ''' <summary>
        ''' Only three CN accessors exist: OUT005, EYE075 and BRI056. Their arguments are adjacent
        ''' in the positional list, in the same order.
        ''' </summary>
        Public ReadOnly Property OUT005CNColumn As DataColumn
            Get
                Return m_dcOUT005CN
            End Get
        End Property
        Public ReadOnly Property EYE075CNColumn As DataColumn
            Get
                Return m_dcEYE075CN
            End Get
        End Property
        Public ReadOnly Property BRI056CNColumn As DataColumn
            Get
                Return m_dcBRI056CN
            End Get
        End Property
        ''' <summary>
        ''' These GRL accessors do not sit with the GRL arguments near the start of the positional
        ''' list. Their values follow BRI056CN, so keep that slot order if a column is added or
        ''' moved.
        ''' </summary>
        Public ReadOnly Property TDR034GRLColumn As DataColumn
            Get
                Return m_dcTDR034GRL
            End Get
        End Property
        Public ReadOnly Property TDR063GRLColumn As DataColumn
            Get
                Return m_dcTDR063GRL
            End Get
        End Property
        Public ReadOnly Property RMP005GRLColumn As DataColumn
            Get
                Return m_dcRMP005GRL
            End Get
        End Property
        Public ReadOnly Property CHK074GRLColumn As DataColumn
            Get
                Return m_dcCHK074GRL
            End Get
        End Property
        Public ReadOnly Property CHK078GRLColumn As DataColumn
            Get
                Return m_dcCHK078GRL
            End Get
        End Property
        ''' <summary>
        ''' Two RST accessors appear here, RMP087 and CHK074. Their arguments come after CHK078GRL
        ''' in the positional list, away from the first RST run.
        ''' </summary>
        Public ReadOnly Property RMP087RSTColumn As DataColumn
            Get
                Return m_dcRMP087RST
            End Get
        End Property
        Public ReadOnly Property CHK074RSTColumn As DataColumn
            Get
                Return m_dcCHK074RST
            End Get
        End Property
        ''' <summary>
        ''' The order in which properties are declared has no effect on column ordinals. ItemArray
        ''' places values by ordinal, so a second TSL run declared here is filled from slots near
        ''' the end of the argument list.
        ''' </summary>
        Public ReadOnly Property TDR062TSLColumn As DataColumn
            Get
                Return m_dcTDR062TSL
            End Get
        End Property
        Public ReadOnly Property RMP032TSLColumn As DataColumn
            Get
                Return m_dcRMP032TSL
            End Get
        End Property
        Public ReadOnly Property RMP087TSLColumn As DataColumn
            Get
                Return m_dcRMP087TSL
            End Get
        End Property
        Public ReadOnly Property CHK081TSLColumn As DataColumn
            Get
                Return m_dcCHK081TSL
            End Get
        End Property
        Public ReadOnly Property CHK082TSLColumn As DataColumn
            Get
                Return m_dcCHK082TSL
            End Get
        End Property
        Public ReadOnly Property TFL052TSLColumn As DataColumn
            Get
                Return m_dcTFL052TSL
            End Get
        End Property
        Public ReadOnly Property TFL064TSLColumn As DataColumn
            Get
                Return m_dcTFL064TSL
            End Get
        End Property
        ''' <summary>
        ''' The SC accessors declared here map to argument slots after TFL064TSL, not to the earlier
        ''' SC run that follows BRI057TSL.
        ''' </summary>
        Public ReadOnly Property RMP131SCColumn As DataColumn
            Get
                Return m_dcRMP131SC
            End Get
        End Property
        Public ReadOnly Property RMP087SCColumn As DataColumn
            Get
                Return m_dcRMP087SC
            End Get
        End Property
        Public ReadOnly Property CHK068SCColumn As DataColumn
            Get
                Return m_dcCHK068SC
            End Get
        End Property
        Public ReadOnly Property CHK074SCColumn As DataColumn
            Get
                Return m_dcCHK074SC
            End Get
        End Property
        Public ReadOnly Property CHK081SCColumn As DataColumn
            Get
                Return m_dcCHK081SC
            End Get
        End Property
        Public ReadOnly Property TFL052SCColumn As DataColumn
            Get
                Return m_dcTFL052SC
            End Get
        End Property
        ''' <summary>
        ''' NLIS, Yield, GradeMethod, HumpHot, OSSHot and RFTHot are String parameters in the
        ''' positional add function. HumpCold, OSSCold and RFTCold are Double.
        ''' </summary>
        Public ReadOnly Property NLISColumn As DataColumn
            Get
                Return m_dcNLIS
            End Get
        End Property
        Public ReadOnly Property YieldColumn As DataColumn
            Get
                Return m_dcYield
            End Get
        End Property
        Public ReadOnly Property GradeMethodColumn As DataColumn
            Get
                Return m_dcGradeMethod
            End Get
        End Property
        Public ReadOnly Property HumpHotColumn As DataColumn
            Get
                Return m_dcHumpHot
            End Get
        End Property
        Public ReadOnly Property OSSHotColumn As DataColumn
            Get
                Return m_dcOSSHot
            End Get
        End Property
        Public ReadOnly Property RFTHotColumn As DataColumn
            Get
                Return m_dcRFTHot
            End Get
        End Property
        ''' <summary>
        ''' OUT005GRL is the second-to-last argument in the positional list, even though the other
        ''' GRL values are grouped elsewhere.
        ''' </summary>
        Public ReadOnly Property OUT005GRLColumn As DataColumn
            Get
                Return m_dcOUT005GRL
            End Get
        End Property
        ''' <summary>
        ''' RMP005RST is the final element of the positional array. A new column appended to the
        ''' table must take the slot after it.
        ''' </summary>
        Public ReadOnly Property RMP005RSTColumn As DataColumn
            Get
                Return m_dcRMP005RST
            End Get
        End Property

        ''' <summary>
        ''' The row total comes directly from Rows.Count, so an empty table returns 0 and a table
        ''' with 3 rows returns 3.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Zero-based typed access: with 3 rows, the valid indexes are 0 to 2. Item(3) fails inside
        ''' DataRowCollection with IndexOutOfRangeException before any cast is tried.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrMSAMasterTestFile
            Get
                ' The CType succeeds only when the stored row really is a clsDrMSAMasterTestFile.
                ' A row of any other DataRow type would raise InvalidCastException here instead of
                ' returning Nothing.
                Return CType(Me.Rows(index), clsDrMSAMasterTestFile)
            End Get
        End Property

        ''' <summary>
        ''' Adds a row the caller has already filled. The row must come from this table's NewRow,
        ''' since rows are bound to the table that created them.
        ''' </summary>
        Public Overloads Sub AddMSAMasterTestFileRow(ByVal row As clsDrMSAMasterTestFile)
            ' DataRowCollection.Add throws ArgumentNullException for Nothing and ArgumentException
            ' if the row belongs to another table or is already in this one. It can also raise
            ' ConstraintException or NoNullAllowedException when the values break the schema, and
            ' in that case the row is not added.
            Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Builds, fills and attaches a row in one call. The arguments are purely positional: their
        ''' order, not their names, decides which column receives each value, so a caller that swaps
        ''' two String arguments of the same type gets no compile error and stores the values in the
        ''' wrong columns.
        ''' </summary>
        Public Overloads Function AddMSAMasterTestFileRow(ByVal EQSREF As Double, ByVal Plant As Double, ByVal Killdate As Double, ByVal BodyNo As Double, ByVal Producer As Double, ByVal StratCode As Double, ByVal BoningGroup As String, ByVal DaysAge As Double, ByVal Grader As String, ByVal GradeDate As Double, ByVal LeftSideScanTime As Double, ByVal RightSideScanTime As Double, ByVal Hang As String, ByVal HGP As String, ByVal Sex As String, ByVal Dent As Double, ByVal LeftSideHSCW As Double, ByVal RightSideHSCW As Double, ByVal HSCW As Double, ByVal Brand As Double, ByVal Dest As String, ByVal VersionNo As Double, ByVal P8 As Double, ByVal Lot As Double, ByVal TBC As String, ByVal HumpCold As Double, ByVal EMA As Double, ByVal OSSCold As Double, ByVal AUSMB As Double, ByVal MSAMB As Double, ByVal MC As String, ByVal FC As Double, ByVal RFTCold As Double, ByVal PH As Double, ByVal LoinTEMP As Double, ByVal MFV As String, ByVal Rinse As String, ByVal SaleYard As String, ByVal RIB As Double, ByVal GradeCode As Double, ByVal SPN081GRL As String, ByVal TDR062GRL As String, ByVal CUB045GRL As String, ByVal STA045GRL As String, ByVal STP045GRL As String, ByVal OYS036GRL As String, ByVal BLD096GRL As String, ByVal RMP131GRL As String, ByVal RMP231GRL As String, ByVal KNU066GRL As String, ByVal KNU099GRL As String, ByVal EYE075GRL As String, ByVal TOP001GRL As String, ByVal TOP033GRL As String, ByVal TOP073GRL As String, ByVal SPN081RST As String, ByVal TDR062RST As String, ByVal CUB045RST As String, ByVal STA045RST As String, ByVal STP045RST As String, ByVal OYS036RST As String, ByVal BLD096RST As String, ByVal CTR085RST As String, ByVal RMP131RST As String, ByVal RMP231RST As String, ByVal KNU066RST As String, ByVal KNU099RST As String, ByVal OUT005RST As String, ByVal EYE075RST As String, ByVal TOP073RST As String, ByVal CHK078RST As String, ByVal SPN081SFR As String, ByVal TDR034SFR As String, ByVal TDR062SFR As String, ByVal CUB045SFR As String, ByVal STA045SFR As String, ByVal STP045SFR As String, ByVal OYS036SFR As String, ByVal BLD095SFR As String, ByVal BLD096SFR As String, ByVal CTR085SFR As String, ByVal RMP131SFR As String, ByVal RMP231SFR As String, ByVal RMP005SFR As String, ByVal RMP032SFR As String, ByVal RMP087SFR As String, ByVal KNU066SFR As String, ByVal KNU098SFR As String, ByVal KNU099SFR As String, ByVal KNU100SFR As String, ByVal OUT005SFR As String, ByVal OUT029SFR As String, ByVal EYE075SFR As String, ByVal TOP001SFR As String, ByVal TOP033SFR As String, ByVal TOP073SFR As String, ByVal CHK068SFR As String, ByVal CHK074SFR As String, ByVal CHK078SFR As String, ByVal CHK081SFR As String, ByVal CHK082SFR As String, ByVal TFL051SFR As String, ByVal TFL052SFR As String, ByVal TFL064SFR As String, ByVal RIB041SFR As String, ByVal BRI056SFR As String, ByVal BRI057SFR As String, ByVal INT037SFR As String, ByVal SPN081TSL As String, ByVal CUB045TSL As String, ByVal STA045TSL As String, ByVal STP045TSL As String, ByVal OYS036TSL As String, ByVal BLD096TSL As String, ByVal CTR085TSL As String, ByVal RMP131TSL As String, ByVal RMP231TSL As String, ByVal RMP005TSL As String, ByVal KNU066TSL As String, ByVal KNU098TSL As String, ByVal KNU099TSL As String, ByVal KNU100TSL As String, ByVal OUT005TSL As String, ByVal OUT029TSL As String, ByVal EYE075TSL As String, ByVal TOP001TSL As String, ByVal TOP033TSL As String, ByVal TOP073TSL As String, ByVal CHK068TSL As String, ByVal CHK074TSL As String, ByVal CHK078TSL As String, ByVal BRI056TSL As String, ByVal BRI057TSL As String, ByVal BLD096SC As String, ByVal CTR085SC As String, ByVal KNU066SC As String, ByVal KNU098SC As String, ByVal KNU099SC As String, ByVal KNU100SC As String, ByVal OUT005SC As String, ByVal OUT029SC As String, ByVal EYE075SC As String, ByVal TOP001SC As String, ByVal TOP033SC As String, ByVal TOP073SC As String, ByVal CHK078SC As String, ByVal TFL051SC As String, ByVal TFL064SC As String, ByVal BRI056SC As String, ByVal BRI057SC As String, ByVal FQshinSC As String, ByVal HQshinSC As String, ByVal OUT005CN As String, ByVal EYE075CN As String, ByVal BRI056CN As String, ByVal TDR034GRL As String, ByVal TDR063GRL As String, ByVal RMP005GRL As String, ByVal CHK074GRL As String, ByVal CHK078GRL As String, ByVal RMP087RST As String, ByVal CHK074RST As String, ByVal TDR062TSL As String, ByVal RMP032TSL As String, ByVal RMP087TSL As String, ByVal CHK081TSL As String, ByVal CHK082TSL As String, ByVal TFL052TSL As String, ByVal TFL064TSL As String, ByVal RMP131SC As String, ByVal RMP087SC As String, ByVal CHK068SC As String, ByVal CHK074SC As String, ByVal CHK081SC As String, ByVal TFL052SC As String, ByVal NLIS As String, ByVal Yield As String, ByVal GradeMethod As String, ByVal HumpHot As String, ByVal OSSHot As String, ByVal RFTHot As String, ByVal OUT005GRL As String, ByVal RMP005RST As String) As clsDrMSAMasterTestFile
            Dim rowclsDrMSAMasterTestFile As clsDrMSAMasterTestFile = CType(Me.NewRow, clsDrMSAMasterTestFile)
            ' The Double arguments are boxed into Object here. The array lists the values in the
            ' same order as the parameters, so element 0 (EQSREF) goes to column ordinal 0,
            ' element 1 (Plant) to ordinal 1, and so on through RMP005RST.
            Dim columnValuesArray() As Object = New Object() {EQSREF, Plant, Killdate, BodyNo, Producer, StratCode, BoningGroup, DaysAge, Grader, GradeDate, LeftSideScanTime, RightSideScanTime, Hang, HGP, Sex, Dent, LeftSideHSCW, RightSideHSCW, HSCW, Brand, Dest, VersionNo, P8, Lot, TBC, HumpCold, EMA, OSSCold, AUSMB, MSAMB, MC, FC, RFTCold, PH, LoinTEMP, MFV, Rinse, SaleYard, RIB, GradeCode, SPN081GRL, TDR062GRL, CUB045GRL, STA045GRL, STP045GRL, OYS036GRL, BLD096GRL, RMP131GRL, RMP231GRL, KNU066GRL, KNU099GRL, EYE075GRL, TOP001GRL, TOP033GRL, TOP073GRL, SPN081RST, TDR062RST, CUB045RST, STA045RST, STP045RST, OYS036RST, BLD096RST, CTR085RST, RMP131RST, RMP231RST, KNU066RST, KNU099RST, OUT005RST, EYE075RST, TOP073RST, CHK078RST, SPN081SFR, TDR034SFR, TDR062SFR, CUB045SFR, STA045SFR, STP045SFR, OYS036SFR, BLD095SFR, BLD096SFR, CTR085SFR, RMP131SFR, RMP231SFR, RMP005SFR, RMP032SFR, RMP087SFR, KNU066SFR, KNU098SFR, KNU099SFR, KNU100SFR, OUT005SFR, OUT029SFR, EYE075SFR, TOP001SFR, TOP033SFR, TOP073SFR, CHK068SFR, CHK074SFR, CHK078SFR, CHK081SFR, CHK082SFR, TFL051SFR, TFL052SFR, TFL064SFR, RIB041SFR, BRI056SFR, BRI057SFR, INT037SFR, SPN081TSL, CUB045TSL, STA045TSL, STP045TSL, OYS036TSL, BLD096TSL, CTR085TSL, RMP131TSL, RMP231TSL, RMP005TSL, KNU066TSL, KNU098TSL, KNU099TSL, KNU100TSL, OUT005TSL, OUT029TSL, EYE075TSL, TOP001TSL, TOP033TSL, TOP073TSL, CHK068TSL, CHK074TSL, CHK078TSL, BRI056TSL, BRI057TSL, BLD096SC, CTR085SC, KNU066SC, KNU098SC, KNU099SC, KNU100SC, OUT005SC, OUT029SC, EYE075SC, TOP001SC, TOP033SC, TOP073SC, CHK078SC, TFL051SC, TFL064SC, BRI056SC, BRI057SC, FQshinSC, HQshinSC, OUT005CN, EYE075CN, BRI056CN, TDR034GRL, TDR063GRL, RMP005GRL, CHK074GRL, CHK078GRL, RMP087RST, CHK074RST, TDR062TSL, RMP032TSL, RMP087TSL, CHK081TSL, CHK082TSL, TFL052TSL, TFL064TSL, RMP131SC, RMP087SC, CHK068SC, CHK074SC, CHK081SC, TFL052SC, NLIS, Yield, GradeMethod, HumpHot, OSSHot, RFTHot, OUT005GRL, RMP005RST}
            ' ItemArray writes by ordinal and converts each value to the column's DataType,
            ' throwing ArgumentException if a value cannot be stored. An array longer than the
            ' column count throws. A String argument of Nothing counts as "no value given", so
            ' that column keeps its default instead of becoming DBNull.
            rowclsDrMSAMasterTestFile.ItemArray = columnValuesArray
            ' Attaching can still fail with ConstraintException or NoNullAllowedException. In that
            ' case the filled row stays detached and is never returned.
            Me.Rows.Add(rowclsDrMSAMasterTestFile)
            ' The returned row is the attached instance, so later edits made through it change the
            ' table directly, with RowState Added until AcceptChanges is called.
            Return rowclsDrMSAMasterTestFile
        End Function

        ''' <summary>
        ''' Produces an empty copy of the schema. DataTable.Clone copies columns and constraints but
        ''' no rows, so cloning a table with 50 rows gives a table with 0 rows.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            ' The base Clone creates its new instance through CreateInstance, so the cast to
            ' clsDtMSAMasterTestFile holds only as long as that override returns this class.
            Dim cln As clsDtMSAMasterTestFile = CType(MyBase.Clone, clsDtMSAMasterTestFile)
            ' InitVars is run on the copy, not on Me, so the clone's column accessors work against
            ' the clone's own Columns and not against this table.
            cln.InitVars()
            ' Returned as DataTable to match the base signature, so callers must cast back to
            ' reach the typed accessors.
            Return cln
        End Function

        ''' <summary>
        ''' Base DataTable operations that need a new table, such as Clone and Copy, call this
        ''' factory. Returning this class keeps those copies typed.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            ' Builds the copy with the parameterless constructor, so any setup that constructor
            ' performs happens before the base class copies the schema into the instance.
            Return New clsDtMSAMasterTestFile()
        End Function

    End Class

End Class
