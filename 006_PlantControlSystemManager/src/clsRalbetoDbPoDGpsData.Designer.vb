Option Strict Off
Option Explicit On

Imports System

Partial Friend NotInheritable Class clsRalbetoDbPoDGpsData

    Partial Friend Class clsRalbetoDtPoDGpsData
        Inherits Global.System.Data.TypedTableBase(Of clsRalbetoDrPoDGpsData)

        Private m_dcGpsDataID As Global.System.Data.DataColumn

        Private m_dcDeviceID As Global.System.Data.DataColumn

        Private m_dcTimestampUTC As Global.System.Data.DataColumn

        Private m_dcLongitude As Global.System.Data.DataColumn

        Private m_dcLatitude As Global.System.Data.DataColumn

        Public Event PoDGpsDataRowChanging As PoDGpsDataRowChangeEventHandler

        Public Event PoDGpsDataRowChanged As PoDGpsDataRowChangeEventHandler

        Public Event PoDGpsDataRowDeleting As PoDGpsDataRowChangeEventHandler

        Public Event PoDGpsDataRowDeleted As PoDGpsDataRowChangeEventHandler

        Public Overloads Sub AddPoDGpsDataRow(ByVal row As clsRalbetoDrPoDGpsData)
            Me.Rows.Add(row)
        End Sub

        Public Overloads Function AddPoDGpsDataRow(ByVal GpsDataID As Int32, ByVal DeviceID As Int32, ByVal TimestampUTC As Date, ByVal Longitude As Decimal, ByVal Latitude As Decimal) As clsRalbetoDrPoDGpsData
            Dim rowPoDGpsDataRow As clsRalbetoDrPoDGpsData = CType(Me.NewRow, clsRalbetoDrPoDGpsData)
            Dim columnValuesArray() As Object = New Object() {GpsDataID, DeviceID, TimestampUTC, Longitude, Latitude}
            rowPoDGpsDataRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowPoDGpsDataRow)
            Return rowPoDGpsDataRow
        End Function

        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As clsRalbetoDtPoDGpsData = CType(MyBase.Clone, clsRalbetoDtPoDGpsData)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New clsRalbetoDtPoDGpsData
        End Function

        Friend Sub InitVars()
            Me.m_dcGpsDataID = MyBase.Columns(FieldNameGpsDataID)
            Me.m_dcDeviceID = MyBase.Columns(FieldNameDeviceID)
            Me.m_dcTimestampUTC = MyBase.Columns(FieldNameTimestampUTC)
            Me.m_dcLongitude = MyBase.Columns(FieldNameLongitude)
            Me.m_dcLatitude = MyBase.Columns(FieldNameLatitude)
        End Sub

        Private Sub InitClass()
            Me.m_dcGpsDataID = New Global.System.Data.DataColumn(FieldNameGpsDataID, GetType(Int32), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcGpsDataID.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcGpsDataID)
            Me.m_dcDeviceID = New Global.System.Data.DataColumn(FieldNameDeviceID, GetType(Int32), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcDeviceID.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcDeviceID)
            Me.m_dcTimestampUTC = New Global.System.Data.DataColumn(FieldNameTimestampUTC, GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcTimestampUTC.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcTimestampUTC)
            Me.m_dcLongitude = New Global.System.Data.DataColumn(FieldNameLongitude, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcLongitude.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcLongitude)
            Me.m_dcLatitude = New Global.System.Data.DataColumn(FieldNameLatitude, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcLatitude.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcLatitude)
        End Sub

        Public Function NewPoDGpsDataRow() As clsRalbetoDrPoDGpsData
            Return CType(Me.NewRow, clsRalbetoDrPoDGpsData)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New clsRalbetoDrPoDGpsData(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(clsRalbetoDrPoDGpsData)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.PoDGpsDataRowChangedEvent) Is Nothing) Then
                RaiseEvent PoDGpsDataRowChanged(Me, New clsRalbetoDtPoDGpsDataRowChangeEventArgs(CType(e.Row, clsRalbetoDrPoDGpsData), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.PoDGpsDataRowChangingEvent) Is Nothing) Then
                RaiseEvent PoDGpsDataRowChanging(Me, New clsRalbetoDtPoDGpsDataRowChangeEventArgs(CType(e.Row, clsRalbetoDrPoDGpsData), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.PoDGpsDataRowDeletedEvent) Is Nothing) Then
                RaiseEvent PoDGpsDataRowDeleted(Me, New clsRalbetoDtPoDGpsDataRowChangeEventArgs(CType(e.Row, clsRalbetoDrPoDGpsData), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.PoDGpsDataRowDeletingEvent) Is Nothing) Then
                RaiseEvent PoDGpsDataRowDeleting(Me, New clsRalbetoDtPoDGpsDataRowChangeEventArgs(CType(e.Row, clsRalbetoDrPoDGpsData), e.Action))
            End If
        End Sub

        Public Sub RemovePoDGpsDataRow(ByVal row As clsRalbetoDrPoDGpsData)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub PoDGpsDataRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtPoDGpsDataRowChangeEventArgs)

    End Class

    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Friend Class clsRalbetoDrPoDGpsData
        Inherits Global.System.Data.DataRow

        Private m_dtPoDGpsData As clsRalbetoDtPoDGpsData

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtPoDGpsData = CType(Me.Table, clsRalbetoDtPoDGpsData)
        End Sub

        Public Property GpsDataID() As Int32
            Get
                Return CType(Me(Me.m_dtPoDGpsData.GpsDataIDColumn), Int32)
            End Get
            Set(ByVal value As Int32)
                Me(Me.m_dtPoDGpsData.GpsDataIDColumn) = value
            End Set
        End Property

        Public Property DeviceID() As Int32
            Get
                Return CType(Me(Me.m_dtPoDGpsData.DeviceIDColumn), Int32)
            End Get
            Set(ByVal value As Int32)
                Me(Me.m_dtPoDGpsData.DeviceIDColumn) = value
            End Set
        End Property

        Public Property TimestampUTC() As Date
            Get
                Return CType(Me(Me.m_dtPoDGpsData.TimestampUTCColumn), Date)
            End Get
            Set(ByVal value As Date)
                Me(Me.m_dtPoDGpsData.TimestampUTCColumn) = value
            End Set
        End Property

        Public Property Longitude() As Decimal
            Get
                Return CType(Me(Me.m_dtPoDGpsData.LongitudeColumn), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPoDGpsData.LongitudeColumn) = value
            End Set
        End Property

        Public Property Latitude() As Decimal
            Get
                Return CType(Me(Me.m_dtPoDGpsData.LatitudeColumn), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPoDGpsData.LatitudeColumn) = value
            End Set
        End Property

    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsRalbetoDtPoDGpsDataRowChangeEventArgs
        Inherits Global.System.EventArgs

        Private eventRow As clsRalbetoDrPoDGpsData

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrPoDGpsData, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrPoDGpsData
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class

End Class
