' Declares twelve public delegate types nested in the ctlFontFiles user control, each taking a
' sender object and an EventArgs, the same signature as System.EventHandler.
Namespace WelteRia
Partial Class ctlFontFiles
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Because the delegate is nested, outside code names it as
    ''' ctlFontFiles.emnuSelectFamilySerif_ClickEventHandler, and any Sub taking (Object, EventArgs)
    ''' can be bound to it with AddressOf.
    ''' </summary>
    Public Delegate Sub emnuSelectFamilySerif_ClickEventHandler(sender As Object, e As System.EventArgs)
    Public Delegate Sub emnuSelectFamilySymbol_ClickEventHandler(sender As Object, e As System.EventArgs)
    Public Delegate Sub emnuSelectFontName_ClickEventHandler(sender As Object, e As System.EventArgs)
    Public Delegate Sub emnuSelectFormatOpenType_ClickEventHandler(sender As Object, e As System.EventArgs)
    Public Delegate Sub emnuSelectFormatTrueType_ClickEventHandler(sender As Object, e As System.EventArgs)
    Public Delegate Sub emnuSelectFormatType1_ClickEventHandler(sender As Object, e As System.EventArgs)
    Public Delegate Sub emnuSelectNone_ClickEventHandler(sender As Object, e As System.EventArgs)
    Public Delegate Sub emnuSelectStyleBoldItalic_ClickEventHandler(sender As Object, e As System.EventArgs)
    Public Delegate Sub emnuSelectStyleBold_ClickEventHandler(sender As Object, e As System.EventArgs)
    Public Delegate Sub emnuSelectStyleItalic_ClickEventHandler(sender As Object, e As System.EventArgs)
    Public Delegate Sub emnuSelectStyleRegular_ClickEventHandler(sender As Object, e As System.EventArgs)
    ''' <summary>
    ''' Delegate types with identical signatures are still distinct types, so an instance of one
    ''' cannot be assigned directly to a variable of another.
    ''' </summary>
    Public Delegate Sub emnuUninstall_ClickEventHandler(sender As Object, e As System.EventArgs)

End Class
End Namespace
