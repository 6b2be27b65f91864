''' <summary>
''' Edits an existing employee record or creates a new one, depending on whether the form was built
''' with an ID. On load it first fills the position combo box from the position table. Then, for an
''' existing ID, it copies the stored row into the controls. Clicking OK writes the controls back as
''' an update, or inserts a new record and keeps the returned ID so that later saves update that
''' record.
''' </summary>
Public Class frmPodAddEditEmployee
#Region "Properties"
    ''' <summary>
    ''' -1 marks a new employee; Populate and SaveForm both treat any value of 0 or more as an
    ''' existing record ID.
    ''' </summary>
    Private m_intEmployeeID As Integer = -1
    ''' <summary>
    ''' After a new employee is saved, this holds the ID returned by Insert, so callers can read it
    ''' after OK.
    ''' </summary>
    Public ReadOnly Property EmployeeID() As Integer
        Get
            Return m_intEmployeeID
        End Get
    End Property
#End Region
#Region "Constructors"
    Public Sub New()
        InitializeComponent()
    End Sub
    Public Sub New(ByVal intEmployeeID As Integer)
        InitializeComponent()
        m_intEmployeeID = intEmployeeID
    End Sub
#End Region
#Region "Form & Control Methods"
    Private Sub frmPodAddEditEmployee_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Positions must be bound before Populate sets SelectedValue, otherwise the combo box has
        ' no items to match the stored position ID against.
        PopulatePositions()
        Populate()
    End Sub
    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        SaveForm()
    End Sub
#End Region
#Region "Populate Methods"
    Private m_dtPositions As DataTable
    Private Sub PopulatePositions()
        m_dtPositions = clsRalbetoDbEmployeePosition.GetDataTable

        cmbPosition.DisplayMember = "EmployeePosition"
        ' SaveForm reads SelectedValue, so it sends the position ID rather than the displayed
        ' name.
        cmbPosition.ValueMember = "EmployeePositionID"

        cmbPosition.DataSource = m_dtPositions
    End Sub
    Private Sub Populate()
        'If the employee ID is equal to or greater than 0, populate with existing data
        If m_intEmployeeID >= 0 Then
            Dim drEmployee As clsRalbetoDbEmployee.clsRalbetoDrEmployee = clsRalbetoDbEmployee.GetDataRow(m_intEmployeeID)
            txtFirstName.Text = drEmployee.EmployeeFirstName
            txtLastName.Text = drEmployee.EmployeeLastName
            txtPhone.Text = drEmployee.EmployeePhone
            cmbPosition.SelectedValue = drEmployee.EmployeePositionID
            txtDomainUser.Text = drEmployee.EmployeeDomainUser
            chkMaster.Checked = drEmployee.EmployeeMaster
            txtNotes.Text = drEmployee.EmployeeNote
        End If
    End Sub
#End Region
#Region "Save Methods"
    Private Sub SaveForm()
        'If the EmployeeID is 0 or higher, UPDATE the existing record
        If m_intEmployeeID >= 0 Then
            ' Each edited column goes as a named SQL parameter, typed to match its control value;
            ' an ID of 0 still takes this update path.
            clsRalbetoDbEmployee.Update(m_intEmployeeID, New SqlClient.SqlParameter() {CreateSqlParameter("@EmployeeFirstName", SqlDbType.VarChar, txtFirstName.Text), _
                                                                                   CreateSqlParameter("@EmployeeLastName", SqlDbType.VarChar, txtLastName.Text), _
                                                                                   CreateSqlParameter("@EmployeePhone", SqlDbType.VarChar, txtPhone.Text), _
                                                                                   CreateSqlParameter("@EmployeePositionID", SqlDbType.Int, cmbPosition.SelectedValue), _
                                                                                   CreateSqlParameter("@EmployeeNote", SqlDbType.VarChar, txtNotes.Text), _
                                                                                   CreateSqlParameter("@EmployeeDomainUser", SqlDbType.VarChar, txtDomainUser.Text), _
                                                                                   CreateSqlParameter("@EmployeeMaster", SqlDbType.Bit, chkMaster.Checked)})
            'Else INSERT a new record
        Else
            ' The False and Nothing arguments fill columns the form does not show. Storing the
            ' returned ID means a second OK click updates this record instead of inserting a
            ' duplicate.
            m_intEmployeeID = clsRalbetoDbEmployee.Insert(txtFirstName.Text, txtLastName.Text, txtPhone.Text, cmbPosition.SelectedValue, txtNotes.Text, _
                                                      False, txtDomainUser.Text, chkMaster.Checked, Nothing, Nothing, Nothing, Nothing, Nothing)
        End If
    End Sub
#End Region
End Class
