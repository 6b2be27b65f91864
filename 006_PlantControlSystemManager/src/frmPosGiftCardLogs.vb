Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.SqlClient

''' <summary>
''' Lists the gift card transactions (GiftCardLog rows written by the Gift Cards screen), newest
''' first, with the code of each card.
''' </summary>
Public Class frmPosGiftCardLogs

#Region "Member Variables"
    Private m_dtData As DataTable
    Private m_blnIgnoreEvents As Boolean
#End Region

#Region " Event Stubs "

    Private Sub frmPosGiftCardLogs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setting the pickers raises their change events; the grid is loaded once below.
        m_blnIgnoreEvents = True
        dtToDate.Value = Now.Date
        dtFromDate.Value = Now.Date
        m_blnIgnoreEvents = False

        PopulateGrid()
    End Sub

    Private Sub frmPosGiftCardLogs_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Saves the user's column order. ApplyOrder in InitializeLayout restores it.
        Settings.PosGiftCardTransactionsColumns.ReadOrder(ugData)
        Settings.SaveSettings()
    End Sub

    Private Sub utmManager_ToolClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmManager.ToolClick
        Try
            Select Case e.Tool.Key
                Case "Refresh" : PopulateGrid()
            End Select
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub dtFromDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtFromDate.ValueChanged
        If Not m_blnIgnoreEvents Then PopulateGrid()
    End Sub

    Private Sub dtToDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtToDate.ValueChanged
        If Not m_blnIgnoreEvents Then PopulateGrid()
    End Sub

    Private Sub ugData_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugData.InitializeLayout
        Settings.PosGiftCardTransactionsColumns.ApplyOrder(ugData)
    End Sub

#End Region

#Region " Private Functions "

    Private Sub PopulateGrid()
        Dim strCode As String = CType(utmManager.Tools("CardNumber"), TextBoxTool).Text
        Dim lstWhere As New List(Of String)

        If m_dtData Is Nothing Then
            m_dtData = New DataTable("Report")
        Else
            m_dtData.Clear()
        End If

        ' The log keeps UTC times; the pickers give local days. From is the start of its day and
        ' To is exclusive at the start of the day after it, so the whole To day is included.
        lstWhere.Add("l.[TimestampUTC] >= @FromDate")
        lstWhere.Add("l.[TimestampUTC] < @ToDate")
        ' The card number is an exact match of the card's code, as on the Gift Cards screen.
        If Not String.IsNullOrEmpty(strCode) Then lstWhere.Add("c.[Code] = @Code")

        ' Deleted cards keep their log rows; they are listed with no code.
        Dim strQuery As String = "SELECT " &
            "l.[GiftCardLogID], " &
            "l.[GiftCardID], " &
            "c.[Code], " &
            "l.[TimestampUTC], " &
            "l.[Operation], " &
            "l.[AmountAdded], " &
            "l.[AmountDeducted], " &
            "l.[NewBalance] " &
            "FROM [GiftCardLog] l " &
            "LEFT JOIN [GiftCard] c ON c.[GiftCardID] = l.[GiftCardID] " &
            "WHERE " & String.Join(" AND ", lstWhere.ToArray) & " " &
            "ORDER BY l.[TimestampUTC] DESC"

        Using scSql As New SqlConnection(Connection.PcsConnectionString)
            scSql.Open()
            Using scCommand As New SqlCommand(strQuery, scSql)
                scCommand.Parameters.Add("@FromDate", SqlDbType.DateTime2).Value = dtFromDate.Value.Date.ToUniversalTime()
                scCommand.Parameters.Add("@ToDate", SqlDbType.DateTime2).Value = dtToDate.Value.Date.AddDays(1).ToUniversalTime()
                If Not String.IsNullOrEmpty(strCode) Then scCommand.Parameters.Add("@Code", SqlDbType.VarChar).Value = strCode
                Using sdaData As New SqlDataAdapter(scCommand)
                    sdaData.Fill(m_dtData)
                End Using
            End Using
        End Using

        ' Passing True hides any data source columns that are not in the designer layout.
        ugData.SetDataBinding(m_dtData, Nothing, True)
    End Sub

#End Region

End Class
