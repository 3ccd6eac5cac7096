''' <summary>
''' Ten small classes each wrap one enum value for a single digit of a font's PANOSE classification
''' and turn it into a display label. Each class keeps its value in one private field that its only
''' constructor fills from a required argument. NumericValue reads or replaces that field, and
''' StringValue maps it to text through a Select Case. When the value matches no named member,
''' StringValue returns an empty string. The classes share no state and need no particular call
''' order.
''' </summary>
Public Class PanoseFamilyType

    ''' <summary>
    ''' Every enum in this file starts with the same two codes, 0 for the catch-all and 1 for no
    ''' fit, and names its real categories from 2 upward.
    ''' </summary>
    Public Enum ePanoseFamily
        PAN_ANY = 0
        PAN_NO_FIT = 1
        PAN_FAMILY_TEXT_DISPLAY = 2
        PAN_FAMILY_SCRIPT = 3
        PAN_FAMILY_DECORATIVE = 4
        PAN_FAMILY_PICTORIAL = 5
    End Enum

    ''' <summary>
    ''' The PAN_ANY initializer is never seen by a reader, because the constructor, the class's only
    ''' one, assigns mValue straight after it.
    ''' </summary>
    Private mValue As ePanoseFamily = ePanoseFamily.PAN_ANY
    Public Sub New(ByVal pPanoseFamilyValue As ePanoseFamily)
        mValue = pPanoseFamilyValue
    End Sub
    ''' <summary>
    ''' The setter takes any value of the enum type without checking it, so an integer with no named
    ''' member can be stored and later reads as an empty label.
    ''' </summary>
    Public Property NumericValue As ePanoseFamily
        Get
            Return mValue
        End Get
        Set(ByVal value As ePanoseFamily)
            mValue = value
        End Set
    End Property
    ''' <summary>
    ''' The label is rebuilt from mValue on every read, so it always reflects the latest
    ''' NumericValue assignment, for example 4 gives "Decorative".
    ''' </summary>
    Public ReadOnly Property StringValue As String
        Get
            Dim ret As String = ""
            ' The Cases are not in numeric order, which changes nothing because each enum value
            ' can match at most one Case.
            Select Case mValue
                Case ePanoseFamily.PAN_ANY
                    ret = "Any"
                Case ePanoseFamily.PAN_FAMILY_DECORATIVE
                    ret = "Decorative"
                Case ePanoseFamily.PAN_FAMILY_PICTORIAL
                    ret = "Pictoral"
                Case ePanoseFamily.PAN_FAMILY_SCRIPT
                    ret = "Script"
                Case ePanoseFamily.PAN_FAMILY_TEXT_DISPLAY
                    ret = "Text display"
                Case ePanoseFamily.PAN_NO_FIT
                    ret = "No category"
            End Select
            ' Any integer outside 0 to 5 that was cast into the enum falls through every Case and
            ' returns the empty string set at the start.
            Return ret
        End Get
    End Property
End Class

''' <summary>
''' Wraps a serif-style code; the enum runs from 0 to 15 without gaps, so every integer in that
''' range has a label.
''' </summary>
Public Class PanoseSerif

    Public Enum ePanoseSerif
        PAN_ANY = 0
        PAN_NOFIT = 1

        'Serif
        PAN_COVE = 2
        PAN_OBTUSECOVE = 3
        PAN_SQUARECOVE = 4
        PAN_OBTUSESQUARECOVE = 5
        PAN_SQUARE = 6
        PAN_THIN = 7
        PAN_BONE = 8
        PAN_EXAGERATED = 9
        PAN_TRIANGLE = 10

        'Sans
        PAN_NORMALSANS = 11
        PAN_OBTUSESANS = 12
        PAN_PERPSANS = 13
        PAN_FLARED = 14
        PAN_ROUNDED = 15
    End Enum

    ''' <summary>
    ''' Unlike most fields in this file it has no initializer, so its default would be 0, PAN_ANY,
    ''' but the constructor assigns it anyway.
    ''' </summary>
    Private mValue As ePanoseSerif
    Public Sub New(ByVal pPanoseSerif As ePanoseSerif)
        mValue = pPanoseSerif
    End Sub
    ''' <summary>
    ''' Reads and writes go straight to mValue, so StringValue sees a new value as soon as it is
    ''' set.
    ''' </summary>
    Public Property NumericValue As ePanoseSerif
        Get
            Return mValue
        End Get
        Set(ByVal value As ePanoseSerif)
            mValue = value
        End Set
    End Property
    ''' <summary>
    ''' Example: a value of 12 matches PAN_OBTUSESANS and returns "Obtuse Sans"; a negative value or
    ''' one of 16 or above returns an empty string.
    ''' </summary>
    Public ReadOnly Property StringValue As String
        Get
            Dim ret As String = ""
            Select Case mValue
                Case ePanoseSerif.PAN_ANY
                    ret = "Any"
                Case ePanoseSerif.PAN_NOFIT
                    ret = "No Fit"
                Case ePanoseSerif.PAN_COVE
                    ret = "Cove"
                Case ePanoseSerif.PAN_OBTUSECOVE
                    ret = "Obtuse Cove"
                Case ePanoseSerif.PAN_SQUARECOVE
                    ret = "Square Cove"
                Case ePanoseSerif.PAN_OBTUSESQUARECOVE
                    ret = "Obtuse Square Cove"
                Case ePanoseSerif.PAN_SQUARE
                    ret = "Square"
                Case ePanoseSerif.PAN_THIN
                    ret = "Thin"
                Case ePanoseSerif.PAN_BONE
                    ret = "Bone"
                Case ePanoseSerif.PAN_EXAGERATED
                    ret = "Exaggerated"
                Case ePanoseSerif.PAN_TRIANGLE
                    ret = "Triangle"
                Case ePanoseSerif.PAN_NORMALSANS
                    ret = "Normal Sans"
                Case ePanoseSerif.PAN_OBTUSESANS
                    ret = "Obtuse Sans"
                Case ePanoseSerif.PAN_PERPSANS
                    ret = "Perp Sans"
                Case ePanoseSerif.PAN_FLARED
                    ret = "Flared"
                Case ePanoseSerif.PAN_ROUNDED
                    ret = "Rounded"
            End Select
            ' ret keeps its empty initial value only when no Case matched.
            Return ret
        End Get
    End Property
End Class

''' <summary>
''' Wraps a weight code whose named values 2 to 11 run from the Very Light label through Black and
''' then Nord.
''' </summary>
Public Class PanoseWeight

    Public Enum ePanoseWeight
        PAN_ANY = 0
        PAN_NOFIT = 1
        PAN_VERYLIGHT = 2
        PAN_LIGHT = 3
        PAN_THIN = 4
        PAN_BOOK = 5
        PAN_MEDIUM = 6
        PAN_DEMI = 7
        PAN_BOLD = 8
        PAN_HEAVY = 9
        PAN_BLACK = 10
        PAN_NORD = 11
    End Enum

    ''' <summary>
    ''' Overwritten by the constructor before any property can read it.
    ''' </summary>
    Private mValue As ePanoseWeight = ePanoseWeight.PAN_ANY
    Public Sub New(ByVal pPanoseWeight As ePanoseWeight)
        mValue = pPanoseWeight
    End Sub
    ''' <summary>
    ''' No range check is made, so CType(20, ePanoseWeight) is stored as given.
    ''' </summary>
    Public Property NumericValue As ePanoseWeight
        Get
            Return mValue
        End Get
        Set(ByVal value As ePanoseWeight)
            mValue = value
        End Set
    End Property
    ''' <summary>
    ''' Example: a value of 8 matches PAN_BOLD and returns "Bold"; 0 returns "Any" and 1 returns "No
    ''' Fit", like the other classes here.
    ''' </summary>
    Public ReadOnly Property StringValue As String
        Get
            Dim ret As String = ""
            Select Case mValue
                Case ePanoseWeight.PAN_ANY
                    ret = "Any"
                Case ePanoseWeight.PAN_NOFIT
                    ret = "No Fit"
                Case ePanoseWeight.PAN_VERYLIGHT
                    ret = "Very Light"
                Case ePanoseWeight.PAN_LIGHT
                    ret = "Light"
                Case ePanoseWeight.PAN_THIN
                    ret = "Thin"
                Case ePanoseWeight.PAN_BOOK
                    ret = "Book"
                Case ePanoseWeight.PAN_MEDIUM
                    ret = "Medium"
                Case ePanoseWeight.PAN_DEMI
                    ret = "Demi"
                Case ePanoseWeight.PAN_BOLD
                    ret = "Bold"
                Case ePanoseWeight.PAN_HEAVY
                    ret = "Heavy"
                Case ePanoseWeight.PAN_BLACK
                    ret = "Black"
                Case ePanoseWeight.PAN_NORD
                    ret = "Nord"
            End Select
            ' Values above 11 or below 0 reach this return with ret still empty.
            Return ret
        End Get
    End Property
End Class

''' <summary>
''' Wraps a proportion code; PAN_MONOSPACED at 9 is the highest named value, so anything above 9
''' gets an empty label.
''' </summary>
Public Class PanoseProportion

    Public Enum ePanoseProportion
        PAN_ANY = 0
        PAN_NOFIT = 1
        PAN_OLDSTYLE = 2
        PAN_MODERN = 3
        PAN_EVENWIDTH = 4
        PAN_EXPANDED = 5
        PAN_CONDENSED = 6
        PAN_VERYEXPANDED = 7
        PAN_VERYCONDENSED = 8
        PAN_MONOSPACED = 9
    End Enum

    ''' <summary>
    ''' The constructor replaces this default, so the initial value only matters to the field's
    ''' declared type.
    ''' </summary>
    Private mValue As ePanoseProportion = ePanoseProportion.PAN_ANY
    Public Sub New(ByVal pPanoseProportion As ePanoseProportion)
        mValue = pPanoseProportion
    End Sub
    Public Property NumericValue As ePanoseProportion
        Get
            Return mValue
        End Get
        Set(ByVal value As ePanoseProportion)
            mValue = value
        End Set
    End Property
    ''' <summary>
    ''' Example: a value of 4 matches PAN_EVENWIDTH and returns "Even Width".
    ''' </summary>
    Public ReadOnly Property StringValue As String
        Get
            Dim ret As String = ""
            Select Case mValue
                Case ePanoseProportion.PAN_ANY
                    ret = "Any"
                Case ePanoseProportion.PAN_NOFIT
                    ret = "No Fit"
                Case ePanoseProportion.PAN_OLDSTYLE
                    ret = "Old Style"
                Case ePanoseProportion.PAN_MODERN
                    ret = "Modern"
                Case ePanoseProportion.PAN_EVENWIDTH
                    ret = "Even Width"
                Case ePanoseProportion.PAN_EXPANDED
                    ret = "Expanded"
                Case ePanoseProportion.PAN_CONDENSED
                    ret = "Condensed"
                Case ePanoseProportion.PAN_VERYEXPANDED
                    ret = "Very Expanded"
                Case ePanoseProportion.PAN_VERYCONDENSED
                    ret = "Very Condensed"
                Case ePanoseProportion.PAN_MONOSPACED
                    ret = "Monospaced"
            End Select
            Return ret
        End Get
    End Property
End Class

''' <summary>
''' Wraps a contrast code whose values 2 to 9 step through the labels from None to Very High in
''' order, so a larger number gives a label further up that scale.
''' </summary>
Public Class PanoseContrast

    Public Enum ePanoseContrast
        PAN_ANY = 0
        PAN_NOFIT = 1
        PAN_NONE = 2
        PAN_VERYLOW = 3
        PAN_LOW = 4
        PAN_MEDIUMLOW = 5
        PAN_MEDIUM = 6
        PAN_MEDIUMHIGH = 7
        PAN_HIGH = 8
        PAN_VERYHIGH = 9
    End Enum

    ''' <summary>
    ''' The constructor always assigns this field after the initializer runs.
    ''' </summary>
    Private mValue As ePanoseContrast = ePanoseContrast.PAN_ANY
    Public Sub New(ByVal pPanoseContrast As ePanoseContrast)
        mValue = pPanoseContrast
    End Sub
    Public Property NumericValue As ePanoseContrast
        Get
            Return mValue
        End Get
        Set(ByVal value As ePanoseContrast)
            mValue = value
        End Set
    End Property
    ''' <summary>
    ''' Example: 5 matches PAN_MEDIUMLOW and returns "Medium Low"; 10 matches nothing and returns an
    ''' empty string.
    ''' </summary>
    Public ReadOnly Property StringValue As String
        Get
            Dim ret As String = ""
            Select Case mValue
                Case ePanoseContrast.PAN_ANY
                    ret = "Any"
                Case ePanoseContrast.PAN_NOFIT
                    ret = "No Fit"
                Case ePanoseContrast.PAN_NONE
                    ret = "None"
                Case ePanoseContrast.PAN_VERYLOW
                    ret = "Very Low"
                Case ePanoseContrast.PAN_LOW
                    ret = "Low"
                Case ePanoseContrast.PAN_MEDIUMLOW
                    ret = "Medium Low"
                Case ePanoseContrast.PAN_MEDIUM
                    ret = "Medium"
                Case ePanoseContrast.PAN_MEDIUMHIGH
                    ret = "Medium High"
                Case ePanoseContrast.PAN_HIGH
                    ret = "High"
                Case ePanoseContrast.PAN_VERYHIGH
                    ret = "Very High"
            End Select
            Return ret
        End Get
    End Property
End Class

''' <summary>
''' Wraps a stroke-variation code whose labels pair a speed with a direction.
''' </summary>
Public Class PanoseStroke

    Public Enum ePanoseStroke
        PAN_ANY = 0
        PAN_NOFIT = 1
        PAN_GRADUAL_DIAGONAL = 2
        PAN_GRADUAL_TRANSITIONAL = 3
        PAN_GRADUAL_VERTICAL = 4
        PAN_GRADUAL_HORIZONTAL = 5
        PAN_RAPID_VERTICAL = 6
        PAN_RAPID_HORIZONTAL = 7
        ''' <summary>
        ''' PAN_INSTANT_VERTICAL at 8 is the highest named value.
        ''' </summary>
        PAN_INSTANT_VERTICAL = 8
    End Enum

    ''' <summary>
    ''' The constructor overwrites this default before any read.
    ''' </summary>
    Private mValue As ePanoseStroke = ePanoseStroke.PAN_ANY
    Public Sub New(ByVal pPanoseStroke As ePanoseStroke)
        mValue = pPanoseStroke
    End Sub
    Public Property NumericValue As ePanoseStroke
        Get
            Return mValue
        End Get
        Set(ByVal value As ePanoseStroke)
            mValue = value
        End Set
    End Property
    ''' <summary>
    ''' Each label joins the two parts of the member name with a slash, so 6, PAN_RAPID_VERTICAL,
    ''' gives "Rapid/Vertical".
    ''' </summary>
    Public ReadOnly Property StringValue As String
        Get
            Dim ret As String = ""
            Select Case mValue
                Case ePanoseStroke.PAN_ANY
                    ret = "Any"
                Case ePanoseStroke.PAN_NOFIT
                    ret = "No Fit"
                Case ePanoseStroke.PAN_GRADUAL_DIAGONAL
                    ret = "Gradual/Diagonal"
                Case ePanoseStroke.PAN_GRADUAL_TRANSITIONAL
                    ret = "Gradual/Transitional"
                Case ePanoseStroke.PAN_GRADUAL_VERTICAL
                    ret = "Gradual/Vertical"
                Case ePanoseStroke.PAN_GRADUAL_HORIZONTAL
                    ret = "Gradual/Horizontal"
                Case ePanoseStroke.PAN_RAPID_VERTICAL
                    ret = "Rapid/Vertical"
                Case ePanoseStroke.PAN_RAPID_HORIZONTAL
                    ret = "Rapid/Horizontal"
                Case ePanoseStroke.PAN_INSTANT_VERTICAL
                    ret = "Instant/Vertical"
            End Select
            Return ret
        End Get
    End Property
End Class

''' <summary>
''' Wraps an arm-style code whose labels join the arm kind and its ending with a slash.
''' </summary>
Public Class PanoseArmStyle

    ''' <summary>
    ''' Values 2 to 6 are straight-arm variants, and 7 to 11 repeat the same five endings for
    ''' non-straight arms. A value is therefore 2 + 5 * group + ending: non-straight wedge is 2 + 5
    ''' * 1 + 1 = 8.
    ''' </summary>
    Public Enum ePanoseArmStyle
        PAN_ANY = 0
        PAN_NOFIT = 1
        PAN_STRAIGHT_ARMS_HORIZONTAL = 2
        PAN_STRAIGHT_ARMS_WEDGE = 3
        PAN_STRAIGHT_ARMS_VERTICAL = 4
        PAN_STRAIGHT_ARMS_SINGLE_SERIF = 5
        PAN_STRAIGHT_ARMS_DOUBLE_SERIF = 6
        PAN_NON_STRAIGHT_ARMS_HORIZONTAL = 7
        PAN_NON_STRAIGHT_ARMS_WEDGE = 8
        PAN_NON_STRAIGHT_ARMS_VERTICAL = 9
        PAN_NON_STRAIGHT_ARMS_SINGLE_SERIF = 10
        PAN_NON_STRAIGHT_ARMS_DOUBLE_SERIF = 11
    End Enum

    ''' <summary>
    ''' The constructor replaces this default.
    ''' </summary>
    Private mValue As ePanoseArmStyle = ePanoseArmStyle.PAN_ANY
    Public Sub New(ByVal pPanoseArmStyle As ePanoseArmStyle)
        mValue = pPanoseArmStyle
    End Sub
    Public Property NumericValue As ePanoseArmStyle
        Get
            Return mValue
        End Get
        Set(ByVal value As ePanoseArmStyle)
            mValue = value
        End Set
    End Property
    ''' <summary>
    ''' Example: 10 matches PAN_NON_STRAIGHT_ARMS_SINGLE_SERIF and returns "Non-Straight Arms/Single
    ''' Serif"; values above 11 return an empty string.
    ''' </summary>
    Public ReadOnly Property StringValue As String
        Get
            Dim ret As String = ""
            Select Case mValue
                Case ePanoseArmStyle.PAN_ANY
                    ret = "Any"
                Case ePanoseArmStyle.PAN_NOFIT
                    ret = "No Fit"
                Case ePanoseArmStyle.PAN_STRAIGHT_ARMS_HORIZONTAL
                    ret = "Straight Arms/Horizontal"
                Case ePanoseArmStyle.PAN_STRAIGHT_ARMS_WEDGE
                    ret = "Straight Arms/Wedge"
                Case ePanoseArmStyle.PAN_STRAIGHT_ARMS_VERTICAL
                    ret = "Straight Arms/Vertical"
                Case ePanoseArmStyle.PAN_STRAIGHT_ARMS_SINGLE_SERIF
                    ret = "Straight Arms/Single Serif"
                Case ePanoseArmStyle.PAN_STRAIGHT_ARMS_DOUBLE_SERIF
                    ret = "Straight Arms/Double Serif"
                Case ePanoseArmStyle.PAN_NON_STRAIGHT_ARMS_HORIZONTAL
                    ret = "Non-Straight Arms/Horizontal"
                Case ePanoseArmStyle.PAN_NON_STRAIGHT_ARMS_WEDGE
                    ret = "Non-Straight Arms/Wedge"
                Case ePanoseArmStyle.PAN_NON_STRAIGHT_ARMS_VERTICAL
                    ret = "Non-Straight Arms/Vertical"
                Case ePanoseArmStyle.PAN_NON_STRAIGHT_ARMS_SINGLE_SERIF
                    ret = "Non-Straight Arms/Single Serif"
                Case ePanoseArmStyle.PAN_NON_STRAIGHT_ARMS_DOUBLE_SERIF
                    ret = "Non-Straight Arms/Double Serif"
            End Select
            Return ret
        End Get
    End Property
End Class

''' <summary>
''' Wraps a letter-form code that combines a normal or oblique posture with one of seven shapes.
''' </summary>
Public Class PanoseLetterForm

    ''' <summary>
    ''' Seven normal shapes at 2 to 8 are matched by the same seven oblique shapes at 9 to 15. Any
    ''' oblique value is its normal counterpart plus 7, as with Normal/Boxed at 4 and Oblique/Boxed
    ''' at 11.
    ''' </summary>
    Public Enum ePanoseLetterForm
        PAN_ANY = 0
        PAN_NOFIT = 1
        PAN_NORMAL_CONTACT = 2
        PAN_NORMAL_WEIGHTED = 3
        PAN_NORMAL_BOXED = 4
        PAN_NORMAL_FLATTENED = 5
        PAN_NORMAL_ROUNDED = 6
        PAN_NORMAL_OFF_CENTER = 7
        PAN_NORMAL_SQUARE = 8
        PAN_OBLIQUE_CONTACT = 9
        PAN_OBLIQUE_WEIGHTED = 10
        PAN_OBLIQUE_BOXED = 11
        PAN_OBLIQUE_FLATTENED = 12
        PAN_OBLIQUE_ROUNDED = 13
        PAN_OBLIQUE_OFF_CENTER = 14
        PAN_OBLIQUE_SQUARE = 15
    End Enum

    ''' <summary>
    ''' The constructor overwrites this default before any read.
    ''' </summary>
    Private mValue As ePanoseLetterForm = ePanoseLetterForm.PAN_ANY
    Public Sub New(ByVal pPanoseLetterForm As ePanoseLetterForm)
        mValue = pPanoseLetterForm
    End Sub
    Public Property NumericValue As ePanoseLetterForm
        Get
            Return mValue
        End Get
        Set(ByVal value As ePanoseLetterForm)
            mValue = value
        End Set
    End Property
    ''' <summary>
    ''' Example: 13 matches PAN_OBLIQUE_ROUNDED and returns "Oblique/Rounded".
    ''' </summary>
    Public ReadOnly Property StringValue As String
        Get
            Dim ret As String = ""
            Select Case mValue
                Case ePanoseLetterForm.PAN_ANY
                    ret = "Any"
                Case ePanoseLetterForm.PAN_NOFIT
                    ret = "No Fit"
                Case ePanoseLetterForm.PAN_NORMAL_CONTACT
                    ret = "Normal/Contact"
                Case ePanoseLetterForm.PAN_NORMAL_WEIGHTED
                    ret = "Normal/Weighted"
                Case ePanoseLetterForm.PAN_NORMAL_BOXED
                    ret = "Normal/Boxed"
                Case ePanoseLetterForm.PAN_NORMAL_FLATTENED
                    ret = "Normal/Flattened"
                Case ePanoseLetterForm.PAN_NORMAL_ROUNDED
                    ret = "Normal/Rounded"
                Case ePanoseLetterForm.PAN_NORMAL_OFF_CENTER
                    ret = "Normal/Off Center"
                Case ePanoseLetterForm.PAN_NORMAL_SQUARE
                    ret = "Normal/Square"
                Case ePanoseLetterForm.PAN_OBLIQUE_CONTACT
                    ret = "Oblique/Contact"
                Case ePanoseLetterForm.PAN_OBLIQUE_WEIGHTED
                    ret = "Oblique/Weighted"
                Case ePanoseLetterForm.PAN_OBLIQUE_BOXED
                    ret = "Oblique/Boxed"
                Case ePanoseLetterForm.PAN_OBLIQUE_FLATTENED
                    ret = "Oblique/Flattened"
                Case ePanoseLetterForm.PAN_OBLIQUE_ROUNDED
                    ret = "Oblique/Rounded"
                Case ePanoseLetterForm.PAN_OBLIQUE_OFF_CENTER
                    ret = "Oblique/Off Center"
                Case ePanoseLetterForm.PAN_OBLIQUE_SQUARE
                    ret = "Oblique/Square"
            End Select
            ' Values outside 0 to 15 leave ret empty here.
            Return ret
        End Get
    End Property
End Class

''' <summary>
''' Wraps a midline code that combines a height with a tip style.
''' </summary>
Public Class PanoseMidline

    ''' <summary>
    ''' Four heights (standard, high, constant, low) each take three endings (trimmed, pointed,
    ''' serifed). This gives value = 2 + 3 * height + ending, so High/Serifed is 2 + 3 * 1 + 2 = 7
    ''' and Low/Pointed is 2 + 3 * 3 + 1 = 12.
    ''' </summary>
    Public Enum ePanoseMidline
        PAN_ANY = 0
        PAN_NOFIT = 1
        PAN_STANDARD_TRIMMED = 2
        PAN_STANDARD_POINTED = 3
        PAN_STANDARD_SERIFED = 4
        PAN_HIGH_TRIMMED = 5
        PAN_HIGH_POINTED = 6
        PAN_HIGH_SERIFED = 7
        PAN_CONSTANT_TRIMMED = 8
        PAN_CONSTANT_POINTED = 9
        PAN_CONSTANT_SERIFED = 10
        PAN_LOW_TRIMMED = 11
        PAN_LOW_POINTED = 12
        PAN_LOW_SERIFED = 13
    End Enum

    ''' <summary>
    ''' The constructor replaces this default.
    ''' </summary>
    Private mValue As ePanoseMidline = ePanoseMidline.PAN_ANY
    Public Sub New(ByVal pPanoseMidline As ePanoseMidline)
        mValue = pPanoseMidline
    End Sub
    Public Property NumericValue As ePanoseMidline
        Get
            Return mValue
        End Get
        Set(ByVal value As ePanoseMidline)
            mValue = value
        End Set
    End Property
    ''' <summary>
    ''' Example: 9 matches PAN_CONSTANT_POINTED and returns "Constant/Pointed"; 14 or above returns
    ''' an empty string.
    ''' </summary>
    Public ReadOnly Property StringValue As String
        Get
            Dim ret As String = ""
            Select Case mValue
                Case ePanoseMidline.PAN_ANY
                    ret = "Any"
                Case ePanoseMidline.PAN_NOFIT
                    ret = "No Fit"
                Case ePanoseMidline.PAN_STANDARD_TRIMMED
                    ret = "Standard/Trimmed"
                Case ePanoseMidline.PAN_STANDARD_POINTED
                    ret = "Standard/Pointed"
                Case ePanoseMidline.PAN_STANDARD_SERIFED
                    ret = "Standard/Serifed"
                Case ePanoseMidline.PAN_HIGH_TRIMMED
                    ret = "High/Trimmed"
                Case ePanoseMidline.PAN_HIGH_POINTED
                    ret = "High/Pointed"
                Case ePanoseMidline.PAN_HIGH_SERIFED
                    ret = "High/Serifed"
                Case ePanoseMidline.PAN_CONSTANT_TRIMMED
                    ret = "Constant/Trimmed"
                Case ePanoseMidline.PAN_CONSTANT_POINTED
                    ret = "Constant/Pointed"
                Case ePanoseMidline.PAN_CONSTANT_SERIFED
                    ret = "Constant/Serifed"
                Case ePanoseMidline.PAN_LOW_TRIMMED
                    ret = "Low/Trimmed"
                Case ePanoseMidline.PAN_LOW_POINTED
                    ret = "Low/Pointed"
                Case ePanoseMidline.PAN_LOW_SERIFED
                    ret = "Low/Serifed"
            End Select
            Return ret
        End Get
    End Property
End Class

''' <summary>
''' Wraps an x-height code.
''' </summary>
Public Class PanoseXheight

    ''' <summary>
    ''' There are two groups of three: constant sizes at 2 to 4 and ducking sizes at 5 to 7, with
    ''' small, standard and large in the same order in both. A ducking value is the matching
    ''' constant value plus 3.
    ''' </summary>
    Public Enum ePanoseXheight
        PAN_ANY = 0
        PAN_NOFIT = 1
        PAN_CONSTANT_SMALL = 2
        PAN_CONSTANT_STANDARD = 3
        PAN_CONSTANT_LARGE = 4
        PAN_DUCKING_SMALL = 5
        PAN_DUCKING_STANDARD = 6
        PAN_DUCKING_LARGE = 7
    End Enum

    ''' <summary>
    ''' The constructor overwrites this default before any read.
    ''' </summary>
    Private mValue As ePanoseXheight = ePanoseXheight.PAN_ANY
    Public Sub New(ByVal pPanoseXheight As ePanoseXheight)
        mValue = pPanoseXheight
    End Sub
    Public Property NumericValue As ePanoseXheight
        Get
            Return mValue
        End Get
        Set(ByVal value As ePanoseXheight)
            mValue = value
        End Set
    End Property
    ''' <summary>
    ''' Example: 6 matches PAN_DUCKING_STANDARD and returns "Ducking/Standard"; values above 7
    ''' return an empty string.
    ''' </summary>
    Public ReadOnly Property StringValue As String
        Get
            Dim ret As String = ""
            Select Case mValue
                Case ePanoseXheight.PAN_ANY
                    ret = "Any"
                Case ePanoseXheight.PAN_NOFIT
                    ret = "No Fit"
                Case ePanoseXheight.PAN_CONSTANT_SMALL
                    ret = "Constant/Small"
                Case ePanoseXheight.PAN_CONSTANT_STANDARD
                    ret = "Constant/Standard"
                Case ePanoseXheight.PAN_CONSTANT_LARGE
                    ret = "Constant/Large"
                Case ePanoseXheight.PAN_DUCKING_SMALL
                    ret = "Ducking/Small"
                Case ePanoseXheight.PAN_DUCKING_STANDARD
                    ret = "Ducking/Standard"
                Case ePanoseXheight.PAN_DUCKING_LARGE
                    ret = "Ducking/Large"
            End Select
            Return ret
        End Get
    End Property
End Class
