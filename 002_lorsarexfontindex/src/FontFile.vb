' Declares the integer-valued enumerations used to classify font files: validity results, weight
' classes, Windows platform, outline type and file format. The enumerations hold values only and
' carry no logic.
Imports System
Imports System.Object
Imports System.Windows.Forms

Public Enum eFontValid As Integer

    Undefined = 0
    IsValid = 1
    FileSizeIsZero = 2
    BadFontData = 3
    MissingPFB = 4
    AccessDenied = 5

End Enum

Public Enum eFontWeight As Integer

    DontCare = 0
    Thin = 100
    ''' <summary>
    ''' Weights run from 100 to 900 in steps of 100. Paired names such as ExtraLight and UltraLight
    ''' share one value, so a stored value cannot tell which name was used.
    ''' </summary>
    ExtraLight = 200
    UltraLight = 200
    Light = 300
    Normal = 400
    Regular = 400
    Medium = 500
    Semibold = 600
    Demibold = 600
    Bold = 700
    ExtraBold = 800
    UltraBold = 800
    Heavy = 900
    Black = 900

End Enum

Public Enum eOsPlatform As Integer

    Undefined = 0
    XP = 1
    Vista = 2
    Windows7 = 3
    Windows8 = 4
    Windows10 = 5

End Enum

Public Enum eFontOutlineType As Integer

    Undefined = 0
    TrueType = 1
    Postscript = 2
    TrueTypeCollection = 3

End Enum

Public Enum FontFileFormat

    fmtNone = 0
    fmtTrueType = 1
    fmtOpenType = 2
    fmtTrueTypeCollection = 3
    fmtType1 = 4

End Enum
