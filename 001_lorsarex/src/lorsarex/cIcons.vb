Namespace lorsarex
''' <summary>
''' Maps an icon kind, a size and a visual style to an embedded resource picture. All members are
''' Shared, so the class is used without an instance. My.Resources properties are strongly typed, so
''' a branch that names a resource that does not exist fails to compile rather than failing at run
''' time.
''' </summary>
Public Class cIcons

    ''' <summary>
    ''' Explicit values start each group, and members after one count up by one. So Folder = 13,
    ''' Trash = 14, Refresh = 15, Copy = 16 and FolderGroup = 17, which leaves 18 and 19 free before
    ''' Search = 20. VB accepts two members with the same value. A group that grows past its gap
    ''' therefore silently shares a number with the next group's first member, and the Select Case
    ''' in GetIcon then matches whichever of the two cases comes first in the text.
    ''' </summary>
    Enum eIcon
        ''' <summary>
        ''' Undefined is 0, the value of an unset eIcon. GetIcon has no branch for it, so it ends at
        ''' the warning.
        ''' </summary>
        Undefined
        '---- Miscellaneous
        AlertYellow = 1
        ''' <summary>
        ''' AlertBlue is 2, AlertRed 3, AlertQuestion 4 and GreenCheck 5, counting up from
        ''' AlertYellow = 1. That leaves 6 and 7 free, so this group can take two more members
        ''' before a new one would share FileCopy's value of 8.
        ''' </summary>
        AlertBlue
        AlertRed
        AlertQuestion
        GreenCheck
        '---- File operations
        FileCopy = 8
        ''' <summary>
        ''' FileMove is 9, one below Printer = 10. This group has no room left, and a further member
        ''' here would take 10 and share a number with Printer in GetIcon's Select Case.
        ''' </summary>
        FileMove
        '----
        Printer = 10
        ''' <summary>
        ''' PrinterFolder is 11, which leaves no gap before FontsFolder = 12. A member added after
        ''' it would share a value with FontsFolder.
        ''' </summary>
        PrinterFolder
        '----
        FontsFolder = 12
        Folder
        '---- Folder selection on copy and move dialogs
        Trash
        Refresh
        Copy
        FolderGroup
        Search = 20
        ''' <summary>
        ''' RedCross is 21, Gear 22 and Hidden 23, so 24 to 29 stay free before FontUnknown = 30.
        ''' </summary>
        RedCross
        Gear
        Hidden
        '----
        FontUnknown = 30 'Generic font
        ''' <summary>
        ''' Fixed is 31, FontTrueType 32, FontTypeOne 33, FontOpenTypeO 34 and FontOpenTypeTT 35,
        ''' which leaves 36 to 39 free before WindowsLogo = 40.
        ''' </summary>
        Fixed
        FontTrueType
        FontTypeOne
        FontOpenTypeO 'Open type icon with an 'O'
        ''' <summary>
        ''' GetIcon has no Case for this member. Asking for it at any size or style therefore ends
        ''' at the warning and returns Nothing.
        ''' </summary>
        FontOpenTypeTT 'Open type icon with a 'TT'
        '----
        WindowsLogo = 40
        ''' <summary>
        ''' BlankDocument is 41, ControlPanel 42, Textfile 43, Clipboard 44 and Registry 45, which
        ''' leaves 46 to 49 free before Keys = 50.
        ''' </summary>
        BlankDocument
        ControlPanel
        Textfile
        Clipboard
        Registry
        '---- Miscellaneous
        Keys = 50
        ''' <summary>
        ''' FontIndex is 51, PriceTag 52 and PayPal 53, so 54 through 97 stay free before AppCropped
        ''' = 98.
        ''' </summary>
        FontIndex
        PriceTag
        PayPal
        '----- Application
        AppCropped = 98
        ''' <summary>
        ''' App is 99. The code in this class compares members by name, so the value 99 matters only
        ''' when an eIcon is converted to or from an integer.
        ''' </summary>
        App
    End Enum

    ''' <summary>
    ''' Only FontsFolder has a picture. GetFormIcon returns Nothing for Undefined.
    ''' </summary>
    Enum eFormIcon
        ''' <summary>
        ''' Undefined is 0, the value of an unset eFormIcon, and FontsFolder counts up to 1.
        ''' </summary>
        Undefined
        FontsFolder
    End Enum

    ''' <summary>
    ''' The numbers are not pixel sizes: s16 = 1, s32 = 4, s48 = 5 and s256 = 6. This class compares
    ''' members by name only, so renumbering them does not change which picture comes back here.
    ''' </summary>
    Enum eSize
        ''' <summary>
        ''' Undefined is 0, the value of an unset eSize. GetIcon has no size case for it in any
        ''' kind, so such a call shows the warning and returns Nothing.
        ''' </summary>
        Undefined
        s16
        ''' <summary>
        ''' s24 is 3, so s32 counts up to 4 from it. No kind in GetIcon has an s24 case, so a
        ''' request at s24 behaves like Undefined and ends at the warning with Nothing.
        ''' </summary>
        s24 = 3
        s32
        s48
        s256
    End Enum

    ''' <summary>
    ''' Returns an Icon rather than an Image. Unlike GetIcon, an Undefined style is not resolved
    ''' through GetIconStyle here: it falls to Case Else and gets the Windows 7 picture. A kind with
    ''' no branch returns Nothing, and no warning is shown.
    ''' </summary>
    Public Shared Function GetFormIcon(pFormIcon As eFormIcon, pIconStyle As eIconStyle) As Icon
        Dim xRet As Icon = Nothing
        ' A new eFormIcon member needs its own Case here. Otherwise it returns Nothing silently,
        ' because this method has no final Nothing check like the one in GetIcon.
        Select Case pFormIcon
            ' This method takes no size argument, so each style maps to exactly one Icon resource.
            Case eFormIcon.FontsFolder
                ' Vista and XP get their own pictures here. In GetIcon the Vista style is never
                ' named, so it always lands in Case Else there.
                Select Case pIconStyle
                    ' Each named style gets its own resource. For example, Windows10 returns
                    ' ico_fonts_10 and XP returns ico_fonts_xp. Only Windows78 and Case Else share
                    ' a resource.
                    Case eIconStyle.Windows10 : xRet = My.Resources.ico_fonts_10
                    Case eIconStyle.Windows78 : xRet = My.Resources.ico_fonts_7
                    Case eIconStyle.Vista : xRet = My.Resources.ico_fonts_vista
                    Case eIconStyle.XP : xRet = My.Resources.ico_fonts_xp
                    ' This covers Undefined and any style not named above, and gives the same
                    ' picture as Windows78.
                    Case Else : xRet = My.Resources.ico_fonts_7
                End Select
        End Select
        Return xRet
    End Function

    ''' <summary>
    ''' Lookup goes by kind first, then size, then style. Style only chooses between pictures inside
    ''' a size branch, so a kind with one picture per size (Hidden, FolderGroup, PriceTag, PayPal)
    ''' ignores it. Any kind and size pair with no branch leaves xRet Nothing, which shows the
    ''' warning and still returns Nothing, so callers must allow for a Nothing result.
    ''' </summary>
    Public Shared Function GetIcon(pIcon As eIcon, pIconStyle As eIconStyle, pSize As eSize) As Image

        ' Each branch either assigns xRet or returns directly. The Nothing check at the end relies
        ' on this starting value to tell whether an assigning branch matched.
        Dim xRet As Image = Nothing

        ' The style is resolved before any lookup so that Undefined is replaced by GetIconStyle's
        ' result rather than falling to a Case Else branch. pIconStyle is passed ByVal, so the
        ' replacement stays local to this call.
        If pIconStyle = eIconStyle.Undefined Then
            ' GetIconStyle runs only when the caller passed Undefined. Its result goes through the
            ' same style Selects as an explicit style, so if it also returns Undefined, each style
            ' Select sends it to Case Else.
            pIconStyle = GetIconStyle()
        End If
        ' Kinds are listed here in a different order from the enum. That is harmless as long as no
        ' two eIcon members share a value.
        Select Case pIcon
            ' AlertYellow has all four sizes. Tracing XP at s256: the size Select takes s256, the
            ' style Select there has no XP case, and Case Else gives yellowalert256_7.
            Case eIcon.AlertYellow
                ' No size Select in this method has a Case Else. A size it does not list, such as
                ' s24 or Undefined, leaves xRet Nothing.
                Select Case pSize
                    Case eSize.s16
                        ' In every style branch, Case Else takes each style that is not named,
                        ' including whatever GetIconStyle returned. For example, AlertYellow at
                        ' s16 gives yellowalert16 for Windows78, Vista and XP alike.
                        Select Case pIconStyle
                            ' Windows10 is tested first in every style Select. A style value
                            ' equals exactly one named Case, so the order among named styles does
                            ' not change the result; only Case Else has to come last, which VB
                            ' requires anyway.
                            Case eIconStyle.Windows10 : xRet = My.Resources.yellowalert16_10
                            Case Else : xRet = My.Resources.yellowalert16
                        End Select
                    Case eSize.s32
                        ' Among the alert kinds, only this size has a separate XP picture.
                        ' Windows78 and Vista share yellowalert32.
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.yellowalert32_10
                            Case eIconStyle.XP : xRet = My.Resources.yellowalert32_xp
                            Case Else : xRet = My.Resources.yellowalert32
                        End Select
                    ' At s48, XP has no picture of its own, so XP gets yellowalert48, the same as
                    ' Windows78 and Vista.
                    Case eSize.s48
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.yellowalert48_10
                            Case Else : xRet = My.Resources.yellowalert48
                        End Select
                    Case eSize.s256
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.yellowalert256_10
                            Case Else : xRet = My.Resources.yellowalert256_7
                        End Select
                End Select
            ' AlertBlue has no XP pictures at any size. For example, XP at s32 takes Case Else and
            ' gets bluealert32_7, whereas AlertYellow at the same size returns yellowalert32_xp.
            Case eIcon.AlertBlue
                Select Case pSize
                    Case eSize.s16
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.bluealert16_10
                            Case Else : xRet = My.Resources.bluealert16_7
                        End Select
                    Case eSize.s32
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.bluealert32_10
                            Case Else : xRet = My.Resources.bluealert32_7
                        End Select
                    Case eSize.s48
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.bluealert48_10
                            Case Else : xRet = My.Resources.bluealert48_7
                        End Select
                    Case eSize.s256
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.bluealert256_10
                            Case Else : xRet = My.Resources.bluealert256_7
                        End Select
                End Select
            ' AlertRed has the same shape as AlertBlue: Windows10 selects the _10 picture and
            ' every other style the _7 picture, at all four sizes. A new per-style picture goes in
            ' a new Case above Case Else.
            Case eIcon.AlertRed
                Select Case pSize
                    Case eSize.s16
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.redalert16_10
                            Case Else : xRet = My.Resources.redalert16_7
                        End Select
                    Case eSize.s32
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.redalert32_10
                            Case Else : xRet = My.Resources.redalert32_7
                        End Select
                    Case eSize.s48
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.redalert48_10
                            Case Else : xRet = My.Resources.redalert48_7
                        End Select
                    Case eSize.s256
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.redalert256_10
                            Case Else : xRet = My.Resources.redalert256_7
                        End Select
                End Select
            ' Only a 16 picture exists, so any other size reaches the warning.
            Case eIcon.AlertQuestion
                Select Case pSize
                    Case eSize.s16
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.alertquestion16_10
                            Case Else : xRet = My.Resources.alertquestion16_7
                        End Select
                End Select
            ' Only s16 is mapped. For this kind only Windows10 changes the picture, and every
            ' other style, Windows78 included, gets controlpanel16_7.
            Case eIcon.ControlPanel
                Select Case pSize
                    Case eSize.s16
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.controlpanel16_10
                            Case eIconStyle.Windows78 : xRet = My.Resources.controlpanel16_7
                            Case Else : xRet = My.Resources.controlpanel16_7
                        End Select
                End Select
            ' GreenCheck is mapped for s16, s32 and s48. A request at s256 finds no size case and
            ' ends at the warning.
            Case eIcon.GreenCheck
                Select Case pSize
                    Case eSize.s16
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.greencheck16_10
                            Case Else : xRet = My.Resources.greencheck16_7
                        End Select
                    Case eSize.s32
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.greencheck32_10
                            Case Else : xRet = My.Resources.greencheck32_7
                        End Select
                    Case eSize.s48
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.greencheck48_10
                            Case Else : xRet = My.Resources.greencheck48_7
                        End Select
                End Select
            ' Search has a picture only at s16, with a Windows10 variant and a variant shared by
            ' every other style. Any larger size reaches the warning.
            Case eIcon.Search
                Select Case pSize
                    Case eSize.s16
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.search16_10
                            Case Else : xRet = My.Resources.search16_7
                        End Select
                End Select
            ' Gear stops at s32, so Gear at s48 or s256 shows the warning and returns Nothing.
            Case eIcon.Gear
                Select Case pSize
                    Case eSize.s16
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.gear16_10
                            Case Else : xRet = My.Resources.gear16_7
                        End Select
                    Case eSize.s32
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.gear32_10
                            Case Else : xRet = My.Resources.gear32_7
                        End Select
                End Select
            ' The same picture is used for every style, and only s16 and s32 have one.
            Case eIcon.Hidden
                Select Case pSize
                    Case eSize.s16 : xRet = My.Resources.disabledcircle16
                    Case eSize.s32 : xRet = My.Resources.disabledcircle32
                End Select
            ' FileCopy has a separate XP picture only at s32. XP at s16 or s48 has no case of its
            ' own, and Case Else gives the _7 picture there, the same as Windows78.
            Case eIcon.FileCopy
                Select Case pSize
                    Case eSize.s16
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.filecopy16_10
                            Case Else : xRet = My.Resources.filecopy16_7
                        End Select
                    Case eSize.s32
                        Select Case pIconStyle
                            ' Windows78 and Case Else both give filecopy32_7 here, so at this size
                            ' only Windows10 and XP produce pictures different from the rest.
                            Case eIconStyle.Windows10 : xRet = My.Resources.filecopy32_10
                            Case eIconStyle.Windows78 : xRet = My.Resources.filecopy32_7
                            Case eIconStyle.XP : xRet = My.Resources.filecopy32_xp
                            Case Else : xRet = My.Resources.filecopy32_7
                        End Select
                    Case eSize.s48
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.filecopy48_10
                            Case eIconStyle.Windows78 : xRet = My.Resources.filecopy48_7
                            Case Else : xRet = My.Resources.filecopy48_7
                        End Select
                    Case eSize.s256
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.filecopy256_10
                            Case eIconStyle.Windows78 : xRet = My.Resources.filecopy256_10
                            Case Else : xRet = My.Resources.filecopy256_10
                        End Select
                End Select
            ' FileMove has an XP picture only at s16. At s32, s48 and s256, the XP style shares
            ' the _7 picture through Case Else.
            Case eIcon.FileMove
                Select Case pSize
                    Case eSize.s16
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.filemove16_10
                            Case eIconStyle.Windows78 : xRet = My.Resources.filemove16_7
                            Case eIconStyle.XP : xRet = My.Resources.filemove16_xp
                            Case Else : xRet = My.Resources.filemove16_7
                        End Select
                    Case eSize.s32
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.filemove32_10
                            Case Else : xRet = My.Resources.filemove32_7
                        End Select
                    Case eSize.s48
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.filemove48_10
                            Case Else : xRet = My.Resources.filemove48_7
                        End Select
                    Case eSize.s256
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.filemove256_10
                            Case Else : xRet = My.Resources.filemove256_7
                        End Select
                End Select
            ' Printer has distinct Windows10, Windows78 and XP pictures at s16, s32 and s48. At
            ' s256 only Windows10 has its own picture, so XP at s256 gets printer256_7.
            Case eIcon.Printer
                Select Case pSize
                    Case eSize.s16
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.printer16_10
                            Case eIconStyle.Windows78 : xRet = My.Resources.printer16_7
                            Case eIconStyle.XP : xRet = My.Resources.printer16_xp
                            Case Else : xRet = My.Resources.printer16_7
                        End Select
                    Case eSize.s32
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.printer32_10
                            Case eIconStyle.Windows78 : xRet = My.Resources.printer32_7
                            Case eIconStyle.XP : xRet = My.Resources.printer32_xp
                            Case Else : xRet = My.Resources.printer32_7
                        End Select
                    Case eSize.s48
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.printer48_10
                            Case eIconStyle.Windows78 : xRet = My.Resources.printer48_7
                            Case eIconStyle.XP : xRet = My.Resources.printer48_xp
                            Case Else : xRet = My.Resources.printer48_7
                        End Select
                    Case eSize.s256
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.printer256_10
                            Case Else : xRet = My.Resources.printer256_7
                        End Select
                End Select
            Case eIcon.PrinterFolder
                Select Case pSize
                    Case eSize.s16
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.printerfolder16_10
                            Case eIconStyle.Windows78 : xRet = My.Resources.printerfolder16_7
                            Case eIconStyle.XP : xRet = My.Resources.printerfolder16_xp
                            ' Case Else names printerfolder16, not the printerfolder16_7 that
                            ' Windows78 receives. Vista, or Undefined if GetIconStyle returns it,
                            ' therefore gets a different resource from Windows78 here.
                            Case Else : xRet = My.Resources.printerfolder16
                        End Select
                    Case eSize.s32
                    Case eSize.s48
                End Select
            ' This returns an Image from different resources than GetFormIcon's FontsFolder, which
            ' returns an Icon.
            Case eIcon.FontsFolder
                Select Case pSize
                    ' FontsFolder has separate XP pictures at s16, s32 and s48. At each of those
                    ' sizes, Vista falls to Case Else and shares the _7 picture with Windows78.
                    Case eSize.s16
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.fontsfolder16_10
                            Case eIconStyle.Windows78 : xRet = My.Resources.fontsfolder16_7
                            Case eIconStyle.XP : xRet = My.Resources.fontsfolder16_xp
                            Case Else : xRet = My.Resources.fontsfolder16_7
                        End Select
                    Case eSize.s32
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.fontsfolder32_10
                            Case eIconStyle.Windows78 : xRet = My.Resources.fontsfolder32_7
                            Case eIconStyle.XP : xRet = My.Resources.fontsfolder32_xp
                            Case Else : xRet = My.Resources.fontsfolder32_7
                        End Select
                    Case eSize.s48
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.fontsfolder48_10
                            Case eIconStyle.Windows78 : xRet = My.Resources.fontsfolder48_7
                            Case eIconStyle.XP : xRet = My.Resources.fontsfolder48_xp
                            Case Else : xRet = My.Resources.fontsfolder48_7
                        End Select
                    ' At s256 there are only two pictures, so Windows78, Vista and XP all get
                    ' fontsfolder256_7.
                    Case eSize.s256
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.fontsfolder256_10
                            Case Else : xRet = My.Resources.fontsfolder256_7
                        End Select
                End Select
            ' Folder follows the FontsFolder pattern: three named styles at s16, s32 and s48, and
            ' a two-way choice at s256. For example, Vista at s32 gives folder32_7.
            Case eIcon.Folder
                Select Case pSize
                    Case eSize.s16
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.folder16_10
                            Case eIconStyle.Windows78 : xRet = My.Resources.folder16_7
                            Case eIconStyle.XP : xRet = My.Resources.folder16_xp
                            Case Else : xRet = My.Resources.folder16_7
                        End Select
                    Case eSize.s32
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.folder32_10
                            Case eIconStyle.Windows78 : xRet = My.Resources.folder32_7
                            Case eIconStyle.XP : xRet = My.Resources.folder32_xp
                            Case Else : xRet = My.Resources.folder32_7
                        End Select
                    Case eSize.s48
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.folder48_10
                            Case eIconStyle.Windows78 : xRet = My.Resources.folder48_7
                            Case eIconStyle.XP : xRet = My.Resources.folder48_xp
                            Case Else : xRet = My.Resources.folder48_7
                        End Select
                    Case eSize.s256
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.folder256_10
                            Case Else : xRet = My.Resources.folder256_7
                        End Select
                End Select
            ' Copy is mapped only at s16, where XP has its own copy16_xp. Copy at s32 reaches the
            ' warning.
            Case eIcon.Copy
                Select Case pSize
                    Case eSize.s16
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.copy16_10
                            Case eIconStyle.Windows78 : xRet = My.Resources.copy16_7
                            Case eIconStyle.XP : xRet = My.Resources.copy16_xp
                            Case Else : xRet = My.Resources.copy16_7
                        End Select
                End Select
            ' Trash covers all four sizes. XP at s256 has no picture of its own and gets
            ' trash256_7 through Case Else.
            Case eIcon.Trash
                Select Case pSize
                    Case eSize.s16
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.trash16_10
                            Case eIconStyle.Windows78 : xRet = My.Resources.trash16_7
                            Case eIconStyle.XP : xRet = My.Resources.trash16_xp
                            Case Else : xRet = My.Resources.trash16_7
                        End Select
                    Case eSize.s32
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.trash32_10
                            Case eIconStyle.Windows78 : xRet = My.Resources.trash32_7
                            Case eIconStyle.XP : xRet = My.Resources.trash32_xp
                            Case Else : xRet = My.Resources.trash32_7
                        End Select
                    Case eSize.s48
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.trash48_10
                            Case eIconStyle.Windows78 : xRet = My.Resources.trash48_7
                            Case eIconStyle.XP : xRet = My.Resources.trash48_xp
                            Case Else : xRet = My.Resources.trash48_7
                        End Select
                    Case eSize.s256
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.trash256_10
                            Case Else : xRet = My.Resources.trash256_7
                        End Select
                End Select
            ' Refresh has no Windows78 case at s16. Windows78 therefore goes to Case Else and gets
            ' refresh16, the same resource as Vista.
            Case eIcon.Refresh
                Select Case pSize
                    Case eSize.s16
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.refresh16_10
                            Case eIconStyle.XP : xRet = My.Resources.refresh16_xp
                            Case Else : xRet = My.Resources.refresh16
                        End Select
                    Case eSize.s32
                    Case eSize.s48
                End Select
            ' Every style, Windows10 included, gets the _7 picture for each of the four sizes.
            Case eIcon.FolderGroup
                Select Case pSize
                    Case eSize.s16 : xRet = My.Resources.foldergroup16_7
                    Case eSize.s32 : xRet = My.Resources.foldergroup32_7
                    Case eSize.s48 : xRet = My.Resources.foldergroup48_7
                    Case eSize.s256 : xRet = My.Resources.foldergroup256_7
                End Select
            ' These branches return straight away instead of setting xRet, so a match skips the
            ' Nothing check below. A size with no case here, such as s48, still falls out with
            ' xRet Nothing and reaches the warning.
            Case eIcon.RedCross
                Select Case pSize
                    Case eSize.s16
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : Return My.Resources.redcross16_10
                            Case Else : Return My.Resources.redcross16_7
                        End Select
                    Case eSize.s32
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : Return My.Resources.redcross32_10
                            Case Else : Return My.Resources.redcross32_7
                        End Select
                End Select
            ' This kind uses the same direct return as RedCross. All four sizes s16, s32, s48 and
            ' s256 are covered, so only a size outside those reaches the warning.
            Case eIcon.WindowsLogo
                Select Case pSize
                    Case eSize.s16
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : Return My.Resources.windows16_10
                            Case Else : Return My.Resources.windows16
                        End Select
                    Case eSize.s32
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : Return My.Resources.windows32_10
                            Case Else : Return My.Resources.windows32
                        End Select
                    Case eSize.s48
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : Return My.Resources.windows48_10
                            Case Else : Return My.Resources.windows48
                        End Select
                    Case eSize.s256
                        Select Case pIconStyle
                            ' VB matches identifiers without regard to case. The capital W here,
                            ' and the mixed casing of other resource names such as
                            ' BlankDocument16_10, do not affect which property is read.
                            Case eIconStyle.Windows10 : Return My.Resources.Windows256_10
                            Case Else : Return My.Resources.Windows256
                        End Select
                End Select
            ' BlankDocument covers all four sizes, each with a Windows10 picture and one picture
            ' shared by every other style. For example, XP at s48 gives blankdocument48_7.
            Case eIcon.BlankDocument
                Select Case pSize
                    Case eSize.s16
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.BlankDocument16_10
                            Case Else : xRet = My.Resources.blankdocument16_7
                        End Select
                    Case eSize.s32
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.blankdocument32_10
                            Case Else : xRet = My.Resources.blankdocument32_7
                        End Select
                    Case eSize.s48
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.blankdocument48_10
                            Case Else : xRet = My.Resources.blankdocument48_7
                        End Select
                    Case eSize.s256
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.BlankDocument256_10
                            Case Else : xRet = My.Resources.BlankDocument256_7
                        End Select
                End Select
            ' FontUnknown has cases for s16, s32 and s256 but not s48, so FontUnknown at s48 shows
            ' the warning and returns Nothing.
            Case eIcon.FontUnknown
                Select Case pSize
                    Case eSize.s16
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.unknown_font16_10
                            Case eIconStyle.Windows78 : xRet = My.Resources.unknown_font16_7
                            Case eIconStyle.XP : xRet = My.Resources.unknown_font16_xp
                            Case Else : xRet = My.Resources.unknown_font16_7
                        End Select
                    Case eSize.s32
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.unknown_font32_10
                            Case eIconStyle.Windows78 : xRet = My.Resources.unknown_font32_7
                            Case eIconStyle.XP : xRet = My.Resources.unknown_font32_xp
                            Case Else : xRet = My.Resources.unknown_font32_7
                        End Select
                    Case eSize.s256
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.fontsfolder256_10
                            Case Else : xRet = My.Resources.fontsfolder256_7
                        End Select
                End Select
            ' FontTrueType has distinct XP pictures at s16, s32 and s48. At s256 only Windows10
            ' has its own resource, TrueType256_10.
            Case eIcon.FontTrueType
                Select Case pSize
                    Case eSize.s16
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.truetype16_10
                            Case eIconStyle.Windows78 : xRet = My.Resources.truetype16_7
                            Case eIconStyle.XP : xRet = My.Resources.truetype16_xp
                            Case Else : xRet = My.Resources.truetype16_7
                        End Select
                    Case eSize.s32
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.truetype32_10
                            Case eIconStyle.Windows78 : xRet = My.Resources.truetype32_7
                            Case eIconStyle.XP : xRet = My.Resources.truetype32_xp
                            Case Else : xRet = My.Resources.truetype32_7
                        End Select
                    Case eSize.s48
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.truetype48_10
                            Case eIconStyle.Windows78 : xRet = My.Resources.truetype48_7
                            Case eIconStyle.XP : xRet = My.Resources.truetype48_xp
                            Case Else : xRet = My.Resources.truetype48_7
                        End Select
                    Case eSize.s256
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.TrueType256_10
                            Case Else : xRet = My.Resources.fontsfolder256_7
                        End Select
                End Select
            ' FontTypeOne follows the same pattern: three named styles up to s48, and a
            ' Windows10-or-other choice at s256, where XP gets TypeOne256_7.
            Case eIcon.FontTypeOne
                Select Case pSize
                    Case eSize.s16
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.typeone16_10
                            Case eIconStyle.Windows78 : xRet = My.Resources.typeone16_7
                            Case eIconStyle.XP : xRet = My.Resources.typeone16_xp
                            Case Else : xRet = My.Resources.typeone16_7
                        End Select
                    Case eSize.s32
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.typeone32_10
                            Case eIconStyle.Windows78 : xRet = My.Resources.typeone32_7
                            Case eIconStyle.XP : xRet = My.Resources.typeone32_xp
                            Case Else : xRet = My.Resources.typeone32_7
                        End Select
                    Case eSize.s48
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.typeone48_10
                            Case eIconStyle.Windows78 : xRet = My.Resources.typeone48_7
                            Case eIconStyle.XP : xRet = My.Resources.typeone48_xp
                            Case Else : xRet = My.Resources.typeone48_7
                        End Select
                    Case eSize.s256
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.TypeOne256_10
                            Case Else : xRet = My.Resources.TypeOne256_7
                        End Select
                End Select
            ' FontOpenTypeO has the same shape. For example, Windows10 at s48 returns
            ' OpenType48_10 and XP returns opentype48_xp.
            Case eIcon.FontOpenTypeO
                Select Case pSize
                    Case eSize.s16
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.opentype16_10
                            Case eIconStyle.Windows78 : xRet = My.Resources.opentype16_7
                            Case eIconStyle.XP : xRet = My.Resources.opentype16_xp
                            Case Else : xRet = My.Resources.opentype16_7
                        End Select
                    Case eSize.s32
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.OpenType32_10
                            Case eIconStyle.Windows78 : xRet = My.Resources.opentype32_7
                            Case eIconStyle.XP : xRet = My.Resources.opentype32_xp
                            Case Else : xRet = My.Resources.opentype32_7
                        End Select
                    Case eSize.s48
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.OpenType48_10
                            Case eIconStyle.Windows78 : xRet = My.Resources.opentype48_7
                            Case eIconStyle.XP : xRet = My.Resources.opentype48_xp
                            Case Else : xRet = My.Resources.opentype48_7
                        End Select
                    Case eSize.s256
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.OpenType256_10
                            Case Else : xRet = My.Resources.OpenType256_7
                        End Select
                End Select
            ' Fixed is mapped at s16 and s48 only, so Fixed at s32 or s256 reaches the warning.
            Case eIcon.Fixed
                Select Case pSize
                    Case eSize.s16
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.fixed16_10
                            Case Else : xRet = My.Resources.fixed16_7
                        End Select
                    Case eSize.s48
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.fixed48_10
                            Case Else : xRet = My.Resources.fixed48_7
                        End Select
                End Select
            ' Only a 48 picture exists for this kind.
            Case eIcon.Textfile
                Select Case pSize
                    Case eSize.s48
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.textfile48_10
                            Case Else : xRet = My.Resources.textfile48_7
                        End Select
                End Select
            ' Only a 48 picture exists for this kind.
            Case eIcon.Clipboard
                Select Case pSize
                    Case eSize.s48
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.clipboard48_10
                            Case Else : xRet = My.Resources.clipboard48_7
                        End Select
                End Select
            ' Registry has a picture only at s16, and every other size returns Nothing after the
            ' warning.
            Case eIcon.Registry
                Select Case pSize
                    Case eSize.s16
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.regedit16_10
                            Case Else : xRet = My.Resources.regedit16_7
                        End Select
                End Select
            ' FontIndex also stops at s16. Windows10 gets fontindex16_10 and every other style
            ' gets fontindex16_7.
            Case eIcon.FontIndex
                Select Case pSize
                    Case eSize.s16
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.fontindex16_10
                            Case Else : xRet = My.Resources.fontindex16_7
                        End Select
                End Select
            ' Only s256 and s48 have pictures. The case order does not matter, because each size
            ' matches exactly one case.
            Case eIcon.App
                Select Case pSize
                    Case eSize.s256
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.app256_10
                            Case Else : xRet = My.Resources.app256_7
                        End Select
                    Case eSize.s48
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.app48_10
                            Case Else : xRet = My.Resources.app48_7
                        End Select
                End Select
            ' Only s48 has a picture.
            Case eIcon.AppCropped
                Select Case pSize
                    Case eSize.s48
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.app48cropped_10
                            Case Else : xRet = My.Resources.app48cropped_7
                        End Select
                End Select
            ' Keys covers all four sizes, each with one Windows10 picture and one shared picture.
            ' For example, Vista at s256 gives keys256_7.
            Case eIcon.Keys
                Select Case pSize
                    Case eSize.s16
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.keys16_10
                            Case Else : xRet = My.Resources.keys16_7
                        End Select
                    Case eSize.s32
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.keys32_10
                            Case Else : xRet = My.Resources.keys32_7
                        End Select
                    Case eSize.s48
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.keys48_10
                            Case Else : xRet = My.Resources.keys48_7
                        End Select
                    Case eSize.s256
                        Select Case pIconStyle
                            Case eIconStyle.Windows10 : xRet = My.Resources.keys256_10
                            Case Else : xRet = My.Resources.keys256_7
                        End Select
                End Select
            ' There is no style branch and no s256 picture, so s256 reaches the warning, unlike
            ' PayPal below.
            Case eIcon.PriceTag
                Select Case pSize
                    Case eSize.s16 : xRet = My.Resources.pricetag16
                    Case eSize.s32 : xRet = My.Resources.pricetag32
                    Case eSize.s48 : xRet = My.Resources.pricetag48
                End Select
            ' The style is ignored here as well, and all four of s16, s32, s48 and s256 are
            ' mapped, so only s24 or Undefined reaches the warning.
            Case eIcon.PayPal
                Select Case pSize
                    Case eSize.s16 : xRet = My.Resources.paypal16
                    Case eSize.s32 : xRet = My.Resources.paypal32
                    Case eSize.s48 : xRet = My.Resources.paypal48
                    Case eSize.s256 : xRet = My.Resources.paypal256
                End Select
        End Select
        ' MsgBox is modal and shows once per failing call, so a caller that loops over many items
        ' with an unmapped kind or size sees it each time. After the box is closed the method
        ' still returns Nothing.
        If xRet Is Nothing Then
            ' The message names neither the kind nor the size. Finding the failing pair means
            ' stepping back into the caller.
            MsgBox("Invalid icon in cIcons.vb!")
        End If
        ' This is Nothing when no branch matched. Branches that return directly never reach this
        ' line.
        Return xRet
    End Function

End Class
End Namespace
