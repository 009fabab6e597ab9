Partial Public Class frmVideoOverlay

    ''' <summary>
    ''' Form background matches TransparencyKey, so only the label stays visible.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

End Class
