Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class clsRalbetoDbPoDDevice
    Partial Friend Class clsRalbetoDtPoDDevice
        Inherits System.Data.TypedTableBase(Of clsRalbetoDrPoDDevice)
        
        Public Overrides Function Clone() As DataTable
            Dim cln As clsRalbetoDtPoDDevice = CType(MyBase.Clone,clsRalbetoDtPoDDevice)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsRalbetoDtPoDDevice()
        End Function
        
        Friend Sub InitVars()
            m_dcDeviceID = MyBase.Columns(FieldNameDeviceID)
            m_dcDeviceName = MyBase.Columns(FieldNameDeviceName)
            m_dcLastTimestampUTC = MyBase.Columns(FieldNameLastTimestampUTC)
            m_dcLastLongitude = MyBase.Columns(FieldNameLastLongitude)
            m_dcLastLatitude = MyBase.Columns(FieldNameLastLatitude)
        End Sub
        
        Private Sub InitClass()
            m_dcDeviceID = New System.Data.DataColumn(FieldNameDeviceID, GetType(Integer), Nothing, System.Data.MappingType.Element)
            m_dcDeviceID.AllowDBNull = false
            MyBase.Columns.Add(m_dcDeviceID)
            m_dcDeviceName = New System.Data.DataColumn(FieldNameDeviceName, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcDeviceName.AllowDBNull = false
            MyBase.Columns.Add(m_dcDeviceName)
            m_dcLastTimestampUTC = New System.Data.DataColumn(FieldNameLastTimestampUTC, GetType(Date), Nothing, System.Data.MappingType.Element)
            m_dcLastTimestampUTC.AllowDBNull = true
            MyBase.Columns.Add(m_dcLastTimestampUTC)
            m_dcLastLongitude = New System.Data.DataColumn(FieldNameLastLongitude, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            m_dcLastLongitude.AllowDBNull = true
            MyBase.Columns.Add(m_dcLastLongitude)
            m_dcLastLatitude = New System.Data.DataColumn(FieldNameLastLatitude, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            m_dcLastLatitude.AllowDBNull = true
            MyBase.Columns.Add(m_dcLastLatitude)
        End Sub
        
        Public Function NewPoDDeviceRow() As clsRalbetoDrPoDDevice
            Return CType(Me.NewRow,clsRalbetoDrPoDDevice)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsRalbetoDrPoDDevice(builder)
        End Function
        
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsRalbetoDrPoDDevice)
        End Function
        
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.PoDDeviceRowChangedEvent) Is Nothing) Then
                RaiseEvent PoDDeviceRowChanged(Me, New clsRalbetoDtPoDDeviceRowChangeEventArgs(CType(e.Row,clsRalbetoDrPoDDevice), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.PoDDeviceRowChangingEvent) Is Nothing) Then
                RaiseEvent PoDDeviceRowChanging(Me, New clsRalbetoDtPoDDeviceRowChangeEventArgs(CType(e.Row,clsRalbetoDrPoDDevice), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.PoDDeviceRowDeletedEvent) Is Nothing) Then
                RaiseEvent PoDDeviceRowDeleted(Me, New clsRalbetoDtPoDDeviceRowChangeEventArgs(CType(e.Row,clsRalbetoDrPoDDevice), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.PoDDeviceRowDeletingEvent) Is Nothing) Then
                RaiseEvent PoDDeviceRowDeleting(Me, New clsRalbetoDtPoDDeviceRowChangeEventArgs(CType(e.Row,clsRalbetoDrPoDDevice), e.Action))
            End If
        End Sub
        
        Public Sub RemovePoDDeviceRow(ByVal row As clsRalbetoDrPoDDevice)
            Me.Rows.Remove(row)
        End Sub
        
        Public Delegate Sub PoDDeviceRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtPoDDeviceRowChangeEventArgs)
        
    End Class
    
    '''<summary>
    '''  Row class for PoDDevice
    '''</summary>
    Friend Class clsRalbetoDrPoDDevice
        Inherits System.Data.DataRow
        
        Private m_dtPoDDevice As clsRalbetoDtPoDDevice
        
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtPoDDevice = CType(Me.Table,clsRalbetoDtPoDDevice)
        End Sub
        
        Public Property DeviceID() As Integer
            Get
                Return CType(Me(Me.m_dtPoDDevice.DeviceIDColumn),Integer)
            End Get
            Set
                Me(Me.m_dtPoDDevice.DeviceIDColumn) = value
            End Set
        End Property
        
        Public Property DeviceName() As String
            Get
                Return CType(Me(Me.m_dtPoDDevice.DeviceNameColumn),String)
            End Get
            Set
                Me(Me.m_dtPoDDevice.DeviceNameColumn) = value
            End Set
        End Property
        
        ''Important Notes:
        ''LastTimestampUTC is an optional column and there fore can be NULL.
        ''You should always check Row.IsNull property before retrieving the LastTimestampUTC value.
        Public Property LastTimestampUTC() As Date
            Get
                Try 
                    Return CType(Me(Me.m_dtPoDDevice.LastTimestampUTCColumn),Date)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'LastTimestampUTC' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtPoDDevice.LastTimestampUTCColumn) = value
            End Set
        End Property
        
        Public Function IsLastTimestampUTCNull() As Boolean
            Return Me.IsNull(Me.m_dtPoDDevice.LastTimestampUTCColumn)
        End Function
        
        Public Sub SetLastTimestampUTCNull()
            Me(Me.m_dtPoDDevice.LastTimestampUTCColumn) = System.Convert.DBNull
        End Sub
        
        Public Property LastLongitude() As Decimal
            Get
                Try 
                    Return CType(Me(Me.m_dtPoDDevice.LastLongitudeColumn),Decimal)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'LastLongitude' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtPoDDevice.LastLongitudeColumn) = value
            End Set
        End Property
        
        Public Function IsLastLongitudeNull() As Boolean
            Return Me.IsNull(Me.m_dtPoDDevice.LastLongitudeColumn)
        End Function
        
        Public Sub SetLastLongitudeNull()
            Me(Me.m_dtPoDDevice.LastLongitudeColumn) = System.Convert.DBNull
        End Sub
        
        Public Property LastLatitude() As Decimal
            Get
                Try 
                    Return CType(Me(Me.m_dtPoDDevice.LastLatitudeColumn),Decimal)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'LastLatitude' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtPoDDevice.LastLatitudeColumn) = value
            End Set
        End Property
        
        Public Function IsLastLatitudeNull() As Boolean
            Return Me.IsNull(Me.m_dtPoDDevice.LastLatitudeColumn)
        End Function
        
        Public Sub SetLastLatitudeNull()
            Me(Me.m_dtPoDDevice.LastLatitudeColumn) = System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''  Row event argument class
    '''</summary>
    Friend Class clsRalbetoDtPoDDeviceRowChangeEventArgs
        Inherits System.EventArgs
        
        Private eventRow As clsRalbetoDrPoDDevice
        
        Private eventAction As DataRowAction
        
        Public Sub New(ByVal row As clsRalbetoDrPoDDevice, ByVal action As DataRowAction)
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As clsRalbetoDrPoDDevice
            Get
                Return Me.eventRow
            End Get
        End Property
        
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
End Class
