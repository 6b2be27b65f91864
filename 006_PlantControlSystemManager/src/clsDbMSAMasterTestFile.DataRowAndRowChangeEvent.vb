Imports System.Data.SqlClient
Imports PlantControlSystemManager.clsDbMSAMasterTestFile.clsDrMSAMasterTestFile


Partial Friend NotInheritable Class clsDbMSAMasterTestFile



    '--------------------------------------------------------------------------------------------  
    '   StrongTyped DataRow 
    '--------------------------------------------------------------------------------------------  

    '*************************************************************************************************************
    '   dtDataTable 
    '*************************************************************************************************************

    Partial Friend Class clsDrMSAMasterTestFile
        Inherits DataRow


        ''' <summary>
        ''' Typed text access to one column. Reads and writes go through the DataRow indexer, so row
        ''' state, the original and current versions, and the table's change events behave exactly
        ''' as with untyped access. Every property below follows this pattern, with a matching
        ''' IsNull function and SetNull method.
        ''' </summary>
        Public Property EYE075CN() As String
            Get
                ' CStr cannot convert DBNull, so reading a missing value raises
                ' InvalidCastException. It is rethrown as StrongTypingException naming the column,
                ' with the original kept as the inner exception. Call IsEYE075CNNull first to
                ' avoid it. The same try-and-rethrow is used by every getter below.
                Try
                    ' The indexer returns the row's default version: the proposed value while a
                    ' BeginEdit is open, otherwise the current value. So this getter already sees
                    ' edits that EndEdit has not yet committed.
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.EYE075CNColumn))
                Catch e As InvalidCastException
                    ' The table name in this message is fixed text and is the same for every
                    ' column; only the column name tells the failures apart.
                    Throw New StrongTypingException("The value for column 'EYE075CN' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' The value is stored as given, with no parsing or range check. Column constraints
                ' such as MaxLength or ReadOnly are enforced by the DataRow indexer and surface as
                ' exceptions from this setter.
                Me(Me.m_dtMSAMasterTestFile.EYE075CNColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Only a stored DBNull counts as missing. Unlike the getter, this never throws for a
        ''' missing value, so it is the check to make before reading.
        ''' </summary>
        Public Function IsEYE075CNNull() As Boolean
            ' IsNull reads the same default version as the getter, so a check followed directly by
            ' a read agrees, provided no other code writes the column in between.
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.EYE075CNColumn)
        End Function

        ''' <summary>
        ''' Convert.DBNull is the same object as DBNull.Value, so this marks the field missing in
        ''' the way IsEYE075CNNull checks for. If the column has AllowDBNull set to False, the
        ''' DataRow indexer throws NoNullAllowedException here.
        ''' </summary>
        Public Sub SetEYE075CNNull()
            ' Like any write through the indexer, this raises the table's ColumnChanging and
            ' ColumnChanged events. Outside an open edit, an Unchanged row in a table becomes
            ' Modified.
            Me(Me.m_dtMSAMasterTestFile.EYE075CNColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Blank and missing differ: after BRI056CN = "", IsBRI056CNNull returns False and the
        ''' getter returns "". Only SetBRI056CNNull leads to the exception in the getter.
        ''' </summary>
        Public Property BRI056CN() As String
            Get
                Try
                    ' Only InvalidCastException is caught, so other failures of the indexer, such
                    ' as DeletedRowInaccessibleException on a deleted row, reach the caller as
                    ' they are and not as StrongTypingException.
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.BRI056CNColumn))
                Catch e As InvalidCastException
                    ' Callers that catch StrongTypingException can read its InnerException to get
                    ' the InvalidCastException raised by CStr.
                    Throw New StrongTypingException("The value for column 'BRI056CN' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' The text is stored without trimming or case change, so " A1 " keeps its spaces
                ' and is read back exactly as written.
                Me(Me.m_dtMSAMasterTestFile.BRI056CNColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Trace: after SetBRI056CNNull this returns True; after BRI056CN = "0" it returns False,
        ''' because "0" is ordinary text and only DBNull counts as missing.
        ''' </summary>
        Public Function IsBRI056CNNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.BRI056CNColumn)
        End Function

        Public Sub SetBRI056CNNull()
            ' The indexer does not compare old and new values, so clearing a field that is already
            ' DBNull still raises both column change events.
            Me(Me.m_dtMSAMasterTestFile.BRI056CNColumn) = System.Convert.DBNull
        End Sub

        Public Property TDR034GRL() As String
            Get
                Try
                    ' Trace for a missing value: the indexer yields DBNull.Value, CStr rejects it
                    ' with InvalidCastException, and the catch below replaces that with a
                    ' StrongTypingException naming TDR034GRL, so no value is returned.
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.TDR034GRLColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'TDR034GRL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' ColumnChanging is raised before the value is stored, so if a handler throws, the
                ' exception leaves this setter and the old value stays in place.
                Me(Me.m_dtMSAMasterTestFile.TDR034GRLColumn) = Value
            End Set
        End Property

        Public Function IsTDR034GRLNull() As Boolean
            ' Passing the DataColumn object rather than the column name means no lookup by name is
            ' made on each check.
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.TDR034GRLColumn)
        End Function

        Public Sub SetTDR034GRLNull()
            ' Until AcceptChanges is called, RejectChanges on the row restores the original
            ' version, so a field cleared here can be brought back that way.
            Me(Me.m_dtMSAMasterTestFile.TDR034GRLColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Each property touches only its own column; writing TDR063GRL leaves every other field of
        ''' the row, including ones that are missing, as it was.
        ''' </summary>
        Public Property TDR063GRL() As String
            Get
                Try
                    ' A missing value ends in the exception below rather than in a Nothing result,
                    ' so comparing the returned string with Nothing cannot detect it.
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.TDR063GRLColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'TDR063GRL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtMSAMasterTestFile.TDR063GRLColumn) = Value
            End Set
        End Property

        Public Function IsTDR063GRLNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.TDR063GRLColumn)
        End Function

        Public Sub SetTDR063GRLNull()
            Me(Me.m_dtMSAMasterTestFile.TDR063GRLColumn) = System.Convert.DBNull
        End Sub

        Public Property RMP005GRL() As String
            Get
                Try
                    ' Access goes by DataColumn object, not by position, so the read does not
                    ' depend on where the column sits among the table's columns.
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.RMP005GRLColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'RMP005GRL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' Values are checked only against the column's own settings; any meaning of the
                ' text, such as a set of allowed entries, is not enforced here.
                Me(Me.m_dtMSAMasterTestFile.RMP005GRLColumn) = Value
            End Set
        End Property

        Public Function IsRMP005GRLNull() As Boolean
            ' This only reads, so it raises no events and leaves RowState as it was.
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.RMP005GRLColumn)
        End Function

        Public Sub SetRMP005GRLNull()
            Me(Me.m_dtMSAMasterTestFile.RMP005GRLColumn) = System.Convert.DBNull
        End Sub

        Public Property CHK074GRL() As String
            Get
                Try
                    ' Only the default version is read; the value as it stood before edits needs
                    ' the untyped indexer with DataRowVersion.Original, because this getter offers
                    ' no choice of version.
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.CHK074GRLColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CHK074GRL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' Writing through this property and through the untyped indexer with the same
                ' column is the same operation, so mixing both styles on one row stays consistent.
                Me(Me.m_dtMSAMasterTestFile.CHK074GRLColumn) = Value
            End Set
        End Property

        Public Function IsCHK074GRLNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.CHK074GRLColumn)
        End Function

        Public Sub SetCHK074GRLNull()
            Me(Me.m_dtMSAMasterTestFile.CHK074GRLColumn) = System.Convert.DBNull
        End Sub

        Public Property CHK078GRL() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.CHK078GRLColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CHK078GRL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' If a unique constraint covers this column and constraints are enforced, a
                ' duplicate value throws ConstraintException here at once, or at EndEdit when
                ' written inside an open edit.
                Me(Me.m_dtMSAMasterTestFile.CHK078GRLColumn) = Value
            End Set
        End Property

        Public Function IsCHK078GRLNull() As Boolean
            ' A True result means DBNull is stored; it does not say whether a value was ever
            ' assigned, since a column default of DBNull looks the same.
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.CHK078GRLColumn)
        End Function

        Public Sub SetCHK078GRLNull()
            Me(Me.m_dtMSAMasterTestFile.CHK078GRLColumn) = System.Convert.DBNull
        End Sub

        Public Property RMP087RST() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.RMP087RSTColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'RMP087RST' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' Any DataView sorted or filtered on this column reflects the new value as soon as
                ' it is written, so the row can move to another position or drop out of the view.
                Me(Me.m_dtMSAMasterTestFile.RMP087RSTColumn) = Value
            End Set
        End Property

        Public Function IsRMP087RSTNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.RMP087RSTColumn)
        End Function

        Public Sub SetRMP087RSTNull()
            Me(Me.m_dtMSAMasterTestFile.RMP087RSTColumn) = System.Convert.DBNull
        End Sub

        Public Property CHK074RST() As String
            Get
                Try
                    ' Read inside a ColumnChanged handler for this column, the getter already
                    ' returns the new value, since that event follows the store.
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.CHK074RSTColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CHK074RST' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' After AcceptChanges the value written here becomes the original version as well;
                ' before that, the row holds both the original and the new value.
                Me(Me.m_dtMSAMasterTestFile.CHK074RSTColumn) = Value
            End Set
        End Property

        Public Function IsCHK074RSTNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.CHK074RSTColumn)
        End Function

        Public Sub SetCHK074RSTNull()
            Me(Me.m_dtMSAMasterTestFile.CHK074RSTColumn) = System.Convert.DBNull
        End Sub

        Public Property TDR062TSL() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.TDR062TSLColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'TDR062TSL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' A ColumnChanging handler can replace the proposed value, in which case the
                ' stored text differs from Value; read the property back if the stored text
                ' matters.
                Me(Me.m_dtMSAMasterTestFile.TDR062TSLColumn) = Value
            End Set
        End Property

        Public Function IsTDR062TSLNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.TDR062TSLColumn)
        End Function

        Public Sub SetTDR062TSLNull()
            Me(Me.m_dtMSAMasterTestFile.TDR062TSLColumn) = System.Convert.DBNull
        End Sub

        Public Property RMP032TSL() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.RMP032TSLColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'RMP032TSL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtMSAMasterTestFile.RMP032TSLColumn) = Value
            End Set
        End Property

        Public Function IsRMP032TSLNull() As Boolean
            ' A DataTable filled by a data adapter holds DBNull for each database NULL, so for
            ' such rows this returns True and the getter would throw.
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.RMP032TSLColumn)
        End Function

        Public Sub SetRMP032TSLNull()
            Me(Me.m_dtMSAMasterTestFile.RMP032TSLColumn) = System.Convert.DBNull
        End Sub

        Public Property RMP087TSL() As String
            Get
                Try
                    ' A row made by NewRow starts each column at its DefaultValue, which is DBNull
                    ' unless the column sets another. Unless such a default is set, this getter
                    ' throws on a fresh row until a value is assigned.
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.RMP087TSLColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'RMP087TSL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtMSAMasterTestFile.RMP087TSLColumn) = Value
            End Set
        End Property

        Public Function IsRMP087TSLNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.RMP087TSLColumn)
        End Function

        Public Sub SetRMP087TSLNull()
            Me(Me.m_dtMSAMasterTestFile.RMP087TSLColumn) = System.Convert.DBNull
        End Sub

        Public Property CHK081TSL() As String
            Get
                Try
                    ' In a loop over many rows, checking IsCHK081TSLNull first avoids raising and
                    ' catching two exceptions for each missing value.
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.CHK081TSLColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CHK081TSL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtMSAMasterTestFile.CHK081TSLColumn) = Value
            End Set
        End Property

        Public Function IsCHK081TSLNull() As Boolean
            ' IsNull raises no exception for a missing value, which makes it the cheaper way to
            ' branch; the getter should be reached only on the False path.
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.CHK081TSLColumn)
        End Function

        Public Sub SetCHK081TSLNull()
            Me(Me.m_dtMSAMasterTestFile.CHK081TSLColumn) = System.Convert.DBNull
        End Sub

        Public Property CHK082TSL() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.CHK082TSLColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CHK082TSL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtMSAMasterTestFile.CHK082TSLColumn) = Value
            End Set
        End Property

        Public Function IsCHK082TSLNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.CHK082TSLColumn)
        End Function

        Public Sub SetCHK082TSLNull()
            ' Inside an open BeginEdit the DBNull is only proposed; CancelEdit throws it away and
            ' the previous value returns.
            Me(Me.m_dtMSAMasterTestFile.CHK082TSLColumn) = System.Convert.DBNull
        End Sub

        Public Property TFL052TSL() As String
            Get
                Try
                    ' After SetTFL052TSLNull, reading TFL052TSL throws while IsTFL052TSLNull
                    ' returns True; assigning any string, even "", makes both agree on a present
                    ' value again.
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.TFL052TSLColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'TFL052TSL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtMSAMasterTestFile.TFL052TSLColumn) = Value
            End Set
        End Property

        Public Function IsTFL052TSLNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.TFL052TSLColumn)
        End Function

        Public Sub SetTFL052TSLNull()
            Me(Me.m_dtMSAMasterTestFile.TFL052TSLColumn) = System.Convert.DBNull
        End Sub

        Public Property TFL064TSL() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.TFL064TSLColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'TFL064TSL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtMSAMasterTestFile.TFL064TSLColumn) = Value
            End Set
        End Property

        Public Function IsTFL064TSLNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.TFL064TSLColumn)
        End Function

        Public Sub SetTFL064TSLNull()
            Me(Me.m_dtMSAMasterTestFile.TFL064TSLColumn) = System.Convert.DBNull
        End Sub

        Public Property RMP131SC() As String
            Get
                Try
                    ' When the column holds text, the value comes back exactly as stored, so
                    ' leading zeros as in "007" are kept; no numeric conversion happens in this
                    ' getter.
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.RMP131SCColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'RMP131SC' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtMSAMasterTestFile.RMP131SCColumn) = Value
            End Set
        End Property

        Public Function IsRMP131SCNull() As Boolean
            ' Assigning any string after a clear makes this return False again; only another clear
            ' turns it back to True.
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.RMP131SCColumn)
        End Function

        Public Sub SetRMP131SCNull()
            Me(Me.m_dtMSAMasterTestFile.RMP131SCColumn) = System.Convert.DBNull
        End Sub

        Public Property RMP087SC() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.RMP087SCColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'RMP087SC' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' A data adapter update sends DBNull as SQL NULL, so SetRMP087SCNull and an
                ' assignment of "" end up as different stored values.
                Me(Me.m_dtMSAMasterTestFile.RMP087SCColumn) = Value
            End Set
        End Property

        Public Function IsRMP087SCNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.RMP087SCColumn)
        End Function

        Public Sub SetRMP087SCNull()
            Me(Me.m_dtMSAMasterTestFile.RMP087SCColumn) = System.Convert.DBNull
        End Sub

        Public Property CHK068SC() As String
            Get
                Try
                    ' The getter keeps no cache, so two reads return equal text unless the row
                    ' changes between them.
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.CHK068SCColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CHK068SC' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' Writing to a row that has been deleted throws DeletedRowInaccessibleException
                ' from the indexer rather than storing the value.
                Me(Me.m_dtMSAMasterTestFile.CHK068SCColumn) = Value
            End Set
        End Property

        Public Function IsCHK068SCNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.CHK068SCColumn)
        End Function

        Public Sub SetCHK068SCNull()
            Me(Me.m_dtMSAMasterTestFile.CHK068SCColumn) = System.Convert.DBNull
        End Sub

        Public Property CHK074SC() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.CHK074SCColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CHK074SC' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtMSAMasterTestFile.CHK074SCColumn) = Value
            End Set
        End Property

        Public Function IsCHK074SCNull() As Boolean
            ' Like every Is function here, this does not look at the text, so whitespace-only
            ' values such as " " count as present.
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.CHK074SCColumn)
        End Function

        Public Sub SetCHK074SCNull()
            Me(Me.m_dtMSAMasterTestFile.CHK074SCColumn) = System.Convert.DBNull
        End Sub

        Public Property CHK081SC() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.CHK081SCColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CHK081SC' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtMSAMasterTestFile.CHK081SCColumn) = Value
            End Set
        End Property

        Public Function IsCHK081SCNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.CHK081SCColumn)
        End Function

        Public Sub SetCHK081SCNull()
            Me(Me.m_dtMSAMasterTestFile.CHK081SCColumn) = System.Convert.DBNull
        End Sub

        Public Property TFL052SC() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.TFL052SCColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'TFL052SC' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' TFL052TSL and TFL052SC each read their own column property of the table, so
                ' writing one does not change the other.
                Me(Me.m_dtMSAMasterTestFile.TFL052SCColumn) = Value
            End Set
        End Property

        Public Function IsTFL052SCNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.TFL052SCColumn)
        End Function

        Public Sub SetTFL052SCNull()
            Me(Me.m_dtMSAMasterTestFile.TFL052SCColumn) = System.Convert.DBNull
        End Sub

        Public Property NLIS() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.NLISColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'NLIS' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtMSAMasterTestFile.NLISColumn) = Value
            End Set
        End Property

        Public Function IsNLISNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.NLISColumn)
        End Function

        Public Sub SetNLISNull()
            Me(Me.m_dtMSAMasterTestFile.NLISColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Yield is exposed as text like every other field. Arithmetic on it needs parsing by the
        ''' caller, and this accessor accepts any string without checking that it is numeric.
        ''' </summary>
        Public Property Yield() As String
            Get
                Try
                    ' When the column holds text, the getter returns it as stored, so "98.50"
                    ' stays "98.50"; any numeric formatting is left to the caller.
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.YieldColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'Yield' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' Since no check is made, "n/a" is stored as readily as "98.5"; a later numeric
                ' parse by the caller is where such text fails.
                Me(Me.m_dtMSAMasterTestFile.YieldColumn) = Value
            End Set
        End Property

        Public Function IsYieldNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.YieldColumn)
        End Function

        Public Sub SetYieldNull()
            Me(Me.m_dtMSAMasterTestFile.YieldColumn) = System.Convert.DBNull
        End Sub

        Public Property GradeMethod() As String
            Get
                Try
                    ' Whatever text was written, including its case and spacing, is what callers
                    ' compare against; no normalising happens on read or write.
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.GradeMethodColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'GradeMethod' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtMSAMasterTestFile.GradeMethodColumn) = Value
            End Set
        End Property

        Public Function IsGradeMethodNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.GradeMethodColumn)
        End Function

        Public Sub SetGradeMethodNull()
            Me(Me.m_dtMSAMasterTestFile.GradeMethodColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' HumpHot, OSSHot and RFTHot follow the same rule as the others: a missing reading throws
        ''' from the getter, so check the matching IsNull function first.
        ''' </summary>
        Public Property HumpHot() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.HumpHotColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'HumpHot' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtMSAMasterTestFile.HumpHotColumn) = Value
            End Set
        End Property

        Public Function IsHumpHotNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.HumpHotColumn)
        End Function

        Public Sub SetHumpHotNull()
            Me(Me.m_dtMSAMasterTestFile.HumpHotColumn) = System.Convert.DBNull
        End Sub

        Public Property OSSHot() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.OSSHotColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OSSHot' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtMSAMasterTestFile.OSSHotColumn) = Value
            End Set
        End Property

        Public Function IsOSSHotNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.OSSHotColumn)
        End Function

        Public Sub SetOSSHotNull()
            ' SetOSSHotNull and SetRFTHotNull act only on their own columns, so clearing one
            ' reading leaves the other two in place.
            Me(Me.m_dtMSAMasterTestFile.OSSHotColumn) = System.Convert.DBNull
        End Sub

        Public Property RFTHot() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.RFTHotColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'RFTHot' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtMSAMasterTestFile.RFTHotColumn) = Value
            End Set
        End Property

        Public Function IsRFTHotNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.RFTHotColumn)
        End Function

        Public Sub SetRFTHotNull()
            Me(Me.m_dtMSAMasterTestFile.RFTHotColumn) = System.Convert.DBNull
        End Sub

        Public Property OUT005GRL() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.OUT005GRLColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OUT005GRL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' The setter returns nothing and reports no change; callers that need to know
                ' whether the value differed must compare before writing.
                Me(Me.m_dtMSAMasterTestFile.OUT005GRLColumn) = Value
            End Set
        End Property

        Public Function IsOUT005GRLNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.OUT005GRLColumn)
        End Function

        Public Sub SetOUT005GRLNull()
            Me(Me.m_dtMSAMasterTestFile.OUT005GRLColumn) = System.Convert.DBNull
        End Sub

        Public Property RMP005RST() As String
            Get
                Try
                    Return CStr(Me(Me.m_dtMSAMasterTestFile.RMP005RSTColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'RMP005RST' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtMSAMasterTestFile.RMP005RSTColumn) = Value
            End Set
        End Property

        Public Function IsRMP005RSTNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.RMP005RSTColumn)
        End Function

        Public Sub SetRMP005RSTNull()
            Me(Me.m_dtMSAMasterTestFile.RMP005RSTColumn) = System.Convert.DBNull
        End Sub


    End Class

    ''' <summary>
    ''' Event data for row-change notices on the typed table. It carries the typed row, so handlers
    ''' need no cast from DataRow. Both values are fixed at construction and exposed read-only.
    ''' </summary>
    Friend Class clsDtMSAMasterTestFileRowChangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Both fields are assigned only in the constructor and exposed only through read-only
        ''' properties, so the pair stays as it was when the event was raised.
        ''' </summary>
        Private eventRow As clsDrMSAMasterTestFile
        Private eventAction As DataRowAction

        ''' <summary>
        ''' No checks are made: a Nothing row is accepted and Row then returns Nothing, and any
        ''' DataRowAction value is stored as given.
        ''' </summary>
        Public Sub New(ByVal row As clsDrMSAMasterTestFile, ByVal action As DataRowAction)
            ' EventArgs carries no state of its own, so this explicit call does only what the
            ' implicit base constructor call would do.
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        ''' <summary>
        ''' Returns the reference passed to the constructor, not a copy, so edits made in a handler
        ''' change that row directly.
        ''' </summary>
        Public ReadOnly Property Row() As clsDrMSAMasterTestFile
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' Tells handlers which change happened, such as Add, Change, Delete, Commit or Rollback.
        ''' Once a delete has taken effect, the row's current values can no longer be read, so the
        ''' typed getters throw DeletedRowInaccessibleException for that row.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class

End Class
