' Holds the HTML file names of the options reference pages as shared fields, which are read
' without creating an instance.
Namespace lorsarex
Public Class cHelpPages
    ''' <summary>
    ''' These are shared fields, not constants, so each name is one process-wide value that any code
    ''' can reassign.
    ''' </summary>
    Public Shared sRefOptionsUserInterface = "ref_options_userinterface.html"
    Public Shared sRefOptionsFontfiles = "ref_options_fontfiles.html"
    Public Shared sRefOptionsFontCatalogs = "ref_options_fontcatalogs.html"
    Public Shared sRefOptionsSampleSheets = "ref_options_samplesheets.html"
    Public Shared sRefOptionsSampleText = "ref_options_sampletext.html"
    Public Shared sRefOptionsSampleParagraphs = "ref_options_sampleparagraphs.html"

End Class
End Namespace
