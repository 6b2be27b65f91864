Partial Friend NotInheritable Class clsDbGrade

	Partial Friend Class clsDrGrade
		Inherits System.Data.DataRow

        ''' <summary>
        ''' Rows are created by the table through a DataRowBuilder. The cast assumes the owning
        ''' table is a clsDtGrade and throws if it is not.
        ''' </summary>
        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' Caches the owning table so every accessor below reaches its DataColumn objects
            ' directly, with no lookup by name. It must follow MyBase.New, because Table is only
            ' known once the builder has attached the row.
            Me.m_dtGrade = CType(Me.Table, clsDtGrade)
        End Sub


        ''' <summary>
        ''' Required text column. Its getter gives no StrongTypingException wrapping, unlike the
        ''' nullable columns further down.
        ''' </summary>
        Public Property fldGradeCode() As String
            Get
                ' Code, description and active flag have no IsNull helpers. A DBNull in any of
                ' them makes CType raise a plain InvalidCastException.
                Return CType(Me(Me.m_dtGrade.fldGradeCodeColumn), String)
            End Get
            Set(ByVal value As String)
                ' Writes go through the DataRow indexer, so the table's column type and
                ' constraints apply and the row's change tracking records the new value.
                Me(Me.m_dtGrade.fldGradeCodeColumn) = value
            End Set
        End Property


        Public Property fldGradeDescription() As String
            Get
                Return CType(Me(Me.m_dtGrade.fldGradeDescriptionColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtGrade.fldGradeDescriptionColumn) = value
            End Set
        End Property


        Public Property fldGradeActive() As Boolean
            Get
                ' CType from Object uses VB conversion rules rather than a strict unbox. A stored
                ' value the runtime can convert, such as a numeric flag, is turned into a Boolean
                ' instead of failing.
                Return CType(Me(Me.m_dtGrade.fldGradeActiveColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtGrade.fldGradeActiveColumn) = value
            End Set
        End Property


        ''' <summary>
        ''' Nullable column. This getter and the other nullable getters below all follow the same
        ''' try, cast and rethrow pattern.
        ''' </summary>
        Public Property fldSexCode() As String
            Get
                ' A cast failure here means the column holds DBNull, and it is rethrown as a
                ' StrongTypingException. Call IsfldSexCodeNull first to read this optional value
                ' without catching.
                Try
                    Return CType(Me(Me.m_dtGrade.fldSexCodeColumn), String)
                Catch e As System.InvalidCastException
                    ' The column and table names in this message are fixed literals. Renaming a
                    ' column or the table will not change the text callers see.
                    Throw New System.Data.StrongTypingException("The value for column 'fldSexCode' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtGrade.fldSexCodeColumn) = value
            End Set
        End Property


        Public Function IsfldSexCodeNull() As Boolean
            ' Tests the current value through the cached column object. A True result means the
            ' getter above would throw.
            Return Me.IsNull(Me.m_dtGrade.fldSexCodeColumn)
        End Function


        ''' <summary>
        ''' Typical use is to check first and then read, for example If Not r.IsfldSexCodeNull()
        ''' Then code = r.fldSexCode.
        ''' </summary>
        Public Sub SetfldSexCodeNull()
            ' DBNull is the value that IsfldSexCodeNull tests for. The other Set...Null methods
            ' follow the same rule for their columns.
            Me(Me.m_dtGrade.fldSexCodeColumn) = System.Convert.DBNull
        End Sub


        Public Property fldDentition() As Short
            Get
                Try
                    ' Only InvalidCastException is caught. If a stored value is too large for a
                    ' Short, the narrowing conversion raises an OverflowException that passes
                    ' through unwrapped.
                    Return CType(Me(Me.m_dtGrade.fldDentitionColumn), Short)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldDentition' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                ' Assigning any Short replaces DBNull, so IsfldDentitionNull returns False
                ' afterwards.
                Me(Me.m_dtGrade.fldDentitionColumn) = value
            End Set
        End Property


        Public Function IsfldDentitionNull() As Boolean
            Return Me.IsNull(Me.m_dtGrade.fldDentitionColumn)
        End Function


        Public Sub SetfldDentitionNull()
            Me(Me.m_dtGrade.fldDentitionColumn) = System.Convert.DBNull
        End Sub


        ''' <summary>
        ''' Minimum and maximum weight are separate nullable columns. Nothing here requires either
        ''' to be set or checks that the minimum does not exceed the maximum.
        ''' </summary>
        Public Property fldMinWeight() As Decimal
            Get
                Try
                    ' A DBNull here yields StrongTypingException. A real stored decimal such as
                    ' 12.5 is returned unchanged.
                    Return CType(Me(Me.m_dtGrade.fldMinWeightColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldMinWeight' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                ' Setting a minimum of 10 while the maximum is 8 is accepted as written. Both
                ' values are stored with no cross-check.
                Me(Me.m_dtGrade.fldMinWeightColumn) = value
            End Set
        End Property


        Public Function IsfldMinWeightNull() As Boolean
            Return Me.IsNull(Me.m_dtGrade.fldMinWeightColumn)
        End Function


        Public Sub SetfldMinWeightNull()
            ' Clears only the minimum. The maximum keeps whatever value it holds, so a range can
            ' end up half-open.
            Me(Me.m_dtGrade.fldMinWeightColumn) = System.Convert.DBNull
        End Sub


        Public Property fldMaxWeight() As Decimal
            Get
                Try
                    ' Same conversion and DBNull handling as fldMinWeight.
                    Return CType(Me(Me.m_dtGrade.fldMaxWeightColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldMaxWeight' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtGrade.fldMaxWeightColumn) = value
            End Set
        End Property


        Public Function IsfldMaxWeightNull() As Boolean
            Return Me.IsNull(Me.m_dtGrade.fldMaxWeightColumn)
        End Function


        Public Sub SetfldMaxWeightNull()
            Me(Me.m_dtGrade.fldMaxWeightColumn) = System.Convert.DBNull
        End Sub


        Public Property fldSpecieCode() As Short
            Get
                Try
                    ' A stored Int16 is returned as is. Any other numeric value goes through VB
                    ' narrowing rules and may overflow uncaught, as with fldDentition.
                    Return CType(Me(Me.m_dtGrade.fldSpecieCodeColumn), Short)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldSpecieCode' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.m_dtGrade.fldSpecieCodeColumn) = value
            End Set
        End Property


        Public Function IsfldSpecieCodeNull() As Boolean
            Return Me.IsNull(Me.m_dtGrade.fldSpecieCodeColumn)
        End Function


        Public Sub SetfldSpecieCodeNull()
            ' After this call, reading fldSpecieCode throws until a new value is assigned.
            Me(Me.m_dtGrade.fldSpecieCodeColumn) = System.Convert.DBNull
        End Sub


        Public Property fldGradeTare() As Decimal
            Get
                Try
                    ' The tare is a nullable decimal like the weights. Callers that subtract it
                    ' should check IsfldGradeTareNull first, or catch StrongTypingException.
                    Return CType(Me(Me.m_dtGrade.fldGradeTareColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldGradeTare' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtGrade.fldGradeTareColumn) = value
            End Set
        End Property


        Public Function IsfldGradeTareNull() As Boolean
            Return Me.IsNull(Me.m_dtGrade.fldGradeTareColumn)
        End Function


        Public Sub SetfldGradeTareNull()
            Me(Me.m_dtGrade.fldGradeTareColumn) = System.Convert.DBNull
        End Sub


        Public Property fldGRADEBarcode() As String
            Get
                Try
                    ' Unlike fldGradeCode and fldGradeDescription, this text column is nullable,
                    ' so DBNull here is wrapped in StrongTypingException rather than surfacing as
                    ' a plain InvalidCastException.
                    Return CType(Me(Me.m_dtGrade.fldGRADEBarcodeColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldGRADEBarcode' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtGrade.fldGRADEBarcodeColumn) = value
            End Set
        End Property


        Public Function IsfldGRADEBarcodeNull() As Boolean
            ' The check-first pattern used for fldSexCode applies here as well.
            Return Me.IsNull(Me.m_dtGrade.fldGRADEBarcodeColumn)
        End Function


        Public Sub SetfldGRADEBarcodeNull()
            Me(Me.m_dtGrade.fldGRADEBarcodeColumn) = System.Convert.DBNull
        End Sub


    End Class



    Partial Friend Class clsDtGradeRowChangeEventArgs
        Inherits System.EventArgs
        ''' <summary>
        ''' Payload for GradeRowChangeEventHandler, holding the affected row and the DataRowAction
        ''' that was applied to it.
        ''' </summary>
        Private eventRow As clsDrGrade
        ''' <summary>
        ''' Holds the DataRowAction passed in, such as Add, Change or Delete. Both fields are set
        ''' only in the constructor.
        ''' </summary>
        Private eventAction As System.Data.DataRowAction

        ''' <summary>
        ''' Neither argument is checked, so Row can be Nothing if a caller passes Nothing.
        ''' </summary>
        Public Sub New(ByVal row As clsDrGrade, ByVal action As System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub


        ''' <summary>
        ''' Read-only, so handlers can inspect and edit the row's columns through this reference but
        ''' cannot swap it for another row.
        ''' </summary>
        Public ReadOnly Property Row() As clsDrGrade
            Get
                Return Me.eventRow
            End Get
        End Property


        Public ReadOnly Property Action() As System.Data.DataRowAction
            Get
                ' Returns the action given at construction. Handlers can branch on it to tell an
                ' added row from a changed or deleted one.
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class
