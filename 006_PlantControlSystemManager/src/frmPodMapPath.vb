Imports System.Data.SqlClient
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars

''' <summary>
''' Delivery Paths: each device's GPS path of one day, for all employees or one, on the map page of
''' frmPodMapCurrentLocations.
''' </summary>
Public Class frmPodMapPath

    Private m_mcComms As frmPodMapCurrentLocations.MapCommunication
    ''' <summary>
    ''' The layer of each device's path on the page, by device name.
    ''' </summary>
    Private m_dicPathLayers As New Dictionary(Of String, Integer)
    Private m_vlEmployees As ValueList
    Private m_blnIgnoreEvents As Boolean

    Private m_blnDataPopulated As Boolean

#Region "Event Handlers"

    Private Sub frmPodMapPath_Load(sender As Object, e As EventArgs) Handles Me.Load
        m_blnIgnoreEvents = True
        dtDate.Value = Now.Date
        PopulateEmployees()
        m_blnIgnoreEvents = False

        m_mcComms = New frmPodMapCurrentLocations.MapCommunication(wbMaps)
    End Sub

    Private Sub wbMaps_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles wbMaps.DocumentCompleted
        ' The paths are drawn once the page's script is loaded; later loads of the same page are
        ' ignored.
        If (Not m_blnDataPopulated) Then
            m_blnDataPopulated = True
            m_mcComms.InitializeMap()

            UpdateMapData()
        End If
    End Sub

    Private Sub utmManager_ToolValueChanged(sender As Object, e As ToolEventArgs) Handles utmManager.ToolValueChanged
        If e.Tool.Key = "Employee" AndAlso Not m_blnIgnoreEvents AndAlso m_blnDataPopulated Then UpdateMapData()
    End Sub

    Private Sub dtDate_ValueChanged(sender As Object, e As EventArgs) Handles dtDate.ValueChanged
        If Not m_blnIgnoreEvents AndAlso m_blnDataPopulated Then UpdateMapData()
    End Sub

    Private Sub utmManager_ToolClick(sender As Object, e As ToolClickEventArgs) Handles utmManager.ToolClick
        Select Case e.Tool.Key
            Case "RefreshDisplay"
                If m_blnDataPopulated Then UpdateMapData()
        End Select
    End Sub

#End Region

#Region "Private Methods"

    Private Sub PopulateEmployees()
        ' 0 means "(all)": the paths of every device that day.
        m_vlEmployees = New ValueList()
        m_vlEmployees.ValueListItems.Add(0, "(all)")

        Dim drDeliveryPosition As clsRalbetoDbEmployeePosition.clsRalbetoDrEmployeePosition
        drDeliveryPosition = clsRalbetoDbEmployeePosition.GetDataRow(New SqlParameter() {New SqlParameter("@EmployeePosition", Settings.DelvieryEmployeePosition)})
        If drDeliveryPosition IsNot Nothing Then
            For Each drEmployee As clsRalbetoDbEmployee.clsRalbetoDrEmployee In clsRalbetoDbEmployee.GetDataTable(New SqlParameter() {New SqlParameter("@EmployeePositionID", CInt(drDeliveryPosition("EmployeePositionID")))})
                m_vlEmployees.ValueListItems.Add(CInt(drEmployee("EmployeeID")), CStr(drEmployee("EmployeeFirstName")) & " " & CStr(drEmployee("EmployeeLastName")))
            Next
        End If

        CType(utmManager.Tools("Employee"), ComboBoxTool).ValueList = m_vlEmployees
        CType(utmManager.Tools("Employee"), ComboBoxTool).SelectedIndex = 0
    End Sub

    Private Sub UpdateMapData()
        Dim intEmployeeID As Integer = CInt(CType(utmManager.Tools("Employee"), ComboBoxTool).Value)
        Dim lstPaths As List(Of MapDisplayPath)
        Dim lstShown As New List(Of String)
        Dim mbBounds As New MapBounds

        If intEmployeeID > 0 Then
            lstPaths = MapDisplayData.GetPathsDateEmployee(dtDate.Value, intEmployeeID)
        Else
            lstPaths = MapDisplayData.GetPathsDate(dtDate.Value)
        End If

        For Each mdpPath As MapDisplayPath In lstPaths
            Dim lstPoints As List(Of MapPoint) = GetMapPoints(mdpPath.Points)
            Dim lstDeliveryPoints As List(Of MapPoint) = GetMapPoints(mdpPath.Markers)

            ' A device with no points for the chosen employee draws nothing.
            If lstPoints.Count = 0 AndAlso lstDeliveryPoints.Count = 0 Then Continue For

            ' A device already on the map has its path replaced rather than recreated.
            If m_dicPathLayers.ContainsKey(mdpPath.Title) Then
                m_mcComms.UpdatePathLayer(m_dicPathLayers.Item(mdpPath.Title), lstPoints, lstDeliveryPoints)
            Else
                m_dicPathLayers.Add(mdpPath.Title, m_mcComms.CreatePathLayer(mdpPath.Title, mdpPath.Color, lstPoints, lstDeliveryPoints))
            End If
            lstShown.Add(mdpPath.Title)

            mbBounds.Extend(lstPoints)
            mbBounds.Extend(lstDeliveryPoints)
        Next

        ' Paths of devices not in this day's data leave the map.
        For Each strTitle As String In m_dicPathLayers.Keys.Except(lstShown).ToList()
            m_mcComms.DestroyLayer(m_dicPathLayers.Item(strTitle))
            m_dicPathLayers.Remove(strTitle)
        Next

        ' With no path that day the map shows its maximum extent.
        If (mbBounds.DataValid) Then
            m_mcComms.SetBounds(mbBounds)
        Else
            m_mcComms.SetMaxBounds()
        End If
    End Sub

    Private Function GetMapPoints(lstPoints As MapDisplayPointList) As List(Of MapPoint)
        Return (From mdpPoint As MapDisplayPoint In lstPoints Select New MapPoint(CDec(mdpPoint.Latitude), CDec(mdpPoint.Longitude))).ToList()
    End Function

#End Region

End Class
