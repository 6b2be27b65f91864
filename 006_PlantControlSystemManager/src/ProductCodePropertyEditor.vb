Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design

''' <summary>
''' Property grid editor for a product code. Its button opens the product selector on the current
''' code; OK there sets the code chosen, Cancel keeps the old one.
''' </summary>
Public Class ProductCodePropertyEditor
    Inherits UITypeEditor

    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        Dim edsService As IWindowsFormsEditorService = Nothing
        Dim drResult As DialogResult

        If provider IsNot Nothing Then
            edsService = CType(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)
        End If

        Using frmSelector As New frmProductSelector
            If Not String.IsNullOrEmpty(CStr(value)) Then frmSelector.ProductPlu = CStr(value)
            If edsService IsNot Nothing Then
                drResult = edsService.ShowDialog(frmSelector)
            Else
                drResult = frmSelector.ShowDialog()
            End If
            If drResult = DialogResult.OK Then
                Return frmSelector.ProductPlu
            End If
        End Using
        Return value
    End Function

End Class
