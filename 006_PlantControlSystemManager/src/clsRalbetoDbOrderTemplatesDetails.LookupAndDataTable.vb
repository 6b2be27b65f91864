' Defines the typed DataTable that holds order template detail rows, plus shared helpers that
' search such a table in memory and build SqlParameter objects for its six columns. A caller
' builds criteria with the Param functions and passes them to LookupDataRowFromTable or
' LookupDataTableFromTable. Those functions turn each parameter's name (minus its leading @) and
' value into a DataTable.Select filter clause and join the clauses with AND. The table class
' creates its columns in InitClass and re-binds the column fields by name in InitVars after
' cloning or deserialization. It casts every row to clsRalbetoDrOrderTemplatesDetails, which works
' because NewRowFromBuilder and GetRowType supply that row type.
Option Strict On
Option Explicit On
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Xml.Serialization
Partial Friend NotInheritable Class clsRalbetoDbOrderTemplatesDetails

#Region "Table Filtering"

    ' ************************************************************
    ' *  Function: LookupDataRowFromTable
    ' *
    ' *    Purpose: Searches an entire Table for a particular
    ' *             DataRow that #matches the criteria passed in.
    ' *    
    ' *  Arguments:
    ' *             All Arguments are Values to be filtered for. 
    ' *
    ' *    Returns: The first matching DataRow, or Nothing if no
    ' *             DataRow matches.
    ' ************************************************************

    Friend Shared Function LookupDataRowFromTable(dtTable As clsRalbetoDtOrderTemplatesDetails, ParamArray aspParams() As SqlParameter) As clsRalbetoDrOrderTemplatesDetails
        ' Each parameter becomes one "Column = literal" clause, and the clauses are joined with
        ' AND; for example ParamProductID(42) and ParamOrderTemplateNote("it's") give "ProductID =
        ' 42 AND OrderTemplateNote = 'it''s'". With no parameters the filter is an empty string,
        ' which Select treats as no filter, so the first row of the whole table is returned.
        Dim lstCriteria As New System.Collections.Generic.List(Of String)
        Try
            ' Build a list of filter criteria (aspParams) from the Method's parameters
            For Each spParam As SqlParameter In aspParams

                ' The leading @ is required because every branch below strips the first character
                ' with Substring(1) to get the column name used in the filter.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' String is tested before the numeric branch, so a numeric-looking string such as
                ' "5" is still quoted. Boolean and DateTime are also tested before IsNumeric, so
                ' each value takes the branch for its own type. A Value of Nothing or DBNull
                ' matches no branch and ends in an ApplicationException, so a parameter from
                ' ParamOrderTemplateItemType(Nothing) cannot be used here as a criterion.
                If TypeOf spParam.Value Is String Then
                    ' -----------------------------------------------------------------
                    ' *  STRING : add quotes and double any apostrophes (') or the 
                    ' *           parameter's value
                    ' -----------------------------------------------------------------
                    lstCriteria.Add(spParam.ParameterName.Substring(1) + " = '" + CType(spParam.Value, String).Replace("'", "''") + "'")
                    ' -----------------------------------------------------------------
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' -----------------------------------------------------------------
                    ' *  BOOLEAN : accept a Boolean value
                    ' -----------------------------------------------------------------
                    lstCriteria.Add(spParam.ParameterName.Substring(1) + " = " + CType(spParam.Value, Boolean).ToString())
                    ' -----------------------------------------------------------------
                ElseIf TypeOf spParam.Value Is DateTime Then
                    ' -----------------------------------------------------------------
                    ' *  Date/Time : enclose Date values in # delimiters
                    ' -----------------------------------------------------------------
                    lstCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) + " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                    ' -----------------------------------------------------------------
                ElseIf IsNumeric(spParam.Value) Then
                    ' -----------------------------------------------------------------
                    ' *  NUMERIC : just add it to the list
                    ' -----------------------------------------------------------------
                    lstCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) + " = {0}", spParam.Value))
                    ' -----------------------------------------------------------------
                ElseIf TypeOf spParam.Value Is Guid Then
                    ' -----------------------------------------------------------------
                    ' *  GUID : add single quotes around the string value
                    ' -----------------------------------------------------------------
                    lstCriteria.Add(spParam.ParameterName.Substring(1) + " = '" + spParam.Value.ToString + "'")
                    ' -----------------------------------------------------------------
                Else
                    ' -----------------------------------------------------------------
                    ' *  UNKNOWN : may be an unsupported data type
                    ' -----------------------------------------------------------------
                    Throw New ApplicationException("Cannot select by data type '" + spParam.Value.GetType.ToString + "' on field [" + spParam.ParameterName.Substring(1) + "]")
                    ' -----------------------------------------------------------------
                End If
            Next

            ' Pass the filter to the DataTable's Select
            Dim drArray() As clsRalbetoDrOrderTemplatesDetails = CType(dtTable.Select(String.Join(" AND ", lstCriteria.ToArray)), clsRalbetoDrOrderTemplatesDetails())
            ' Both the Nothing test and the empty-array test lead to Nothing, so callers only need
            ' to check for Nothing to detect "no match". When several rows match, the order Select
            ' returns decides which row is first.
            If drArray Is Nothing OrElse drArray.Length = 0 Then
                Return Nothing
            Else
                ' Only return the first ROW in the resulting DataRow array
                Return drArray(0)
            End If
        Catch exThread As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so it is not wrapped in the
            ' ApplicationException below.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped with the method and table names added to the message,
            ' and the original exception is kept as InnerException. This covers a bad parameter
            ' name, an unsupported type, or a filter that Select rejects, such as an unknown
            ' column name.
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.LookupDataRowFromTable: Error filtering data in table ""OrderTemplatesDetails"": " + ex.Message, ex)
        End Try
    End Function

#Region "Table Filtering Helper Methods"
    ' ************************************************************
    ' *  Function: LookupDataTableFromTable
    ' *
    ' *    Purpose: Searches an entire Table for particular
    ' *             DataRows that match the criteria passed in.
    ' *    
    ' *  Arguments: 
    ' *             All Arguments are Values to be filtered for. 
    ' * 
    ' *    Returns: A new Table holding copies of the matching
    ' *             DataRows.
    ' ************************************************************

    Friend Shared Function LookupDataTableFromTable(dtTable As clsRalbetoDtOrderTemplatesDetails, ParamArray aspParams() As SqlParameter) As clsRalbetoDtOrderTemplatesDetails
        ' Build a list of filter criteria (aspParams) from the Method's parameters
        Dim lstCriteria As New System.Collections.Generic.List(Of String)
        ' The filter-building loop is the same as in LookupDataRowFromTable and follows the same
        ' rules on names and value types. The difference is that every matching row is copied into
        ' a new table instead of only the first row being returned.
        Dim dtFiltered As clsRalbetoDtOrderTemplatesDetails
        Try
            ' A new typed table comes from the parameterless constructor, so it already has all
            ' six columns before any rows are imported into it.
            dtFiltered = New clsRalbetoDtOrderTemplatesDetails
            ' Build a list of filter criteria (aspParams) from the Method's parameters
            For Each spParam As SqlParameter In aspParams
                ' The name check and the type branches below must stay in step with
                ' LookupDataRowFromTable, so that both lookups accept the same parameters and
                ' quote their values the same way.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    ' -----------------------------------------------------------------
                    ' *  STRING : add quotes and double any apostrophes (') or the 
                    ' *           parameter's value
                    ' -----------------------------------------------------------------
                    lstCriteria.Add(spParam.ParameterName.Substring(1) + " = '" + CType(spParam.Value, String).Replace("'", "''") + "'")
                    ' -----------------------------------------------------------------
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' -----------------------------------------------------------------
                    ' *  BOOLEAN : accept a Boolean value
                    ' -----------------------------------------------------------------
                    lstCriteria.Add(spParam.ParameterName.Substring(1) + " = " + CType(spParam.Value, Boolean).ToString())
                    ' -----------------------------------------------------------------
                ElseIf TypeOf spParam.Value Is DateTime Then
                    ' -----------------------------------------------------------------
                    ' *  Date/Time : enclose Date values in # delimiters
                    ' -----------------------------------------------------------------
                    lstCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) + " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                    ' -----------------------------------------------------------------
                ElseIf IsNumeric(spParam.Value) Then
                    ' -----------------------------------------------------------------
                    ' *  NUMERIC : just add it to the list
                    ' -----------------------------------------------------------------
                    lstCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) + " = {0}", spParam.Value))
                    ' -----------------------------------------------------------------
                ElseIf TypeOf spParam.Value Is Guid Then
                    ' -----------------------------------------------------------------
                    ' *  GUID : add single quotes around the string value
                    ' -----------------------------------------------------------------
                    lstCriteria.Add(spParam.ParameterName.Substring(1) + " = '" + spParam.Value.ToString + "'")
                    ' -----------------------------------------------------------------
                Else
                    ' -----------------------------------------------------------------
                    ' *  UNKNOWN : may be an unsupported data type
                    ' -----------------------------------------------------------------
                    Throw New ApplicationException("Cannot select by data type '" + spParam.Value.GetType.ToString + "' on field [" + spParam.ParameterName.Substring(1) + "]")
                    ' -----------------------------------------------------------------
                End If
            Next

            ' Pass the filter to the DataTable's Select
            Dim drArray() As clsRalbetoDrOrderTemplatesDetails = CType(dtTable.Select(String.Join(" AND ", lstCriteria.ToArray)), clsRalbetoDrOrderTemplatesDetails())
            ' The rows from Select still belong to dtTable, so they are copied with ImportRow
            ' rather than added. The source table is left unchanged, and an empty match yields an
            ' empty table rather than Nothing.
            If Not drArray Is Nothing Then
                For Each dr As clsRalbetoDrOrderTemplatesDetails In drArray
                    ' ImportRow copies the row's values and its RowState into dtFiltered, matching
                    ' columns by name.
                    dtFiltered.ImportRow(dr)
                Next
            End If
        Catch exThread As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped, the same as in LookupDataRowFromTable.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.LookupDataTableFromTable: Error filtering data in table ""OrderTemplatesDetails"": " + ex.Message, ex)
        End Try

        ' This is reached only when no exception was thrown. With no parameters, the empty filter
        ' makes this a copy of every row in dtTable.
        Return dtFiltered
    End Function
#End Region
#End Region

#Region "SqlParameter Builders"
    ''' <summary>
    ''' Each builder names its parameter "@" plus the column name, so the lookup functions can
    ''' recover the column with Substring(1). The lookup functions use only the name and Value, so
    ''' the SqlDbType matters only when the parameter is sent to SQL Server.
    ''' </summary>
    Friend Shared Function ParamOrderTemplateID(intOrderTemplateID As Int32) As SqlParameter
        Dim spParameter As New SqlParameter()
        spParameter.ParameterName = "@OrderTemplateID"
        spParameter.SqlDbType = SqlDbType.Int
        spParameter.Value = intOrderTemplateID
        Return spParameter
    End Function
    Friend Shared Function ParamProductID(intProductID As Int32) As SqlParameter
        Dim spParameter As New SqlParameter()
        spParameter.ParameterName = "@ProductID"
        spParameter.SqlDbType = SqlDbType.Int
        spParameter.Value = intProductID
        Return spParameter
    End Function
    ''' <summary>
    ''' The Decimal value is sent as SqlDbType.Money. In the lookup functions a Decimal takes the
    ''' numeric branch and is formatted with the invariant culture, so 12.5 becomes
    ''' "OrderTemplateQty = 12.5" whatever the current culture is.
    ''' </summary>
    Friend Shared Function ParamOrderTemplateQty(decOrderTemplateQty As Decimal) As SqlParameter
        Dim spParameter As New SqlParameter()
        spParameter.ParameterName = "@OrderTemplateQty"
        spParameter.SqlDbType = SqlDbType.Money
        spParameter.Value = decOrderTemplateQty
        Return spParameter
    End Function
    Friend Shared Function ParamOrderTemplatePrice(decOrderTemplatePrice As Decimal) As SqlParameter
        Dim spParameter As New SqlParameter()
        spParameter.ParameterName = "@OrderTemplatePrice"
        spParameter.SqlDbType = SqlDbType.Money
        spParameter.Value = decOrderTemplatePrice
        Return spParameter
    End Function
    ''' <summary>
    ''' Unlike ParamOrderTemplateItemType, this builder stores Nothing as it is rather than mapping
    ''' it to DBNull. The matching column is created with AllowDBNull = False.
    ''' </summary>
    Friend Shared Function ParamOrderTemplateNote(strOrderTemplateNote As String) As SqlParameter
        Dim spParameter As New SqlParameter()
        spParameter.ParameterName = "@OrderTemplateNote"
        spParameter.SqlDbType = SqlDbType.VarChar
        spParameter.Value = strOrderTemplateNote
        Return spParameter
    End Function
    Friend Shared Function LikeParamOrderTemplateNote(strOrderTemplateNote As String) As SqlParameter
        Dim spParameter As New SqlParameter()
        spParameter.ParameterName = "@OrderTemplateNote"
        spParameter.SqlDbType = SqlDbType.VarChar
        ' The value is wrapped in % for a contains match, and a literal %, _ or [ is escaped as
        ' [%], [_] or [[] for LIKE, so "10%" becomes "%10[%]%". The argument must not be
        ' Nothing, because Replace is called on it.
        spParameter.Value = "%" + EscapeLikeWildcards(strOrderTemplateNote) + "%"
        Return spParameter
    End Function
    ''' <summary>
    ''' The item type column is the only one created with AllowDBNull = True, and this builder turns
    ''' Nothing into DBNull.Value to match.
    ''' </summary>
    Friend Shared Function ParamOrderTemplateItemType(strOrderTemplateItemType As String) As SqlParameter
        Dim spParameter As New SqlParameter()
        spParameter.ParameterName = "@OrderTemplateItemType"
        spParameter.SqlDbType = SqlDbType.VarChar
        If strOrderTemplateItemType Is Nothing Then
            spParameter.Value = DBNull.Value
        Else
            spParameter.Value = strOrderTemplateItemType
        End If
        Return spParameter
    End Function
    Friend Shared Function LikeParamOrderTemplateItemType(strOrderTemplateItemType As String) As SqlParameter
        Dim spParameter As New SqlParameter()
        spParameter.ParameterName = "@OrderTemplateItemType"
        spParameter.SqlDbType = SqlDbType.VarChar
        ' The contains pattern has the same shape as in LikeParamOrderTemplateNote: the escaped
        ' text is wrapped in %. Nothing is not mapped to DBNull here, unlike in
        ' ParamOrderTemplateItemType.
        spParameter.Value = "%" + EscapeLikeWildcards(strOrderTemplateItemType) + "%"
        Return spParameter
    End Function
#End Region

#Region "clsRalbetoDtOrderTemplatesDetails"
    ''' <summary>
    ''' The typed DataTable holds the six order template detail columns. It exposes those columns as
    ''' properties, returns its rows as clsRalbetoDrOrderTemplatesDetails, and raises typed row
    ''' events.
    ''' </summary>
    Friend Class clsRalbetoDtOrderTemplatesDetails
        Inherits TypedTableBase(Of clsRalbetoDrOrderTemplatesDetails)

#Region "DataColumns"

        ''' <summary>
        ''' The column fields are set by InitClass when the table is created and by InitVars after
        ''' cloning or deserialization. The column properties return them, so they must point at
        ''' columns of this same table instance.
        ''' </summary>
        Private m_dcOrderTemplateID As DataColumn
        Private m_dcProductID As DataColumn
        Private m_dcOrderTemplateQty As DataColumn
        Private m_dcOrderTemplatePrice As DataColumn
        Private m_dcOrderTemplateNote As DataColumn
        Private m_dcOrderTemplateItemType As DataColumn
#End Region

#Region "Constructors"

        ''' <summary>
        ''' The table name is set before the columns are built, and the columns are created between
        ''' BeginInit and EndInit.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "OrderTemplatesDetails"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' This constructor copies only table-level settings from another table and adds no
        ''' columns. The comparisons read table.DataSet, so the source table must belong to a
        ''' DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            Me.TableName = table.TableName

            ' CaseSensitive, Locale and Namespace are copied only where the source table differs
            ' from its DataSet. Otherwise this table keeps its own values.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If

            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If

            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If

            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The base constructor restores the schema and rows from the serialized data. InitVars
        ''' then binds the column fields to the restored columns by name.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, _
                          ByVal context As StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub
#End Region

#Region "Column Properties"

        ''' <summary>
        ''' These properties return the DataColumn objects held in the fields, so they reflect
        ''' whatever InitClass or InitVars last assigned.
        ''' </summary>
        Public ReadOnly Property OrderTemplateIDColumn() As DataColumn
            Get
                Return m_dcOrderTemplateID
            End Get
        End Property

        Public ReadOnly Property ProductIDColumn() As DataColumn
            Get
                Return m_dcProductID
            End Get
        End Property

        Public ReadOnly Property OrderTemplateQtyColumn() As DataColumn
            Get
                Return m_dcOrderTemplateQty
            End Get
        End Property

        Public ReadOnly Property OrderTemplatePriceColumn() As DataColumn
            Get
                Return m_dcOrderTemplatePrice
            End Get
        End Property

        Public ReadOnly Property OrderTemplateNoteColumn() As DataColumn
            Get
                Return m_dcOrderTemplateNote
            End Get
        End Property

        Public ReadOnly Property OrderTemplateItemTypeColumn() As DataColumn
            Get
                Return m_dcOrderTemplateItemType
            End Get
        End Property
#End Region

#Region "Row Accessor"

        ''' <summary>
        ''' This is simply the number of entries in Rows, and it includes rows whose RowState is
        ''' Deleted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The cast succeeds because NewRowFromBuilder creates every row of this table as
        ''' clsRalbetoDrOrderTemplatesDetails. An index outside 0 to Count - 1 fails inside Rows.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrOrderTemplatesDetails
            Get
                Return CType(Me.Rows(index), clsRalbetoDrOrderTemplatesDetails)
            End Get
        End Property
#End Region

#Region "RowChanging and RowChanged Events"

        ''' <summary>
        ''' Handlers receive the row already typed through
        ''' clsRalbetoDtOrderTemplatesDetailsRowChangeEventArgs, together with the DataRowAction.
        ''' </summary>
        Public Delegate Sub OrderTemplatesDetailsRowChangeEventHandler(sender As Object, e As clsRalbetoDtOrderTemplatesDetailsRowChangeEventArgs)

        ''' <summary>
        ''' These four events are raised only from the OnRowChanging, OnRowChanged, OnRowDeleting
        ''' and OnRowDeleted overrides below.
        ''' </summary>
        Public Event OrderTemplatesDetailsRowChanging As OrderTemplatesDetailsRowChangeEventHandler
        Public Event OrderTemplatesDetailsRowChanged As OrderTemplatesDetailsRowChangeEventHandler
        Public Event OrderTemplatesDetailsRowDeleting As OrderTemplatesDetailsRowChangeEventHandler
        Public Event OrderTemplatesDetailsRowDeleted As OrderTemplatesDetailsRowChangeEventHandler
#End Region

#Region "Add/Remove Row Methods"

        ''' <summary>
        ''' The row must be a detached row of this table, such as one from
        ''' NewOrderTemplatesDetailsRow. Adding it raises the row change events.
        ''' </summary>
        Public Overloads Sub AddOrderTemplatesDetailsRow(ByVal row As clsRalbetoDrOrderTemplatesDetails)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Creates, fills and adds a row in a single call, and returns the added row so the caller
        ''' can keep a reference to it.
        ''' </summary>
        Public Overloads Function AddOrderTemplatesDetailsRow(ByVal OrderTemplateID As Int32, ByVal ProductID As Int32, ByVal OrderTemplateQty As Decimal, ByVal OrderTemplatePrice As Decimal, ByVal OrderTemplateNote As String, ByVal OrderTemplateItemType As String) As clsRalbetoDrOrderTemplatesDetails
            Dim rowOrderTemplatesDetails As clsRalbetoDrOrderTemplatesDetails = CType(Me.NewRow, clsRalbetoDrOrderTemplatesDetails)
            ' The array order must match the column order in InitClass: ID, ProductID, Qty, Price,
            ' Note, ItemType. ItemArray assigns values by position, not by name.
            Dim columnValuesArray() As Object = New Object() {OrderTemplateID, ProductID, OrderTemplateQty, OrderTemplatePrice, OrderTemplateNote, OrderTemplateItemType}
            rowOrderTemplatesDetails.ItemArray = columnValuesArray
            ' Rows.Add checks the AllowDBNull settings made in InitClass and raises the
            ' RowChanging and RowChanged events.
            Me.Rows.Add(rowOrderTemplatesDetails)

            Return rowOrderTemplatesDetails
        End Function
#End Region

#Region "Clone"

        ''' <summary>
        ''' The base Clone copies the schema into an instance made by CreateInstance, which is why
        ''' the CType succeeds. InitVars then re-reads the column fields by name from the clone's
        ''' own Columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsRalbetoDtOrderTemplatesDetails = CType(MyBase.Clone, clsRalbetoDtOrderTemplatesDetails)
            cln.InitVars()
            Return cln
        End Function
#End Region

#Region "New Method"

        ''' <summary>
        ''' The base class calls this when it needs a new instance, for example in Clone, so that
        ''' copies keep this typed class.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsRalbetoDtOrderTemplatesDetails()
        End Function
#End Region

#Region "Init Methods"

        ''' <summary>
        ''' The columns are looked up by name. A name missing from Columns leaves its field as
        ''' Nothing, and the matching column property then returns Nothing.
        ''' </summary>
        Friend Sub InitVars()
            m_dcOrderTemplateID = MyBase.Columns(FieldNameOrderTemplateID)
            m_dcProductID = MyBase.Columns(FieldNameProductID)
            m_dcOrderTemplateQty = MyBase.Columns(FieldNameOrderTemplateQty)
            m_dcOrderTemplatePrice = MyBase.Columns(FieldNameOrderTemplatePrice)
            m_dcOrderTemplateNote = MyBase.Columns(FieldNameOrderTemplateNote)
            m_dcOrderTemplateItemType = MyBase.Columns(FieldNameOrderTemplateItemType)
        End Sub

        ''' <summary>
        ''' The columns are added in the order that AddOrderTemplatesDetailsRow uses for its
        ''' ItemArray. All columns except OrderTemplateItemType reject DBNull.
        ''' </summary>
        Private Sub InitClass()
            m_dcOrderTemplateID = New DataColumn(FieldNameOrderTemplateID, GetType(Int32), Nothing, System.Data.MappingType.Element)
            m_dcOrderTemplateID.AllowDBNull = False
            MyBase.Columns.Add(m_dcOrderTemplateID)
            m_dcProductID = New DataColumn(FieldNameProductID, GetType(Int32), Nothing, System.Data.MappingType.Element)
            m_dcProductID.AllowDBNull = False
            MyBase.Columns.Add(m_dcProductID)
            m_dcOrderTemplateQty = New DataColumn(FieldNameOrderTemplateQty, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            m_dcOrderTemplateQty.AllowDBNull = False
            MyBase.Columns.Add(m_dcOrderTemplateQty)
            m_dcOrderTemplatePrice = New DataColumn(FieldNameOrderTemplatePrice, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            m_dcOrderTemplatePrice.AllowDBNull = False
            MyBase.Columns.Add(m_dcOrderTemplatePrice)
            m_dcOrderTemplateNote = New DataColumn(FieldNameOrderTemplateNote, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcOrderTemplateNote.AllowDBNull = False
            MyBase.Columns.Add(m_dcOrderTemplateNote)
            m_dcOrderTemplateItemType = New DataColumn(FieldNameOrderTemplateItemType, GetType(String), Nothing, System.Data.MappingType.Element)
            ' OrderTemplateItemType is the only nullable column, which matches
            ' ParamOrderTemplateItemType turning Nothing into DBNull.
            m_dcOrderTemplateItemType.AllowDBNull = True
            MyBase.Columns.Add(m_dcOrderTemplateItemType)
        End Sub
#End Region

#Region "New Row"

        ''' <summary>
        ''' The returned row is detached. It stays out of the table until it is passed to
        ''' AddOrderTemplatesDetailsRow or Rows.Add.
        ''' </summary>
        Public Function NewOrderTemplatesDetailsRow() As clsRalbetoDrOrderTemplatesDetails
            Return CType(Me.NewRow, clsRalbetoDrOrderTemplatesDetails)
        End Function
#End Region

#Region "Get Row Type"

        ''' <summary>
        ''' This makes NewRow produce clsRalbetoDrOrderTemplatesDetails rows, which the CType calls in
        ''' AddOrderTemplatesDetailsRow and NewOrderTemplatesDetailsRow depend on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsRalbetoDrOrderTemplatesDetails(builder)
        End Function

        ''' <summary>
        ''' DataTable.Select builds its result array from this row type, which is what lets the
        ''' CType of the Select result to clsRalbetoDrOrderTemplatesDetails() succeed in both lookup
        ''' functions.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type
            Return GetType(clsRalbetoDrOrderTemplatesDetails)
        End Function
#End Region

#Region "On Row Changed"

        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            ' The base handlers run first, then the typed event is raised with the row already
            ' cast to clsRalbetoDrOrderTemplatesDetails.
            MyBase.OnRowChanged(e)

            ' The hidden event field is checked first, so the typed event arguments are created
            ' only when at least one handler is attached.
            If OrderTemplatesDetailsRowChangedEvent IsNot Nothing Then
                RaiseEvent OrderTemplatesDetailsRowChanged(Me, New clsRalbetoDtOrderTemplatesDetailsRowChangeEventArgs(CType(e.Row, clsRalbetoDrOrderTemplatesDetails), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Same pattern as OnRowChanged: the base handlers run first, then the typed event is
        ''' raised. This runs before the change is applied.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)

            If OrderTemplatesDetailsRowChangingEvent IsNot Nothing Then
                RaiseEvent OrderTemplatesDetailsRowChanging(Me, New clsRalbetoDtOrderTemplatesDetailsRowChangeEventArgs(CType(e.Row, clsRalbetoDrOrderTemplatesDetails), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised after the row has been marked Deleted. The row object is still passed to
        ''' handlers, cast to the typed row.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)

            If OrderTemplatesDetailsRowDeletedEvent IsNot Nothing Then
                RaiseEvent OrderTemplatesDetailsRowDeleted(Me, New clsRalbetoDtOrderTemplatesDetailsRowChangeEventArgs(CType(e.Row, clsRalbetoDrOrderTemplatesDetails), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before the deletion takes effect, after the base handlers have run.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)

            If OrderTemplatesDetailsRowDeletingEvent IsNot Nothing Then
                RaiseEvent OrderTemplatesDetailsRowDeleting(Me, New clsRalbetoDtOrderTemplatesDetailsRowChangeEventArgs(CType(e.Row, clsRalbetoDrOrderTemplatesDetails), e.Action))
            End If
        End Sub
#End Region

#Region "Delete Row"

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection instead of marking it Deleted, so the
        ''' row no longer appears among the table's pending changes.
        ''' </summary>
        Public Sub RemoveOrderTemplatesDetailsRow(ByVal row As clsRalbetoDrOrderTemplatesDetails)
            Me.Rows.Remove(row)
        End Sub
#End Region

    End Class
#End Region

#Region "clsRalbetoDs"

    Partial Friend Class clsRalbetoDrOrderTemplatesDetails
        Inherits DataRow

#Region "Private Member Variables"
        Private m_dtOrderTemplatesDetails As clsRalbetoDtOrderTemplatesDetails
#End Region

    End Class
#End Region

End Class
