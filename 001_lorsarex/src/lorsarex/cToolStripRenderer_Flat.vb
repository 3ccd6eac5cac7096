Namespace lorsarex
''' <summary> The Tool Strip renderer to flatten the look
''' of tool bars. </summary>
Public Class cToolStripRenderer_Flat
    Inherits ToolStripProfessionalRenderer

    ''' <summary>
    ''' Every color the base renderer draws comes from this table.
    ''' </summary>
    Public Sub New()
        MyBase.New(New cToolStripColorTable_Flat())
    End Sub
End Class

''' <summary> The color table to flatten the look
''' of tool bars.
''' </summary>
Public Class cToolStripColorTable_Flat
    Inherits ProfessionalColorTable
    ''' <summary>
    ''' Each highlight returns the matching gradient middle. A hovered, pressed or checked button
    ''' then draws its highlight in the same color as its fill, with no separate band.
    ''' </summary>
    Overrides ReadOnly Property ButtonSelectedHighlight() As Color
        Get
            Return ButtonSelectedGradientMiddle
        End Get
    End Property
    ''' <summary>
    ''' Highlight borders match the plain borders, so no second outline appears.
    ''' </summary>
    Overrides ReadOnly Property ButtonSelectedHighlightBorder() As Color
        Get
            Return ButtonSelectedBorder
        End Get
    End Property
    Overrides ReadOnly Property ButtonPressedHighlight() As Color
        Get
            Return ButtonPressedGradientMiddle
        End Get
    End Property
    Overrides ReadOnly Property ButtonPressedHighlightBorder() As Color
        Get
            Return ButtonPressedBorder
        End Get
    End Property
    Overrides ReadOnly Property ButtonCheckedHighlight() As Color
        Get
            Return ButtonCheckedGradientMiddle
        End Get
    End Property

    ''' <summary>
    ''' Checked and pressed buttons reuse the selected border, so all three states share one outline
    ''' color.
    ''' </summary>
    Overrides ReadOnly Property ButtonCheckedHighlightBorder() As Color
        Get
            Return ButtonSelectedBorder
        End Get
    End Property

    Overrides ReadOnly Property ButtonPressedBorder() As Color
        Get
            Return ButtonSelectedBorder
        End Get
    End Property 'button pressed border
    ''' <summary>
    ''' Color.FromName with a system color name gives a color that follows the Windows theme. A name
    ''' that is not a known color yields a color with every ARGB part zero, so names must be spelled
    ''' exactly.
    ''' </summary>
    Overrides ReadOnly Property ButtonSelectedBorder() As Color
        Get
            Return Color.FromName("Highlight")
        End Get
    End Property 'button selected border
    ''' <summary>
    ''' Begin and middle match and only the end differs, which leaves checked buttons with a slight
    ''' gradient toward the end.
    ''' </summary>
    Overrides ReadOnly Property ButtonCheckedGradientBegin() As Color
        Get
            Return Color.FromName("ButtonFace")
        End Get
    End Property 'button checked gradient begin
    Overrides ReadOnly Property ButtonCheckedGradientMiddle() As Color
        Get
            Return Color.FromName("ButtonFace")
        End Get
    End Property 'button checked gradient middle
    Overrides ReadOnly Property ButtonCheckedGradientEnd() As Color
        Get
            Return Color.FromName("ButtonHighlight")
        End Get
    End Property 'button checked gradient end
    ''' <summary>
    ''' The selected gradient runs the opposite way from the checked one: light first, with the face
    ''' color at the end.
    ''' </summary>
    Overrides ReadOnly Property ButtonSelectedGradientBegin() As Color
        Get
            Return Color.FromName("ButtonHighlight")
        End Get
    End Property 'button selected gradient begin
    Overrides ReadOnly Property ButtonSelectedGradientMiddle() As Color
        Get
            Return Color.FromName("ButtonHighlight")
        End Get
    End Property 'button selected gradient middle
    Overrides ReadOnly Property ButtonSelectedGradientEnd() As Color
        Get
            Return Color.FromName("ButtonFace")
        End Get
    End Property 'button selected gradient end
    Overrides ReadOnly Property ButtonPressedGradientBegin() As Color
        Get
            Return Color.FromName("ButtonFace")
        End Get
    End Property 'button pressed gradient begin
    Overrides ReadOnly Property ButtonPressedGradientMiddle() As Color
        Get
            Return Color.FromName("ButtonFace")
        End Get
    End Property 'button pressed gradient middle
    Overrides ReadOnly Property ButtonPressedGradientEnd() As Color
        Get
            Return Color.FromName("ButtonHighlight")
        End Get
    End Property 'button pressed gradient end

    Overrides ReadOnly Property CheckBackground() As Color
        Get
            Return Color.FromName("Menu")
        End Get
    End Property 'item check background
    Overrides ReadOnly Property CheckSelectedBackground() As Color
        Get
            Return Color.FromName("Menu")
        End Get
    End Property 'selected item check background
    Overrides ReadOnly Property CheckPressedBackground() As Color
        Get
            Return Color.FromName("MenuHighlight")
        End Get
    End Property 'pressed item check background
    Overrides ReadOnly Property GripDark() As Color
        Get
            Return Color.FromName("ControlDark")
        End Get
    End Property 'grip dark
    Overrides ReadOnly Property GripLight() As Color
        Get
            Return Color.FromName("ControlLight")
        End Get
    End Property 'grip light
    ''' <summary>
    ''' Begin, middle and end are the same color here and in the margin, menu strip and panel
    ''' entries below, so those areas fill solid.
    ''' </summary>
    Overrides ReadOnly Property ImageMarginGradientBegin() As Color
        Get
            Return Color.FromName("ButtonFace")
        End Get
    End Property 'image margin gradient begin
    Overrides ReadOnly Property ImageMarginGradientMiddle() As Color
        Get
            Return Color.FromName("ButtonFace")
        End Get
    End Property 'image margin gradient middle
    Overrides ReadOnly Property ImageMarginGradientEnd() As Color
        Get
            Return Color.FromName("ButtonFace")
        End Get
    End Property 'image margin gradient end
    Overrides ReadOnly Property ImageMarginRevealedGradientBegin() As Color
        Get
            Return Color.FromName("ButtonFace")
        End Get
    End Property
    'image margin revealed gradientbegin
    Overrides ReadOnly Property ImageMarginRevealedGradientMiddle() As Color
        Get
            Return Color.FromName("ButtonFace")
        End Get
    End Property
    'image margin revealed gradient middle
    Overrides ReadOnly Property ImageMarginRevealedGradientEnd() As Color
        Get
            Return Color.FromName("ButtonFace")
        End Get
    End Property
    'image margin revealed gradient end
    Overrides ReadOnly Property MenuStripGradientBegin() As Color
        Get
            Return Color.FromName("Menu")
        End Get
    End Property
    'menu strip gradient begin
    Overrides ReadOnly Property MenuStripGradientEnd() As Color
        Get
            Return Color.FromName("Menu")
        End Get
    End Property 'menu strip gradient end
    Overrides ReadOnly Property MenuItemSelected() As Color
        Get
            Return Color.FromName("MenuHighlight")
        End Get
    End Property 'menu item selected
    ''' <summary>
    ''' Fully transparent, so menu items draw no border.
    ''' </summary>
    Overrides ReadOnly Property MenuItemBorder() As Color
        Get
            Return Color.FromArgb(0, 0, 0, 0)
        End Get
    End Property 'menu item border
    Overrides ReadOnly Property MenuBorder() As Color
        Get
            Return Color.FromName("ControlDark")
        End Get
    End Property 'menu border
    Overrides ReadOnly Property MenuItemSelectedGradientBegin() As Color
        Get
            Return Color.FromName("MenuHighlight")
        End Get
    End Property 'menu item selected gradient begin
    Overrides ReadOnly Property MenuItemSelectedGradientEnd() As Color
        Get
            Return Color.FromName("MenuHighlight")
        End Get
    End Property 'menu item selected gradient end
    Overrides ReadOnly Property MenuItemPressedGradientBegin() As Color
        Get
            Return Color.FromName("Menu")
        End Get
    End Property 'menu item pressed gradient begin
    Overrides ReadOnly Property MenuItemPressedGradientMiddle() As Color
        Get
            Return Color.FromName("Menu")
        End Get
    End Property 'menu item pressed gradient middle
    Overrides ReadOnly Property MenuItemPressedGradientEnd() As Color
        Get
            Return Color.FromName("Menu")
        End Get
    End Property 'menu item pressed gradientend
    Overrides ReadOnly Property RaftingContainerGradientBegin() As Color
        Get
            Return Color.FromName("Control")
        End Get
    End Property 'raft cont. gradient begin
    Overrides ReadOnly Property RaftingContainerGradientEnd() As Color
        Get
            Return Color.FromName("Control")
        End Get
    End Property 'raft cont. gradient end

    Overrides ReadOnly Property SeparatorDark() As Color
        Get
            Return Color.FromName("ActiveBorder")
        End Get
    End Property 'separator dark
    Overrides ReadOnly Property SeparatorLight() As Color
        Get
            Return Color.FromName("Control")
        End Get
    End Property 'separator light
    Overrides ReadOnly Property StatusStripGradientBegin() As Color
        Get
            Return Color.FromName("ControlLight")
        End Get
    End Property 'status strip gradient begin
    Overrides ReadOnly Property StatusStripGradientEnd() As Color
        Get
            Return Color.FromName("Control")
        End Get
    End Property 'status strip gradient end
    Overrides ReadOnly Property ToolStripBorder() As Color
        Get
            Return Color.FromName("ButtonFace")
        End Get
    End Property 'tool strip border
    Overrides ReadOnly Property ToolStripDropDownBackground() As Color
        Get
            Return Color.FromName("Menu")
        End Get
    End Property 'tool strip drop bkgrd
    Overrides ReadOnly Property ToolStripGradientBegin() As Color
        Get
            Return Color.FromName("MenuBar")
        End Get
    End Property 'tool strip gradient begin
    Overrides ReadOnly Property ToolStripGradientMiddle() As Color
        Get
            Return Color.FromName("MenuBar")
        End Get
    End Property 'tool strip gradient middle
    Overrides ReadOnly Property ToolStripGradientEnd() As Color
        Get
            Return Color.FromName("MenuBar")
        End Get
    End Property 'tool strip gradient end
    Overrides ReadOnly Property ToolStripContentPanelGradientBegin() As Color
        Get
            Return Color.FromName("ButtonFace")
        End Get
    End Property
    'tool strip content panel gradient begin
    Overrides ReadOnly Property ToolStripContentPanelGradientEnd() As Color
        Get
            Return Color.FromName("ButtonFace")
        End Get
    End Property
    'toolStrip content panel gradient end
    Overrides ReadOnly Property ToolStripPanelGradientBegin() As Color
        Get
            Return Color.FromName("ButtonFace")
        End Get
    End Property 'toolStrip panel gradient Begin
    Overrides ReadOnly Property ToolStripPanelGradientEnd() As Color
        Get
            Return Color.FromName("ButtonFace")
        End Get
    End Property 'toolStrip panel gradient end
    ''' <summary>
    ''' Unlike the other areas, the overflow button keeps a three-step gradient from the lightest
    ''' shade down to the plain control color.
    ''' </summary>
    Overrides ReadOnly Property OverflowButtonGradientBegin() As Color
        Get
            Return Color.FromName("ControlLightLight")
        End Get
    End Property 'overflow button gradient begin
    Overrides ReadOnly Property OverflowButtonGradientMiddle() As Color
        Get
            Return Color.FromName("ControlLight")
        End Get
    End Property 'overflow button gradient middle
    Overrides ReadOnly Property OverflowButtonGradientEnd() As Color
        Get
            Return Color.FromName("Control")
        End Get
    End Property 'overflow button gradient end
End Class
End Namespace
