' Dialog for adding or editing one POS advert record. If AdvertID holds a non-empty Guid before
' the form loads, Populate fills the controls from the stored row and OK updates that row.
' Otherwise the form shows defaults and OK inserts a new row under a freshly generated Guid. Load
' and the OK click both branch on the same AdvertID field.
Option Strict On
Imports System.Data.SqlClient

Public Class frmPosAddEditAdvert 

#Region "Member variables, properties, etc."
    Private m_guidAdvertID As Guid
    ''' <summary>
    ''' Callers set this before showing the form to choose edit mode; after an insert it holds the
    ''' new row's ID.
    ''' </summary>
    Public Property AdvertID() As Guid
        Get
            Return Me.m_guidAdvertID
        End Get
        Set(ByVal Value As Guid)
            Me.m_guidAdvertID = Value
        End Set
    End Property
#End Region

#Region "Form Event Handlers"

    Private Sub frmPosAddEditAdvert_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Populate()
    End Sub

    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        SaveForm()
    End Sub

#End Region

#Region "Methods"

    Private Sub Populate()
        If (m_guidAdvertID.Equals(System.Guid.Empty) = False) Then
            Dim dr As clsDbPosAdvert.clsDrPosAdvert = clsDbPosAdvert.GetDataRow(m_guidAdvertID)
            Me.txtFileName.Text = dr.AdvertFileName
            Me.nudFrequency.Value = CType(dr.AdvertFrequency, Decimal)
            Me.dtpLength.Value = dr.AdvertLength
            Me.chkEnabled.Checked = dr.AdvertEnabled
        Else 'Add mode, supply defaults
            Me.txtFileName.Text = ""
            Me.nudFrequency.Value = 0
            ' Only the time part of the picker is used as the advert length, so the date shown
            ' here is irrelevant.
            Me.dtpLength.Value = DateTime.Now.Date
            Me.chkEnabled.Checked = False
        End If
    End Sub

    Private Sub SaveForm()
        If (m_guidAdvertID.Equals(System.Guid.Empty) = False) Then 'Update mode
            ' The length is saved as today's date plus the picker's time of day, e.g. 00:00:30
            ' becomes today at 00:00:30.
            clsDbPosAdvert.Update(m_guidAdvertID, _
                                   CreateSqlParameter("@AdvertLength", SqlDbType.DateTime, DateTime.Today + Me.dtpLength.Value.TimeOfDay), _
                            CreateSqlParameter("@AdvertFrequency", SqlDbType.Float, Me.nudFrequency.Value), _
                            CreateSqlParameter("@AdvertFileName", SqlDbType.VarChar, Me.txtFileName.Text), _
                            CreateSqlParameter("@AdvertEnabled", SqlDbType.Bit, Me.chkEnabled.Checked))
        Else 'Add mode
            ' Setting the ID before Insert means a second OK click updates this row instead of
            ' inserting another.
            m_guidAdvertID = System.Guid.NewGuid
            clsDbPosAdvert.Insert(m_guidAdvertID, DateTime.Today + Me.dtpLength.Value.TimeOfDay, Convert.ToDouble(Me.nudFrequency.Value), 0, Me.txtFileName.Text, Me.chkEnabled.Checked)
        End If
    End Sub
#End Region

End Class
