' Holds a typed DataTable for delivery event rows, a set of builders that each produce one named
' SqlParameter per column, and a query that loads all events accepted on one calendar day.
' GetDeliveriesForDate runs a SELECT over a half-open day range and fills a new
' clsRalbetoDtDeliveryEvent. That table's InitClass has already defined sixteen columns, and
' NewRowFromBuilder makes each filled row a clsRalbetoDrDeliveryEvent. The m_dc column fields are
' set by InitClass for a new table and by InitVars, which looks them up by name, for clones and
' deserialized tables. The nullable parameter builders map Nothing to DBNull.Value so the database
' receives SQL NULL.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbDeliveryEvent

    Partial Friend Class clsRalbetoDtDeliveryEvent
        Inherits TypedTableBase(Of clsRalbetoDrDeliveryEvent)

        ''' <summary>
        ''' One field per column, in the same order InitClass adds them. AddDeliveryEventRow relies
        ''' on that order when it fills ItemArray positionally.
        ''' </summary>
        Private m_dcDeliveryEventID As DataColumn
        Private m_dcDeliveryID As DataColumn
        Private m_dcOrderID As DataColumn
        Private m_dcDeliveryAcceptPerson As DataColumn
        Private m_dcDeliveryAcceptSignature As DataColumn
        Private m_dcPaymentType As DataColumn
        Private m_dcPaymentAmount As DataColumn
        Private m_dcDeliveryAcceptTimestamp As DataColumn
        Private m_dcDeliverEmployeeID As DataColumn
        Private m_dcDeliveredCartonCount As DataColumn
        Private m_dcDeliveredHookCount As DataColumn
        Private m_dcHooksUsed As DataColumn
        Private m_dcHooksReturned As DataColumn
        Private m_dcGpsLongitude As DataColumn
        Private m_dcGpsLatitude As DataColumn
        Private m_dcDeviceID As DataColumn

        ''' <summary>
        ''' BeginInit and EndInit bracket InitClass so the table is in its initializing state while
        ''' its columns are defined.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "DeliveryEvent"
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies only the table-level settings (case sensitivity, locale, namespace) that differ
        ''' from the source's DataSet, so the rest is inherited. The source table must belong to a
        ''' DataSet, because table.DataSet is dereferenced in each comparison.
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
        ''' The base constructor rebuilds the columns from the serialized stream. InitVars then
        ''' binds the m_dc fields to those columns by name, since InitClass is not run on this path.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        Public ReadOnly Property DeliveryEventIDColumn() As DataColumn
            Get
                Return m_dcDeliveryEventID
            End Get
        End Property

        Public ReadOnly Property DeliveryIDColumn() As DataColumn
            Get
                Return m_dcDeliveryID
            End Get
        End Property

        Public ReadOnly Property OrderIDColumn() As DataColumn
            Get
                Return m_dcOrderID
            End Get
        End Property

        Public ReadOnly Property DeliveryAcceptPersonColumn() As DataColumn
            Get
                Return m_dcDeliveryAcceptPerson
            End Get
        End Property

        Public ReadOnly Property DeliveryAcceptSignatureColumn() As DataColumn
            Get
                Return m_dcDeliveryAcceptSignature
            End Get
        End Property

        Public ReadOnly Property PaymentTypeColumn() As DataColumn
            Get
                Return m_dcPaymentType
            End Get
        End Property

        Public ReadOnly Property PaymentAmountColumn() As DataColumn
            Get
                Return m_dcPaymentAmount
            End Get
        End Property

        Public ReadOnly Property DeliveryAcceptTimestampColumn() As DataColumn
            Get
                Return m_dcDeliveryAcceptTimestamp
            End Get
        End Property

        Public ReadOnly Property DeliverEmployeeIDColumn() As DataColumn
            Get
                Return m_dcDeliverEmployeeID
            End Get
        End Property

        Public ReadOnly Property DeliveredCartonCountColumn() As DataColumn
            Get
                Return m_dcDeliveredCartonCount
            End Get
        End Property

        Public ReadOnly Property DeliveredHookCountColumn() As DataColumn
            Get
                Return m_dcDeliveredHookCount
            End Get
        End Property

        Public ReadOnly Property HooksUsedColumn() As DataColumn
            Get
                Return m_dcHooksUsed
            End Get
        End Property

        Public ReadOnly Property HooksReturnedColumn() As DataColumn
            Get
                Return m_dcHooksReturned
            End Get
        End Property

        Public ReadOnly Property GpsLongitudeColumn() As DataColumn
            Get
                Return m_dcGpsLongitude
            End Get
        End Property

        Public ReadOnly Property GpsLatitudeColumn() As DataColumn
            Get
                Return m_dcGpsLatitude
            End Get
        End Property

        Public ReadOnly Property DeviceIDColumn() As DataColumn
            Get
                Return m_dcDeviceID
            End Get
        End Property

        ''' <summary>
        ''' Counts every row in Rows, including rows marked deleted but not yet accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The cast holds because NewRowFromBuilder makes every row a clsRalbetoDrDeliveryEvent. An
        ''' index outside 0 to Count - 1 throws from the Rows collection.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrDeliveryEvent
            Get
                Return CType(Me.Rows(index), clsRalbetoDrDeliveryEvent)
            End Get
        End Property

        ''' <summary>
        ''' Of these four events, only DeliveryEventRowChanged is raised in this class, from
        ''' OnRowChanged.
        ''' </summary>
        Public Event DeliveryEventRowChanging As DeliveryEventRowChangeEventHandler

        Public Event DeliveryEventRowChanged As DeliveryEventRowChangeEventHandler

        Public Event DeliveryEventRowDeleting As DeliveryEventRowChangeEventHandler

        Public Event DeliveryEventRowDeleted As DeliveryEventRowChangeEventHandler

        ''' <summary>
        ''' Adds a row that already exists, normally one from NewDeliveryEventRow. This is the route
        ''' for leaving the five nullable columns empty, because the typed overload below takes
        ''' non-nullable values for them.
        ''' </summary>
        Public Overloads Sub AddDeliveryEventRow(ByVal row As clsRalbetoDrDeliveryEvent)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Builds a row in one call from sixteen values. Because every parameter is a value or
        ''' reference type without Nullable, HooksUsed, HooksReturned, GpsLongitude, GpsLatitude and
        ''' DeviceID always receive a value here, and Rows.Add enforces the non-null rules at
        ''' insertion.
        ''' </summary>
        Public Overloads Function AddDeliveryEventRow(ByVal DeliveryEventID As Integer, ByVal DeliveryID As Integer, ByVal OrderID As Integer, ByVal DeliveryAcceptPerson As String, ByVal DeliveryAcceptSignature() As Byte, ByVal PaymentType As String, ByVal PaymentAmount As Decimal, ByVal DeliveryAcceptTimestamp As Date, ByVal DeliverEmployeeID As Integer, ByVal DeliveredCartonCount As Integer, ByVal DeliveredHookCount As Integer, _
                                                    ByVal HooksUsed As Integer, ByVal HooksReturned As Integer, ByVal GpsLongitude As Decimal, ByVal GpsLatitude As Decimal, ByVal DeviceID As Integer) As clsRalbetoDrDeliveryEvent
            Dim rowclsRalbetoDrDeliveryEvent As clsRalbetoDrDeliveryEvent = CType(Me.NewRow, clsRalbetoDrDeliveryEvent)
            ' The array is positional: element k goes to the k-th column added by InitClass.
            ' Reordering either list silently puts values in the wrong columns or fails on a type
            ' mismatch.
            Dim columnValuesArray() As Object = New Object() {DeliveryEventID, DeliveryID, OrderID, DeliveryAcceptPerson, DeliveryAcceptSignature, PaymentType, PaymentAmount, DeliveryAcceptTimestamp, DeliverEmployeeID, DeliveredCartonCount, DeliveredHookCount, _
                                                              HooksUsed, HooksReturned, GpsLongitude, GpsLatitude, DeviceID}
            rowclsRalbetoDrDeliveryEvent.ItemArray = columnValuesArray
            Me.Rows.Add(rowclsRalbetoDrDeliveryEvent)
            Return rowclsRalbetoDrDeliveryEvent
        End Function

        ''' <summary>
        ''' After the base clone, InitVars looks each column up by name in the clone, so the clone's
        ''' column properties return its own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsRalbetoDtDeliveryEvent = CType(MyBase.Clone, clsRalbetoDtDeliveryEvent)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' DataTable calls this when it needs a fresh instance, as in Clone. Returning the typed
        ''' class keeps clones typed and gives them the sixteen columns from InitClass.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsRalbetoDtDeliveryEvent()
        End Function

        ''' <summary>
        ''' Uses the indexer by name, which returns Nothing for a name that is not present. A table
        ''' whose schema lacks one of the FieldName columns therefore leaves that field Nothing
        ''' rather than failing here.
        ''' </summary>
        Friend Sub InitVars()
            m_dcDeliveryEventID = MyBase.Columns(FieldNameDeliveryEventID)
            m_dcDeliveryID = MyBase.Columns(FieldNameDeliveryID)
            m_dcOrderID = MyBase.Columns(FieldNameOrderID)
            m_dcDeliveryAcceptPerson = MyBase.Columns(FieldNameDeliveryAcceptPerson)
            m_dcDeliveryAcceptSignature = MyBase.Columns(FieldNameDeliveryAcceptSignature)
            m_dcPaymentType = MyBase.Columns(FieldNamePaymentType)
            m_dcPaymentAmount = MyBase.Columns(FieldNamePaymentAmount)
            m_dcDeliveryAcceptTimestamp = MyBase.Columns(FieldNameDeliveryAcceptTimestamp)
            m_dcDeliverEmployeeID = MyBase.Columns(FieldNameDeliverEmployeeID)
            m_dcDeliveredCartonCount = MyBase.Columns(FieldNameDeliveredCartonCount)
            m_dcDeliveredHookCount = MyBase.Columns(FieldNameDeliveredHookCount)
            m_dcHooksUsed = MyBase.Columns(FieldNameHooksUsed)
            m_dcHooksReturned = MyBase.Columns(FieldNameHooksReturned)
            m_dcGpsLongitude = MyBase.Columns(FieldNameGpsLongitude)
            m_dcGpsLatitude = MyBase.Columns(FieldNameGpsLatitude)
            m_dcDeviceID = MyBase.Columns(FieldNameDeviceID)
        End Sub

        ''' <summary>
        ''' Defines the schema in a fixed order. The first eleven columns, from DeliveryEventID to
        ''' DeliveredHookCount, reject DBNull. The last five (HooksUsed, HooksReturned,
        ''' GpsLongitude, GpsLatitude, DeviceID) accept it, matching the five parameter builders
        ''' that take Nullable arguments.
        ''' </summary>
        Private Sub InitClass()
            m_dcDeliveryEventID = New DataColumn(FieldNameDeliveryEventID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcDeliveryEventID.AllowDBNull = False
            MyBase.Columns.Add(m_dcDeliveryEventID)
            m_dcDeliveryID = New DataColumn(FieldNameDeliveryID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcDeliveryID.AllowDBNull = False
            MyBase.Columns.Add(m_dcDeliveryID)
            m_dcOrderID = New DataColumn(FieldNameOrderID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcOrderID.AllowDBNull = False
            MyBase.Columns.Add(m_dcOrderID)
            m_dcDeliveryAcceptPerson = New DataColumn(FieldNameDeliveryAcceptPerson, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcDeliveryAcceptPerson.AllowDBNull = False
            MyBase.Columns.Add(m_dcDeliveryAcceptPerson)
            ' The signature is held as a byte array and must be present, since AllowDBNull is
            ' False.
            m_dcDeliveryAcceptSignature = New DataColumn(FieldNameDeliveryAcceptSignature, GetType(System.Byte()), Nothing, System.Data.MappingType.Element)
            m_dcDeliveryAcceptSignature.AllowDBNull = False
            MyBase.Columns.Add(m_dcDeliveryAcceptSignature)
            m_dcPaymentType = New DataColumn(FieldNamePaymentType, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcPaymentType.AllowDBNull = False
            MyBase.Columns.Add(m_dcPaymentType)
            m_dcPaymentAmount = New DataColumn(FieldNamePaymentAmount, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcPaymentAmount.AllowDBNull = False
            MyBase.Columns.Add(m_dcPaymentAmount)
            m_dcDeliveryAcceptTimestamp = New DataColumn(FieldNameDeliveryAcceptTimestamp, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            m_dcDeliveryAcceptTimestamp.AllowDBNull = False
            MyBase.Columns.Add(m_dcDeliveryAcceptTimestamp)
            m_dcDeliverEmployeeID = New DataColumn(FieldNameDeliverEmployeeID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcDeliverEmployeeID.AllowDBNull = False
            MyBase.Columns.Add(m_dcDeliverEmployeeID)
            m_dcDeliveredCartonCount = New DataColumn(FieldNameDeliveredCartonCount, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcDeliveredCartonCount.AllowDBNull = False
            MyBase.Columns.Add(m_dcDeliveredCartonCount)
            m_dcDeliveredHookCount = New DataColumn(FieldNameDeliveredHookCount, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcDeliveredHookCount.AllowDBNull = False
            MyBase.Columns.Add(m_dcDeliveredHookCount)
            m_dcHooksUsed = New DataColumn(FieldNameHooksUsed, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            ' From here on each column allows DBNull, so rows loaded from the database may have no
            ' value in these five fields.
            m_dcHooksUsed.AllowDBNull = True
            MyBase.Columns.Add(m_dcHooksUsed)
            m_dcHooksReturned = New DataColumn(FieldNameHooksReturned, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcHooksReturned.AllowDBNull = True
            MyBase.Columns.Add(m_dcHooksReturned)
            m_dcGpsLongitude = New DataColumn(FieldNameGpsLongitude, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcGpsLongitude.AllowDBNull = True
            MyBase.Columns.Add(m_dcGpsLongitude)
            m_dcGpsLatitude = New DataColumn(FieldNameGpsLatitude, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcGpsLatitude.AllowDBNull = True
            MyBase.Columns.Add(m_dcGpsLatitude)
            m_dcDeviceID = New DataColumn(FieldNameDeviceID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcDeviceID.AllowDBNull = True
            MyBase.Columns.Add(m_dcDeviceID)
        End Sub

        ''' <summary>
        ''' Creates a detached typed row with this table's schema. It is not in Rows until passed to
        ''' AddDeliveryEventRow(row).
        ''' </summary>
        Public Function NewDeliveryEventRow() As clsRalbetoDrDeliveryEvent
            Return CType(Me.NewRow, clsRalbetoDrDeliveryEvent)
        End Function

        ''' <summary>
        ''' Every row this table creates is a clsRalbetoDrDeliveryEvent, which is what the casts in
        ''' Item, NewDeliveryEventRow and AddDeliveryEventRow depend on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsRalbetoDrDeliveryEvent(builder)
        End Function

        ''' <summary>
        ''' Reports the typed row class to the DataTable infrastructure, consistent with
        ''' NewRowFromBuilder.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsRalbetoDrDeliveryEvent)
        End Function

        ''' <summary>
        ''' The base handler runs first, then the typed event is raised only when a handler is
        ''' attached. DeliveryEventRowChangedEvent is the backing field Visual Basic generates for
        ''' the event. The event arguments carry the row cast to clsRalbetoDrDeliveryEvent together
        ''' with the original action.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.DeliveryEventRowChangedEvent) Is Nothing) Then
                RaiseEvent DeliveryEventRowChanged(Me, New clsRalbetoDtDeliveryEventRowChangeEventArgs(CType(e.Row, clsRalbetoDrDeliveryEvent), e.Action))
            End If
        End Sub

    End Class


#Region " SQL Parameters "
    ''' <summary>
    ''' Each builder sets a parameter name that the SQL text must use verbatim, and a SqlDbType that
    ''' fixes how the value is sent rather than letting it be inferred.
    ''' </summary>
    Friend Shared Function ParamOrderID(ByVal intOrderID As Integer) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@OrderID", .SqlDbType = SqlDbType.Int, .Value = intOrderID}
    End Function

    Friend Shared Function ParamDeliveryAcceptPerson(ByVal strDeliveryAcceptPerson As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@DeliveryAcceptPerson", .SqlDbType = SqlDbType.VarChar, .Value = strDeliveryAcceptPerson}
    End Function

    ''' <summary>
    ''' Builds a contains-match pattern for LIKE. Percent signs, underscores and brackets in the
    ''' input are bracketed so they match literally. For example, "10%" becomes "%10[%]%". The
    ''' argument must not be Nothing, because Replace is called on it.
    ''' </summary>
    Friend Shared Function LikeParamDeliveryAcceptPerson(ByVal strDeliveryAcceptPerson As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@DeliveryAcceptPerson", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strDeliveryAcceptPerson) & "%"}
    End Function

    ''' <summary>
    ''' Sent as SqlDbType.Image, the legacy large binary type, with the array as given.
    ''' </summary>
    Friend Shared Function ParamDeliveryAcceptSignature(ByVal abytDeliveryAcceptSignature() As Byte) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@DeliveryAcceptSignature", .SqlDbType = SqlDbType.Image, .Value = abytDeliveryAcceptSignature}
    End Function

    Friend Shared Function ParamPaymentType(ByVal strPaymentType As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@PaymentType", .SqlDbType = SqlDbType.VarChar, .Value = strPaymentType}
    End Function

    Friend Shared Function LikeParamPaymentType(ByVal strPaymentType As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@PaymentType", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strPaymentType) & "%"}
    End Function

    ''' <summary>
    ''' Money keeps the Decimal's value as a currency amount with four decimal places on the server.
    ''' </summary>
    Friend Shared Function ParamPaymentAmount(ByVal decPaymentAmount As Decimal) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@PaymentAmount", .SqlDbType = SqlDbType.Money, .Value = decPaymentAmount}
    End Function

    ''' <summary>
    ''' SqlDbType.DateTime has coarser range and precision than .NET Date, so the value is stored at
    ''' the server type's resolution.
    ''' </summary>
    Friend Shared Function ParamDeliveryAcceptTimestamp(ByVal dtDeliveryAcceptTimestamp As Date) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@DeliveryAcceptTimestamp", .SqlDbType = SqlDbType.DateTime, .Value = dtDeliveryAcceptTimestamp}
    End Function

    Friend Shared Function ParamDeliverEmployeeID(ByVal intDeliverEmployeeID As Integer) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@DeliverEmployeeID", .SqlDbType = SqlDbType.Int, .Value = intDeliverEmployeeID}
    End Function

    Friend Shared Function ParamDeliveredCartonCount(ByVal intDeliveredCartonCount As Integer) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@DeliveredCartonCount", .SqlDbType = SqlDbType.Int, .Value = intDeliveredCartonCount}
    End Function

    Friend Shared Function ParamDeliveredHookCount(ByVal intDeliveredHookCount As Integer) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@DeliveredHookCount", .SqlDbType = SqlDbType.Int, .Value = intDeliveredHookCount}
    End Function

    ''' <summary>
    ''' Takes a Nullable so a caller can record a missing count. Nothing becomes DBNull.Value, which
    ''' sends SQL NULL, rather than a Value of Nothing, which would not.
    ''' </summary>
    Friend Shared Function ParamHooksUsed(ByVal intHooksUsed As Integer?) As SqlParameter
        Dim sqlParam = New SqlParameter With {.ParameterName = "@HooksUsed", .SqlDbType = SqlDbType.Int}
        If intHooksUsed Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = intHooksUsed
        End If
        Return sqlParam
    End Function

    ''' <summary>
    ''' Same Nothing-to-DBNull mapping as ParamHooksUsed, for the HooksReturned column.
    ''' </summary>
    Friend Shared Function ParamHooksReturned(ByVal intHooksReturned As Integer?) As SqlParameter
        Dim sqlParam = New SqlParameter With {.ParameterName = "@HooksReturned", .SqlDbType = SqlDbType.Int}
        If intHooksReturned Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = intHooksReturned
        End If
        Return sqlParam
    End Function

    ''' <summary>
    ''' Decimal is set without Precision or Scale, so those come from the value itself. Nothing maps
    ''' to DBNull.Value so the coordinate is stored as NULL.
    ''' </summary>
    Friend Shared Function ParamGpsLongitude(ByVal decGpsLongitude As Decimal?) As SqlParameter
        Dim sqlParam = New SqlParameter With {.ParameterName = "@GpsLongitude", .SqlDbType = SqlDbType.Decimal}
        If decGpsLongitude Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = decGpsLongitude
        End If
        Return sqlParam
    End Function

    ''' <summary>
    ''' Mirrors ParamGpsLongitude for latitude, including the DBNull mapping.
    ''' </summary>
    Friend Shared Function ParamGpsLatitude(ByVal decGpsLatitude As Decimal?) As SqlParameter
        Dim sqlParam = New SqlParameter With {.ParameterName = "@GpsLatitude", .SqlDbType = SqlDbType.Decimal}
        If decGpsLatitude Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = decGpsLatitude
        End If
        Return sqlParam
    End Function

    ''' <summary>
    ''' Nullable device reference. Nothing is sent as SQL NULL through DBNull.Value, in line with
    ''' the DeviceID column allowing DBNull.
    ''' </summary>
    Friend Shared Function ParamDeviceID(ByVal intDeviceID As Integer?) As SqlParameter
        Dim sqlParam = New SqlParameter With {.ParameterName = "@DeviceID", .SqlDbType = SqlDbType.Int}
        If intDeviceID Is Nothing Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = intDeviceID
        End If
        Return sqlParam
    End Function

#End Region

    ''' <summary>
    ''' Get the data for this date.
    ''' </summary>
    Public Shared Function GetDeliveriesForDate(ByVal dtDate As Date) As clsRalbetoDtDeliveryEvent
        ' Used in the wrapped exception message to name the failing method.
        Const FunctionName As String = "GetDeliveriesForDate"

        Dim dt As clsRalbetoDtDeliveryEvent
        Try
            ' Selects all sixteen columns by the same names the table defines, so Fill maps each
            ' one onto an existing typed column instead of adding new ones. The range is
            ' half-open: from midnight of the day, inclusive, to midnight of the next day,
            ' exclusive.
            Dim strSelects As String = _
                "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent] WHERE [DeliveryAcceptTimestamp] >= @DateFrom AND [DeliveryAcceptTimestamp] < @DateTo"

            ' Each call opens and disposes its own connection. The Using blocks release the
            ' connection, command and adapter even when Fill throws.
            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSelects, cn)
                    ' The command timeout is fifteen seconds, after which the query fails and is
                    ' reported through the wrapper below.
                    cm.CommandTimeout = 15
                    ' Date drops the time of day. An argument at 14:45 gives @DateFrom at 00:00
                    ' that day and @DateTo at 00:00 the next, so a row stamped 23:59:59 is
                    ' included and one at 00:00 the next day is not. For the last representable
                    ' day, AddDays(1) throws, and that exception is wrapped like any other.
                    cm.Parameters.Add("@DateFrom", SqlDbType.DateTime2).Value = dtDate.Date
                    cm.Parameters.Add("@DateTo", SqlDbType.DateTime2).Value = dtDate.Date.AddDays(1)
                    Using da As New SqlDataAdapter(cm)
                        ' Created just before Fill, so the schema from InitClass is in place and
                        ' rows arrive as typed rows through NewRowFromBuilder.
                        dt = New clsRalbetoDtDeliveryEvent
                        da.Fill(dt)
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Any other failure, including open, timeout or constraint errors during Fill, is
            ' rethrown with the class, method and table names. The original exception is kept as
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent." & FunctionName & ": Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)
        End Try
        ' Reached only when Fill completed, so the caller always gets a filled table. A day with
        ' no deliveries returns an empty table, not Nothing.
        Return dt
    End Function

End Class
