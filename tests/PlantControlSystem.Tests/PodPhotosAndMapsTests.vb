Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports System.IO
Imports Infragistics.Win.UltraWinToolbars

''' <summary>
''' The SQL Server stand-in with the RALBETO schema (the program's own upgrade over "RALBETO Database.xml") and
''' the rows the delivery app writes: two drivers and an office clerk, deliveries and returns with and without
''' photos, devices and GPS points of today and yesterday.
''' </summary>
Public Class PodRalbetoFixture
    Implements IDisposable

    Public ReadOnly Server As New SqlServerFixture()

    Public Sub New()
        Using scConnection As New SqlConnection(Server.ConnectionString("RALBETO"))
            scConnection.Open()
            Dim dbTarget As DatabaseUpgrade.Database = SchemaTables.CreateTables(Server.ConnectionString("RALBETO"), "RALBETO")

            Dim dtToday As Date = Date.Today
            Dim abytPhoto As Byte() = Jpeg()
            Exec(scConnection, "INSERT INTO EmployeePosition (EmployeePosition) VALUES ('Driver'), ('Office')")
            Exec(scConnection, "INSERT INTO Employee (EmployeeFirstName, EmployeeLastName, EmployeePositionID) VALUES ('Dan', 'Driver', 1), ('Rita', 'Road', 1), ('Olly', 'Office', 2)")
            Exec(scConnection, "INSERT INTO Vehicle (CarPlate) VALUES ('ABC-123'), ('XYZ-789')")
            Exec(scConnection, "INSERT INTO State (StateName) VALUES ('NSW')")
            Exec(scConnection, "INSERT INTO Suburb (SuburbName) VALUES ('Newtown')")
            Exec(scConnection, "INSERT INTO CompanyType (CompanyTypeDesc) VALUES ('Restaurant')")
            Exec(scConnection, "INSERT INTO Company (CompanyName, SuburbID, StateID, CompanyTypeID) VALUES ('Corner Bistro', 1, 1, 1), ('Harbour Cafe', 1, 1, 1)")
            Exec(scConnection, "INSERT INTO Orders (CompanyID, OrderDelivery) VALUES (1, 1), (2, 1), (2, 1)")
            Exec(scConnection, "INSERT INTO Delivery (DeliveryDate, VehicleID, EmployeeID) VALUES (@p0, 1, 1), (@p0, 2, 2)", dtToday)
            Exec(scConnection, "INSERT INTO DeliveryDetails (DeliveryID, OrderID) VALUES (1, 1), (2, 2), (2, 3)")
            ' Three accepted deliveries today; the third has no photo.
            Exec(scConnection, "INSERT INTO DeliveryEvent (DeliveryID, OrderID, DeliveryAcceptPerson, DeliveryAcceptSignature, PaymentType, DeliveryAcceptTimestamp, DeliverEmployeeID) VALUES " &
                 "(1, 1, 'Sam', @p0, 'Cash', @p1, 1), (2, 2, 'Mia', @p0, '', @p2, 2), (2, 3, 'Joe', @p0, '', @p2, 2)", abytPhoto, dtToday.AddHours(9), dtToday.AddHours(10))
            Exec(scConnection, "INSERT INTO Returns (VehicleID, EmployeeID, CompanyName, InvoiceNo, Timestamp) VALUES (1, 1, 'Corner Bistro', 'R-1', @p0), (2, 2, 'Harbour Cafe', 'R-2', @p0)", dtToday.AddHours(11))
            Exec(scConnection, "INSERT INTO Photos (VehicleID, EmployeeID, TimeStamp, InvoiceNo, Image, DeliveryEventID, ReturnID) VALUES " &
                 "(1, 1, @p1, 'D-1a', @p0, 1, NULL), (1, 1, @p1, 'D-1b', @p0, 1, NULL), (2, 2, @p1, 'D-2', @p0, 2, NULL), (1, 1, @p1, 'R-1', @p0, NULL, 1)", abytPhoto, dtToday.AddHours(9))
            ' The typed tables of the filters hold these columns non-null.
            For Each strTable As String In {"Vehicle", "Company", "Employee"}
                For Each cColumn As DatabaseUpgrade.Column In dbTarget.FindTable(strTable).Columns
                    Dim strType As String = cColumn.Type.ToLower()
                    If strType.Contains("binary") OrElse strType = "image" OrElse strType = "uniqueidentifier" Then Continue For
                    Dim objDefault As Object = If(strType.Contains("char"), CObj(""), If(strType.Contains("date"), CObj(dtToday), CObj(0)))
                    Exec(scConnection, "UPDATE [" & strTable & "] SET [" & cColumn.Name & "] = @p0 WHERE [" & cColumn.Name & "] IS NULL", objDefault)
                Next
            Next

            ' GPS: Van 1 (Dan) and Truck 2 (Rita) today, written out of time order, and one point of Van 1 yesterday.
            Dim dtUtc As Date = dtToday.ToUniversalTime()
            Exec(scConnection, "INSERT INTO Gps (DeviceName, EmployeeID, TimeStampUTC, Latitude, Longitude) VALUES " &
                 "('Van 1', 1, @p1, -33.87, 151.21), ('Van 1', 1, @p0, -33.86, 151.20), ('Truck 2', 2, @p3, -33.90, 151.18), ('Van 1', 1, @p2, -10, 100)",
                 dtUtc.AddHours(8), dtUtc.AddHours(9), dtUtc.AddHours(-2), dtUtc.AddHours(8.5))
        End Using
    End Sub

    Public Shared Function Jpeg(Optional ByVal intWidth As Integer = 1600, Optional ByVal intHeight As Integer = 1200) As Byte()
        Using bmpPhoto As New Bitmap(intWidth, intHeight)
            Using gPhoto As Graphics = Graphics.FromImage(bmpPhoto)
                gPhoto.Clear(Color.Teal)
            End Using
            Using msPhoto As New MemoryStream()
                bmpPhoto.Save(msPhoto, ImageFormat.Jpeg)
                Return msPhoto.ToArray()
            End Using
        End Using
    End Function

    Private Shared Sub Exec(ByVal scConnection As SqlConnection, ByVal strSql As String, ByVal ParamArray aobjValues As Object())
        Using scCommand As New SqlCommand(strSql, scConnection)
            For intIndex As Integer = 0 To aobjValues.Length - 1
                scCommand.Parameters.AddWithValue("@p" & intIndex, aobjValues(intIndex))
            Next
            scCommand.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Dispose()
    End Sub

End Class

''' <summary>The Proof of Delivery photo screens, the image viewer and the map screens.</summary>
Public Class PodPhotosAndMapsTests
    Implements IClassFixture(Of PodRalbetoFixture)

    Public Sub New(ByVal fixture As PodRalbetoFixture)
        modGlobals.Connection = New clsConnectionProfile()
        modGlobals.Connection.RalbetoConnectionString = fixture.Server.ConnectionString("RALBETO")
        modGlobals.Settings = New clsSettings()
    End Sub

    Private Shared Function Shown(Of T As Form)(ByVal frmScreen As T) As T
        frmScreen.Show()
        Application.DoEvents()
        Return frmScreen
    End Function

    <Fact>
    Public Sub AllPhotosShowsTheActiveRowsPhotoAndKeepsToTheDateRange()
        Using frm As frmPodAllPhotos = Shown(New frmPodAllPhotos())
            Assert.Equal(4, frm.ugData.Rows.Count)
            frm.ugData.ActiveRow = frm.ugData.Rows(2)
            Assert.Equal(New Size(1600, 1200), frm.pbImage.Image.Size)
            frm.dtToDate.Value = Date.Today.AddDays(-1)
            Assert.Equal(0, frm.ugData.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub DeliveryPhotosListsDeliveriesWithPhotosAndShowsTheActiveOnesPhotos()
        Using frm As frmPodDeliveryPhotos = Shown(New frmPodDeliveryPhotos())
            Assert.Equal(2, frm.ugData.Rows.Count)
            frm.ugData.ActiveRow = frm.ugData.Rows(0)
            Assert.Equal({"D-1a", "D-1b"}, frm.igGallery.Items.Cast(Of ImageGalleryItem).Select(Function(igi) igi.Text))
            frm.ugData.ActiveRow = frm.ugData.Rows(1)
            Assert.Equal({"D-2"}, frm.igGallery.Items.Cast(Of ImageGalleryItem).Select(Function(igi) igi.Text))
        End Using
    End Sub

    <Fact>
    Public Sub DeliveryPhotosEmployeeFilterOffersDriversOnlyAndKeepsTheirDeliveries()
        Using frm As frmPodDeliveryPhotos = Shown(New frmPodDeliveryPhotos())
            Dim cbtEmployee As ComboBoxTool = CType(frm.utmManager.Tools("Employee"), ComboBoxTool)
            Assert.Equal({"(all)", "Dan Driver", "Rita Road"}, cbtEmployee.ValueList.ValueListItems.Cast(Of Infragistics.Win.ValueListItem).Select(Function(vli) vli.DisplayText))
            cbtEmployee.Value = 1
            Assert.Equal(1, frm.ugData.Rows.Count)
            Assert.Equal("Sam", frm.ugData.Rows(0).Cells("DeliveryAcceptPerson").Value)
        End Using
    End Sub

    <Fact>
    Public Sub ReturnPhotosListsReturnsWithPhotosAndShowsThem()
        Using frm As frmPodReturnPhotos = Shown(New frmPodReturnPhotos())
            Assert.Equal(1, frm.ugData.Rows.Count)
            frm.ugData.ActiveRow = frm.ugData.Rows(0)
            Assert.Equal({"R-1"}, frm.igGallery.Items.Cast(Of ImageGalleryItem).Select(Function(igi) igi.Text))
        End Using
    End Sub

    <Fact>
    Public Sub ReturnPhotosGalleryShrunkToNothingPaintsAgainWhenRestored()
        Using frm As frmPodReturnPhotos = Shown(New frmPodReturnPhotos())
            frm.ugData.ActiveRow = frm.ugData.Rows(0)
            Dim szGallery As Size = frm.igGallery.Size
            frm.igGallery.Size = Size.Empty
            frm.igGallery.Size = szGallery
            frm.igGallery.Refresh()
        End Using
    End Sub

    <Fact>
    Public Sub ImageViewerZoomsALargePhotoToFitTheScreen()
        Using bmpPhoto As New Bitmap(New MemoryStream(PodRalbetoFixture.Jpeg()))
            Using frm As New frmPodImageViewer()
                frm.Image = bmpPhoto
                Shown(frm)
                Dim szScreen As Size = Screen.FromControl(frm).WorkingArea.Size
                Assert.Same(bmpPhoto, frm.pbImage.Image)
                Assert.True(frm.Width <= szScreen.Width AndAlso frm.Height <= szScreen.Height)
                Assert.InRange(frm.pbImage.Width, 1, 1599)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ImageViewerShowsAPhotoThatFitsTheScreenAtItsOwnSize()
        Using bmpPhoto As New Bitmap(New MemoryStream(PodRalbetoFixture.Jpeg(640, 480)))
            Using frm As New frmPodImageViewer()
                frm.Image = bmpPhoto
                Shown(frm)
                Assert.Equal(bmpPhoto.Size, frm.pbImage.Size)
                ' The photo must reach the screen, not only the picture box.
                Using bmpScreen As New Bitmap(1, 1)
                    Using gScreen As Graphics = Graphics.FromImage(bmpScreen)
                        gScreen.CopyFromScreen(frm.pbImage.PointToScreen(New Point(320, 240)), Point.Empty, New Size(1, 1))
                    End Using
                    Assert.Equal(bmpPhoto.GetPixel(320, 240), bmpScreen.GetPixel(0, 0))
                End Using
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub CurrentLocationsAutoUpdateSetsOrStopsTheRefreshTimer()
        Using frm As frmPodMapCurrentLocations = Shown(New frmPodMapCurrentLocations())
            Assert.True(frm.timUpdateTimer.Enabled)
            Assert.Equal(5 * 60000, frm.timUpdateTimer.Interval)
            CType(frm.utmManager.Tools("AutoUpdate"), ComboBoxTool).Value = 0
            Assert.False(frm.timUpdateTimer.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub DeliveryPathsFollowEachDeviceThroughTheDayInTimeOrder()
        Dim lstPaths As List(Of MapDisplayPath) = MapDisplayData.GetPathsDate(Date.Today)
        Assert.Equal({"Van 1", "Truck 2"}, lstPaths.Select(Function(mdp) mdp.Title))
        Assert.Equal({-33.86, -33.87}, lstPaths(0).Points.Select(Function(mdp) mdp.Latitude))
        Assert.Single(lstPaths(1).Points)
    End Sub

    <Fact>
    Public Sub DeliveryPathsScreenOffersDriversAndOneDriversPathHoldsOnlyTheirPoints()
        Using frm As frmPodMapPath = Shown(New frmPodMapPath())
            Assert.Equal({"(all)", "Dan Driver", "Rita Road"}, CType(frm.utmManager.Tools("Employee"), ComboBoxTool).ValueList.ValueListItems.Cast(Of Infragistics.Win.ValueListItem).Select(Function(vli) vli.DisplayText))
            Assert.Equal(Date.Today, frm.dtDate.Value.Date)
        End Using
        Dim lstPaths As List(Of MapDisplayPath) = MapDisplayData.GetPathsDateEmployee(Date.Today, 2)
        Assert.Empty(lstPaths.Single(Function(mdp) mdp.Title = "Van 1").Points)
        Assert.Single(lstPaths.Single(Function(mdp) mdp.Title = "Truck 2").Points)
    End Sub

    <Fact>
    Public Sub MapPageBesideTheProgramDefinesEveryFunctionTheScreensCall()
        Dim strPage As String = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "HTML", "map.html"))
        For Each strFunction As String In {"InitializeMap", "CreatePositionLayer", "UpdatePositionLayer", "CreatePathLayer", "UpdatePathLayer", "AppendPathLayer", "DestroyLayer", "SetBounds", "SetMaxBounds"}
            Assert.Contains("function " & strFunction & "(", strPage)
        Next
    End Sub

End Class
