' Lets a user pick a site from a combo box filled from an Infragistics value list, and exposes the
' choice as a nullable integer through SiteID. A DBNull entry in the list is stored as -1, and
' SiteID translates -1 to and from Nothing.
Imports System.ComponentModel

Public Class frmOnlineOrderCustomerSiteSet

    Private Class Values

        Public ReadOnly Property Value As Integer
            Get
                Return _Value
            End Get
        End Property
        Private _Value As Integer

        Public ReadOnly Property DisplayText As String
            Get
                Return _DisplayText
            End Get
        End Property
        Private _DisplayText As String

        Public Sub New(ByVal intValue As Integer, ByVal strDisplayText As String)
            _Value = intValue
            _DisplayText = strDisplayText
        End Sub

        Public Overrides Function ToString() As String
            Return DisplayText
        End Function

    End Class

    ''' <summary>
    ''' Holds one read-only value and text pair per list item, and serves as the combo box's data
    ''' source.
    ''' </summary>
    Private m_blValues As New BindingList(Of Values)

    Public Property SiteID As Integer?
        Get
            ' -1 stands for the list's DBNull entry, so selecting that entry reports no site.
            If cbSite.SelectedValue = -1 Then
                Return Nothing
            Else
                Return CInt(cbSite.SelectedValue)
            End If
        End Get
        Set(value As Integer?)
            If Not value.HasValue Then
                cbSite.SelectedValue = -1
            Else
                cbSite.SelectedValue = value.Value
            End If
        End Set
    End Property

    Public Sub New(ByVal vlValues As Infragistics.Win.ValueList)
        InitializeComponent()

        For Each objValueListItem As Infragistics.Win.ValueListItem In vlValues.ValueListItems
            ' For example, a DBNull item becomes -1 and an item with value 5 keeps 5, so SiteID
            ' reads Nothing and 5 for them.
            If TypeOf objValueListItem.DataValue Is DBNull Then
                m_blValues.Add(New Values(-1, objValueListItem.DisplayText))
            Else
                m_blValues.Add(New Values(CInt(objValueListItem.DataValue), objValueListItem.DisplayText))
            End If
        Next objValueListItem
        cbSite.DataSource = m_blValues
        cbSite.ValueMember = "Value"
        cbSite.DisplayMember = "DisplayText"
    End Sub

End Class
