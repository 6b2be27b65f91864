' Gives typed access to rows of a hide-company table. Each row exposes Decimal properties for
' weight minimum, maximum and price columns, which are read and written through the DataRow
' indexer using column objects taken from the row's m_dtHideCompany reference. Because these cells
' may hold DBNull, each value has an Is...Null test and a Set...Null method. The getters turn the
' cast failure on a null cell into a StrongTypingException, so callers should test Is...Null
' before reading. A separate EventArgs class carries one row together with the DataRowAction
' applied to it, for row change notifications.
Partial Friend NotInheritable Class clsDbHideCompany

    Partial Friend Class clsDrHideCompany
        Inherits System.Data.DataRow

        ''' <summary>
        ''' Passes the column object, not its name, to DataRow.IsNull, so no name lookup happens. A
        ''' True result means the Weight1 price cell holds DBNull and has no Decimal value to read.
        ''' </summary>
        Public Function IsfldHideCompanyWeight1PriceNull() As Boolean
            Return Me.IsNull(Me.m_dtHideCompany.fldHideCompanyWeight1PriceColumn)
        End Function

        ''' <summary>
        ''' Stores System.Convert.DBNull, the same marker that IsNull tests for, so
        ''' IsfldHideCompanyWeight1PriceNull returns True afterwards. If the column does not allow
        ''' nulls, the DataRow assignment throws instead of storing the value.
        ''' </summary>
        Public Sub SetfldHideCompanyWeight1PriceNull()
            Me(Me.m_dtHideCompany.fldHideCompanyWeight1PriceColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Gives the Weight2 minimum as a Decimal. For example, on a row whose Weight2 minimum was
        ''' never set, IsfldHideCompanyWeight2MinNull returns True and reading this property throws
        ''' StrongTypingException instead of returning 0.
        ''' </summary>
        Public Property fldHideCompanyWeight2Min() As Decimal
            Get
                Try
                    ' CType on a cell holding DBNull cannot produce a Decimal and raises
                    ' InvalidCastException, which the Catch below relies on to detect the null
                    ' case.
                    Return CType(Me(Me.m_dtHideCompany.fldHideCompanyWeight2MinColumn), Decimal)
                Catch e As System.InvalidCastException
                    ' Rethrows the failure as the data-layer StrongTypingException and keeps the
                    ' cast error as InnerException. The message names the column, so the empty
                    ' field can be identified from a log.
                    Throw New System.Data.StrongTypingException("The value for column 'fldHideCompanyWeight2Min' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                ' Writing a Decimal replaces any DBNull in the cell. After setting 12.5,
                ' IsfldHideCompanyWeight2MinNull returns False and the getter returns 12.5. The
                ' DataRow records the edit in its row state until changes are accepted.
                Me(Me.m_dtHideCompany.fldHideCompanyWeight2MinColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Use this guard before reading fldHideCompanyWeight2Min whenever the column may be empty,
        ''' since the getter has no default value to fall back on.
        ''' </summary>
        Public Function IsfldHideCompanyWeight2MinNull() As Boolean
            Return Me.IsNull(Me.m_dtHideCompany.fldHideCompanyWeight2MinColumn)
        End Function

        ''' <summary>
        ''' Clearing works only through this method. After it runs, the getter throws again until a
        ''' new Decimal is assigned.
        ''' </summary>
        Public Sub SetfldHideCompanyWeight2MinNull()
            Me(Me.m_dtHideCompany.fldHideCompanyWeight2MinColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Gives the Weight2 upper value. The setter stores whatever it is given without comparing
        ''' it to fldHideCompanyWeight2Min, so any ordering between minimum and maximum is up to the
        ''' caller.
        ''' </summary>
        Public Property fldHideCompanyWeight2Max() As Decimal
            Get
                Try
                    ' Uses the same indexer-and-cast path as the minimum, so the only way to a
                    ' returned value is a non-null cell convertible to Decimal.
                    Return CType(Me(Me.m_dtHideCompany.fldHideCompanyWeight2MaxColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldHideCompanyWeight2Max' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtHideCompany.fldHideCompanyWeight2MaxColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Reports True only while the Weight2 maximum cell holds DBNull. It is independent of the
        ''' Weight2 minimum and price cells, so each of the three must be tested on its own.
        ''' </summary>
        Public Function IsfldHideCompanyWeight2MaxNull() As Boolean
            Return Me.IsNull(Me.m_dtHideCompany.fldHideCompanyWeight2MaxColumn)
        End Function

        Public Sub SetfldHideCompanyWeight2MaxNull()
            Me(Me.m_dtHideCompany.fldHideCompanyWeight2MaxColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Gives the price paired with the Weight2 limits. Its null state is separate from the
        ''' limits, so a row can carry a minimum and a maximum while the price is still DBNull.
        ''' </summary>
        Public Property fldHideCompanyWeight2Price() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtHideCompany.fldHideCompanyWeight2PriceColumn), Decimal)
                Catch e As System.InvalidCastException
                    ' The message literal is split into two pieces joined with &, which produces
                    ' one ordinary string at run time. The text seen by the caller is unchanged.
                    Throw New System.Data.StrongTypingException("The value for column 'fldHideCompanyWeight2Price' in table 'dtDataTable' is DBNu" & _
                            "ll.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtHideCompany.fldHideCompanyWeight2PriceColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyWeight2PriceNull() As Boolean
            Return Me.IsNull(Me.m_dtHideCompany.fldHideCompanyWeight2PriceColumn)
        End Function

        ''' <summary>
        ''' Setting the price to DBNull leaves the Weight2 minimum and maximum untouched. Each cell
        ''' is cleared separately.
        ''' </summary>
        Public Sub SetfldHideCompanyWeight2PriceNull()
            Me(Me.m_dtHideCompany.fldHideCompanyWeight2PriceColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Weight3 minimum follows the same pattern as Weight2: a typed read that throws on DBNull,
        ''' a setter that overwrites, and a pair of null helpers below.
        ''' </summary>
        Public Property fldHideCompanyWeight3Min() As Decimal
            Get
                Try
                    ' The indexer is keyed by the column object from m_dtHideCompany, so the read
                    ' follows that column even if its display name differs from the property name.
                    Return CType(Me(Me.m_dtHideCompany.fldHideCompanyWeight3MinColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldHideCompanyWeight3Min' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtHideCompany.fldHideCompanyWeight3MinColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyWeight3MinNull() As Boolean
            Return Me.IsNull(Me.m_dtHideCompany.fldHideCompanyWeight3MinColumn)
        End Function

        ''' <summary>
        ''' A typical sequence: SetfldHideCompanyWeight3MinNull, then IsfldHideCompanyWeight3MinNull
        ''' gives True, then assigning 5 makes it False, and the getter returns 5.
        ''' </summary>
        Public Sub SetfldHideCompanyWeight3MinNull()
            Me(Me.m_dtHideCompany.fldHideCompanyWeight3MinColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Gives the Weight3 upper value. As with the other entries, the property carries no range
        ''' checks, and negative or zero values are stored as given.
        ''' </summary>
        Public Property fldHideCompanyWeight3Max() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtHideCompany.fldHideCompanyWeight3MaxColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldHideCompanyWeight3Max' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtHideCompany.fldHideCompanyWeight3MaxColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyWeight3MaxNull() As Boolean
            Return Me.IsNull(Me.m_dtHideCompany.fldHideCompanyWeight3MaxColumn)
        End Function

        Public Sub SetfldHideCompanyWeight3MaxNull()
            Me(Me.m_dtHideCompany.fldHideCompanyWeight3MaxColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Gives the price for the Weight3 entry. A stored 0 is a real value, not DBNull, so
        ''' IsfldHideCompanyWeight3PriceNull reports False for it.
        ''' </summary>
        Public Property fldHideCompanyWeight3Price() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtHideCompany.fldHideCompanyWeight3PriceColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldHideCompanyWeight3Price' in table 'dtDataTable' is DBNu" & _
                            "ll.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtHideCompany.fldHideCompanyWeight3PriceColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyWeight3PriceNull() As Boolean
            Return Me.IsNull(Me.m_dtHideCompany.fldHideCompanyWeight3PriceColumn)
        End Function

        Public Sub SetfldHideCompanyWeight3PriceNull()
            Me(Me.m_dtHideCompany.fldHideCompanyWeight3PriceColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Gives the Weight4 minimum. To tell "unset" apart from zero, call
        ''' IsfldHideCompanyWeight4MinNull, because the getter cannot return a value for an unset
        ''' cell.
        ''' </summary>
        Public Property fldHideCompanyWeight4Min() As Decimal
            Get
                Try
                    ' If m_dtHideCompany were not set, this dereference would fail before the
                    ' Try's catch could apply, since only InvalidCastException is caught.
                    Return CType(Me(Me.m_dtHideCompany.fldHideCompanyWeight4MinColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldHideCompanyWeight4Min' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtHideCompany.fldHideCompanyWeight4MinColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyWeight4MinNull() As Boolean
            Return Me.IsNull(Me.m_dtHideCompany.fldHideCompanyWeight4MinColumn)
        End Function

        ''' <summary>
        ''' Trace: with the cell at 7.25, calling this stores DBNull. The next read of
        ''' fldHideCompanyWeight4Min then fails in CType and surfaces as StrongTypingException.
        ''' </summary>
        Public Sub SetfldHideCompanyWeight4MinNull()
            Me(Me.m_dtHideCompany.fldHideCompanyWeight4MinColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Gives the Weight4 upper value through the same indexer path. Writes raise the DataTable
        ''' column change events before the value is committed.
        ''' </summary>
        Public Property fldHideCompanyWeight4Max() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtHideCompany.fldHideCompanyWeight4MaxColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldHideCompanyWeight4Max' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtHideCompany.fldHideCompanyWeight4MaxColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyWeight4MaxNull() As Boolean
            Return Me.IsNull(Me.m_dtHideCompany.fldHideCompanyWeight4MaxColumn)
        End Function

        Public Sub SetfldHideCompanyWeight4MaxNull()
            Me(Me.m_dtHideCompany.fldHideCompanyWeight4MaxColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Gives the price for the Weight4 entry. The Decimal type keeps cent values exact, so
        ''' 19.99 read back equals 19.99 with no binary rounding.
        ''' </summary>
        Public Property fldHideCompanyWeight4Price() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtHideCompany.fldHideCompanyWeight4PriceColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldHideCompanyWeight4Price' in table 'dtDataTable' is DBNu" & _
                            "ll.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtHideCompany.fldHideCompanyWeight4PriceColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyWeight4PriceNull() As Boolean
            Return Me.IsNull(Me.m_dtHideCompany.fldHideCompanyWeight4PriceColumn)
        End Function

        Public Sub SetfldHideCompanyWeight4PriceNull()
            Me(Me.m_dtHideCompany.fldHideCompanyWeight4PriceColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Gives the Weight5 minimum. Assigning Nothing in VB stores 0, because Nothing converts to
        ''' the Decimal default; use SetfldHideCompanyWeight5MinNull to leave the cell empty.
        ''' </summary>
        Public Property fldHideCompanyWeight5Min() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtHideCompany.fldHideCompanyWeight5MinColumn), Decimal)
                Catch e As System.InvalidCastException
                    ' Only the cast failure is translated here. Other exceptions from the indexer,
                    ' such as reading a deleted row, pass through unchanged.
                    Throw New System.Data.StrongTypingException("The value for column 'fldHideCompanyWeight5Min' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtHideCompany.fldHideCompanyWeight5MinColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyWeight5MinNull() As Boolean
            Return Me.IsNull(Me.m_dtHideCompany.fldHideCompanyWeight5MinColumn)
        End Function

        Public Sub SetfldHideCompanyWeight5MinNull()
            Me(Me.m_dtHideCompany.fldHideCompanyWeight5MinColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Gives the Weight5 upper value with the same read, write and null rules as the earlier
        ''' entries.
        ''' </summary>
        Public Property fldHideCompanyWeight5Max() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtHideCompany.fldHideCompanyWeight5MaxColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldHideCompanyWeight5Max' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtHideCompany.fldHideCompanyWeight5MaxColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyWeight5MaxNull() As Boolean
            Return Me.IsNull(Me.m_dtHideCompany.fldHideCompanyWeight5MaxColumn)
        End Function

        Public Sub SetfldHideCompanyWeight5MaxNull()
            Me(Me.m_dtHideCompany.fldHideCompanyWeight5MaxColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Gives the Weight5 price. Reading this property does not change the row state; only the
        ''' setter and the Set...Null helper mark the row as modified.
        ''' </summary>
        Public Property fldHideCompanyWeight5Price() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtHideCompany.fldHideCompanyWeight5PriceColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldHideCompanyWeight5Price' in table 'dtDataTable' is DBNu" & _
                            "ll.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtHideCompany.fldHideCompanyWeight5PriceColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyWeight5PriceNull() As Boolean
            Return Me.IsNull(Me.m_dtHideCompany.fldHideCompanyWeight5PriceColumn)
        End Function

        ''' <summary>
        ''' Storing DBNull here marks the row as changed in the same way as storing a number, so a
        ''' later update will treat the cleared cell as an edit.
        ''' </summary>
        Public Sub SetfldHideCompanyWeight5PriceNull()
            Me(Me.m_dtHideCompany.fldHideCompanyWeight5PriceColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Gives the Weight6 minimum. It has its own column object and its own null state, so
        ''' clearing another entry never affects it.
        ''' </summary>
        Public Property fldHideCompanyWeight6Min() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtHideCompany.fldHideCompanyWeight6MinColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldHideCompanyWeight6Min' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtHideCompany.fldHideCompanyWeight6MinColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyWeight6MinNull() As Boolean
            Return Me.IsNull(Me.m_dtHideCompany.fldHideCompanyWeight6MinColumn)
        End Function

        Public Sub SetfldHideCompanyWeight6MinNull()
            Me(Me.m_dtHideCompany.fldHideCompanyWeight6MinColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Gives the Weight6 upper value. The getter returns the stored Decimal unchanged, with no
        ''' rounding or scaling between the cell and the caller.
        ''' </summary>
        Public Property fldHideCompanyWeight6Max() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtHideCompany.fldHideCompanyWeight6MaxColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldHideCompanyWeight6Max' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtHideCompany.fldHideCompanyWeight6MaxColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyWeight6MaxNull() As Boolean
            Return Me.IsNull(Me.m_dtHideCompany.fldHideCompanyWeight6MaxColumn)
        End Function

        Public Sub SetfldHideCompanyWeight6MaxNull()
            Me(Me.m_dtHideCompany.fldHideCompanyWeight6MaxColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Gives the Weight6 price. Callers that copy all entries should pair each read with its
        ''' Is...Null check, or one empty cell will abort the copy with an exception.
        ''' </summary>
        Public Property fldHideCompanyWeight6Price() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtHideCompany.fldHideCompanyWeight6PriceColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldHideCompanyWeight6Price' in table 'dtDataTable' is DBNu" & _
                            "ll.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtHideCompany.fldHideCompanyWeight6PriceColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyWeight6PriceNull() As Boolean
            Return Me.IsNull(Me.m_dtHideCompany.fldHideCompanyWeight6PriceColumn)
        End Function

        ''' <summary>
        ''' Clears only the Weight6 price. The paired Is...Null method is the matching test for this
        ''' state.
        ''' </summary>
        Public Sub SetfldHideCompanyWeight6PriceNull()
            Me(Me.m_dtHideCompany.fldHideCompanyWeight6PriceColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Gives the Weight7 minimum. A value that is already Decimal in the cell is returned as
        ''' is.
        ''' </summary>
        Public Property fldHideCompanyWeight7Min() As Decimal
            Get
                Try
                    ' The cast happens after the indexer returns, so a null cell is read without
                    ' error and the failure comes from the conversion step alone.
                    Return CType(Me(Me.m_dtHideCompany.fldHideCompanyWeight7MinColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldHideCompanyWeight7Min' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtHideCompany.fldHideCompanyWeight7MinColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyWeight7MinNull() As Boolean
            Return Me.IsNull(Me.m_dtHideCompany.fldHideCompanyWeight7MinColumn)
        End Function

        Public Sub SetfldHideCompanyWeight7MinNull()
            Me(Me.m_dtHideCompany.fldHideCompanyWeight7MinColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Gives the Weight7 upper value. The setter overwrites both a previous number and a
        ''' previous DBNull the same way.
        ''' </summary>
        Public Property fldHideCompanyWeight7Max() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtHideCompany.fldHideCompanyWeight7MaxColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldHideCompanyWeight7Max' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtHideCompany.fldHideCompanyWeight7MaxColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyWeight7MaxNull() As Boolean
            Return Me.IsNull(Me.m_dtHideCompany.fldHideCompanyWeight7MaxColumn)
        End Function

        Public Sub SetfldHideCompanyWeight7MaxNull()
            Me(Me.m_dtHideCompany.fldHideCompanyWeight7MaxColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Gives the price for the Weight7 entry, with the same StrongTypingException on DBNull as
        ''' the other getters.
        ''' </summary>
        Public Property fldHideCompanyWeight7Price() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtHideCompany.fldHideCompanyWeight7PriceColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldHideCompanyWeight7Price' in table 'dtDataTable' is DBNu" & _
                            "ll.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtHideCompany.fldHideCompanyWeight7PriceColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyWeight7PriceNull() As Boolean
            Return Me.IsNull(Me.m_dtHideCompany.fldHideCompanyWeight7PriceColumn)
        End Function

        Public Sub SetfldHideCompanyWeight7PriceNull()
            Me(Me.m_dtHideCompany.fldHideCompanyWeight7PriceColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Gives the Weight8 minimum. Like the others, it assumes the row belongs to a table that
        ''' supplies fldHideCompanyWeight8MinColumn through m_dtHideCompany.
        ''' </summary>
        Public Property fldHideCompanyWeight8Min() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtHideCompany.fldHideCompanyWeight8MinColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldHideCompanyWeight8Min' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtHideCompany.fldHideCompanyWeight8MinColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyWeight8MinNull() As Boolean
            Return Me.IsNull(Me.m_dtHideCompany.fldHideCompanyWeight8MinColumn)
        End Function

        ''' <summary>
        ''' After this call, IsfldHideCompanyWeight8MinNull is True until a Decimal is written
        ''' through fldHideCompanyWeight8Min.
        ''' </summary>
        Public Sub SetfldHideCompanyWeight8MinNull()
            Me(Me.m_dtHideCompany.fldHideCompanyWeight8MinColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Gives the Weight8 upper value. Equal minimum and maximum values are accepted, since
        ''' nothing here compares them.
        ''' </summary>
        Public Property fldHideCompanyWeight8Max() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtHideCompany.fldHideCompanyWeight8MaxColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldHideCompanyWeight8Max' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtHideCompany.fldHideCompanyWeight8MaxColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyWeight8MaxNull() As Boolean
            Return Me.IsNull(Me.m_dtHideCompany.fldHideCompanyWeight8MaxColumn)
        End Function

        Public Sub SetfldHideCompanyWeight8MaxNull()
            Me(Me.m_dtHideCompany.fldHideCompanyWeight8MaxColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Gives the Weight8 price, read through the column object and converted with CType.
        ''' </summary>
        Public Property fldHideCompanyWeight8Price() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtHideCompany.fldHideCompanyWeight8PriceColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldHideCompanyWeight8Price' in table 'dtDataTable' is DBNu" & _
                            "ll.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtHideCompany.fldHideCompanyWeight8PriceColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyWeight8PriceNull() As Boolean
            Return Me.IsNull(Me.m_dtHideCompany.fldHideCompanyWeight8PriceColumn)
        End Function

        Public Sub SetfldHideCompanyWeight8PriceNull()
            Me(Me.m_dtHideCompany.fldHideCompanyWeight8PriceColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Gives the Weight9 minimum. The error message for a null cell names
        ''' fldHideCompanyWeight9Min, which ties a failure to this property.
        ''' </summary>
        Public Property fldHideCompanyWeight9Min() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtHideCompany.fldHideCompanyWeight9MinColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldHideCompanyWeight9Min' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtHideCompany.fldHideCompanyWeight9MinColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyWeight9MinNull() As Boolean
            Return Me.IsNull(Me.m_dtHideCompany.fldHideCompanyWeight9MinColumn)
        End Function

        Public Sub SetfldHideCompanyWeight9MinNull()
            Me(Me.m_dtHideCompany.fldHideCompanyWeight9MinColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Gives the Weight9 upper value. The setter accepts any Decimal, including values above
        ''' the later entries' limits.
        ''' </summary>
        Public Property fldHideCompanyWeight9Max() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtHideCompany.fldHideCompanyWeight9MaxColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldHideCompanyWeight9Max' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtHideCompany.fldHideCompanyWeight9MaxColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyWeight9MaxNull() As Boolean
            Return Me.IsNull(Me.m_dtHideCompany.fldHideCompanyWeight9MaxColumn)
        End Function

        Public Sub SetfldHideCompanyWeight9MaxNull()
            Me(Me.m_dtHideCompany.fldHideCompanyWeight9MaxColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Gives the Weight9 price. Both reading and writing go through the same column object, so
        ''' the getter always sees the latest value written by the setter.
        ''' </summary>
        Public Property fldHideCompanyWeight9Price() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtHideCompany.fldHideCompanyWeight9PriceColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldHideCompanyWeight9Price' in table 'dtDataTable' is DBNu" & _
                            "ll.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtHideCompany.fldHideCompanyWeight9PriceColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyWeight9PriceNull() As Boolean
            Return Me.IsNull(Me.m_dtHideCompany.fldHideCompanyWeight9PriceColumn)
        End Function

        ''' <summary>
        ''' Empties the Weight9 price. The minimum and maximum of the same entry keep their values.
        ''' </summary>
        Public Sub SetfldHideCompanyWeight9PriceNull()
            Me(Me.m_dtHideCompany.fldHideCompanyWeight9PriceColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Gives the Weight10 minimum with the usual typed read, overwrite-on-set and separate null
        ''' helpers.
        ''' </summary>
        Public Property fldHideCompanyWeight10Min() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtHideCompany.fldHideCompanyWeight10MinColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldHideCompanyWeight10Min' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtHideCompany.fldHideCompanyWeight10MinColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyWeight10MinNull() As Boolean
            Return Me.IsNull(Me.m_dtHideCompany.fldHideCompanyWeight10MinColumn)
        End Function

        Public Sub SetfldHideCompanyWeight10MinNull()
            Me(Me.m_dtHideCompany.fldHideCompanyWeight10MinColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Gives the Weight10 price. The message literal here is split at a different point from
        ''' the others but joins to the same form of text.
        ''' </summary>
        Public Property fldHideCompanyWeight10Price() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtHideCompany.fldHideCompanyWeight10PriceColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'fldHideCompanyWeight10Price' in table 'dtDataTable' is DBN" & _
                            "ull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtHideCompany.fldHideCompanyWeight10PriceColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Tests the Weight10 price cell only. A True result means the getter above would throw.
        ''' </summary>
        Public Function IsfldHideCompanyWeight10PriceNull() As Boolean
            Return Me.IsNull(Me.m_dtHideCompany.fldHideCompanyWeight10PriceColumn)
        End Function

        ''' <summary>
        ''' The last null helper in the row class. It works like the others by writing
        ''' System.Convert.DBNull through the indexer.
        ''' </summary>
        Public Sub SetfldHideCompanyWeight10PriceNull()
            Me(Me.m_dtHideCompany.fldHideCompanyWeight10PriceColumn) = System.Convert.DBNull
        End Sub
    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDtHideCompanyRowChangeEventArgs
        Inherits System.EventArgs

        ''' <summary>
        ''' Holds the row the event refers to. It is set only in the constructor, so the event keeps
        ''' pointing at the same row object.
        ''' </summary>
        Private eventRow As clsDrHideCompany

        ''' <summary>
        ''' Holds the DataRowAction, such as Add, Change or Delete, that produced this event. Like
        ''' the row, it is fixed at construction.
        ''' </summary>
        Private eventAction As System.Data.DataRowAction

        ''' <summary>
        ''' Captures both values once. Nothing checks row for Nothing, so a null row passed in is
        ''' returned as is by the Row property.
        ''' </summary>
        Public Sub New(row As clsDrHideCompany, action As System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        ''' <summary>
        ''' Returns the row passed to the constructor, typed as clsDrHideCompany so handlers can use
        ''' the weight properties without casting.
        ''' </summary>
        Public ReadOnly Property Row() As clsDrHideCompany
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' Returns the action passed to the constructor, so handlers can tell an added row from a
        ''' changed or deleted one before reading its cells.
        ''' </summary>
        Public ReadOnly Property Action() As System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class
