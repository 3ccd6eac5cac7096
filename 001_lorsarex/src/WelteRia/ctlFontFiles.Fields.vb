' Holds the control's WithEvents references of types cEnumFontFolder, cDirectory and
' frmRefreshFonts, so Handles clauses can bind to their events.
Namespace WelteRia

Partial Public Class ctlFontFiles
    Inherits System.Windows.Forms.UserControl

    Private WithEvents _EnumFontFolder As cEnumFontFolder

    Private WithEvents aDir As cDirectory

    ''' <summary>
    ''' Assigning a new form here moves any Handles-bound handlers from the old instance to the new
    ''' one.
    ''' </summary>
    Private WithEvents _Progress As frmRefreshFonts

#Region "Event declarations"

#End Region

End Class

End Namespace
