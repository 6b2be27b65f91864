' Defines a strongly typed table and row pair over ADO.NET for muscle records. InitClass builds
' twenty-seven columns: a required string code, a required integer HAMNo, sixteen required
' decimals, then nine nullable ones. InitVars later rebinds the cached column fields by name when
' the columns already exist. NewRow goes through NewRowFromBuilder, so each row the table creates
' is a clsDrMSAMuscle; that row holds its table and reads and writes every cell through the
' table's column objects. Required columns are read with a plain cast, while nullable ones turn a
' DBNull cast failure into a StrongTypingException and come with null-test helpers. Row change and
' delete notifications go to the base DataTable first and are then raised again as typed events
' that carry the typed row.
Partial Friend NotInheritable Class clsDbMSAMuscle

#Region "clsDtMSAMuscle"
    Partial Friend Class clsDtMSAMuscle
        Inherits TypedTableBase(Of clsDrMSAMuscle)

        ''' <summary>
        ''' Handler signature shared by the four typed row events raised in the overrides below; the
        ''' arguments carry the typed row plus the DataRowAction taken from the base notification.
        ''' </summary>
        Public Delegate Sub MSAMuscleRowChangeEventHandler(sender As Object, e As clsDtMSAMuscleRowChangeEventArgs)

        ''' <summary>
        ''' Finds each column already in Columns by its field-name constant and stores it in the
        ''' matching cached field, so the table's column properties and the row accessors point at
        ''' the live column objects. The string indexer returns Nothing for a name it cannot find,
        ''' and any accessor using that field then fails. This must run again whenever the column
        ''' collection is rebuilt, or the cached fields keep pointing at the old columns.
        ''' </summary>
        Friend Sub InitVars()
            m_dcfldMSAMuscleCode = Columns(FieldNamefldMSAMuscleCode)
            m_dcfldMSAMuscleHAMNo = Columns(FieldNamefldMSAMuscleHAMNo)
            m_dcfldMSAMuscleATH = Columns(FieldNamefldMSAMuscleATH)
            m_dcfldMSAMuscleTCH = Columns(FieldNamefldMSAMuscleTCH)
            m_dcfldMSAMuscleTSH = Columns(FieldNamefldMSAMuscleTSH)
            m_dcfldMSAMuscleTLH = Columns(FieldNamefldMSAMuscleTLH)
            m_dcfldMSAMuscleTXH = Columns(FieldNamefldMSAMuscleTXH)
            m_dcfldMSAMuscleATA = Columns(FieldNamefldMSAMuscleATA)
            m_dcfldMSAMuscleTCA = Columns(FieldNamefldMSAMuscleTCA)
            m_dcfldMSAMuscleTSA = Columns(FieldNamefldMSAMuscleTSA)
            m_dcfldMSAMuscleTLA = Columns(FieldNamefldMSAMuscleTLA)
            m_dcfldMSAMuscleTXA = Columns(FieldNamefldMSAMuscleTXA)
            m_dcfldMSAMuscleEPBI = Columns(FieldNamefldMSAMuscleEPBI)
            m_dcfldMSAMuscleUOSS = Columns(FieldNamefldMSAMuscleUOSS)
            m_dcfldMSAMuscleUMB = Columns(FieldNamefldMSAMuscleUMB)
            m_dcfldMSAMuscleSEX = Columns(FieldNamefldMSAMuscleSEX)
            m_dcfldMSAMuscleMFV = Columns(FieldNamefldMSAMuscleMFV)
            m_dcfldMSAMuscleHGPC = Columns(FieldNamefldMSAMuscleHGPC)
            m_dcfldMSAMuscleBaseGRL = Columns(FieldNamefldMSAMuscleBaseGRL)
            m_dcfldMSAMuscleBaseRST = Columns(FieldNamefldMSAMuscleBaseRST)
            m_dcfldMSAMuscleBaseSFR = Columns(FieldNamefldMSAMuscleBaseSFR)
            m_dcfldMSAMuscleBaseTSL = Columns(FieldNamefldMSAMuscleBaseTSL)
            m_dcfldMSAMuscleBaseSCT = Columns(FieldNamefldMSAMuscleBaseSCT)
            m_dcfldMSAMuscleBaseCRN = Columns(FieldNamefldMSAMuscleBaseCRN)
            m_dcfldMSAMuscleIndex = Columns(FieldNamefldMSAMuscleIndex)
            m_dcfldMSAMuscleBaseSSB = Columns(FieldNamefldMSAMuscleBaseSSB)
            m_dcfldMSAMuscleBaseYAK = Columns(FieldNamefldMSAMuscleBaseYAK)
        End Sub

        ''' <summary>
        ''' Builds the schema from scratch. Each column gets a name, a CLR type, no expression and
        ''' element mapping for XML, and is then added. The Add order fixes the ordinals: Code is 0,
        ''' HAMNo 1, HGPC 17, Index 24 and BaseYAK 26. Reordering these blocks changes what
        ''' positional access and XML output see.
        ''' </summary>
        Private Sub InitClass()
            m_dcfldMSAMuscleCode = New DataColumn(FieldNamefldMSAMuscleCode, GetType(String), Nothing, MappingType.Element)
            ' The column's DefaultValue stays DBNull, so a new row must have this cell set before
            ' Rows.Add, otherwise the add throws NoNullAllowedException. The same holds for every
            ' column below that is marked AllowDBNull False.
            m_dcfldMSAMuscleCode.AllowDBNull = False
            Columns.Add(m_dcfldMSAMuscleCode)
            m_dcfldMSAMuscleHAMNo = New DataColumn(FieldNamefldMSAMuscleHAMNo, GetType(Integer), Nothing, MappingType.Element)
            m_dcfldMSAMuscleHAMNo.AllowDBNull = False
            Columns.Add(m_dcfldMSAMuscleHAMNo)
            ' First of the sixteen required Decimal columns that run through HGPC; apart from
            ' their names, their definitions are identical.
            m_dcfldMSAMuscleATH = New DataColumn(FieldNamefldMSAMuscleATH, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldMSAMuscleATH.AllowDBNull = False
            Columns.Add(m_dcfldMSAMuscleATH)
            m_dcfldMSAMuscleTCH = New DataColumn(FieldNamefldMSAMuscleTCH, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldMSAMuscleTCH.AllowDBNull = False
            Columns.Add(m_dcfldMSAMuscleTCH)
            m_dcfldMSAMuscleTSH = New DataColumn(FieldNamefldMSAMuscleTSH, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldMSAMuscleTSH.AllowDBNull = False
            Columns.Add(m_dcfldMSAMuscleTSH)
            m_dcfldMSAMuscleTLH = New DataColumn(FieldNamefldMSAMuscleTLH, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldMSAMuscleTLH.AllowDBNull = False
            Columns.Add(m_dcfldMSAMuscleTLH)
            m_dcfldMSAMuscleTXH = New DataColumn(FieldNamefldMSAMuscleTXH, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldMSAMuscleTXH.AllowDBNull = False
            Columns.Add(m_dcfldMSAMuscleTXH)
            m_dcfldMSAMuscleATA = New DataColumn(FieldNamefldMSAMuscleATA, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldMSAMuscleATA.AllowDBNull = False
            Columns.Add(m_dcfldMSAMuscleATA)
            m_dcfldMSAMuscleTCA = New DataColumn(FieldNamefldMSAMuscleTCA, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldMSAMuscleTCA.AllowDBNull = False
            Columns.Add(m_dcfldMSAMuscleTCA)
            m_dcfldMSAMuscleTSA = New DataColumn(FieldNamefldMSAMuscleTSA, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldMSAMuscleTSA.AllowDBNull = False
            Columns.Add(m_dcfldMSAMuscleTSA)
            m_dcfldMSAMuscleTLA = New DataColumn(FieldNamefldMSAMuscleTLA, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldMSAMuscleTLA.AllowDBNull = False
            Columns.Add(m_dcfldMSAMuscleTLA)
            m_dcfldMSAMuscleTXA = New DataColumn(FieldNamefldMSAMuscleTXA, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldMSAMuscleTXA.AllowDBNull = False
            Columns.Add(m_dcfldMSAMuscleTXA)
            m_dcfldMSAMuscleEPBI = New DataColumn(FieldNamefldMSAMuscleEPBI, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldMSAMuscleEPBI.AllowDBNull = False
            Columns.Add(m_dcfldMSAMuscleEPBI)
            m_dcfldMSAMuscleUOSS = New DataColumn(FieldNamefldMSAMuscleUOSS, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldMSAMuscleUOSS.AllowDBNull = False
            Columns.Add(m_dcfldMSAMuscleUOSS)
            m_dcfldMSAMuscleUMB = New DataColumn(FieldNamefldMSAMuscleUMB, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldMSAMuscleUMB.AllowDBNull = False
            Columns.Add(m_dcfldMSAMuscleUMB)
            m_dcfldMSAMuscleSEX = New DataColumn(FieldNamefldMSAMuscleSEX, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldMSAMuscleSEX.AllowDBNull = False
            Columns.Add(m_dcfldMSAMuscleSEX)
            m_dcfldMSAMuscleMFV = New DataColumn(FieldNamefldMSAMuscleMFV, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldMSAMuscleMFV.AllowDBNull = False
            Columns.Add(m_dcfldMSAMuscleMFV)
            m_dcfldMSAMuscleHGPC = New DataColumn(FieldNamefldMSAMuscleHGPC, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldMSAMuscleHGPC.AllowDBNull = False
            Columns.Add(m_dcfldMSAMuscleHGPC)
            ' From here on the columns accept DBNull, so a row can be added without setting them;
            ' reading one that is still unset throws, which is why their row accessors come with
            ' null tests.
            m_dcfldMSAMuscleBaseGRL = New DataColumn(FieldNamefldMSAMuscleBaseGRL, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldMSAMuscleBaseGRL.AllowDBNull = True
            Columns.Add(m_dcfldMSAMuscleBaseGRL)
            m_dcfldMSAMuscleBaseRST = New DataColumn(FieldNamefldMSAMuscleBaseRST, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldMSAMuscleBaseRST.AllowDBNull = True
            Columns.Add(m_dcfldMSAMuscleBaseRST)
            m_dcfldMSAMuscleBaseSFR = New DataColumn(FieldNamefldMSAMuscleBaseSFR, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldMSAMuscleBaseSFR.AllowDBNull = True
            Columns.Add(m_dcfldMSAMuscleBaseSFR)
            m_dcfldMSAMuscleBaseTSL = New DataColumn(FieldNamefldMSAMuscleBaseTSL, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldMSAMuscleBaseTSL.AllowDBNull = True
            Columns.Add(m_dcfldMSAMuscleBaseTSL)
            m_dcfldMSAMuscleBaseSCT = New DataColumn(FieldNamefldMSAMuscleBaseSCT, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldMSAMuscleBaseSCT.AllowDBNull = True
            Columns.Add(m_dcfldMSAMuscleBaseSCT)
            m_dcfldMSAMuscleBaseCRN = New DataColumn(FieldNamefldMSAMuscleBaseCRN, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldMSAMuscleBaseCRN.AllowDBNull = True
            Columns.Add(m_dcfldMSAMuscleBaseCRN)
            ' The only nullable Integer column, placed between BaseCRN and BaseSSB, which gives it
            ' ordinal 24.
            m_dcfldMSAMuscleIndex = New DataColumn(FieldNamefldMSAMuscleIndex, GetType(Integer), Nothing, MappingType.Element)
            m_dcfldMSAMuscleIndex.AllowDBNull = True
            Columns.Add(m_dcfldMSAMuscleIndex)
            m_dcfldMSAMuscleBaseSSB = New DataColumn(FieldNamefldMSAMuscleBaseSSB, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldMSAMuscleBaseSSB.AllowDBNull = True
            Columns.Add(m_dcfldMSAMuscleBaseSSB)
            m_dcfldMSAMuscleBaseYAK = New DataColumn(FieldNamefldMSAMuscleBaseYAK, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldMSAMuscleBaseYAK.AllowDBNull = True
            Columns.Add(m_dcfldMSAMuscleBaseYAK)
        End Sub

        ''' <summary>
        ''' Returns a detached row carrying this table's schema. The cast succeeds because NewRow
        ''' builds rows through NewRowFromBuilder below. The row joins the table only when passed to
        ''' Rows.Add, once its required cells are filled.
        ''' </summary>
        Public Function NewMSAMuscleRow() As clsDrMSAMuscle
            Return CType(NewRow(), clsDrMSAMuscle)
        End Function

        ''' <summary>
        ''' The base DataTable calls this whenever it creates a row. Returning the typed row here is
        ''' what makes every cast of NewRow() or e.Row to clsDrMSAMuscle in this class hold.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
            Return New clsDrMSAMuscle(builder)
        End Function

        ''' <summary>
        ''' Tells the base DataTable which row class it holds, so row arrays it builds internally
        ''' are typed as clsDrMSAMuscle instead of plain DataRow.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrMSAMuscle)
        End Function

        ''' <summary>
        ''' The base call comes first, so ordinary RowChanged handlers run before the typed event.
        ''' e.Action tells listeners what happened; for example, Rows.Add on a new row arrives here
        ''' with DataRowAction.Add, and assigning a cell on an attached row arrives with
        ''' DataRowAction.Change.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent MSAMuscleRowChanged(Me, New clsDtMSAMuscleRowChangeEventArgs(CType(e.Row, clsDrMSAMuscle), e.Action))
        End Sub

        ''' <summary>
        ''' Counterpart of OnRowChanged for the notification sent before a change is accepted, with
        ''' the same base-then-typed order.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent MSAMuscleRowChanging(Me, New clsDtMSAMuscleRowChangeEventArgs(CType(e.Row, clsDrMSAMuscle), e.Action))
        End Sub

        ''' <summary>
        ''' Runs after Delete, when the row is already in the Deleted state. The typed properties
        ''' read the current version, so reading a field of this row from a handler throws
        ''' DeletedRowInaccessibleException.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent MSAMuscleRowDeleted(Me, New clsDtMSAMuscleRowChangeEventArgs(CType(e.Row, clsDrMSAMuscle), e.Action))
        End Sub

        ''' <summary>
        ''' Runs before the row is marked deleted, so handlers here can still read its values
        ''' through the typed properties.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent MSAMuscleRowDeleting(Me, New clsDtMSAMuscleRowChangeEventArgs(CType(e.Row, clsDrMSAMuscle), e.Action))
        End Sub

        ''' <summary>
        ''' Rows.Remove detaches the row outright rather than marking it Deleted, so a later data
        ''' adapter update sends no delete for it; call Delete on the row when the removal must
        ''' reach the database. Passing a row that is not in this table throws.
        ''' </summary>
        Public Sub RemoveMSAMuscleRow(row As clsDrMSAMuscle)
            Rows.Remove(row)
        End Sub

    End Class
#End Region

#Region "clsDrMSAMuscle"
    Partial Friend Class clsDrMSAMuscle
        Inherits DataRow

        ''' <summary>
        ''' Owning table, cast once in the constructor; every accessor below reaches its cell
        ''' through this table's column properties instead of looking columns up by name.
        ''' </summary>
        Private m_dtMSAMuscle As clsDtMSAMuscle

        ''' <summary>
        ''' Only the table's NewRowFromBuilder calls this. The builder gives the row its Table,
        ''' which is why the cast to clsDtMSAMuscle works straight after the base constructor.
        ''' </summary>
        Friend Sub New(rb As DataRowBuilder)
            MyBase.New(rb)
            m_dtMSAMuscle = CType(Table, clsDtMSAMuscle)
        End Sub

#Region "fldMSAMuscleCode"
        ''' <summary>
        ''' Required code. On a row where it was never set the cell holds DBNull, and CType throws
        ''' InvalidCastException, because required accessors have no StrongTypingException wrapper.
        ''' </summary>
        Public Property fldMSAMuscleCode As String
            Get
                Return CType(Me(m_dtMSAMuscle.fldMSAMuscleCodeColumn), String)
            End Get
            Set(value As String)
                Me(m_dtMSAMuscle.fldMSAMuscleCodeColumn) = value
            End Set
        End Property
#End Region

#Region "fldMSAMuscleHAMNo"
        ''' <summary>
        ''' Setting boxes the Integer into the cell; on a row already in the table, the assignment
        ''' fires the RowChanging and RowChanged overrides with DataRowAction.Change.
        ''' </summary>
        Public Property fldMSAMuscleHAMNo As Integer
            Get
                Return CType(Me(m_dtMSAMuscle.fldMSAMuscleHAMNoColumn), Integer)
            End Get
            Set(value As Integer)
                Me(m_dtMSAMuscle.fldMSAMuscleHAMNoColumn) = value
            End Set
        End Property
#End Region

#Region "fldMSAMuscleATH"
        ''' <summary>
        ''' Required decimal accessors from here through HGPC differ only in their column: the
        ''' getter casts directly, and the setter stores the boxed Decimal.
        ''' </summary>
        Public Property fldMSAMuscleATH As Decimal
            Get
                Return CType(Me(m_dtMSAMuscle.fldMSAMuscleATHColumn), Decimal)
            End Get
            Set(value As Decimal)
                Me(m_dtMSAMuscle.fldMSAMuscleATHColumn) = value
            End Set
        End Property
#End Region

#Region "fldMSAMuscleTCH"
        Public Property fldMSAMuscleTCH As Decimal
            Get
                Return CType(Me(m_dtMSAMuscle.fldMSAMuscleTCHColumn), Decimal)
            End Get
            Set(value As Decimal)
                Me(m_dtMSAMuscle.fldMSAMuscleTCHColumn) = value
            End Set
        End Property
#End Region

#Region "fldMSAMuscleTSH"
        Public Property fldMSAMuscleTSH As Decimal
            Get
                Return CType(Me(m_dtMSAMuscle.fldMSAMuscleTSHColumn), Decimal)
            End Get
            Set(value As Decimal)
                Me(m_dtMSAMuscle.fldMSAMuscleTSHColumn) = value
            End Set
        End Property
#End Region

#Region "fldMSAMuscleTLH"
        Public Property fldMSAMuscleTLH As Decimal
            Get
                Return CType(Me(m_dtMSAMuscle.fldMSAMuscleTLHColumn), Decimal)
            End Get
            Set(value As Decimal)
                Me(m_dtMSAMuscle.fldMSAMuscleTLHColumn) = value
            End Set
        End Property
#End Region

#Region "fldMSAMuscleTXH"
        Public Property fldMSAMuscleTXH As Decimal
            Get
                Return CType(Me(m_dtMSAMuscle.fldMSAMuscleTXHColumn), Decimal)
            End Get
            Set(value As Decimal)
                Me(m_dtMSAMuscle.fldMSAMuscleTXHColumn) = value
            End Set
        End Property
#End Region

#Region "fldMSAMuscleATA"
        Public Property fldMSAMuscleATA As Decimal
            Get
                Return CType(Me(m_dtMSAMuscle.fldMSAMuscleATAColumn), Decimal)
            End Get
            Set(value As Decimal)
                Me(m_dtMSAMuscle.fldMSAMuscleATAColumn) = value
            End Set
        End Property
#End Region

#Region "fldMSAMuscleTCA"
        Public Property fldMSAMuscleTCA As Decimal
            Get
                Return CType(Me(m_dtMSAMuscle.fldMSAMuscleTCAColumn), Decimal)
            End Get
            Set(value As Decimal)
                Me(m_dtMSAMuscle.fldMSAMuscleTCAColumn) = value
            End Set
        End Property
#End Region

#Region "fldMSAMuscleTSA"
        Public Property fldMSAMuscleTSA As Decimal
            Get
                Return CType(Me(m_dtMSAMuscle.fldMSAMuscleTSAColumn), Decimal)
            End Get
            Set(value As Decimal)
                Me(m_dtMSAMuscle.fldMSAMuscleTSAColumn) = value
            End Set
        End Property
#End Region

#Region "fldMSAMuscleTLA"
        Public Property fldMSAMuscleTLA As Decimal
            Get
                Return CType(Me(m_dtMSAMuscle.fldMSAMuscleTLAColumn), Decimal)
            End Get
            Set(value As Decimal)
                Me(m_dtMSAMuscle.fldMSAMuscleTLAColumn) = value
            End Set
        End Property
#End Region

#Region "fldMSAMuscleTXA"
        Public Property fldMSAMuscleTXA As Decimal
            Get
                Return CType(Me(m_dtMSAMuscle.fldMSAMuscleTXAColumn), Decimal)
            End Get
            Set(value As Decimal)
                Me(m_dtMSAMuscle.fldMSAMuscleTXAColumn) = value
            End Set
        End Property
#End Region

#Region "fldMSAMuscleEPBI"
        Public Property fldMSAMuscleEPBI As Decimal
            Get
                Return CType(Me(m_dtMSAMuscle.fldMSAMuscleEPBIColumn), Decimal)
            End Get
            Set(value As Decimal)
                Me(m_dtMSAMuscle.fldMSAMuscleEPBIColumn) = value
            End Set
        End Property
#End Region

#Region "fldMSAMuscleUOSS"
        Public Property fldMSAMuscleUOSS As Decimal
            Get
                Return CType(Me(m_dtMSAMuscle.fldMSAMuscleUOSSColumn), Decimal)
            End Get
            Set(value As Decimal)
                Me(m_dtMSAMuscle.fldMSAMuscleUOSSColumn) = value
            End Set
        End Property
#End Region

#Region "fldMSAMuscleUMB"
        Public Property fldMSAMuscleUMB As Decimal
            Get
                Return CType(Me(m_dtMSAMuscle.fldMSAMuscleUMBColumn), Decimal)
            End Get
            Set(value As Decimal)
                Me(m_dtMSAMuscle.fldMSAMuscleUMBColumn) = value
            End Set
        End Property
#End Region

#Region "fldMSAMuscleSEX"
        Public Property fldMSAMuscleSEX As Decimal
            Get
                Return CType(Me(m_dtMSAMuscle.fldMSAMuscleSEXColumn), Decimal)
            End Get
            Set(value As Decimal)
                Me(m_dtMSAMuscle.fldMSAMuscleSEXColumn) = value
            End Set
        End Property
#End Region

#Region "fldMSAMuscleMFV"
        Public Property fldMSAMuscleMFV As Decimal
            Get
                Return CType(Me(m_dtMSAMuscle.fldMSAMuscleMFVColumn), Decimal)
            End Get
            Set(value As Decimal)
                Me(m_dtMSAMuscle.fldMSAMuscleMFVColumn) = value
            End Set
        End Property
#End Region

#Region "fldMSAMuscleHGPC"
        Public Property fldMSAMuscleHGPC As Decimal
            Get
                Return CType(Me(m_dtMSAMuscle.fldMSAMuscleHGPCColumn), Decimal)
            End Get
            Set(value As Decimal)
                Me(m_dtMSAMuscle.fldMSAMuscleHGPCColumn) = value
            End Set
        End Property
#End Region

#Region "fldMSAMuscleBaseGRL"
        ''' <summary>
        ''' Nullable decimal. The getter turns the InvalidCastException that CType raises on DBNull
        ''' into a StrongTypingException and keeps the original as the inner exception. For example,
        ''' on a fresh row IsfldMSAMuscleBaseGRLNull returns True and reading throws; after
        ''' assigning 2.5D the test returns False and the read returns 2.5.
        ''' </summary>
        Public Property fldMSAMuscleBaseGRL As Decimal
            Get
                Try
                    Return CType(Me(m_dtMSAMuscle.fldMSAMuscleBaseGRLColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSAMuscleBaseGRL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(m_dtMSAMuscle.fldMSAMuscleBaseGRLColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Lets callers decide whether to read the value without having to catch the
        ''' StrongTypingException.
        ''' </summary>
        Public Function IsfldMSAMuscleBaseGRLNull() As Boolean
            Return IsNull(m_dtMSAMuscle.fldMSAMuscleBaseGRLColumn)
        End Function

        ''' <summary>
        ''' Writes DBNull back into the cell, which succeeds only because this column allows nulls;
        ''' on an attached row this raises the same change events as any other assignment.
        ''' </summary>
        Public Sub SetfldMSAMuscleBaseGRLNull()
            Me(m_dtMSAMuscle.fldMSAMuscleBaseGRLColumn) = Convert.DBNull
        End Sub
#End Region

#Region "fldMSAMuscleBaseRST"
        ''' <summary>
        ''' Same read, null-test and clear pattern as BaseGRL, bound to the BaseRST column; only the
        ''' column and the message text differ.
        ''' </summary>
        Public Property fldMSAMuscleBaseRST As Decimal
            Get
                Try
                    Return CType(Me(m_dtMSAMuscle.fldMSAMuscleBaseRSTColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSAMuscleBaseRST' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(m_dtMSAMuscle.fldMSAMuscleBaseRSTColumn) = value
            End Set
        End Property

        Public Function IsfldMSAMuscleBaseRSTNull() As Boolean
            Return IsNull(m_dtMSAMuscle.fldMSAMuscleBaseRSTColumn)
        End Function

        Public Sub SetfldMSAMuscleBaseRSTNull()
            Me(m_dtMSAMuscle.fldMSAMuscleBaseRSTColumn) = Convert.DBNull
        End Sub
#End Region

#Region "fldMSAMuscleBaseSFR"
        ''' <summary>
        ''' Same nullable pattern for BaseSFR; a fresh row reports it as null until a value is
        ''' assigned.
        ''' </summary>
        Public Property fldMSAMuscleBaseSFR As Decimal
            Get
                Try
                    Return CType(Me(m_dtMSAMuscle.fldMSAMuscleBaseSFRColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSAMuscleBaseSFR' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(m_dtMSAMuscle.fldMSAMuscleBaseSFRColumn) = value
            End Set
        End Property

        Public Function IsfldMSAMuscleBaseSFRNull() As Boolean
            Return IsNull(m_dtMSAMuscle.fldMSAMuscleBaseSFRColumn)
        End Function

        Public Sub SetfldMSAMuscleBaseSFRNull()
            Me(m_dtMSAMuscle.fldMSAMuscleBaseSFRColumn) = Convert.DBNull
        End Sub
#End Region

#Region "fldMSAMuscleBaseTSL"
        ''' <summary>
        ''' Same nullable pattern for BaseTSL.
        ''' </summary>
        Public Property fldMSAMuscleBaseTSL As Decimal
            Get
                Try
                    Return CType(Me(m_dtMSAMuscle.fldMSAMuscleBaseTSLColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSAMuscleBaseTSL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(m_dtMSAMuscle.fldMSAMuscleBaseTSLColumn) = value
            End Set
        End Property

        Public Function IsfldMSAMuscleBaseTSLNull() As Boolean
            Return IsNull(m_dtMSAMuscle.fldMSAMuscleBaseTSLColumn)
        End Function

        Public Sub SetfldMSAMuscleBaseTSLNull()
            Me(m_dtMSAMuscle.fldMSAMuscleBaseTSLColumn) = Convert.DBNull
        End Sub
#End Region

#Region "fldMSAMuscleBaseSCT"
        ''' <summary>
        ''' Same nullable pattern for BaseSCT.
        ''' </summary>
        Public Property fldMSAMuscleBaseSCT As Decimal
            Get
                Try
                    Return CType(Me(m_dtMSAMuscle.fldMSAMuscleBaseSCTColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSAMuscleBaseSCT' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(m_dtMSAMuscle.fldMSAMuscleBaseSCTColumn) = value
            End Set
        End Property

        Public Function IsfldMSAMuscleBaseSCTNull() As Boolean
            Return IsNull(m_dtMSAMuscle.fldMSAMuscleBaseSCTColumn)
        End Function

        Public Sub SetfldMSAMuscleBaseSCTNull()
            Me(m_dtMSAMuscle.fldMSAMuscleBaseSCTColumn) = Convert.DBNull
        End Sub
#End Region

#Region "fldMSAMuscleBaseCRN"
        ''' <summary>
        ''' Same nullable pattern for BaseCRN, the last nullable decimal before the Index column.
        ''' </summary>
        Public Property fldMSAMuscleBaseCRN As Decimal
            Get
                Try
                    Return CType(Me(m_dtMSAMuscle.fldMSAMuscleBaseCRNColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSAMuscleBaseCRN' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(m_dtMSAMuscle.fldMSAMuscleBaseCRNColumn) = value
            End Set
        End Property

        Public Function IsfldMSAMuscleBaseCRNNull() As Boolean
            Return IsNull(m_dtMSAMuscle.fldMSAMuscleBaseCRNColumn)
        End Function

        Public Sub SetfldMSAMuscleBaseCRNNull()
            Me(m_dtMSAMuscle.fldMSAMuscleBaseCRNColumn) = Convert.DBNull
        End Sub
#End Region

#Region "fldMSAMuscleIndex"
        ''' <summary>
        ''' Nullable Integer counterpart of the Base decimals. The getter casts to Integer, so a
        ''' stored DBNull surfaces as StrongTypingException, and IsfldMSAMuscleIndexNull is the test
        ''' to make before reading.
        ''' </summary>
        Public Property fldMSAMuscleIndex As Integer
            Get
                Try
                    Return CType(Me(m_dtMSAMuscle.fldMSAMuscleIndexColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSAMuscleIndex' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Integer)
                Me(m_dtMSAMuscle.fldMSAMuscleIndexColumn) = value
            End Set
        End Property

        Public Function IsfldMSAMuscleIndexNull() As Boolean
            Return IsNull(m_dtMSAMuscle.fldMSAMuscleIndexColumn)
        End Function

        ''' <summary>
        ''' Clearing with DBNull is allowed because this Integer column was created with AllowDBNull
        ''' True.
        ''' </summary>
        Public Sub SetfldMSAMuscleIndexNull()
            Me(m_dtMSAMuscle.fldMSAMuscleIndexColumn) = Convert.DBNull
        End Sub
#End Region

#Region "fldMSAMuscleBaseSSB"
        ''' <summary>
        ''' Same nullable decimal pattern for BaseSSB, ordinal 25.
        ''' </summary>
        Public Property fldMSAMuscleBaseSSB As Decimal
            Get
                Try
                    Return CType(Me(m_dtMSAMuscle.fldMSAMuscleBaseSSBColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSAMuscleBaseSSB' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(m_dtMSAMuscle.fldMSAMuscleBaseSSBColumn) = value
            End Set
        End Property

        Public Function IsfldMSAMuscleBaseSSBNull() As Boolean
            Return IsNull(m_dtMSAMuscle.fldMSAMuscleBaseSSBColumn)
        End Function

        Public Sub SetfldMSAMuscleBaseSSBNull()
            Me(m_dtMSAMuscle.fldMSAMuscleBaseSSBColumn) = Convert.DBNull
        End Sub
#End Region

#Region "fldMSAMuscleBaseYAK"
        ''' <summary>
        ''' Last column by ordinal (26); reading an unset value throws StrongTypingException just
        ''' like the other nullable columns.
        ''' </summary>
        Public Property fldMSAMuscleBaseYAK As Decimal
            Get
                Try
                    Return CType(Me(m_dtMSAMuscle.fldMSAMuscleBaseYAKColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSAMuscleBaseYAK' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(m_dtMSAMuscle.fldMSAMuscleBaseYAKColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' True while the cell holds DBNull, which is the state of a new row because the column's
        ''' default value is DBNull.
        ''' </summary>
        Public Function IsfldMSAMuscleBaseYAKNull() As Boolean
            Return IsNull(m_dtMSAMuscle.fldMSAMuscleBaseYAKColumn)
        End Function
#End Region

    End Class
#End Region

End Class
