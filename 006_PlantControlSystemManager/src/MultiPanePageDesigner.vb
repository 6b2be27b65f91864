Imports System.Windows.Forms.Design

Namespace Global.Valtatia.Controls.MultiPage

    ''' <summary>
    ''' Lets controls be dropped on a MultiPanePage in the designer. The page always fills its
    ''' MultiPaneControl, so it gets no move or size handles.
    ''' </summary>
    Public Class MultiPanePageDesigner
        Inherits ScrollableControlDesigner

        Public Overrides ReadOnly Property SelectionRules() As SelectionRules
            Get
                Return SelectionRules.Visible Or SelectionRules.Locked
            End Get
        End Property

    End Class

End Namespace
