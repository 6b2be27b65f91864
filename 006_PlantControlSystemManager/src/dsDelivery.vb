''' <summary>
''' Typed data set that the delivery times screen's designer places (with a binding source) on the form; the
''' screen fills and binds its grid from its own table, so the data set holds no tables.
''' </summary>
Partial Public Class dsDelivery
    Inherits Global.System.Data.DataSet

    Public Sub New()
        MyBase.New()
        Me.DataSetName = "dsDelivery"
    End Sub

End Class
