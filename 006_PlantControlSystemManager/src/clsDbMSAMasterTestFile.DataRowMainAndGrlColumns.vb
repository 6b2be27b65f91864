' Typed column accessors for one DataRow subclass: each column gets a read/write property and an
' Is…Null test, and most also get a Set…Null method. Each member reaches its cell through the
' DataRow indexer. It passes the DataColumn object held by the owning table reference
' m_dtMSAMasterTestFile. Getters convert the boxed cell with CDbl or CStr; a failed conversion,
' such as a cell holding DBNull, is rethrown as StrongTypingException. Setters and Set…Null write
' into the same cell, so every change goes through the DataRow's normal version and row-state
' tracking. Callers that may meet empty cells should call Is…Null first and read the property only
' when it returns False.
Partial Friend NotInheritable Class clsDbMSAMasterTestFile

    Partial Friend Class clsDrMSAMasterTestFile
        Inherits DataRow

        ''' <summary>
        ''' The AUSMB cell as a Double. Indexing by the DataColumn object, not by column name, skips
        ''' a name lookup on every get and set.
        ''' </summary>
        Public Property AUSMB() As Double
            Get
                ' The Try covers only the read and conversion, so only a failed cast is
                ' translated; other exceptions from the indexer pass through unchanged.
                Try
                    ' The indexer returns Object and CDbl converts it. A stored 12.5 comes back as
                    ' 12.5, but a DBNull cell makes CDbl throw InvalidCastException, which the
                    ' Catch below handles.
                    Return CDbl(Me(Me.m_dtMSAMasterTestFile.AUSMBColumn))
                Catch e As InvalidCastException
                    ' The original InvalidCastException becomes the InnerException, so the cause
                    ' survives. The message text is fixed per property and is the same whatever
                    ' value failed to convert.
                    Throw New StrongTypingException("The value for column 'AUSMB' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Double)
                ' Assigning through the indexer raises the table's column-changing and
                ' column-changed events. A row in Unchanged state moves to Modified, and it stays
                ' Added if it is a new row.
                Me(Me.m_dtMSAMasterTestFile.AUSMBColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' True only while the cell holds DBNull; a stored 0.0 is a real value and returns False.
        ''' Check this before reading AUSMB to avoid the exception path.
        ''' </summary>
        Public Function IsAUSMBNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.AUSMBColumn)
        End Function

        Public Sub SetAUSMBNull()
            ' System.Convert.DBNull is DBNull.Value, the marker IsNull tests for. After this call
            ' IsAUSMBNull returns True and the AUSMB getter throws until a number is stored again.
            Me(Me.m_dtMSAMasterTestFile.AUSMBColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same Double pattern as AUSMB but on the MSAMB column; the two cells are independent, and
        ''' setting one never changes the other.
        ''' </summary>
        Public Property MSAMB() As Double
            Get
                Try
                    ' A DBNull here raises the exception below. The MSAMB getter has no default
                    ' value to fall back on.
                    Return CDbl(Me(Me.m_dtMSAMasterTestFile.MSAMBColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'MSAMB' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Double)
                Me(Me.m_dtMSAMasterTestFile.MSAMBColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Lets callers tell an empty MSAMB cell from a zero one, since the getter cannot return
        ''' anything for DBNull.
        ''' </summary>
        Public Function IsMSAMBNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.MSAMBColumn)
        End Function

        Public Sub SetMSAMBNull()
            Me(Me.m_dtMSAMasterTestFile.MSAMBColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' A String accessor. CStr on a DBNull cell also throws InvalidCastException, so an empty
        ''' cell never reads back as Nothing or as an empty string; it follows the same check-first
        ''' rule as the Double columns.
        ''' </summary>
        Public Property MC() As String
            Get
                Try
                    ' A non-string value in the cell is converted by CStr rather than rejected, so
                    ' only DBNull reaches the Catch in practice for this column.
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.MCColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'MC' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.MCColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Use this, not a comparison of MC with an empty string. An empty MC cell throws on read
        ''' and cannot be compared at all.
        ''' </summary>
        Public Function IsMCNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.MCColumn)
        End Function

        Public Sub SetMCNull()
            Me(Me.m_dtMSAMasterTestFile.MCColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Double accessor for the FC column; on read, the stored value passes through CDbl
        ''' unchanged.
        ''' </summary>
        Public Property FC() As Double
            Get
                Try
                    Return CDbl(Me(Me.m_dtMSAMasterTestFile.FCColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'FC' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Double)
                Me(Me.m_dtMSAMasterTestFile.FCColumn) = value
            End Set
        End Property

        Public Function IsFCNull() As Boolean
            ' Returns True for a cell that was never assigned on a new row, unless the column
            ' defines a default value.
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.FCColumn)
        End Function

        Public Sub SetFCNull()
            Me(Me.m_dtMSAMasterTestFile.FCColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Double accessor for the RFTCold column, built like AUSMB; reading it when IsRFTColdNull
        ''' is True throws StrongTypingException.
        ''' </summary>
        Public Property RFTCold() As Double
            Get
                Try
                    Return CDbl(Me(Me.m_dtMSAMasterTestFile.RFTColdColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'RFTCold' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Double)
                ' The Double parameter means a value must be supplied; the only way to empty this
                ' cell from this class is SetRFTColdNull.
                Me(Me.m_dtMSAMasterTestFile.RFTColdColumn) = value
            End Set
        End Property

        Public Function IsRFTColdNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.RFTColdColumn)
        End Function

        Public Sub SetRFTColdNull()
            Me(Me.m_dtMSAMasterTestFile.RFTColdColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Double accessor for the PH column.
        ''' </summary>
        Public Property PH() As Double
            Get
                Try
                    Return CDbl(Me(Me.m_dtMSAMasterTestFile.PHColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'PH' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Double)
                Me(Me.m_dtMSAMasterTestFile.PHColumn) = value
            End Set
        End Property

        Public Function IsPHNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.PHColumn)
        End Function

        Public Sub SetPHNull()
            ' Clears the PH cell. Afterwards IsPHNull is True and reading PH throws.
            Me(Me.m_dtMSAMasterTestFile.PHColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Double accessor for the LoinTEMP column, following the same get, test and clear trio as
        ''' the other numeric columns.
        ''' </summary>
        Public Property LoinTEMP() As Double
            Get
                Try
                    Return CDbl(Me(Me.m_dtMSAMasterTestFile.LoinTEMPColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'LoinTEMP' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Double)
                Me(Me.m_dtMSAMasterTestFile.LoinTEMPColumn) = value
            End Set
        End Property

        Public Function IsLoinTEMPNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.LoinTEMPColumn)
        End Function

        Public Sub SetLoinTEMPNull()
            Me(Me.m_dtMSAMasterTestFile.LoinTEMPColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' String accessor for the MFV column. An empty cell throws on read rather than returning
        ''' an empty string.
        ''' </summary>
        Public Property MFV() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.MFVColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'MFV' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.MFVColumn) = value
            End Set
        End Property

        Public Function IsMFVNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.MFVColumn)
        End Function

        Public Sub SetMFVNull()
            Me(Me.m_dtMSAMasterTestFile.MFVColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' String accessor for the Rinse column. Its getter, null test and clear method all address
        ''' the same RinseColumn object.
        ''' </summary>
        Public Property Rinse() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.RinseColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'Rinse' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.RinseColumn) = value
            End Set
        End Property

        Public Function IsRinseNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.RinseColumn)
        End Function

        Public Sub SetRinseNull()
            Me(Me.m_dtMSAMasterTestFile.RinseColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' String accessor for the SaleYard column; pair it with IsSaleYardNull when the cell may
        ''' be empty.
        ''' </summary>
        Public Property SaleYard() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.SaleYardColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'SaleYard' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.SaleYardColumn) = value
            End Set
        End Property

        Public Function IsSaleYardNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.SaleYardColumn)
        End Function

        Public Sub SetSaleYardNull()
            Me(Me.m_dtMSAMasterTestFile.SaleYardColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Double accessor for the RIB column.
        ''' </summary>
        Public Property RIB() As Double
            Get
                Try
                    Return CDbl(Me(Me.m_dtMSAMasterTestFile.RIBColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'RIB' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Double)
                Me(Me.m_dtMSAMasterTestFile.RIBColumn) = value
            End Set
        End Property

        Public Function IsRIBNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.RIBColumn)
        End Function

        Public Sub SetRIBNull()
            Me(Me.m_dtMSAMasterTestFile.RIBColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Typed as Double despite the name: a stored 3 comes back as 3.0, and callers that need an
        ''' integer must convert it themselves.
        ''' </summary>
        Public Property GradeCode() As Double
            Get
                Try
                    Return CDbl(Me(Me.m_dtMSAMasterTestFile.GradeCodeColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'GradeCode' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Double)
                ' A whole-number grade is stored as a Double, such as 4.0. Code that needs an
                ' integer, for example for an equality test against a grade, has to round or
                ' convert it.
                Me(Me.m_dtMSAMasterTestFile.GradeCodeColumn) = value
            End Set
        End Property

        Public Function IsGradeCodeNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.GradeCodeColumn)
        End Function

        Public Sub SetGradeCodeNull()
            Me(Me.m_dtMSAMasterTestFile.GradeCodeColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' From here through TOP073GRL, every accessor reads a String column whose name ends in
        ''' GRL. Each uses the same CStr read, the same exception wrapping and the same DBNull
        ''' clearing as MC.
        ''' </summary>
        Public Property SPN081GRL() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.SPN081GRLColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'SPN081GRL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                ' Any String is written as given; no length or format check happens in this class
                ' before the value reaches the cell.
                Me(Me.m_dtMSAMasterTestFile.SPN081GRLColumn) = value
            End Set
        End Property

        Public Function IsSPN081GRLNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.SPN081GRLColumn)
        End Function

        Public Sub SetSPN081GRLNull()
            Me(Me.m_dtMSAMasterTestFile.SPN081GRLColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' String accessor for the TDR062GRL column.
        ''' </summary>
        Public Property TDR062GRL() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.TDR062GRLColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'TDR062GRL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.TDR062GRLColumn) = value
            End Set
        End Property

        Public Function IsTDR062GRLNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.TDR062GRLColumn)
        End Function

        Public Sub SetTDR062GRLNull()
            Me(Me.m_dtMSAMasterTestFile.TDR062GRLColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' String accessor for the CUB045GRL column.
        ''' </summary>
        Public Property CUB045GRL() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.CUB045GRLColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CUB045GRL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.CUB045GRLColumn) = value
            End Set
        End Property

        Public Function IsCUB045GRLNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.CUB045GRLColumn)
        End Function

        Public Sub SetCUB045GRLNull()
            Me(Me.m_dtMSAMasterTestFile.CUB045GRLColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' String accessor for the STA045GRL column; its cell is separate from STA045RST further
        ''' down.
        ''' </summary>
        Public Property STA045GRL() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.STA045GRLColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'STA045GRL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.STA045GRLColumn) = value
            End Set
        End Property

        Public Function IsSTA045GRLNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.STA045GRLColumn)
        End Function

        Public Sub SetSTA045GRLNull()
            Me(Me.m_dtMSAMasterTestFile.STA045GRLColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' String accessor for the STP045GRL column.
        ''' </summary>
        Public Property STP045GRL() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.STP045GRLColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'STP045GRL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.STP045GRLColumn) = value
            End Set
        End Property

        Public Function IsSTP045GRLNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.STP045GRLColumn)
        End Function

        Public Sub SetSTP045GRLNull()
            Me(Me.m_dtMSAMasterTestFile.STP045GRLColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' String accessor for the OYS036GRL column.
        ''' </summary>
        Public Property OYS036GRL() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.OYS036GRLColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OYS036GRL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.OYS036GRLColumn) = value
            End Set
        End Property

        Public Function IsOYS036GRLNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.OYS036GRLColumn)
        End Function

        Public Sub SetOYS036GRLNull()
            Me(Me.m_dtMSAMasterTestFile.OYS036GRLColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' String accessor for the BLD096GRL column.
        ''' </summary>
        Public Property BLD096GRL() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.BLD096GRLColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'BLD096GRL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.BLD096GRLColumn) = value
            End Set
        End Property

        Public Function IsBLD096GRLNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.BLD096GRLColumn)
        End Function

        Public Sub SetBLD096GRLNull()
            Me(Me.m_dtMSAMasterTestFile.BLD096GRLColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' String accessor for RMP131GRL. RMP231GRL below is a separate column with its own cell
        ''' and null state.
        ''' </summary>
        Public Property RMP131GRL() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.RMP131GRLColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'RMP131GRL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.RMP131GRLColumn) = value
            End Set
        End Property

        Public Function IsRMP131GRLNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.RMP131GRLColumn)
        End Function

        Public Sub SetRMP131GRLNull()
            Me(Me.m_dtMSAMasterTestFile.RMP131GRLColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' String accessor for the RMP231GRL column.
        ''' </summary>
        Public Property RMP231GRL() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.RMP231GRLColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'RMP231GRL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.RMP231GRLColumn) = value
            End Set
        End Property

        Public Function IsRMP231GRLNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.RMP231GRLColumn)
        End Function

        Public Sub SetRMP231GRLNull()
            Me(Me.m_dtMSAMasterTestFile.RMP231GRLColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' String accessor for KNU066GRL; KNU099GRL below is likewise independent.
        ''' </summary>
        Public Property KNU066GRL() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.KNU066GRLColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'KNU066GRL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.KNU066GRLColumn) = value
            End Set
        End Property

        Public Function IsKNU066GRLNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.KNU066GRLColumn)
        End Function

        Public Sub SetKNU066GRLNull()
            Me(Me.m_dtMSAMasterTestFile.KNU066GRLColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' String accessor for the KNU099GRL column.
        ''' </summary>
        Public Property KNU099GRL() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.KNU099GRLColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'KNU099GRL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.KNU099GRLColumn) = value
            End Set
        End Property

        Public Function IsKNU099GRLNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.KNU099GRLColumn)
        End Function

        Public Sub SetKNU099GRLNull()
            Me(Me.m_dtMSAMasterTestFile.KNU099GRLColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' String accessor for the EYE075GRL column.
        ''' </summary>
        Public Property EYE075GRL() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.EYE075GRLColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'EYE075GRL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.EYE075GRLColumn) = value
            End Set
        End Property

        Public Function IsEYE075GRLNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.EYE075GRLColumn)
        End Function

        Public Sub SetEYE075GRLNull()
            Me(Me.m_dtMSAMasterTestFile.EYE075GRLColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' String accessor for TOP001GRL, the first of three TOP…GRL columns, each with its own
        ''' cell.
        ''' </summary>
        Public Property TOP001GRL() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.TOP001GRLColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'TOP001GRL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.TOP001GRLColumn) = value
            End Set
        End Property

        Public Function IsTOP001GRLNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.TOP001GRLColumn)
        End Function

        Public Sub SetTOP001GRLNull()
            Me(Me.m_dtMSAMasterTestFile.TOP001GRLColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' String accessor for the TOP033GRL column.
        ''' </summary>
        Public Property TOP033GRL() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.TOP033GRLColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'TOP033GRL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.TOP033GRLColumn) = value
            End Set
        End Property

        Public Function IsTOP033GRLNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.TOP033GRLColumn)
        End Function

        Public Sub SetTOP033GRLNull()
            Me(Me.m_dtMSAMasterTestFile.TOP033GRLColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' String accessor for the TOP073GRL column.
        ''' </summary>
        Public Property TOP073GRL() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.TOP073GRLColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'TOP073GRL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.TOP073GRLColumn) = value
            End Set
        End Property

        Public Function IsTOP073GRLNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.TOP073GRLColumn)
        End Function

        Public Sub SetTOP073GRLNull()
            Me(Me.m_dtMSAMasterTestFile.TOP073GRLColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' From here on, the String columns end in RST. Each one shares a code stem with a GRL
        ''' column above but is stored in its own cell. Setting or clearing one leaves the other
        ''' unchanged.
        ''' </summary>
        Public Property SPN081RST() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.SPN081RSTColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'SPN081RST' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                ' Writing SPN081RST does not touch SPN081GRL. A caller that keeps the two in step
                ' must assign both.
                Me(Me.m_dtMSAMasterTestFile.SPN081RSTColumn) = value
            End Set
        End Property

        Public Function IsSPN081RSTNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.SPN081RSTColumn)
        End Function

        Public Sub SetSPN081RSTNull()
            Me(Me.m_dtMSAMasterTestFile.SPN081RSTColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' String accessor for the TDR062RST column.
        ''' </summary>
        Public Property TDR062RST() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.TDR062RSTColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'TDR062RST' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.TDR062RSTColumn) = value
            End Set
        End Property

        Public Function IsTDR062RSTNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.TDR062RSTColumn)
        End Function

        Public Sub SetTDR062RSTNull()
            Me(Me.m_dtMSAMasterTestFile.TDR062RSTColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' String accessor for the CUB045RST column.
        ''' </summary>
        Public Property CUB045RST() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.CUB045RSTColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CUB045RST' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.CUB045RSTColumn) = value
            End Set
        End Property

        Public Function IsCUB045RSTNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.CUB045RSTColumn)
        End Function

        Public Sub SetCUB045RSTNull()
            Me(Me.m_dtMSAMasterTestFile.CUB045RSTColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' String accessor for the STA045RST column.
        ''' </summary>
        Public Property STA045RST() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.STA045RSTColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'STA045RST' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.STA045RSTColumn) = value
            End Set
        End Property

        Public Function IsSTA045RSTNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.STA045RSTColumn)
        End Function

        Public Sub SetSTA045RSTNull()
            Me(Me.m_dtMSAMasterTestFile.STA045RSTColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' String accessor for the STP045RST column, following the same CStr read and
        ''' StrongTypingException wrapping as the other RST columns.
        ''' </summary>
        Public Property STP045RST() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.STP045RSTColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'STP045RST' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.STP045RSTColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Returns True while the STP045RST cell holds DBNull, for example on a new row whose
        ''' column has no default. Reading STP045RST is safe only when this returns False.
        ''' </summary>
        Public Function IsSTP045RSTNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.STP045RSTColumn)
        End Function

    End Class

End Class
