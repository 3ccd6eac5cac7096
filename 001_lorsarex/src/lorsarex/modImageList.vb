' Builds font-document icons and ImageLists from the icon store, using the icon style that modMenu
' reports at the moment of each call. GetDocumentIcon picks a single image by document kind and
' size. The two ImageList builders fetch ten icons at 16 or 32 pixels and add them under fixed
' string keys in a fixed order. Every call builds new objects, so rebuilding after the icon style
' changes picks up the new style.
Namespace lorsarex
Module modImageList

    ''' <summary>
    ''' Resolves a document kind and size to one icon through two nested Select Case blocks. For
    ''' example, TVB_TYPE1 with Medium32 gives the FontTypeOne icon at s32. No cache is used: each
    ''' call asks cIcons again.
    ''' </summary>
    Public Function GetDocumentIcon(ByVal pDocument As eFontDocumentIcon, ByVal pSize As IconSize) As Image

        Dim img As Image = Nothing
        Dim iStyle As eIconStyle
        ' The style is read per call, so one call returns images in a single consistent style.
        iStyle = modMenu.GetIconStyle()

        Select Case pDocument
            ' Both OpenType document kinds resolve to the same FontOpenTypeO image, so the icon
            ' alone cannot tell them apart.
            Case eFontDocumentIcon.TVB_OPENTYPETT
                Select Case pSize
                    Case IconSize.Small16
                        img = cIcons.GetIcon(cIcons.eIcon.FontOpenTypeO, iStyle, cIcons.eSize.s16)
                    Case IconSize.Medium32
                        img = cIcons.GetIcon(cIcons.eIcon.FontOpenTypeO, iStyle, cIcons.eSize.s32)
                    Case IconSize.Large48
                        img = cIcons.GetIcon(cIcons.eIcon.FontOpenTypeO, iStyle, cIcons.eSize.s48)
                End Select
            Case eFontDocumentIcon.TVB_OPENTYPEO
                Select Case pSize
                    Case IconSize.Small16
                        img = cIcons.GetIcon(cIcons.eIcon.FontOpenTypeO, iStyle, cIcons.eSize.s16)
                    Case IconSize.Medium32
                        img = cIcons.GetIcon(cIcons.eIcon.FontOpenTypeO, iStyle, cIcons.eSize.s32)
                    Case IconSize.Large48
                        img = cIcons.GetIcon(cIcons.eIcon.FontOpenTypeO, iStyle, cIcons.eSize.s48)
                End Select
            Case eFontDocumentIcon.TVB_TRUETYPE
                Select Case pSize
                    Case IconSize.Small16
                        img = cIcons.GetIcon(cIcons.eIcon.FontTrueType, iStyle, cIcons.eSize.s16)
                    Case IconSize.Medium32
                        img = cIcons.GetIcon(cIcons.eIcon.FontTrueType, iStyle, cIcons.eSize.s32)
                    Case IconSize.Large48
                        img = cIcons.GetIcon(cIcons.eIcon.FontTrueType, iStyle, cIcons.eSize.s48)
                End Select
            Case eFontDocumentIcon.TVB_TYPE1
                Select Case pSize
                    Case IconSize.Small16
                        img = cIcons.GetIcon(cIcons.eIcon.FontTypeOne, iStyle, cIcons.eSize.s16)
                    Case IconSize.Medium32
                        img = cIcons.GetIcon(cIcons.eIcon.FontTypeOne, iStyle, cIcons.eSize.s32)
                    Case IconSize.Large48
                        img = cIcons.GetIcon(cIcons.eIcon.FontTypeOne, iStyle, cIcons.eSize.s48)
                End Select
            ' The question and blank kinds share the blank-document image.
            Case eFontDocumentIcon.TVB_QUESTION, eFontDocumentIcon.TVB_BLANK
                Select Case pSize
                    Case IconSize.Small16
                        img = cIcons.GetIcon(cIcons.eIcon.BlankDocument, iStyle, cIcons.eSize.s16)
                    Case IconSize.Medium32
                        img = cIcons.GetIcon(cIcons.eIcon.BlankDocument, iStyle, cIcons.eSize.s32)
                    Case IconSize.Large48
                        img = cIcons.GetIcon(cIcons.eIcon.BlankDocument, iStyle, cIcons.eSize.s48)
                End Select
        End Select

        ' Stays Nothing when the document kind or size matches no case, so callers must handle a
        ' missing image.
        Return img


    End Function


    ''' <summary>
    ''' Creates a new 16-pixel ImageList whose keys and positions line up with GetLargeImageList, so
    ''' list views can switch between small and large views with the same image keys. ImageSize is
    ''' not set, so the ImageList default of 16 by 16 applies.
    ''' </summary>
    Public Function GetSmallImageList() As ImageList

        Dim ilIcons As New ImageList

        Dim style As eIconStyle = modMenu.GetIconStyle()

        Dim img0, img1, img2, img3, img4, img5, img6, img7, img8, img9 As Image

        img0 = cIcons.GetIcon(cIcons.eIcon.FontUnknown, style, cIcons.eSize.s16)
        img1 = cIcons.GetIcon(cIcons.eIcon.FontTrueType, style, cIcons.eSize.s16)
        img2 = cIcons.GetIcon(cIcons.eIcon.FontTypeOne, style, cIcons.eSize.s16)
        img3 = cIcons.GetIcon(cIcons.eIcon.FontOpenTypeO, style, cIcons.eSize.s16)
        img4 = cIcons.GetIcon(cIcons.eIcon.FontOpenTypeO, style, cIcons.eSize.s16)

        img5 = cIcons.GetIcon(cIcons.eIcon.WindowsLogo, style, cIcons.eSize.s16)
        img6 = cIcons.GetIcon(cIcons.eIcon.GreenCheck, style, cIcons.eSize.s16)
        img7 = cIcons.GetIcon(cIcons.eIcon.RedCross, style, cIcons.eSize.s16)
        img8 = cIcons.GetIcon(cIcons.eIcon.Gear, style, cIcons.eSize.s16)
        img9 = cIcons.GetIcon(cIcons.eIcon.Hidden, style, cIcons.eSize.s16)

        ' before adding the images, assign transparent color
        ' because we created 32bpp depth, and this picklist
        ' has no alpha chanell
        ilIcons.TransparentColor = Color.Transparent
        ' ColorDepth is set before any Add because changing ColorDepth or ImageSize on an
        ' ImageList clears the images it already holds.
        ilIcons.ColorDepth = ColorDepth.Depth32Bit
        ' The add order fixes the indexes: question 0, truetype 1, typeone 2, opentypeo 3,
        ' opentypett 4, through hidden 9. Callers can use either the key or the index.
        ilIcons.Images.Add("question", img0)
        ilIcons.Images.Add("truetype", img1)
        ilIcons.Images.Add("typeone", img2)
        ilIcons.Images.Add("opentypeo", img3)
        ' Uses the same image as opentypeo.
        ilIcons.Images.Add("opentypett", img3)
        ilIcons.Images.Add("windows", img5)
        ilIcons.Images.Add("check", img6)
        ilIcons.Images.Add("redcross", img7)
        ilIcons.Images.Add("gear", img8)
        ilIcons.Images.Add("hidden", img9)

        Return ilIcons

    End Function

    ''' <summary>
    ''' Same keys, order and icons as GetSmallImageList, but fetched at the 32-pixel size.
    ''' </summary>
    Public Function GetLargeImageList() As ImageList

        Dim ilIcons As New ImageList

        Dim style As eIconStyle = modMenu.GetIconStyle()

        Dim img0, img1, img2, img3, img4, img5, img6, img7, img8, img9 As Image

        img0 = cIcons.GetIcon(cIcons.eIcon.FontUnknown, style, cIcons.eSize.s32)
        img1 = cIcons.GetIcon(cIcons.eIcon.FontTrueType, style, cIcons.eSize.s32)
        img2 = cIcons.GetIcon(cIcons.eIcon.FontTypeOne, style, cIcons.eSize.s32)
        img3 = cIcons.GetIcon(cIcons.eIcon.FontOpenTypeO, style, cIcons.eSize.s32)
        img4 = cIcons.GetIcon(cIcons.eIcon.FontOpenTypeO, style, cIcons.eSize.s32)

        img5 = cIcons.GetIcon(cIcons.eIcon.WindowsLogo, style, cIcons.eSize.s32)
        img6 = cIcons.GetIcon(cIcons.eIcon.GreenCheck, style, cIcons.eSize.s32)
        img7 = cIcons.GetIcon(cIcons.eIcon.RedCross, style, cIcons.eSize.s32)
        img8 = cIcons.GetIcon(cIcons.eIcon.Gear, style, cIcons.eSize.s32)
        img9 = cIcons.GetIcon(cIcons.eIcon.Hidden, style, cIcons.eSize.s32)

        ' before adding the images, assign transparent color
        ' because we created 32bpp depth, and this picklist
        ' has no alpha chanell
        ilIcons.TransparentColor = Color.Transparent
        ilIcons.ColorDepth = ColorDepth.Depth32Bit
        ' Set before adding, because otherwise the default 16 by 16 size would shrink each
        ' 32-pixel icon as it is added.
        ilIcons.ImageSize = New Size(32, 32)
        ilIcons.Images.Add("question", img0)
        ilIcons.Images.Add("truetype", img1)
        ilIcons.Images.Add("typeone", img2)
        ilIcons.Images.Add("opentypeo", img3)
        ilIcons.Images.Add("opentypett", img3)
        ilIcons.Images.Add("windows", img5)
        ilIcons.Images.Add("check", img6)
        ilIcons.Images.Add("redcross", img7)
        ilIcons.Images.Add("gear", img8)
        ilIcons.Images.Add("hidden", img9)

        Return ilIcons

    End Function

End Module
End Namespace
