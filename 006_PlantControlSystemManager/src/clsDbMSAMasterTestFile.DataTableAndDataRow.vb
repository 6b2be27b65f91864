' Defines a typed table and row pair for one record layout, built on DataTable and DataRow. The
' table overrides the base row-factory hooks so each row it creates is a clsDrMSAMasterTestFile.
' It also re-raises the base row change and delete notifications as typed events that carry that
' row. Each row caches its owning table when it is built and uses that table's column objects to
' read and write its cells as Double or String. Reading a DBNull cell raises
' StrongTypingException, so callers test the matching IsXNull function first and use SetXNull to
' clear a cell.
Partial Friend NotInheritable Class clsDbMSAMasterTestFile

#Region "Class Constants"
#Region "Class Types"
    Partial Friend Class clsDtMSAMasterTestFile
        Inherits TypedTableBase(Of clsDrMSAMasterTestFile)

#Region "Class Events"

#End Region

#Region "Class Methods"
        ''' <summary>
        ''' Typed wrapper over NewRow. The base call goes through NewRowFromBuilder below, so the
        ''' cast to clsDrMSAMasterTestFile succeeds. The row comes back detached and is not in Rows
        ''' until a caller adds it. Its cells start at the column defaults, which is DBNull unless a
        ''' column defines a default.
        ''' </summary>
        Public Function NewMSAMasterTestFileRow() As clsDrMSAMasterTestFile
            Return CType(Me.NewRow, clsDrMSAMasterTestFile)
        End Function

        ''' <summary>
        ''' DataTable calls this hook whenever it needs a new row object, for example from NewRow or
        ''' while loading data. Returning the typed class here is what lets every row in this table
        ''' be cast to clsDrMSAMasterTestFile. The builder carries the owning table, and the row
        ''' constructor reads it back.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrMSAMasterTestFile(builder)
        End Function

        ''' <summary>
        ''' Tells the base table which class its rows are. It must name the same class that
        ''' NewRowFromBuilder constructs.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrMSAMasterTestFile)
        End Function

        ''' <summary>
        ''' The base call runs first and raises the untyped RowChanged event, so untyped listeners
        ''' see the change before typed ones. The check reads the hidden backing field VB creates
        ''' for the event, which avoids building event args when no handler is attached. e.Row can
        ''' be cast because rows come from NewRowFromBuilder, and e.Action passes the kind of change
        ''' through unchanged.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.MSAMasterTestFileRowChangedEvent) Is Nothing) Then
                RaiseEvent MSAMasterTestFileRowChanged(Me, New clsDtMSAMasterTestFileRowChangeEventArgs(CType(e.Row, clsDrMSAMasterTestFile), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Changing fires before the new values are committed to the row. An exception thrown from
        ''' a handler here propagates out of the edit, which is the usual way to veto a change. Base
        ''' listeners run before the typed event.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.MSAMasterTestFileRowChangingEvent) Is Nothing) Then
                RaiseEvent MSAMasterTestFileRowChanging(Me, New clsDtMSAMasterTestFileRowChangeEventArgs(CType(e.Row, clsDrMSAMasterTestFile), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Deleted fires after the row has been marked deleted. Handlers should not read the row's
        ''' current values here, because a row in the Deleted state has no current version.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.MSAMasterTestFileRowDeletedEvent) Is Nothing) Then
                RaiseEvent MSAMasterTestFileRowDeleted(Me, New clsDtMSAMasterTestFileRowChangeEventArgs(CType(e.Row, clsDrMSAMasterTestFile), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Deleting fires while the row still holds its values, so handlers that need the data
        ''' being removed should read it here rather than in RowDeleted.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.MSAMasterTestFileRowDeletingEvent) Is Nothing) Then
                RaiseEvent MSAMasterTestFileRowDeleting(Me, New clsDtMSAMasterTestFileRowChangeEventArgs(CType(e.Row, clsDrMSAMasterTestFile), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove drops the row outright, which is the same as Delete followed by
        ''' AcceptChanges. No pending deletion is left for a later database update. Call the row's
        ''' Delete instead when the removal must be sent back to a store.
        ''' </summary>
        Public Sub RemoveMSAMasterTestFileRow(ByVal row As clsDrMSAMasterTestFile)
            Me.Rows.Remove(row)
        End Sub
#End Region

        ''' <summary>
        ''' Handler signature for the typed row events. The sender is the table itself, and e pairs
        ''' the typed row with the DataRowAction taken from the base event args.
        ''' </summary>
        Public Delegate Sub MSAMasterTestFileRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbMSAMasterTestFile.clsDtMSAMasterTestFileRowChangeEventArgs)

    End Class
    Partial Friend Class clsDrMSAMasterTestFile
        Inherits DataRow

#Region "Class Variables"
        ''' <summary>
        ''' Owning table, cached once at construction. Each accessor below uses it to reach its
        ''' column object directly, with no recast of Me.Table and no lookup by column name.
        ''' </summary>
        Private m_dtMSAMasterTestFile As clsDbMSAMasterTestFile.clsDtMSAMasterTestFile
#End Region

#Region "Class Methods"
        ''' <summary>
        ''' Meant to be reached through the table's NewRowFromBuilder. The cast throws
        ''' InvalidCastException if the builder's table is of any other class, so this row type
        ''' cannot be built for a plain DataTable.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtMSAMasterTestFile = CType(Me.Table, clsDbMSAMasterTestFile.clsDtMSAMasterTestFile)
        End Sub

        ''' <summary>
        ''' Every column property below follows this pattern. The getter converts the cell with
        ''' CType; a DBNull cell fails that conversion with InvalidCastException, which is rethrown
        ''' as StrongTypingException with the original kept as the inner exception. Example: while
        ''' the EQSREF cell is still DBNull, reading EQSREF throws and IsEQSREFNull returns True, so
        ''' test first.
        ''' </summary>
        Public Property EQSREF() As Double
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.EQSREFColumn), Double)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'EQSREF' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                ' Writes through the row indexer, so the column's type checks apply and, for a row
                ' in the table, the changing and changed events above fire. A Double can never be
                ' DBNull, so SetEQSREFNull is the only way back to an empty cell.
                Me(Me.m_dtMSAMasterTestFile.EQSREFColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' IsNull checks the cell's current version against DBNull. This is the guard to call
        ''' before the getter.
        ''' </summary>
        Public Function IsEQSREFNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.EQSREFColumn)
        End Function

        ''' <summary>
        ''' Convert.DBNull is DBNull.Value. The column rejects it with NoNullAllowedException if its
        ''' AllowDBNull is False.
        ''' </summary>
        Public Sub SetEQSREFNull()
            Me(Me.m_dtMSAMasterTestFile.EQSREFColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Double column with the same read, write and null-pair rules as EQSREF; pair reads with
        ''' IsPlantNull.
        ''' </summary>
        Public Property Plant() As Double
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.PlantColumn), Double)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'Plant' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                Me(Me.m_dtMSAMasterTestFile.PlantColumn) = Value
            End Set
        End Property

        Public Function IsPlantNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.PlantColumn)
        End Function

        ''' <summary>
        ''' Clears Plant back to DBNull, after which the Plant getter throws until a value is
        ''' written again.
        ''' </summary>
        Public Sub SetPlantNull()
            Me(Me.m_dtMSAMasterTestFile.PlantColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Stored and read as a Double like the other numeric columns; no date conversion happens
        ''' in this class.
        ''' </summary>
        Public Property Killdate() As Double
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.KilldateColumn), Double)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'Killdate' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                Me(Me.m_dtMSAMasterTestFile.KilldateColumn) = Value
            End Set
        End Property

        Public Function IsKilldateNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.KilldateColumn)
        End Function

        Public Sub SetKilldateNull()
            Me(Me.m_dtMSAMasterTestFile.KilldateColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Double column; a DBNull BodyNo makes the getter throw StrongTypingException, so check
        ''' IsBodyNoNull first.
        ''' </summary>
        Public Property BodyNo() As Double
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.BodyNoColumn), Double)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'BodyNo' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                Me(Me.m_dtMSAMasterTestFile.BodyNoColumn) = Value
            End Set
        End Property

        Public Function IsBodyNoNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.BodyNoColumn)
        End Function

        Public Sub SetBodyNoNull()
            Me(Me.m_dtMSAMasterTestFile.BodyNoColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Double column under the same pattern; SetProducerNull is the only way to empty it.
        ''' </summary>
        Public Property Producer() As Double
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.ProducerColumn), Double)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'Producer' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                Me(Me.m_dtMSAMasterTestFile.ProducerColumn) = Value
            End Set
        End Property

        Public Function IsProducerNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.ProducerColumn)
        End Function

        Public Sub SetProducerNull()
            Me(Me.m_dtMSAMasterTestFile.ProducerColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Read as Double even though it is a code; the conversion is CType, and DBNull fails it as
        ''' with the other columns.
        ''' </summary>
        Public Property StratCode() As Double
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.StratCodeColumn), Double)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'StratCode' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                Me(Me.m_dtMSAMasterTestFile.StratCodeColumn) = Value
            End Set
        End Property

        Public Function IsStratCodeNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.StratCodeColumn)
        End Function

        Public Sub SetStratCodeNull()
            Me(Me.m_dtMSAMasterTestFile.StratCodeColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' String column. CType on DBNull throws here too rather than returning Nothing or an empty
        ''' string, so IsBoningGroupNull must be checked just as for the numeric columns.
        ''' </summary>
        Public Property BoningGroup() As String
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.BoningGroupColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'BoningGroup' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtMSAMasterTestFile.BoningGroupColumn) = Value
            End Set
        End Property

        Public Function IsBoningGroupNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.BoningGroupColumn)
        End Function

        Public Sub SetBoningGroupNull()
            Me(Me.m_dtMSAMasterTestFile.BoningGroupColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Double column under the EQSREF pattern; pair reads with IsDaysAgeNull.
        ''' </summary>
        Public Property DaysAge() As Double
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.DaysAgeColumn), Double)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'DaysAge' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                Me(Me.m_dtMSAMasterTestFile.DaysAgeColumn) = Value
            End Set
        End Property

        Public Function IsDaysAgeNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.DaysAgeColumn)
        End Function

        Public Sub SetDaysAgeNull()
            Me(Me.m_dtMSAMasterTestFile.DaysAgeColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' String column; a DBNull cell raises StrongTypingException and does not come back as an
        ''' empty string.
        ''' </summary>
        Public Property Grader() As String
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.GraderColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'Grader' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtMSAMasterTestFile.GraderColumn) = Value
            End Set
        End Property

        Public Function IsGraderNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.GraderColumn)
        End Function

        Public Sub SetGraderNull()
            Me(Me.m_dtMSAMasterTestFile.GraderColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Held as a Double like Killdate; any date meaning is left to callers, and the null rules
        ''' are those of EQSREF.
        ''' </summary>
        Public Property GradeDate() As Double
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.GradeDateColumn), Double)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'GradeDate' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                Me(Me.m_dtMSAMasterTestFile.GradeDateColumn) = Value
            End Set
        End Property

        Public Function IsGradeDateNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.GradeDateColumn)
        End Function

        Public Sub SetGradeDateNull()
            Me(Me.m_dtMSAMasterTestFile.GradeDateColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Left and right scan times are separate cells, and writing one never touches the other.
        ''' </summary>
        Public Property LeftSideScanTime() As Double
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.LeftSideScanTimeColumn), Double)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'LeftSideScanTime' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                Me(Me.m_dtMSAMasterTestFile.LeftSideScanTimeColumn) = Value
            End Set
        End Property

        Public Function IsLeftSideScanTimeNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.LeftSideScanTimeColumn)
        End Function

        Public Sub SetLeftSideScanTimeNull()
            Me(Me.m_dtMSAMasterTestFile.LeftSideScanTimeColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Counterpart of LeftSideScanTime, with its own independent null state checked by
        ''' IsRightSideScanTimeNull.
        ''' </summary>
        Public Property RightSideScanTime() As Double
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.RightSideScanTimeColumn), Double)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'RightSideScanTime' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                Me(Me.m_dtMSAMasterTestFile.RightSideScanTimeColumn) = Value
            End Set
        End Property

        Public Function IsRightSideScanTimeNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.RightSideScanTimeColumn)
        End Function

        Public Sub SetRightSideScanTimeNull()
            Me(Me.m_dtMSAMasterTestFile.RightSideScanTimeColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' String column; test IsHangNull before reading, since DBNull fails the String conversion.
        ''' </summary>
        Public Property Hang() As String
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.HangColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'Hang' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtMSAMasterTestFile.HangColumn) = Value
            End Set
        End Property

        Public Function IsHangNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.HangColumn)
        End Function

        Public Sub SetHangNull()
            Me(Me.m_dtMSAMasterTestFile.HangColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' String column under the same rules; SetHGPNull empties it.
        ''' </summary>
        Public Property HGP() As String
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.HGPColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'HGP' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtMSAMasterTestFile.HGPColumn) = Value
            End Set
        End Property

        Public Function IsHGPNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.HGPColumn)
        End Function

        Public Sub SetHGPNull()
            Me(Me.m_dtMSAMasterTestFile.HGPColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' String column; DBNull raises StrongTypingException rather than yielding an empty value.
        ''' </summary>
        Public Property Sex() As String
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.SexColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'Sex' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtMSAMasterTestFile.SexColumn) = Value
            End Set
        End Property

        Public Function IsSexNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.SexColumn)
        End Function

        Public Sub SetSexNull()
            Me(Me.m_dtMSAMasterTestFile.SexColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Double column; pair reads with IsDentNull.
        ''' </summary>
        Public Property Dent() As Double
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.DentColumn), Double)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'Dent' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                Me(Me.m_dtMSAMasterTestFile.DentColumn) = Value
            End Set
        End Property

        Public Function IsDentNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.DentColumn)
        End Function

        Public Sub SetDentNull()
            Me(Me.m_dtMSAMasterTestFile.DentColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Its own cell. The setter writes only this column and does not recompute HSCW.
        ''' </summary>
        Public Property LeftSideHSCW() As Double
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.LeftSideHSCWColumn), Double)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'LeftSideHSCW' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                Me(Me.m_dtMSAMasterTestFile.LeftSideHSCWColumn) = Value
            End Set
        End Property

        Public Function IsLeftSideHSCWNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.LeftSideHSCWColumn)
        End Function

        Public Sub SetLeftSideHSCWNull()
            Me(Me.m_dtMSAMasterTestFile.LeftSideHSCWColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Right-side counterpart with an independent null state; nothing here keeps it in step
        ''' with the left side.
        ''' </summary>
        Public Property RightSideHSCW() As Double
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.RightSideHSCWColumn), Double)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'RightSideHSCW' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                Me(Me.m_dtMSAMasterTestFile.RightSideHSCWColumn) = Value
            End Set
        End Property

        Public Function IsRightSideHSCWNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.RightSideHSCWColumn)
        End Function

        Public Sub SetRightSideHSCWNull()
            Me(Me.m_dtMSAMasterTestFile.RightSideHSCWColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Separate cell from the two side values. The code here derives no part of it from
        ''' LeftSideHSCW or RightSideHSCW, so whoever writes the sides must set HSCW as well.
        ''' </summary>
        Public Property HSCW() As Double
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.HSCWColumn), Double)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'HSCW' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                Me(Me.m_dtMSAMasterTestFile.HSCWColumn) = Value
            End Set
        End Property

        Public Function IsHSCWNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.HSCWColumn)
        End Function

        Public Sub SetHSCWNull()
            Me(Me.m_dtMSAMasterTestFile.HSCWColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Read as a Double under the EQSREF pattern; test IsBrandNull before reading.
        ''' </summary>
        Public Property Brand() As Double
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.BrandColumn), Double)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'Brand' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                Me(Me.m_dtMSAMasterTestFile.BrandColumn) = Value
            End Set
        End Property

        Public Function IsBrandNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.BrandColumn)
        End Function

        Public Sub SetBrandNull()
            Me(Me.m_dtMSAMasterTestFile.BrandColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' String column; a DBNull Dest throws on read, so check IsDestNull.
        ''' </summary>
        Public Property Dest() As String
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.DestColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'Dest' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtMSAMasterTestFile.DestColumn) = Value
            End Set
        End Property

        Public Function IsDestNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.DestColumn)
        End Function

        Public Sub SetDestNull()
            Me(Me.m_dtMSAMasterTestFile.DestColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Double column; SetVersionNoNull is the only way to return it to DBNull.
        ''' </summary>
        Public Property VersionNo() As Double
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.VersionNoColumn), Double)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'VersionNo' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                Me(Me.m_dtMSAMasterTestFile.VersionNoColumn) = Value
            End Set
        End Property

        Public Function IsVersionNoNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.VersionNoColumn)
        End Function

        Public Sub SetVersionNoNull()
            Me(Me.m_dtMSAMasterTestFile.VersionNoColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Double column under the same CType and StrongTypingException rules.
        ''' </summary>
        Public Property P8() As Double
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.P8Column), Double)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'P8' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                Me(Me.m_dtMSAMasterTestFile.P8Column) = Value
            End Set
        End Property

        Public Function IsP8Null() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.P8Column)
        End Function

        Public Sub SetP8Null()
            Me(Me.m_dtMSAMasterTestFile.P8Column) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Read as a Double; pair reads with IsLotNull.
        ''' </summary>
        Public Property Lot() As Double
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.LotColumn), Double)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'Lot' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                Me(Me.m_dtMSAMasterTestFile.LotColumn) = Value
            End Set
        End Property

        Public Function IsLotNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.LotColumn)
        End Function

        Public Sub SetLotNull()
            Me(Me.m_dtMSAMasterTestFile.LotColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' String column; DBNull fails the conversion, so IsTBCNull guards the read.
        ''' </summary>
        Public Property TBC() As String
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.TBCColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'TBC' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtMSAMasterTestFile.TBCColumn) = Value
            End Set
        End Property

        Public Function IsTBCNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.TBCColumn)
        End Function

        Public Sub SetTBCNull()
            Me(Me.m_dtMSAMasterTestFile.TBCColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Double column; reading it while it is DBNull throws StrongTypingException.
        ''' </summary>
        Public Property HumpCold() As Double
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.HumpColdColumn), Double)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'HumpCold' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                Me(Me.m_dtMSAMasterTestFile.HumpColdColumn) = Value
            End Set
        End Property

        Public Function IsHumpColdNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.HumpColdColumn)
        End Function

        Public Sub SetHumpColdNull()
            Me(Me.m_dtMSAMasterTestFile.HumpColdColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Double column under the EQSREF pattern; pair reads with IsEMANull.
        ''' </summary>
        Public Property EMA() As Double
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.EMAColumn), Double)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'EMA' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                Me(Me.m_dtMSAMasterTestFile.EMAColumn) = Value
            End Set
        End Property

        Public Function IsEMANull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.EMAColumn)
        End Function

        Public Sub SetEMANull()
            Me(Me.m_dtMSAMasterTestFile.EMAColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Double column under the same pattern as the other numeric columns, with IsOSSColdNull as
        ''' its null guard.
        ''' </summary>
        Public Property OSSCold() As Double
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.OSSColdColumn), Double)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OSSCold' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Double)
                Me(Me.m_dtMSAMasterTestFile.OSSColdColumn) = Value
            End Set
        End Property

        Public Function IsOSSColdNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.OSSColdColumn)
        End Function

        ''' <summary>
        ''' Clears OSSCold to DBNull, subject to the column's AllowDBNull setting like every
        ''' SetXNull here.
        ''' </summary>
        Public Sub SetOSSColdNull()
            Me(Me.m_dtMSAMasterTestFile.OSSColdColumn) = System.Convert.DBNull
        End Sub
#End Region

    End Class

#End Region

#End Region

#Region "Class Variables"
#End Region

#Region "Class Properties"
#End Region

#Region "Class Methods"
#End Region

End Class
