' Some designers name the company's controls under Existco.Controls: these are the same controls.

Namespace Global.Existco.Controls

    Public Class HorizontalEtchBar
        Inherits Valtatia.Controls.HorizontalEtchBar
    End Class

    Public Class LoadingAnimation
        Inherits Valtatia.Controls.LoadingAnimation
    End Class

End Namespace

Namespace Global.Existco.Controls.MultiPage

    Public Class MultiPaneControl
        Inherits Valtatia.Controls.MultiPage.MultiPaneControl
    End Class

    Public Class MultiPanePage
        Inherits Valtatia.Controls.MultiPage.MultiPanePage
    End Class

End Namespace
