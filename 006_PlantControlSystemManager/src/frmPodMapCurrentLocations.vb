' Shows the latest known position of each device on a map page hosted in a WebBrowser control. On
' load, the form creates a MapCommunication, which points the browser at a local HTML page and
' exposes itself to that page's script. When the page first finishes loading, the map is
' initialized and filled. After that, a timer whose interval comes from a toolbar combo box, in
' minutes, repeats the refresh. Each refresh reads the device rows, creates a map layer for each
' device not seen before, moves the layers that already exist, and then fits the view to all the
' points.
Imports System.IO
Imports System.Runtime.InteropServices
Imports Infragistics.Win.UltraWinToolbars
Imports Newtonsoft.Json

Public Class frmPodMapCurrentLocations

    Private m_mcComms As MapCommunication
    ''' <summary>
    ''' Keyed by DeviceID, so each device keeps the layer ID returned by the page script across
    ''' refreshes. Entries are added but never removed here.
    ''' </summary>
    Private m_dicCurrentLocations As New Dictionary(Of Integer, DeviceDisplay)

    ''' <summary>
    ''' DocumentCompleted can fire more than once for a page, so this flag makes InitializeMap and
    ''' the first population run only once.
    ''' </summary>
    Private m_blnDataPopulated As Boolean

#Region "Event Handlers"

    Private Sub frmPodMapCurrentLocations_Load(sender As Object, e As EventArgs) Handles Me.Load
        m_mcComms = New MapCommunication(wbMaps)

        ' The handler below reads this value as minutes between refreshes.
        DirectCast(utmManager.Tools("AutoUpdate"), ComboBoxTool).Value = 5
    End Sub

    ''' <summary>
    ''' Script calls have to wait for this event, because InvokeScript needs the page's functions to
    ''' be loaded.
    ''' </summary>
    Private Sub wbMaps_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles wbMaps.DocumentCompleted
        If (Not m_blnDataPopulated) Then
            m_blnDataPopulated = True
            m_mcComms.InitializeMap()

            UpdateMapData()
        End If
    End Sub

    Private Sub utmManager_ToolValueChanged(sender As Object, e As ToolEventArgs) Handles utmManager.ToolValueChanged
        If (TypeOf (e.Tool) Is ComboBoxTool) Then
            Dim tlComboBox As ComboBoxTool = DirectCast(e.Tool, ComboBoxTool)

            ' An empty, zero or negative value turns auto-update off. For example, a value of 5
            ' gives 5 × 60000 = 300000 ms.
            If (tlComboBox.Value IsNot Nothing AndAlso CInt(tlComboBox.Value) > 0) Then
                timUpdateTimer.Interval = CInt(tlComboBox.Value * 60000)
                timUpdateTimer.Enabled = True
            Else
                timUpdateTimer.Enabled = False
            End If
        End If
    End Sub

    Private Sub timUpdateTimer_Tick(sender As Object, e As EventArgs) Handles timUpdateTimer.Tick
        UpdateMapData()
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Reconciles the database rows with the layers already on the map, then resets the view to
    ''' cover every device drawn in this pass.
    ''' </summary>
    Private Sub UpdateMapData()
        Dim mbBounds As New MapBounds

        Using dtDevices As clsRalbetoDbPoDDevice.clsRalbetoDtPoDDevice = clsRalbetoDbPoDDevice.GetDataTable()
            For Each drDevice As clsRalbetoDbPoDDevice.clsRalbetoDrPoDDevice In dtDevices.Rows
                ' Rows with no timestamp are skipped, so they get no layer and do not affect the
                ' bounds.
                If (Not drDevice.IsLastTimestampUTCNull()) Then
                    Dim ddDevice As DeviceDisplay

                    If (m_dicCurrentLocations.ContainsKey(drDevice.DeviceID)) Then
                        ddDevice = m_dicCurrentLocations.Item(drDevice.DeviceID)
                        ddDevice.Point = New MapPoint(drDevice.LastLatitude, drDevice.LastLongitude)
                        m_mcComms.UpdatePositionLayer(ddDevice.LayerID, ddDevice.Point)
                    Else
                        ddDevice = New DeviceDisplay

                        ddDevice.Name = drDevice.DeviceName
                        ddDevice.Point = New MapPoint(drDevice.LastLatitude, drDevice.LastLongitude)
                        ' The count is read before the new entry is added. The first device gets
                        ' index 0, and the seventh wraps back to the same colour.
                        ddDevice.Color = GetColor(m_dicCurrentLocations.Count)

                        ' The script's return value is kept as the handle for later
                        ' UpdatePositionLayer calls.
                        ddDevice.LayerID = m_mcComms.CreatePositionLayer(ddDevice.Name, ddDevice.Color, ddDevice.Point)

                        m_dicCurrentLocations.Add(drDevice.DeviceID, ddDevice)
                    End If

                    ' Both new and moved devices extend the bounds, so the view covers every
                    ' device placed in this pass.
                    mbBounds.Extend(ddDevice.Point)
                End If
            Next
        End Using

        ' Fits the view to the collected points when MapBounds reports valid data; otherwise it
        ' shows the maximum map extent.
        If (mbBounds.DataValid) Then
            m_mcComms.SetBounds(mbBounds)
        Else
            m_mcComms.SetMaxBounds()
        End If
    End Sub

    ''' <summary>
    ''' Cycles through six colours by index. Index 8 gives 8 Mod 6 = 2, which is teal. Case Else is
    ''' reached only for a negative index, and this form passes a dictionary count, which is never
    ''' negative.
    ''' </summary>
    Private Function GetColor(intIndex As Integer) As Color
        Select Case intIndex Mod 6
            Case 0
                Return Color.FromArgb(0, 0, 128)
            Case 1
                Return Color.FromArgb(0, 128, 0)
            Case 2
                Return Color.FromArgb(0, 128, 128)
            Case 3
                Return Color.FromArgb(128, 0, 0)
            Case 4
                Return Color.FromArgb(128, 0, 128)
            Case 5
                Return Color.FromArgb(128, 128, 0)
            Case Else
                Return Color.Black
        End Select
    End Function

#End Region

    Private Class DeviceDisplay
        Public LayerID As Integer
        Public Name As String
        Public Color As Color
        Public Point As MapPoint
    End Class

    ''' <summary>
    ''' COM visibility is needed so that this object can be set as ObjectForScripting and reached
    ''' from the page's script.
    ''' </summary>
    <ComVisible(True)>
    Public Class MapCommunication
        Private m_wbBrowser As WebBrowser

        Public Sub New(wbBrowser As WebBrowser)
            m_wbBrowser = wbBrowser
            m_wbBrowser.ObjectForScripting = Me

            ' The page is shipped beside the executable, in its HTML folder.
            m_wbBrowser.Url = New Uri(Path.Combine(Application.StartupPath, "HTML", "map.html"))
        End Sub

        Public Sub InitializeMap()
            m_wbBrowser.Document.InvokeScript("InitializeMap")
        End Sub

        Public Function CreatePositionLayer(strName As String, cColor As Color, mpPoint As MapPoint) As Integer
            ' Formats the colour as #RRGGBB; for example, (0,128,128) becomes "#008080".
            Dim strColor As String = "#" + cColor.R.ToString("X2") + cColor.G.ToString("X2") + cColor.B.ToString("X2")
            ' Points are passed to the script as JSON strings, which the page has to parse.
            Dim strPoint As String = JsonConvert.SerializeObject(mpPoint)

            Return m_wbBrowser.Document.InvokeScript("CreatePositionLayer", {strName, strColor, strPoint})
        End Function

        ''' <summary>
        ''' A path layer takes the full route and a separate list of delivery points, and each list
        ''' is serialized as its own JSON array argument.
        ''' </summary>
        Public Function CreatePathLayer(strName As String, cColor As Color, lstPoints As List(Of MapPoint), lstDeliveryPoints As List(Of MapPoint)) As Integer
            Dim strColor As String = "#" + cColor.R.ToString("X2") + cColor.G.ToString("X2") + cColor.B.ToString("X2")
            Dim strPoints As String = JsonConvert.SerializeObject(lstPoints)
            Dim strDeliveryPoints As String = JsonConvert.SerializeObject(lstDeliveryPoints)

            Return m_wbBrowser.Document.InvokeScript("CreatePathLayer", {strName, strColor, strPoints, strDeliveryPoints})
        End Function

        Public Sub UpdatePositionLayer(intLayerID As Integer, mpPoint As MapPoint)
            Dim strPoint As String = JsonConvert.SerializeObject(mpPoint)

            m_wbBrowser.Document.InvokeScript("UpdatePositionLayer", {intLayerID, strPoint})
        End Sub

        Public Sub UpdatePathLayer(intLayerID As Integer, lstPoints As List(Of MapPoint), lstDeliveryPoints As List(Of MapPoint))
            Dim strPoints As String = JsonConvert.SerializeObject(lstPoints)
            Dim strDeliveryPoints As String = JsonConvert.SerializeObject(lstDeliveryPoints)

            m_wbBrowser.Document.InvokeScript("UpdatePathLayer", {intLayerID, strPoints, strDeliveryPoints})
        End Sub

        Public Sub AppendPathLayer(intLayerID As Integer, lstPoints As List(Of MapPoint), lstDeliveryPoints As List(Of MapPoint))
            Dim strPoints As String = JsonConvert.SerializeObject(lstPoints)
            Dim strDeliveryPoints As String = JsonConvert.SerializeObject(lstDeliveryPoints)

            m_wbBrowser.Document.InvokeScript("AppendPathLayer", {intLayerID, strPoints, strDeliveryPoints})
        End Sub

        Public Sub DestroyLayer(intLayerID As Integer)
            m_wbBrowser.Document.InvokeScript("DestroyLayer", {intLayerID})
        End Sub

        ''' <summary>
        ''' Min and Max are serialized separately and passed as two JSON arguments.
        ''' </summary>
        Public Sub SetBounds(mbBounds As MapBounds)
            Dim strMinimum As String = JsonConvert.SerializeObject(mbBounds.Min)
            Dim strMaximum As String = JsonConvert.SerializeObject(mbBounds.Max)

            m_wbBrowser.Document.InvokeScript("SetBounds", {strMinimum, strMaximum})
        End Sub

        Public Sub SetMaxBounds()
            m_wbBrowser.Document.InvokeScript("SetMaxBounds")
        End Sub

    End Class

End Class
