' Stand-in for the DevExpress skins and look-and-feel API (DevExpress WinForms), not the real library: written from its callers in this repository.
' Skins are not painted here: these calls keep the callers working and change nothing on screen.

Namespace DevExpress.Skins
    Public NotInheritable Class SkinManager
        Public Shared Sub EnableFormSkins()
        End Sub
    End Class
End Namespace

Namespace DevExpress.UserSkins
    Public NotInheritable Class BonusSkins
        Public Shared Sub Register()
        End Sub
    End Class
End Namespace

Namespace DevExpress.LookAndFeel

    Public Enum LookAndFeelStyle
        Skin
    End Enum

    Public Class UserLookAndFeel
        Public Shared ReadOnly Property [Default] As New UserLookAndFeel
        Public Property Style As LookAndFeelStyle = LookAndFeelStyle.Skin

        Public Sub SetSkinStyle(skinName As String)
        End Sub
    End Class

    Public NotInheritable Class DXSkinColors
        Public NotInheritable Class FillColors
            Public Shared ReadOnly Property Question As Color = Color.FromArgb(0, 114, 206)
        End Class
    End Class

End Namespace

Namespace DevExpress.XtraBars.Helpers
    Public NotInheritable Class SkinHelper
        Public Shared Sub InitSkinGallery(gallery As RibbonGalleryBarItem, useDefaultCustomSkins As Boolean)
        End Sub

        Public Shared Sub InitSkinGalleryDropDown(gallery As Ribbon.GalleryDropDown)
        End Sub
    End Class
End Namespace
