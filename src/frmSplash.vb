''' <summary>
''' Start-up splash: the picture, with the current step in lblStatus.
''' </summary>
Partial Friend Class frmSplash

    Public Sub New(ByVal SplashImage As Image)
        InitializeComponent()
        picSplash.Image = SplashImage
    End Sub

End Class
