' Shared help page file names for the options pages; the fields have no As clause, so they are
' typed Object and stay writable.
Namespace WelteRia
Public Class cHelpPages
    Public Shared sRefOptionsUserInterface = "ref_options_userinterface.html"
    Public Shared sRefOptionsFontfiles = "ref_options_fontfiles.html"
    Public Shared sRefOptionsFontCatalogs = "ref_options_fontcatalogs.html"
    Public Shared sRefOptionsSampleSheets = "ref_options_samplesheets.html"
    Public Shared sRefOptionsSampleText = "ref_options_sampletext.html"
    Public Shared sRefOptionsSampleParagraphs = "ref_options_sampleparagraphs.html"
End Class
End Namespace
