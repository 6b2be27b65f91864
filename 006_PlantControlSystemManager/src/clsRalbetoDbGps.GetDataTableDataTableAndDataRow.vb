' Reads GPS position records from a SQL Server table through three shared query functions and
' carries them in a typed DataTable whose rows expose each column as a typed property. Each query
' opens its own connection, runs a SELECT with a 15-second timeout and fills either a new
' clsRalbetoDtGps or a plain DataTable. The SQL, InitClass and InitVars all use the same TableName
' and FieldName values, so a column name must stay the same in all three places. The typed table
' builds its six non-null columns in InitClass and rebinds its column fields by name in InitVars
' after a clone or deserialisation. Rows keep a reference to their table so they can reach those
' columns. Any failure other than a thread abort is wrapped in an ApplicationException that names
' the table and keeps the original as the inner exception.
Option Explicit On
Option Strict On
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbGps

    ''' <summary>
    ''' Returns every position for one employee on one device from dDate up to the same local time
    ''' on the next day.
    ''' When nothing matches, the result is an empty typed table.
    ''' </summary>
    Friend Shared Function GetDataTableForDateEmployeeDevice(ByVal dDate As Date, ByVal intEmployeeID As Integer, ByVal strDeviceName As String) As clsRalbetoDtGps
        Try
            ' The day window is half-open, from the UTC form of dDate to the UTC form of the
            ' same local time next day, so a daylight-saving day keeps its 23 or 25 hours. For
            ' example, local midnight at UTC+2 selects 22:00 UTC of the previous day up to, but
            ' not including, 22:00 UTC of that day.
            Dim strSQL As String = "SELECT [" & FieldNameGpsID & "], [" & FieldNameDeviceName & "], [" & FieldNameEmployeeID & "], " &
                                      "[" & FieldNameTimeStampUTC & "], [" & FieldNameLatitude & "], [" & FieldNameLongitude & "] FROM [" & TableName & "] " &
                                      "WHERE [" & FieldNameTimeStampUTC & "] >= @" & FieldNameTimeStampUTC & " " &
                                          "AND [" & FieldNameTimeStampUTC & "] < @To" & FieldNameTimeStampUTC & " " &
                                          "AND [" & FieldNameEmployeeID & "] = @" & FieldNameEmployeeID & " " &
                                          "AND " & FieldNameDeviceName & " = @" & FieldNameDeviceName
            ' Each call opens and owns its own connection. The Using block disposes it on every
            ' path, so the explicit Close further down only runs when no exception was thrown.
            Using cnRALBETO As New SqlConnection(Connection.RalbetoConnectionString)
                cnRALBETO.Open()
                Using cmRALBETO As New SqlCommand(strSQL, cnRALBETO)
                    ' The timeout is 15 seconds. A slower query raises a SqlException, which the
                    ' general Catch below turns into an ApplicationException.
                    cmRALBETO.CommandTimeout = 15
                    ' ToUniversalTime treats a Date of Kind Unspecified as local time and returns
                    ' a Date of Kind Utc unchanged, so the caller's Kind decides where the window
                    ' starts.
                    cmRALBETO.Parameters.AddWithValue("@" & FieldNameTimeStampUTC, dDate.ToUniversalTime)
                    ' The day is added in local time, between the two conversions, so the calendar
                    ' day is what counts. Adding a day to the UTC value directly would always give
                    ' exactly 24 hours.
                    cmRALBETO.Parameters.AddWithValue("@To" & FieldNameTimeStampUTC, dDate.ToUniversalTime.ToLocalTime.AddDays(1).ToUniversalTime)
                    cmRALBETO.Parameters.AddWithValue("@" & FieldNameEmployeeID, intEmployeeID)
                    ' The device name is matched by plain equality, so the column's collation
                    ' decides whether the match ignores case.
                    cmRALBETO.Parameters.AddWithValue("@" & FieldNameDeviceName, strDeviceName)
                    Using daRALBETO As New SqlDataAdapter(cmRALBETO)
                        ' The function name serves as the return variable. The typed table
                        ' must exist before Fill so that rows come back as clsRalbetoDrGps.
                        GetDataTableForDateEmployeeDevice = New clsRalbetoDtGps
                        ' Fill maps result columns to the columns made in InitClass by name, so
                        ' the selected column names must equal the FieldName values.
                        daRALBETO.Fill(GetDataTableForDateEmployeeDevice)
                    End Using
                End Using
                cnRALBETO.Close()
            End Using
        Catch e As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it is instead of being wrapped, so its exception type
            ' still reaches the caller.
            Throw
        Catch e As Exception
            ' Every other failure, such as a connection, timeout or SQL error, becomes an
            ' ApplicationException with the table name in the message and the original exception
            ' kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbGps.GetDataTableForDateEmployee: Error retrieving data from table """ & TableName & """: " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Returns each device name found in the table once, in whatever order the server returns the
    ''' grouped result, since the query has no ORDER BY.
    ''' </summary>
    Friend Shared Function GetDeviceList() As List(Of String)
        Dim strDeviceList As New List(Of String)
        Try
            ' Grouping on the single selected column works like DISTINCT, so a device with 500
            ' positions still gives one entry.
            Dim strSQL As String = "SELECT [" & FieldNameDeviceName & "]" &
                                       " FROM " &
                                           "[" & TableName & "]" &
                                       " GROUP BY" &
                                           " [" & FieldNameDeviceName & "]"
            Using cnRALBETO As New SqlConnection(Connection.RalbetoConnectionString)
                cnRALBETO.Open()
                Using cmRALBETO As New SqlCommand(strSQL, cnRALBETO)
                    cmRALBETO.CommandTimeout = 15
                    Using daRALBETO As New System.Data.SqlClient.SqlDataAdapter(cmRALBETO)
                        ' A plain DataTable is enough here because only one column is read. It is
                        ' disposed once the names have been copied into the list.
                        Using dt As New DataTable(TableName)
                            daRALBETO.Fill(dt)
                            For Each oRow As DataRow In dt.Rows
                                ' A NULL device name arrives as DBNull.Value, which CType cannot
                                ' convert to String. The whole call then fails with an
                                ' ApplicationException.
                                strDeviceList.Add(CType(oRow.Item(FieldNameDeviceName), String))
                            Next
                        End Using
                    End Using
                End Using
                cnRALBETO.Close()
            End Using
        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbGps.GetDataTable: Error retrieving data from table """ & TableName & """: " & e.Message, e)
        End Try

        ' The list is empty, not Nothing, when the table has no rows.
        Return strDeviceList
    End Function

    ''' <summary>
    ''' Returns, for each device, its single newest position, but only when that position lies
    ''' within the last 14 days by the server's UTC clock.
    ''' </summary>
    Friend Shared Function GetDataTableForLatestDateByDeviceName() As clsRalbetoDtGps
        Try
            ' The inner query numbers each device's rows from newest to oldest, and the outer
            ' WHERE keeps number 1. The age test runs after the numbering, so a device last seen
            ' 20 days ago yields no row at all rather than an older one. When two rows share the
            ' newest timestamp, ROW_NUMBER keeps one of them with no fixed choice. Only the six
            ' table columns are selected, so RowNum never reaches Fill.
            Dim strSQL As String = "SELECT g.[" & FieldNameGpsID & "], g.[" & FieldNameDeviceName & "], g.[" & FieldNameEmployeeID & "], g.[" & FieldNameTimeStampUTC & "]," &
                                        " g.[" & FieldNameLatitude & "], g.[" & FieldNameLongitude & "] FROM " &
                                        "(SELECT *, ROW_NUMBER() OVER (PARTITION BY [" & FieldNameDeviceName & "]" &
                                                                      " ORDER BY [" & FieldNameTimeStampUTC & "] DESC) AS [RowNum]" &
                                                                      " FROM [" & TableName & "]" &
                                                                      ") [g]" &
                                    " WHERE [g].RowNum = 1" &
                                    " AND [" & FieldNameTimeStampUTC & "] > DATEADD(D, -14, GETUTCDATE());"
            Using cnRALBETO As New SqlConnection(Connection.RalbetoConnectionString)
                cnRALBETO.Open()
                Using cmRALBETO As New SqlCommand(strSQL, cnRALBETO)
                    cmRALBETO.CommandTimeout = 15
                    Using daRALBETO As New System.Data.SqlClient.SqlDataAdapter(cmRALBETO)
                        GetDataTableForLatestDateByDeviceName = New clsRalbetoDtGps
                        daRALBETO.Fill(GetDataTableForLatestDateByDeviceName)
                    End Using
                End Using
                cnRALBETO.Close()
            End Using
        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbGps.GetDataTableForLatestDateByDeviceName: Error retrieving data from table """ & TableName & """: " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' A typed table of GPS positions with six required columns. Rows are clsRalbetoDrGps, and row
    ''' changes are re-raised as Gps events.
    ''' </summary>
    Friend Class clsRalbetoDtGps
        Inherits TypedTableBase(Of clsRalbetoDrGps)

        ''' <summary>
        ''' These column fields are set by InitClass for a new table or by InitVars after a clone or
        ''' deserialisation. They stay Nothing until one of those runs, and the typed row properties
        ''' depend on them.
        ''' </summary>
        Private m_dcGpsID As DataColumn
        Private m_dcDeviceName As DataColumn
        Private m_dcEmployeeID As DataColumn
        Private m_dcTimeStampUTC As DataColumn
        Private m_dcLatitude As DataColumn
        Private m_dcLongitude As DataColumn

        ''' <summary>
        ''' BeginInit and EndInit surround the column creation so the table finishes its setup once
        ''' all columns exist. Both the queries and CreateInstance use this constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = clsRalbetoDbGps.TableName
            BeginInit()
            InitClass()
            EndInit()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings from another table and adds no columns. CaseSensitive,
        ''' Locale and Namespace are set only when they differ from the source table's DataSet,
        ''' which the source table must therefore belong to.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns from the serialized data. InitVars then points
        ''' the column fields at those restored columns.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        Public ReadOnly Property GpsIDColumn() As DataColumn
            Get
                Return m_dcGpsID
            End Get
        End Property

        Public ReadOnly Property DeviceNameColumn() As DataColumn
            Get
                Return m_dcDeviceName
            End Get
        End Property

        Public ReadOnly Property EmployeeIDColumn() As DataColumn
            Get
                Return m_dcEmployeeID
            End Get
        End Property

        Public ReadOnly Property TimeStampUTCColumn() As DataColumn
            Get
                Return m_dcTimeStampUTC
            End Get
        End Property

        Public ReadOnly Property LatitudeColumn() As DataColumn
            Get
                Return m_dcLatitude
            End Get
        End Property

        Public ReadOnly Property LongitudeColumn() As DataColumn
            Get
                Return m_dcLongitude
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The cast holds because every row of this table is created by NewRowFromBuilder. An index
        ''' outside 0 to Count - 1 throws just as Rows does.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrGps
            Get
                Return CType(Me.Rows(index), clsRalbetoDrGps)
            End Get
        End Property

        ''' <summary>
        ''' The four Gps events are raised from the On... overrides below, after the base DataTable
        ''' events have fired.
        ''' </summary>
        Public Event GpsRowChanging As GpsRowChangeEventHandler

        Public Event GpsRowChanged As GpsRowChangeEventHandler

        Public Event GpsRowDeleting As GpsRowChangeEventHandler

        Public Event GpsRowDeleted As GpsRowChangeEventHandler

        Public Overloads Sub AddGpsRow(ByVal row As clsRalbetoDrGps)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The values go into ItemArray in the column order that InitClass creates: GpsID,
        ''' DeviceName, EmployeeID, TimeStampUTC, Latitude, Longitude. Reordering those columns
        ''' means reordering this array.
        ''' </summary>
        Public Overloads Function AddGpsRow(ByVal GpsID As Integer, ByVal DeviceName As String, ByVal EmployeeID As Integer, ByVal TimeStampUTC As Date, ByVal Latitude As Double, ByVal Longitude As Double) As clsRalbetoDrGps
            Dim RowclsRalbetoDrGps As clsRalbetoDrGps = CType(Me.NewRow, clsRalbetoDrGps)
            Dim columnValuesArray() As Object = New Object() {GpsID, DeviceName, EmployeeID, TimeStampUTC, Latitude, Longitude}
            RowclsRalbetoDrGps.ItemArray = columnValuesArray
            Me.Rows.Add(RowclsRalbetoDrGps)
            Return RowclsRalbetoDrGps
        End Function

        ''' <summary>
        ''' The base clone builds the copy through CreateInstance. InitVars then binds the copy's
        ''' column fields to its own columns, not to this table's.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsRalbetoDtGps = CType(MyBase.Clone, clsRalbetoDtGps)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New clsRalbetoDtGps
        End Function

        ''' <summary>
        ''' Columns are looked up by name. A name that is not in the table leaves the matching field
        ''' Nothing, and the typed row properties for that column then fail.
        ''' </summary>
        Friend Sub InitVars()
            m_dcGpsID = MyBase.Columns(FieldNameGpsID)
            m_dcDeviceName = MyBase.Columns(FieldNameDeviceName)
            m_dcEmployeeID = MyBase.Columns(FieldNameEmployeeID)
            m_dcTimeStampUTC = MyBase.Columns(FieldNameTimeStampUTC)
            m_dcLatitude = MyBase.Columns(FieldNameLatitude)
            m_dcLongitude = MyBase.Columns(FieldNameLongitude)
        End Sub

        ''' <summary>
        ''' Every column disallows DBNull, so a row with a missing value is rejected when it is
        ''' added. The order of Columns.Add here is the order AddGpsRow relies on.
        ''' </summary>
        Private Sub InitClass()
            m_dcGpsID = New DataColumn(FieldNameGpsID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcGpsID.AllowDBNull = False
            MyBase.Columns.Add(m_dcGpsID)
            m_dcDeviceName = New DataColumn(FieldNameDeviceName, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcDeviceName.AllowDBNull = False
            MyBase.Columns.Add(m_dcDeviceName)
            m_dcEmployeeID = New DataColumn(FieldNameEmployeeID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcEmployeeID.AllowDBNull = False
            MyBase.Columns.Add(m_dcEmployeeID)
            m_dcTimeStampUTC = New DataColumn(FieldNameTimeStampUTC, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            m_dcTimeStampUTC.AllowDBNull = False
            MyBase.Columns.Add(m_dcTimeStampUTC)
            m_dcLatitude = New DataColumn(FieldNameLatitude, GetType(System.Double), Nothing, System.Data.MappingType.Element)
            m_dcLatitude.AllowDBNull = False
            MyBase.Columns.Add(m_dcLatitude)
            m_dcLongitude = New DataColumn(FieldNameLongitude, GetType(System.Double), Nothing, System.Data.MappingType.Element)
            m_dcLongitude.AllowDBNull = False
            MyBase.Columns.Add(m_dcLongitude)
        End Sub

        Public Function NewGpsRow() As clsRalbetoDrGps
            Return CType(Me.NewRow, clsRalbetoDrGps)
        End Function

        ''' <summary>
        ''' This override makes Fill, NewRow and Clone produce clsRalbetoDrGps rows, which is what
        ''' keeps the casts in Item and NewGpsRow valid.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsRalbetoDrGps(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsRalbetoDrGps)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' GpsRowChangedEvent is the backing field Visual Basic creates for the event. The
            ' event args are built only when a handler is attached.
            If (Not (GpsRowChangedEvent) Is Nothing) Then
                RaiseEvent GpsRowChanged(Me, New clsRalbetoDtGpsRowChangeEventArgs(CType(e.Row, clsRalbetoDrGps), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (GpsRowChangingEvent) Is Nothing) Then
                RaiseEvent GpsRowChanging(Me, New clsRalbetoDtGpsRowChangeEventArgs(CType(e.Row, clsRalbetoDrGps), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (GpsRowDeletedEvent) Is Nothing) Then
                RaiseEvent GpsRowDeleted(Me, New clsRalbetoDtGpsRowChangeEventArgs(CType(e.Row, clsRalbetoDrGps), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (GpsRowDeletingEvent) Is Nothing) Then
                RaiseEvent GpsRowDeleting(Me, New clsRalbetoDtGpsRowChangeEventArgs(CType(e.Row, clsRalbetoDrGps), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the table at once instead of marking it Deleted, so no
        ''' delete is left pending for a data adapter to send.
        ''' </summary>
        Public Sub RemoveGpsRow(ByVal row As clsRalbetoDrGps)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' The handler type shared by all four Gps events.
        ''' </summary>
        Public Delegate Sub GpsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtGpsRowChangeEventArgs)
    End Class

    ''' <summary>
    ''' A typed row that reads and writes the six columns through its table's column fields.
    ''' </summary>
    Friend Class clsRalbetoDrGps
        Inherits DataRow

        Private m_dtGps As clsRalbetoDtGps

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The owning table is cached once. The cast holds because this table's
            ' NewRowFromBuilder is what constructs these rows.
            Me.m_dtGps = CType(Me.Table, clsRalbetoDtGps)
        End Sub

        Public Property GpsID() As Integer
            Get
                ' Reads go through the DataRow indexer and a CType cast. Writes go through the
                ' same indexer, so the column's type and AllowDBNull rules still apply to them.
                Return CType(Me(Me.m_dtGps.GpsIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtGps.GpsIDColumn) = value
            End Set
        End Property

        Public Property DeviceName() As String
            Get
                Return CType(Me(Me.m_dtGps.DeviceNameColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtGps.DeviceNameColumn) = value
            End Set
        End Property

        Public Property EmployeeID() As Integer
            Get
                Return CType(Me(Me.m_dtGps.EmployeeIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtGps.EmployeeIDColumn) = value
            End Set
        End Property

        Public Property TimeStampUTC() As Date
            Get
                Return CType(Me(Me.m_dtGps.TimeStampUTCColumn), Date)
            End Get
            Set(ByVal value As Date)
                Me(Me.m_dtGps.TimeStampUTCColumn) = value
            End Set
        End Property

        Public Property Latitude() As Double
            Get
                Return CType(Me(Me.m_dtGps.LatitudeColumn), Double)
            End Get
            Set(ByVal value As Double)
                Me(Me.m_dtGps.LatitudeColumn) = value
            End Set
        End Property

        Public Property Longitude() As Double
            Get
                Return CType(Me(Me.m_dtGps.LongitudeColumn), Double)
            End Get
            Set(ByVal value As Double)
                Me(Me.m_dtGps.LongitudeColumn) = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Carries the affected typed row and the DataRowAction to Gps event handlers. Both are fixed
    ''' when the object is created.
    ''' </summary>
    Friend Class clsRalbetoDtGpsRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsRalbetoDrGps
        Private eventAction As System.Data.DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrGps, ByVal action As System.Data.DataRowAction)
            eventRow = row
            eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrGps
            Get
                Return eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return eventAction
            End Get
        End Property
    End Class
End Class
