' Defines a typed DataTable and DataRow pair for producer records, plus the event arguments that
' carry a typed row. clsDtProducer builds a 21-column schema and keeps a field for each column.
' Its NewRowFromBuilder override makes every row a clsDrProducer, and its overrides pass the base
' change and delete notifications on as typed events. Each clsDrProducer reads and writes its
' values through the column properties of the table it captured when it was built. Nullable
' columns also get Is...Null and Set...Null helpers. After a Clone, InitVars must run so the
' cached column fields point at the new table's columns.
Option Explicit On
Option Strict On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic

Imports PlantControlSystemManager.mdlGlobal

Partial Friend NotInheritable Class clsDbProducer
       Partial Friend Class clsDtProducer

           Inherits TypedTableBase(Of clsDrProducer)

           ''' <summary>
           ''' Raised by OnRowDeleting before the row leaves the table, and by OnRowDeleted after it
           ''' has gone.
           ''' </summary>
           Public Event ProducerRowDeleting As ProducerRowChangeEventHandler
           Public Event ProducerRowDeleted As ProducerRowChangeEventHandler
           ''' <summary>
           ''' The row must come from this table's NewProducerRow or NewRow and must not already be
           ''' in a table, or Rows.Add throws. Rows.Add also checks AllowDBNull, so a row that still
           ''' holds DBNull in a required column is refused.
           ''' </summary>
           Public Overloads Sub AddProducerRow(ByVal row As clsDrProducer)
               Me.Rows.Add(row)
           End Sub
           ''' <summary>
           ''' Values are placed by position, so the parameter order must match the column order set
           ''' up in InitClass. For example, index 0 goes to fldProducerID, 12 to fldProducerActive
           ''' and 20 to fldProducerLevyBioExempt, 21 values in all. Because the three flag
           ''' parameters are Boolean, this overload always stores True or False in them. To leave
           ''' one as DBNull, call its Set...Null method after adding the row.
           ''' </summary>
           Public Overloads Function AddProducerRow(ByVal fldProducerID As Long, ByVal fldProducerCode As String, ByVal fldProducerName As String, ByVal fldProducerAddress As String, ByVal fldProducerCity As String, ByVal fldProducerState As String, ByVal fldProducerTel As String, ByVal fldProducerFax As String, ByVal fldPRoducerEmail As String, ByVal fldProducerWeb As String, ByVal fldProducerContact1 As String, ByVal fldProducerContact2 As String, ByVal fldProducerActive As Boolean, ByVal fldProducerABN As String, ByVal fldProducerAttacheCode As String, ByVal fldProducerMSALicenseNumber As String, ByVal fldProducerPostcode As String, ByVal fldProducerPICCode As String, ByVal fldProducerTaxExempt As Boolean, ByVal fldProducerFile As String, ByVal fldProducerLevyBioExempt As Boolean) As clsDrProducer
               Dim rowclsDrProducer As clsDrProducer = CType(Me.NewRow, clsDrProducer)
               Dim columnValuesArray() As Object = New Object() {fldProducerID, fldProducerCode, fldProducerName, fldProducerAddress, fldProducerCity, fldProducerState, fldProducerTel, fldProducerFax, fldPRoducerEmail, fldProducerWeb, fldProducerContact1, fldProducerContact2, fldProducerActive, fldProducerABN, fldProducerAttacheCode, fldProducerMSALicenseNumber, fldProducerPostcode, fldProducerPICCode, fldProducerTaxExempt, fldProducerFile, fldProducerLevyBioExempt}
               ' ItemArray writes every column in one step while the row is still detached, so the
               ' row is only added once it is fully filled.
               rowclsDrProducer.ItemArray = columnValuesArray
               Me.Rows.Add(rowclsDrProducer)
               Return rowclsDrProducer
           End Function
           ''' <summary>
           ''' The base Clone copies the schema into new DataColumn objects. InitVars then looks
           ''' those columns up by name so the clone's cached fields refer to the clone's own
           ''' columns, not the source table's.
           ''' </summary>
           Public Overrides Function Clone() As DataTable
               Dim cln As clsDtProducer = CType(MyBase.Clone, clsDtProducer)
               cln.InitVars()
               Return cln
           End Function
           ''' <summary>
           ''' The base Clone and Copy logic calls this to get an instance of the derived type,
           ''' which is why the CType in Clone succeeds.
           ''' </summary>
           Protected Overrides Function CreateInstance() As DataTable
               Return New clsDtProducer()
           End Function
           ''' <summary>
           ''' Each lookup is by column name. If a name is not in the collection, the indexer
           ''' returns Nothing, and any row accessor that then uses that column fails.
           ''' </summary>
           Friend Sub InitVars()
               Me.m_dcfldProducerID = MyBase.Columns(FieldNamefldProducerID)
               Me.m_dcfldProducerCode = MyBase.Columns(FieldNamefldProducerCode)
               Me.m_dcfldProducerName = MyBase.Columns(FieldNamefldProducerName)
               Me.m_dcfldProducerAddress = MyBase.Columns(FieldNamefldProducerAddress)
               Me.m_dcfldProducerCity = MyBase.Columns(FieldNamefldProducerCity)
               Me.m_dcfldProducerState = MyBase.Columns(FieldNamefldProducerState)
               Me.m_dcfldProducerTel = MyBase.Columns(FieldNamefldProducerTel)
               Me.m_dcfldProducerFax = MyBase.Columns(FieldNamefldProducerFax)
               Me.m_dcfldPRoducerEmail = MyBase.Columns(FieldNamefldPRoducerEmail)
               Me.m_dcfldProducerWeb = MyBase.Columns(FieldNamefldProducerWeb)
               Me.m_dcfldProducerContact1 = MyBase.Columns(FieldNamefldProducerContact1)
               Me.m_dcfldProducerContact2 = MyBase.Columns(FieldNamefldProducerContact2)
               Me.m_dcfldProducerActive = MyBase.Columns(FieldNamefldProducerActive)
               Me.m_dcfldProducerABN = MyBase.Columns(FieldNamefldProducerABN)
               Me.m_dcfldProducerAttacheCode = MyBase.Columns(FieldNamefldProducerAttacheCode)
               Me.m_dcfldProducerMSALicenseNumber = MyBase.Columns(FieldNamefldProducerMSALicenseNumber)
               Me.m_dcfldProducerPostcode = MyBase.Columns(FieldNamefldProducerPostcode)
               Me.m_dcfldProducerPICCode = MyBase.Columns(FieldNamefldProducerPICCode)
               Me.m_dcfldProducerTaxExempt = MyBase.Columns(FieldNamefldProducerTaxExempt)
               Me.m_dcfldProducerFile = MyBase.Columns(FieldNamefldProducerFile)
               Me.m_dcfldProducerLevyBioExempt = MyBase.Columns(FieldNamefldProducerLevyBioExempt)
           End Sub

           ''' <summary>
           ''' Column order here sets the ItemArray order that AddProducerRow depends on. Twelve
           ''' columns are required: fldProducerID, fldProducerName through fldProducerContact2, and
           ''' fldProducerActive. The other nine, including fldProducerCode, allow DBNull, and these
           ''' match the Is...Null and Set...Null helpers on the row class. No DefaultValue is set,
           ''' so a new row starts with DBNull in every column.
           ''' </summary>
           Private Sub InitClass()
               Me.m_dcfldProducerID = New DataColumn(FieldNamefldProducerID, GetType(Long), Nothing, System.Data.MappingType.Element)
               Me.m_dcfldProducerID.AllowDBNull = False
               MyBase.Columns.Add(Me.m_dcfldProducerID)
               Me.m_dcfldProducerCode = New DataColumn(FieldNamefldProducerCode, GetType(String), Nothing, System.Data.MappingType.Element)
               Me.m_dcfldProducerCode.AllowDBNull = True
               MyBase.Columns.Add(Me.m_dcfldProducerCode)
               Me.m_dcfldProducerName = New DataColumn(FieldNamefldProducerName, GetType(String), Nothing, System.Data.MappingType.Element)
               Me.m_dcfldProducerName.AllowDBNull = False
               MyBase.Columns.Add(Me.m_dcfldProducerName)
               Me.m_dcfldProducerAddress = New DataColumn(FieldNamefldProducerAddress, GetType(String), Nothing, System.Data.MappingType.Element)
               Me.m_dcfldProducerAddress.AllowDBNull = False
               MyBase.Columns.Add(Me.m_dcfldProducerAddress)
               Me.m_dcfldProducerCity = New DataColumn(FieldNamefldProducerCity, GetType(String), Nothing, System.Data.MappingType.Element)
               Me.m_dcfldProducerCity.AllowDBNull = False
               MyBase.Columns.Add(Me.m_dcfldProducerCity)
               Me.m_dcfldProducerState = New DataColumn(FieldNamefldProducerState, GetType(String), Nothing, System.Data.MappingType.Element)
               Me.m_dcfldProducerState.AllowDBNull = False
               MyBase.Columns.Add(Me.m_dcfldProducerState)
               Me.m_dcfldProducerTel = New DataColumn(FieldNamefldProducerTel, GetType(String), Nothing, System.Data.MappingType.Element)
               Me.m_dcfldProducerTel.AllowDBNull = False
               MyBase.Columns.Add(Me.m_dcfldProducerTel)
               Me.m_dcfldProducerFax = New DataColumn(FieldNamefldProducerFax, GetType(String), Nothing, System.Data.MappingType.Element)
               Me.m_dcfldProducerFax.AllowDBNull = False
               MyBase.Columns.Add(Me.m_dcfldProducerFax)
               Me.m_dcfldPRoducerEmail = New DataColumn(FieldNamefldPRoducerEmail, GetType(String), Nothing, System.Data.MappingType.Element)
               Me.m_dcfldPRoducerEmail.AllowDBNull = False
               MyBase.Columns.Add(Me.m_dcfldPRoducerEmail)
               Me.m_dcfldProducerWeb = New DataColumn(FieldNamefldProducerWeb, GetType(String), Nothing, System.Data.MappingType.Element)
               Me.m_dcfldProducerWeb.AllowDBNull = False
               MyBase.Columns.Add(Me.m_dcfldProducerWeb)
               Me.m_dcfldProducerContact1 = New DataColumn(FieldNamefldProducerContact1, GetType(String), Nothing, System.Data.MappingType.Element)
               Me.m_dcfldProducerContact1.AllowDBNull = False
               MyBase.Columns.Add(Me.m_dcfldProducerContact1)
               Me.m_dcfldProducerContact2 = New DataColumn(FieldNamefldProducerContact2, GetType(String), Nothing, System.Data.MappingType.Element)
               Me.m_dcfldProducerContact2.AllowDBNull = False
               MyBase.Columns.Add(Me.m_dcfldProducerContact2)
               Me.m_dcfldProducerActive = New DataColumn(FieldNamefldProducerActive, GetType(Boolean), Nothing, System.Data.MappingType.Element)
               Me.m_dcfldProducerActive.AllowDBNull = False
               MyBase.Columns.Add(Me.m_dcfldProducerActive)
               Me.m_dcfldProducerABN = New DataColumn(FieldNamefldProducerABN, GetType(String), Nothing, System.Data.MappingType.Element)
               Me.m_dcfldProducerABN.AllowDBNull = True
               MyBase.Columns.Add(Me.m_dcfldProducerABN)
               Me.m_dcfldProducerAttacheCode = New DataColumn(FieldNamefldProducerAttacheCode, GetType(String), Nothing, System.Data.MappingType.Element)
               Me.m_dcfldProducerAttacheCode.AllowDBNull = True
               MyBase.Columns.Add(Me.m_dcfldProducerAttacheCode)
               Me.m_dcfldProducerMSALicenseNumber = New DataColumn(FieldNamefldProducerMSALicenseNumber, GetType(String), Nothing, System.Data.MappingType.Element)
               Me.m_dcfldProducerMSALicenseNumber.AllowDBNull = True
               MyBase.Columns.Add(Me.m_dcfldProducerMSALicenseNumber)
               Me.m_dcfldProducerPostcode = New DataColumn(FieldNamefldProducerPostcode, GetType(String), Nothing, System.Data.MappingType.Element)
               Me.m_dcfldProducerPostcode.AllowDBNull = True
               MyBase.Columns.Add(Me.m_dcfldProducerPostcode)
               Me.m_dcfldProducerPICCode = New DataColumn(FieldNamefldProducerPICCode, GetType(String), Nothing, System.Data.MappingType.Element)
               Me.m_dcfldProducerPICCode.AllowDBNull = True
               MyBase.Columns.Add(Me.m_dcfldProducerPICCode)
               Me.m_dcfldProducerTaxExempt = New DataColumn(FieldNamefldProducerTaxExempt, GetType(Boolean), Nothing, System.Data.MappingType.Element)
               Me.m_dcfldProducerTaxExempt.AllowDBNull = True
               MyBase.Columns.Add(Me.m_dcfldProducerTaxExempt)
               Me.m_dcfldProducerFile = New DataColumn(FieldNamefldProducerFile, GetType(String), Nothing, System.Data.MappingType.Element)
               Me.m_dcfldProducerFile.AllowDBNull = True
               MyBase.Columns.Add(Me.m_dcfldProducerFile)
               Me.m_dcfldProducerLevyBioExempt = New DataColumn(FieldNamefldProducerLevyBioExempt, GetType(Boolean), Nothing, System.Data.MappingType.Element)
               Me.m_dcfldProducerLevyBioExempt.AllowDBNull = True
               MyBase.Columns.Add(Me.m_dcfldProducerLevyBioExempt)
           End Sub
           ''' <summary>
           ''' Returns a detached typed row. It only becomes part of the table once passed to
           ''' AddProducerRow or Rows.Add. Until then its getters on required columns throw, because
           ''' they still hold DBNull.
           ''' </summary>
           Public Function NewProducerRow() As clsDrProducer
               Return CType(Me.NewRow, clsDrProducer)
           End Function
           ''' <summary>
           ''' The base NewRow and the fill and merge paths call this for each new row. Every row in
           ''' the table is therefore a clsDrProducer, and the casts in NewProducerRow and the event
           ''' overrides rely on that.
           ''' </summary>
           Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
               Return New clsDrProducer(builder)
           End Function
           ''' <summary>
           ''' Tells the base table which type to use when it builds typed row arrays, for example
           ''' for Select results.
           ''' </summary>
           Protected Overrides Function GetRowType() As System.Type
               Return GetType(clsDrProducer)
           End Function
           ''' <summary>
           ''' The base handlers run first, so untyped RowChanged subscribers are notified before
           ''' the typed ProducerRowChanged event. e.Action tells an add, change, commit or rollback
           ''' apart.
           ''' </summary>
           Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
               MyBase.OnRowChanged(e)
               RaiseEvent ProducerRowChanged(Me, New clsDtProducerRowChangeEventArgs(CType(e.Row, clsDrProducer), e.Action))
           End Sub

           ''' <summary>
           ''' Runs before the change is applied. An exception thrown from a handler here propagates
           ''' out of the operation that caused the change.
           ''' </summary>
           Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
               MyBase.OnRowChanging(e)
               RaiseEvent ProducerRowChanging(Me, New clsDtProducerRowChangeEventArgs(CType(e.Row, clsDrProducer), e.Action))
           End Sub

           ''' <summary>
           ''' By this point the row is no longer in the table's live set, so handlers should read
           ''' its values only through versions that still exist.
           ''' </summary>
           Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
               MyBase.OnRowDeleted(e)
               RaiseEvent ProducerRowDeleted(Me, New clsDtProducerRowChangeEventArgs(CType(e.Row, clsDrProducer), e.Action))
           End Sub

           ''' <summary>
           ''' Fires before the deletion takes effect, while the row's current values are still
           ''' readable.
           ''' </summary>
           Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
               MyBase.OnRowDeleting(e)
               RaiseEvent ProducerRowDeleting(Me, New clsDtProducerRowChangeEventArgs(CType(e.Row, clsDrProducer), e.Action))
           End Sub

           ''' <summary>
           ''' Rows.Remove deletes the row and accepts that change at once, so no pending deletion
           ''' is left for a later database update. Both deletion events above still fire.
           ''' </summary>
           Public Sub RemoveProducerRow(ByVal row As clsDrProducer)
               Me.Rows.Remove(row)
           End Sub

           ''' <summary>
           ''' Signature shared by the typed row events. The args carry the row already cast to
           ''' clsDrProducer.
           ''' </summary>
           Public Delegate Sub ProducerRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtProducerRowChangeEventArgs)

       End Class
       ''' <summary>
       ''' Typed view of one producer row. Each property maps to one column of the owning
       ''' clsDtProducer.
       ''' </summary>
       Friend Class clsDrProducer
           Inherits DataRow

           ''' <summary>
           ''' The owning table, cast once. Every accessor reaches its column through this, instead
           ''' of looking it up by name on each call.
           ''' </summary>
           Private m_dtProducer As clsDtProducer

           ''' <summary>
           ''' Friend access means rows are normally made by the table through NewRowFromBuilder.
           ''' The builder has already bound the row to its table, so Me.Table is the clsDtProducer
           ''' that created it.
           ''' </summary>
           Friend Sub New(ByVal rb As DataRowBuilder)
               MyBase.New(rb)
               Me.m_dtProducer = CType(Me.Table, clsDtProducer)
           End Sub
           ''' <summary>
           ''' Required column with no try/catch. Reading it before it is set, or on a DBNull value,
           ''' gives a raw InvalidCastException.
           ''' </summary>
           Public Property fldProducerID() As Long
               Get
                   Return CType(Me(Me.m_dtProducer.fldProducerIDColumn), Long)
               End Get
               Set(ByVal value As Long)
                   Me(Me.m_dtProducer.fldProducerIDColumn) = value
               End Set
           End Property
           ''' <summary>
           ''' A DBNull value cannot be cast to String, so the getter throws InvalidCastException.
           ''' This is rethrown as StrongTypingException with the original exception inside. Call
           ''' IsfldProducerCodeNull first when the value may be absent.
           ''' </summary>
           Public Property fldProducerCode() As String
               Get
                   Try
                       Return CType(Me(Me.m_dtProducer.fldProducerCodeColumn), String)
                   Catch e As InvalidCastException
                       Throw New StrongTypingException("The value for column 'fldProducerCode' in table 'dtDataTable' is DBNull.", e)
                   End Try
               End Get
               Set(ByVal value As String)
                   Me(Me.m_dtProducer.fldProducerCodeColumn) = value
               End Set
           End Property
           ''' <summary>
           ''' Tests for DBNull without casting. This is the check to make before calling the getter
           ''' above.
           ''' </summary>
           Public Function IsfldProducerCodeNull() As Boolean
               Return Me.IsNull(Me.m_dtProducer.fldProducerCodeColumn)
           End Function
           ''' <summary>
           ''' Stores DBNull, not an empty string, so IsfldProducerCodeNull returns True afterwards.
           ''' </summary>
           Public Sub SetfldProducerCodeNull()
               Me(Me.m_dtProducer.fldProducerCodeColumn) = System.Convert.DBNull
           End Sub
           ''' <summary>
           ''' Not wrapped in try/catch, because the column does not allow DBNull once the row is in
           ''' the table. On a new detached row that has not been filled, this still throws
           ''' InvalidCastException.
           ''' </summary>
           Public Property fldProducerName() As String
               Get
                   Return CType(Me(Me.m_dtProducer.fldProducerNameColumn), String)
               End Get
               Set(ByVal value As String)
                   Me(Me.m_dtProducer.fldProducerNameColumn) = value
               End Set
           End Property
           ''' <summary>
           ''' Same direct-cast pattern as fldProducerName. Address, City, State, Tel, Fax, Email,
           ''' Web and both Contact columns are all required.
           ''' </summary>
           Public Property fldProducerAddress() As String
               Get
                   Return CType(Me(Me.m_dtProducer.fldProducerAddressColumn), String)
               End Get
               Set(ByVal value As String)
                   Me(Me.m_dtProducer.fldProducerAddressColumn) = value
               End Set
           End Property
           Public Property fldProducerCity() As String
               Get
                   Return CType(Me(Me.m_dtProducer.fldProducerCityColumn), String)
               End Get
               Set(ByVal value As String)
                   Me(Me.m_dtProducer.fldProducerCityColumn) = value
               End Set
           End Property
           Public Property fldProducerState() As String
               Get
                   Return CType(Me(Me.m_dtProducer.fldProducerStateColumn), String)
               End Get
               Set(ByVal value As String)
                   Me(Me.m_dtProducer.fldProducerStateColumn) = value
               End Set
           End Property
           Public Property fldProducerTel() As String
               Get
                   Return CType(Me(Me.m_dtProducer.fldProducerTelColumn), String)
               End Get
               Set(ByVal value As String)
                   Me(Me.m_dtProducer.fldProducerTelColumn) = value
               End Set
           End Property
           Public Property fldProducerFax() As String
               Get
                   Return CType(Me(Me.m_dtProducer.fldProducerFaxColumn), String)
               End Get
               Set(ByVal value As String)
                   Me(Me.m_dtProducer.fldProducerFaxColumn) = value
               End Set
           End Property
           ''' <summary>
           ''' The property and column keep the capital R in their names, so any code that refers to
           ''' them by name must use it exactly.
           ''' </summary>
           Public Property fldPRoducerEmail() As String
               Get
                   Return CType(Me(Me.m_dtProducer.fldPRoducerEmailColumn), String)
               End Get
               Set(ByVal value As String)
                   Me(Me.m_dtProducer.fldPRoducerEmailColumn) = value
               End Set
           End Property
           Public Property fldProducerWeb() As String
               Get
                   Return CType(Me(Me.m_dtProducer.fldProducerWebColumn), String)
               End Get
               Set(ByVal value As String)
                   Me(Me.m_dtProducer.fldProducerWebColumn) = value
               End Set
           End Property
           Public Property fldProducerContact1() As String
               Get
                   Return CType(Me(Me.m_dtProducer.fldProducerContact1Column), String)
               End Get
               Set(ByVal value As String)
                   Me(Me.m_dtProducer.fldProducerContact1Column) = value
               End Set
           End Property
           Public Property fldProducerContact2() As String
               Get
                   Return CType(Me(Me.m_dtProducer.fldProducerContact2Column), String)
               End Get
               Set(ByVal value As String)
                   Me(Me.m_dtProducer.fldProducerContact2Column) = value
               End Set
           End Property
           ''' <summary>
           ''' Required Boolean. A row that has not been filled holds DBNull here, and the cast
           ''' throws until a value is set.
           ''' </summary>
           Public Property fldProducerActive() As Boolean
               Get
                   Return CType(Me(Me.m_dtProducer.fldProducerActiveColumn), Boolean)
               End Get
               Set(ByVal value As Boolean)
                   Me(Me.m_dtProducer.fldProducerActiveColumn) = value
               End Set
           End Property
           ''' <summary>
           ''' Nullable column, so it has a guarded getter and Is/Set null helpers. The same pattern
           ''' repeats for every remaining column.
           ''' </summary>
           Public Property fldProducerABN() As String
               Get
                   Try
                       Return CType(Me(Me.m_dtProducer.fldProducerABNColumn), String)
                   Catch e As InvalidCastException
                       Throw New StrongTypingException("The value for column 'fldProducerABN' in table 'dtDataTable' is DBNull.", e)
                   End Try
               End Get
               Set(ByVal value As String)
                   Me(Me.m_dtProducer.fldProducerABNColumn) = value
               End Set
           End Property
           Public Function IsfldProducerABNNull() As Boolean
               Return Me.IsNull(Me.m_dtProducer.fldProducerABNColumn)
           End Function
           Public Sub SetfldProducerABNNull()
               Me(Me.m_dtProducer.fldProducerABNColumn) = System.Convert.DBNull
           End Sub
           ''' <summary>
           ''' Same nullable String pattern: DBNull gives StrongTypingException on read, so test
           ''' IsfldProducerAttacheCodeNull first.
           ''' </summary>
           Public Property fldProducerAttacheCode() As String
               Get
                   Try
                       Return CType(Me(Me.m_dtProducer.fldProducerAttacheCodeColumn), String)
                   Catch e As InvalidCastException
                       Throw New StrongTypingException("The value for column 'fldProducerAttacheCode' in table 'dtDataTable' is DBNull.", e)
                   End Try
               End Get
               Set(ByVal value As String)
                   Me(Me.m_dtProducer.fldProducerAttacheCodeColumn) = value
               End Set
           End Property

           Public Function IsfldProducerAttacheCodeNull() As Boolean
               Return Me.IsNull(Me.m_dtProducer.fldProducerAttacheCodeColumn)
           End Function

           Public Sub SetfldProducerAttacheCodeNull()
               Me(Me.m_dtProducer.fldProducerAttacheCodeColumn) = System.Convert.DBNull
           End Sub
           ''' <summary>
           ''' Nullable String. A DBNull value is reported as StrongTypingException, never as
           ''' Nothing or an empty string.
           ''' </summary>
           Public Property fldProducerMSALicenseNumber() As String
               Get
                   Try
                       Return CType(Me(Me.m_dtProducer.fldProducerMSALicenseNumberColumn), String)
                   Catch e As InvalidCastException
                       Throw New StrongTypingException("The value for column 'fldProducerMSALicenseNumber' in table 'dtDataTable' is DBNull.", e)
                   End Try
               End Get
               Set(ByVal value As String)
                   Me(Me.m_dtProducer.fldProducerMSALicenseNumberColumn) = value
               End Set
           End Property
           Public Function IsfldProducerMSALicenseNumberNull() As Boolean
               Return Me.IsNull(Me.m_dtProducer.fldProducerMSALicenseNumberColumn)
           End Function
           Public Sub SetfldProducerMSALicenseNumberNull()
               Me(Me.m_dtProducer.fldProducerMSALicenseNumberColumn) = System.Convert.DBNull
           End Sub
           ''' <summary>
           ''' Stored as a String, not a number, so any leading zeros are kept as entered.
           ''' </summary>
           Public Property fldProducerPostcode() As String
               Get
                   Try
                       Return CType(Me(Me.m_dtProducer.fldProducerPostcodeColumn), String)
                   Catch e As InvalidCastException
                       Throw New StrongTypingException("The value for column 'fldProducerPostcode' in table 'dtDataTable' is DBNull.", e)
                   End Try
               End Get
               Set(ByVal value As String)
                   Me(Me.m_dtProducer.fldProducerPostcodeColumn) = value
               End Set
           End Property

           Public Function IsfldProducerPostcodeNull() As Boolean
               Return Me.IsNull(Me.m_dtProducer.fldProducerPostcodeColumn)
           End Function

           Public Sub SetfldProducerPostcodeNull()
               Me(Me.m_dtProducer.fldProducerPostcodeColumn) = System.Convert.DBNull
           End Sub
           ''' <summary>
           ''' Nullable String following the same guarded-getter pattern as the other optional
           ''' columns.
           ''' </summary>
           Public Property fldProducerPICCode() As String
               Get
                   Try
                       Return CType(Me(Me.m_dtProducer.fldProducerPICCodeColumn), String)
                   Catch e As InvalidCastException
                       Throw New StrongTypingException("The value for column 'fldProducerPICCode' in table 'dtDataTable' is DBNull.", e)
                   End Try
               End Get
               Set(ByVal value As String)
                   Me(Me.m_dtProducer.fldProducerPICCodeColumn) = value
               End Set
           End Property

           Public Function IsfldProducerPICCodeNull() As Boolean
               Return Me.IsNull(Me.m_dtProducer.fldProducerPICCodeColumn)
           End Function

           Public Sub SetfldProducerPICCodeNull()
               Me(Me.m_dtProducer.fldProducerPICCodeColumn) = System.Convert.DBNull
           End Sub
           ''' <summary>
           ''' A Boolean cannot express "no value", so a DBNull here can only be found with
           ''' IsfldProducerTaxExemptNull. Reading the property while the value is null throws
           ''' StrongTypingException instead of returning False.
           ''' </summary>
           Public Property fldProducerTaxExempt() As Boolean
               Get
                   Try
                       Return CType(Me(Me.m_dtProducer.fldProducerTaxExemptColumn), Boolean)
                   Catch e As InvalidCastException
                       Throw New StrongTypingException("The value for column 'fldProducerTaxExempt' in table 'dtDataTable' is DBNull.", e)
                   End Try
               End Get
               Set(ByVal value As Boolean)
                   Me(Me.m_dtProducer.fldProducerTaxExemptColumn) = value
               End Set
           End Property

           Public Function IsfldProducerTaxExemptNull() As Boolean
               Return Me.IsNull(Me.m_dtProducer.fldProducerTaxExemptColumn)
           End Function
           ''' <summary>
           ''' After this call the column is neither True nor False, so any reader must check
           ''' IsfldProducerTaxExemptNull before reading the property.
           ''' </summary>
           Public Sub SetfldProducerTaxExemptNull()
               Me(Me.m_dtProducer.fldProducerTaxExemptColumn) = System.Convert.DBNull
           End Sub

           ''' <summary>
           ''' Nullable String. What it holds is whatever text was stored; nothing here checks it.
           ''' </summary>
           Public Property fldProducerFile() As String
               Get
                   Try
                       Return CType(Me(Me.m_dtProducer.fldProducerFileColumn), String)
                   Catch e As InvalidCastException
                       Throw New StrongTypingException("The value for column 'fldProducerFile' in table 'dtDataTable' is DBNull.", e)
                   End Try
               End Get
               Set(ByVal value As String)
                   Me(Me.m_dtProducer.fldProducerFileColumn) = value
               End Set
           End Property

           Public Function IsfldProducerFileNull() As Boolean
               Return Me.IsNull(Me.m_dtProducer.fldProducerFileColumn)
           End Function

           Public Sub SetfldProducerFileNull()
               Me(Me.m_dtProducer.fldProducerFileColumn) = System.Convert.DBNull
           End Sub

           ''' <summary>
           ''' Nullable Boolean, like fldProducerTaxExempt: a null value must be detected with
           ''' IsfldProducerLevyBioExemptNull, because the getter throws rather than returning
           ''' False.
           ''' </summary>
           Public Property fldProducerLevyBioExempt() As Boolean
               Get
                   Try
                       Return CType(Me(Me.m_dtProducer.fldProducerLevyBioExemptColumn), Boolean)
                   Catch e As InvalidCastException
                       Throw New StrongTypingException("The value for column 'fldProducerLevyBioExempt' in table 'dtDataTable' is DBNull.", e)
                   End Try
               End Get
               Set(ByVal value As Boolean)
                   Me(Me.m_dtProducer.fldProducerLevyBioExemptColumn) = value
               End Set
           End Property

           Public Function IsfldProducerLevyBioExemptNull() As Boolean
               Return Me.IsNull(Me.m_dtProducer.fldProducerLevyBioExemptColumn)
           End Function

           ''' <summary>
           ''' Stores DBNull. AddProducerRow always writes True or False here, so this is the only
           ''' path shown that makes the column null again.
           ''' </summary>
           Public Sub SetfldProducerLevyBioExemptNull()
               Me(Me.m_dtProducer.fldProducerLevyBioExemptColumn) = System.Convert.DBNull
           End Sub


       End Class

       ''' <summary>
       ''' Immutable pair of the typed row and the DataRowAction. It is built by each of the four
       ''' table overrides and passed to the typed event handlers.
       ''' </summary>
       Friend Class clsDtProducerRowChangeEventArgs
           Inherits EventArgs

           Private eventRow As clsDrProducer

           Private eventAction As DataRowAction

           ''' <summary>
           ''' Keeps the references as given. The row is the live table row, so a handler that
           ''' changes it changes the table.
           ''' </summary>
           Public Sub New(ByVal row As clsDrProducer, ByVal action As DataRowAction)
               Me.eventRow = row
               Me.eventAction = action
           End Sub

           ''' <summary>
           ''' The same row object that raised the base event, cast to the typed row class.
           ''' </summary>
           Public ReadOnly Property Row() As clsDrProducer
               Get
                   Return Me.eventRow
               End Get
           End Property

           ''' <summary>
           ''' Copied from the base DataRowChangeEventArgs, so handlers can branch on Add, Change,
           ''' Delete, Commit or Rollback.
           ''' </summary>
           Public ReadOnly Property Action() As DataRowAction
               Get
                   Return Me.eventAction
               End Get
           End Property

       End Class

End Class
