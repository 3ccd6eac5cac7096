' Group box control whose constructor just runs designer initialisation.
Namespace WelteRia
Public Class ctlGroupBox

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
End Namespace
