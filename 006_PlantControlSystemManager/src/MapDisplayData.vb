''' <summary>
''' Builds the map payload from GPS rows. GetLocations, GetPathsDate and GetPathsDateEmployee each
''' read a GPS data table and turn it into MapDisplayPath objects, one path per device, each with
''' points, a colour from GetColor and last-seen text. CompileJson then serialises a list of those
''' paths into one JSON object that holds the path array and a bounds value grown over every point
''' and marker. The fetch methods and CompileJson share no state: callers pass the list from one to
''' the other. The path index that picks colours restarts at zero on every fetch call.
''' </summary>
Public Class MapDisplayData
    Public Shared Function CompileJson(lstPaths As List(Of MapDisplayPath)) As String
        ' The result has the form {"paths":[...],"bounds":...}, and both parts walk the same list,
        ' so the paths and the bounds always describe the same set.
        Return "{""paths"":" & CompileMapJson(lstPaths) & ",""bounds"":" & CompileBoundsJson(lstPaths) & "}"
    End Function

    Private Shared Function CompileMapJson(lstPaths As List(Of MapDisplayPath)) As String
        Dim lstPathJson As List(Of String)

        lstPathJson = New List(Of String)

        For Each mdpThisPath As MapDisplayPath In lstPaths
            lstPathJson.Add(mdpThisPath.CompileJson())
        Next

        ' An empty list yields "[]", because String.Join over no items returns an empty string.
        Return "[" & String.Join(",", lstPathJson.ToArray()) & "]"
    End Function

    Private Shared Function CompileBoundsJson(lstPaths As List(Of MapDisplayPath)) As String
        Dim mdbBounds As MapDisplayBounds

        ' The bounds start fresh and grow through Extend with every point and then every marker of
        ' every path, so a marker outside the drawn line still widens them.
        mdbBounds = New MapDisplayBounds()

        For Each mdpThisPath As MapDisplayPath In lstPaths
            For Each mdpThisPoint As MapDisplayPoint In mdpThisPath.Points
                mdbBounds.Extend(mdpThisPoint)
            Next

            For Each mdpThisPoint As MapDisplayPoint In mdpThisPath.Markers
                mdbBounds.Extend(mdpThisPoint)
            Next
        Next

        Return mdbBounds.CompileJson()
    End Function

    Public Shared Function GetLocations() As List(Of MapDisplayPath)
        Dim lstPaths As New List(Of MapDisplayPath)
        Dim intPathIndex As Integer

        ' Each row becomes its own path with a single point, and intPathIndex starts at the
        ' Integer default of zero, so the first row gets blue.
        Using dtGps As clsRalbetoDbGps.clsRalbetoDtGps = clsRalbetoDbGps.GetDataTableForLatestDateByDeviceName()
            For Each drCurrent As clsRalbetoDbGps.clsRalbetoDrGps In dtGps.Rows
                Dim mdpCurrent As MapDisplayPath

                mdpCurrent = New MapDisplayPath(drCurrent.DeviceName, GetColor(intPathIndex))
                mdpCurrent.Points.Add(New MapDisplayPoint(drCurrent.Latitude, drCurrent.Longitude))
                mdpCurrent.LastSeen = FormatTime(ConvertUtcTimeToZone(drCurrent.TimeStampUTC, TimeZoneInfo.Local), TimeZoneInfo.Local)
                ' The fuzzy text works from the age of the record, UTC now minus the stored UTC
                ' time, so it needs no zone conversion, unlike LastSeen, which is shown in local
                ' time.
                mdpCurrent.LastSeenFuzzy = FuzzyTimeSpan(DateTime.UtcNow - drCurrent.TimeStampUTC)
                lstPaths.Add(mdpCurrent)

                intPathIndex = intPathIndex + 1
            Next
        End Using

        Return lstPaths
    End Function

    Public Shared Function GetPathsDate(dDate As Date) As List(Of MapDisplayPath)
        Dim lstPaths As New List(Of MapDisplayPath)
        Dim intPathIndex As Integer

        ' dDate.Date drops the time of day, and that local midnight is converted to UTC before the
        ' table for the date is fetched.
        Using dtGps As clsRalbetoDbGps.clsRalbetoDtGps = clsRalbetoDbGps.GetDataTableForDate(ConvertZoneTimeToUtc(dDate.Date, TimeZoneInfo.Local))
            ' Device names come from rows sorted by UTC timestamp, and LINQ to Objects Distinct
            ' keeps first occurrences in order. So the device that reported earliest that day gets
            ' index 0 (blue), the next dark green, and so on.
            For Each strThisDeviceName As String In (From item As clsRalbetoDbGps.clsRalbetoDrGps In dtGps.Rows Order By item.TimeStampUTC Select item.DeviceName).Distinct()
                Dim mdpCurrent As MapDisplayPath
                Dim dtmLast As DateTime
                Dim blnDateSet As Boolean

                mdpCurrent = New MapDisplayPath(strThisDeviceName, GetColor(intPathIndex))
                ' VB keeps the value of a loop-body local that has no initializer across
                ' iterations, so blnDateSet is reset here. Without the reset, a device could
                ' inherit the previous device's dtmLast.
                blnDateSet = False

                ' Points are added in timestamp order, so the line is drawn in the order the
                ' records were made.
                For Each drCurrent As clsRalbetoDbGps.clsRalbetoDrGps In (From item As clsRalbetoDbGps.clsRalbetoDrGps In dtGps.Rows Where item.DeviceName = strThisDeviceName Order By item.TimeStampUTC Select item).Distinct()
                    mdpCurrent.Points.Add(New MapDisplayPoint(drCurrent.Latitude, drCurrent.Longitude))

                    ' The first row seeds dtmLast through blnDateSet; after that, only a later
                    ' timestamp replaces it.
                    If Not blnDateSet OrElse drCurrent.TimeStampUTC > dtmLast Then
                        dtmLast = drCurrent.TimeStampUTC
                        blnDateSet = True
                    End If
                Next

                ' blnDateSet stays False only when no row matched the device, which cannot happen
                ' here because the names come from the same rows.
                If blnDateSet Then
                    mdpCurrent.LastSeen = FormatTime(ConvertUtcTimeToZone(dtmLast, TimeZoneInfo.Local), TimeZoneInfo.Local)
                    mdpCurrent.LastSeenFuzzy = FuzzyTimeSpan(DateTime.UtcNow - dtmLast)
                Else
                    mdpCurrent.LastSeen = "Unknown"
                    mdpCurrent.LastSeenFuzzy = "Unknown"
                End If
                lstPaths.Add(mdpCurrent)

                intPathIndex = intPathIndex + 1
            Next
        End Using

        Return lstPaths
    End Function

    Public Shared Function GetPathsDateEmployee(dDate As Date, intEmployeeID As Integer) As List(Of MapDisplayPath)
        Dim lstPaths As New List(Of MapDisplayPath)
        Dim intPathIndex As Integer

        Using dtGps As clsRalbetoDbGps.clsRalbetoDtGps = clsRalbetoDbGps.GetDataTableForDate(ConvertZoneTimeToUtc(dDate.Date, TimeZoneInfo.Local))
            ' Unlike GetPathsDate, device names are not sorted, and the employee filter applies
            ' only to the inner query. So every device with a row that day yields a path and uses
            ' up a colour, even when none of its rows belong to intEmployeeID.
            For Each strThisDeviceName As String In (From item As clsRalbetoDbGps.clsRalbetoDrGps In dtGps.Rows Select item.DeviceName).Distinct()
                Dim mdpCurrent As MapDisplayPath
                Dim dtmLast As DateTime
                Dim blnDateSet As Boolean

                mdpCurrent = New MapDisplayPath(strThisDeviceName, GetColor(intPathIndex))
                blnDateSet = False

                ' Without an Order By, the points follow the table's row order.
                For Each drCurrent As clsRalbetoDbGps.clsRalbetoDrGps In (From item As clsRalbetoDbGps.clsRalbetoDrGps In dtGps.Rows Where item.DeviceName = strThisDeviceName And item.EmployeeID = intEmployeeID Select item).Distinct()
                    mdpCurrent.Points.Add(New MapDisplayPoint(drCurrent.Latitude, drCurrent.Longitude))

                    If Not blnDateSet OrElse drCurrent.TimeStampUTC > dtmLast Then
                        dtmLast = drCurrent.TimeStampUTC
                        blnDateSet = True
                    End If
                Next

                ' A device with no rows for this employee ends up with no points and "Unknown" in
                ' both last-seen fields.
                If blnDateSet Then
                    mdpCurrent.LastSeen = FormatTime(ConvertUtcTimeToZone(dtmLast, TimeZoneInfo.Local), TimeZoneInfo.Local)
                    mdpCurrent.LastSeenFuzzy = FuzzyTimeSpan(DateTime.UtcNow - dtmLast)
                Else
                    mdpCurrent.LastSeen = "Unknown"
                    mdpCurrent.LastSeenFuzzy = "Unknown"
                End If
                lstPaths.Add(mdpCurrent)

                intPathIndex = intPathIndex + 1
            Next
        End Using

        Return lstPaths
    End Function

    ''' <summary>
    ''' Colours cycle every six paths, so index 7 gives 7 Mod 6 = 1, which is dark green.
    ''' </summary>
    Private Shared Function GetColor(intIndex As Integer) As Color
        Select Case (intIndex Mod 6)
            Case 0 ' Blue
                Return Color.Blue
            Case 1 ' Dark Green
                Return Color.DarkGreen
            Case 2 ' Red
                Return Color.Red
            Case 3 ' Purple
                Return Color.Purple
            Case 4 ' Yellow
                Return Color.Yellow
            Case 5 ' Aqua
                Return Color.Aqua
            Case Else ' Black (Never used, just for completeness)
                Return Color.Black
        End Select
    End Function
End Class
