Namespace lorsarex
    ''' <summary>
    ''' General shows all pages; the other modes hide the files and interface pages and open on
    ''' their own page.
    ''' </summary>
    Public Enum eOptionsMode
        General
        FontCatalog
        FontSampleSheet
        FontCatalogProperties
    End Enum
End Namespace
