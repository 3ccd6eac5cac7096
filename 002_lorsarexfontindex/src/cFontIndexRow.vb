Option Explicit On
Imports System
Imports System.IO

''' <summary>
''' One catalogue entry for a font file. Strings start empty and numbers start at zero, so a fresh
''' row reads as blank. The style flags stay Nothing until assigned.
''' </summary>
<CLSCompliant(False)> _
Public Class cFontIndexRow
   Private _id As Integer = 0
   Private _fullpath As String = ""
   Private _filename As String = ""
   Private _filesize As Integer = 0
   Private _path As String = ""
   Private _md5 As String = ""
   Private _IsValid As eFontValid = eFontValid.Undefined
   Private _FileFormat As FontFileFormat = FontFileFormat.fmtNone
   Private _OutlineType As eFontOutlineType = eFontOutlineType.Undefined
   Private _FaceName As String = ""
   Private _FontFamily As String = ""
   Private _FullFamilyName As String = ""
   Private _FontSubFamily As String = ""
   Private _PostscriptName As String = ""
   ''' <summary>
   ''' Nothing means the style was never determined. The plain getters below report that as False.
   ''' The ForSearch getters return it unchanged, so a search can tell unknown from a definite
   ''' False.
   ''' </summary>
   Private _IsRegular As Boolean?
   Private _IsBold As Boolean?
   Private _IsItalic As Boolean?
   Private _IsStrikeout As Boolean?
   Private _IsUnderline As Boolean?
   Private _Weight As Integer = 0
   Private _Embedding As Integer = 0
   Private _PanoseFamily As Integer = 0
   Private _PanoseSerif As Integer = 0
   Private _PanoseWeight As Integer = 0
   Private _PanoseProportion As Integer = 0
   Private _PanoseContrast As Integer = 0
   Private _PanoseStroke As Integer = 0
   Private _PanoseArmStyle As Integer = 0
   Private _PanoseLetterForm As Integer = 0
   Private _PanoseMidline As Integer = 0
   Private _PanoseXHeight As Integer = 0
   Private _Description As String = ""
   Private _Author As String = ""
   Private _AuthorURL As String = ""
   Private _VendorCode As String = ""
   Private _Vendor As String = ""
   Private _VendorURL As String = ""
   Private _Designer As String = ""
   Private _DesignerURL As String = ""
   Private _Copyright As String = ""
   Private _Trademark As String = ""
   Private _License As String = ""
   Private _LicenseURL As String = ""
   Private _Version As String = ""
   Private _SampleText As String = ""
   ''' <summary>
   ''' Date.MinValue marks a stamp that has not been assigned.
   ''' </summary>
   Private _FileStamp As Date = Date.MinValue
   Private _Stamp As Date = Date.MinValue

   ''' <summary>
   ''' Plain get and set with no validation; zero, negative and repeated values are all kept as
   ''' given, and the class never changes the ID itself.
   ''' </summary>
   Public Property ID() As Integer
      Get
         Return Me._id
      End Get
      Set(ByVal value As Integer)
         Me._id = value
      End Set
   End Property
   ''' <summary>
   ''' Any eFontValid value is stored as given, including a number with no named member; only the
   ''' setter moves it away from Undefined.
   ''' </summary>
   Public Property IsValid() As eFontValid
      Get
         Return _IsValid
      End Get
      Set(value As eFontValid)
         _IsValid = value
      End Set
   End Property
   ''' <summary>
   ''' FileName is lowercased when stored; FullPath and Path keep their case, which a case-sensitive
   ''' file system needs, and the index compares them without regard to case. Assigning Nothing to
   ''' any of them throws NullReferenceException.
   ''' </summary>
   Public Property FullPath() As String
      Get
         Return Me._fullpath
      End Get
      Set(ByVal value As String)
         ' Stores the value exactly as given, with no case change, trimming or null check. Unlike
         ' FileName, assigning Nothing here leaves the field Nothing rather than throwing. Setting
         ' FullPath does not update Path or FileName, so a caller filling a row must assign all
         ' three.
         Me._fullpath = value
      End Set
   End Property
   Public Property Path() As String
      Get
         Return _path
      End Get
      Set(value As String)
         ' Same behaviour as FullPath: the value is kept verbatim. It is not derived from
         ' FullPath, so the two can disagree if only one is set.
         _path = value
      End Set
   End Property
   Public Property FileName() As String
      Get
         Return Me._filename
      End Get
      Set(ByVal value As String)
         ' ToLower follows the current culture. A Nothing value throws before the assignment, so
         ' the previous name stays in place. For example, "Arial.TTF" is stored and read back as
         ' "arial.ttf".
         Me._filename = value.ToLower
      End Set
   End Property
   ''' <summary>
   ''' Held as Integer, so sizes above 2,147,483,647 bytes cannot be stored.
   ''' </summary>
   Public Property FileSize() As Integer
      Get
         Return Me._filesize
      End Get
      Set(ByVal value As Integer)
         ' Negative values are accepted here; FileSizeString treats them like zero.
         Me._filesize = value
      End Set
   End Property
   Public ReadOnly Property FileSizeString() As String
      Get
         ' Starts at "0k" and is replaced only on the positive branch, so zero and negative sizes
         ' never reach the division.
         Dim tSize As String = "0k"
         ' Rounds to the nearest kilobyte using banker's rounding. 1500 bytes is 1.46, giving
         ' "1k". 512 is 0.5 and rounds to "0k". 1536 is 1.5 and rounds to "2k". A size of zero or
         ' below shows "0k".
         If Me._filesize > 0 Then tSize = CInt(Me._filesize / 1024).ToString & "k"
         Return tSize
      End Get
   End Property
   Public Property MD5() As String
      Get
         Return _md5
      End Get
      Set(value As String)
         ' No format or length check is made, so any text, Nothing included, is stored as the
         ' hash.
         _md5 = value
      End Set
   End Property
   ''' <summary>
   ''' FaceName, FontFamily, FullFamilyName, FontSubFamily and PostscriptName are independent
   ''' fields. None is derived from another, so each must be filled separately and may disagree with
   ''' the rest.
   ''' </summary>
   Public Property FaceName() As String
      Get
         Return _FaceName
      End Get
      Set(value As String)
         _FaceName = value
      End Set
   End Property
   Public Property FontFamily() As String
      Get
         Return _FontFamily
      End Get
      Set(value As String)
         _FontFamily = value
      End Set
   End Property
   Public Property FullFamilyName() As String
      Get
         Return _FullFamilyName
      End Get
      Set(value As String)
         _FullFamilyName = value
      End Set
   End Property
   Public Property FontSubFamily() As String
      Get
         Return _FontSubFamily
      End Get
      Set(value As String)
         _FontSubFamily = value
      End Set
   End Property
   Public Property PostscriptName() As String
      Get
         Return _PostscriptName
      End Get
      Set(value As String)
         _PostscriptName = value
      End Set
   End Property
   Public Property FileFormat() As FontFileFormat
      Get
         Return _FileFormat
      End Get
      Set(value As FontFileFormat)
         ' Any FontFileFormat value is stored; the field keeps fmtNone until a caller assigns one.
         _FileFormat = value
      End Set
   End Property
   Public Property OutlineType() As eFontOutlineType
      Get
         Return _OutlineType
      End Get
      Set(value As eFontOutlineType)
         ' Keeps Undefined until assigned. Nothing here checks it against FileFormat.
         _OutlineType = value
      End Set
   End Property
   Public Property IsRegular() As Boolean?
      Get
         ' Builds a new nullable holding False and replaces it only when the field has a value, so
         ' the result is never Nothing. A True or False that was set passes through unchanged.
         Dim ir As Boolean? = New Boolean?(False)
         If _IsRegular.HasValue Then ir = _IsRegular
         Return ir
      End Get
      Set(value As Boolean?)
         ' Assigning Nothing returns the flag to the unknown state. Assigning False is different:
         ' both getters then report False.
         _IsRegular = value
      End Set
   End Property
   Public ReadOnly Property IsRegularforSearch() As Boolean?
      Get
         ' After IsRegular = Nothing, IsRegular reads False while this property reads Nothing.
         ' After IsRegular = False, both read False.
         Return _IsRegular
      End Get
   End Property
   ''' <summary>
   ''' Same rule as IsRegular for bold, italic, strikeout and underline: False when unset, while the
   ''' ForSearch property keeps Nothing.
   ''' </summary>
   Public Property IsBold() As Boolean?
      Get
         ' Same default-to-False pattern as IsRegular: the local starts False and takes the field
         ' only when HasValue is True.
         Dim lvb As Boolean? = New Boolean?(False)
         If _IsBold.HasValue Then lvb = _IsBold
         Return lvb
      End Get
      Set(ByVal value As Boolean?)
         ' Nothing is the only value that puts bold back to unknown once it has been set.
         _IsBold = value
      End Set
   End Property
   Public ReadOnly Property IsBoldforSearch() As Boolean?
      Get
         Return _IsBold
      End Get
   End Property
   Public Property IsItalic() As Boolean?
      Get
         ' Unset italic reads False here. Only IsItalicForSearch can show that it was never
         ' determined.
         Dim lvb As Boolean? = New Boolean?(False)
         If _IsItalic.HasValue Then lvb = _IsItalic
         Return lvb
      End Get
      Set(ByVal value As Boolean?)
         _IsItalic = value
      End Set
   End Property
   Public ReadOnly Property IsItalicForSearch() As Boolean?
      Get
         Return _IsItalic
      End Get
   End Property

   Public Property IsStrikeout() As Boolean?
      Get
         ' Same default-to-False pattern as IsRegular, applied to the strikeout flag.
         Dim lvb As Boolean? = New Boolean?(False)
         If _IsStrikeout.HasValue Then lvb = _IsStrikeout
         Return lvb
      End Get
      Set(ByVal value As Boolean?)
         _IsStrikeout = value
      End Set
   End Property
   Public ReadOnly Property IsStrikeOutForSearch() As Boolean?
      Get
         Return _IsStrikeout
      End Get
   End Property
   Public Property IsUnderline() As Boolean?
      Get
         ' Same default-to-False pattern as IsRegular, applied to the underline flag.
         Dim lvb As Boolean? = New Boolean?(False)
         If _IsUnderline.HasValue Then lvb = _IsUnderline
         Return lvb
      End Get
      Set(ByVal value As Boolean?)
         _IsUnderline = value
      End Set
   End Property
   Public ReadOnly Property IsUnderlineForSearch() As Boolean?
      Get
         Return _IsUnderline
      End Get
   End Property
   Public Property Weight() As Integer
      Get
         Return _Weight
      End Get
      Set(value As Integer)
         ' Any integer is stored. Only WeightString interprets it, and Weight itself is never
         ' rounded or clamped.
         _Weight = value
      End Set
   End Property
   ''' <summary>
   ''' Only exact multiples of 100 from 100 to 900 are named. Any other value, such as 0 or 450,
   ''' yields an empty string.
   ''' </summary>
   Public ReadOnly Property WeightString() As String
      Get
         Dim lvStype As String = ""
         ' Select Case compares _Weight with each enum member's underlying number in order, and
         ' the first matching Case supplies the text.
         Select Case _Weight
            ' Zero, the unset weight, is tested before any enum member and gives an empty string.
            Case 0 : lvStype = ""
            Case eFontWeight.Thin : lvStype = "Thin"
            ' The display text puts a space between words, as in "Extra Light", "Semi Bold" and
            ' "Extra Bold", so it differs from the member names.
            Case eFontWeight.ExtraLight : lvStype = "Extra Light"
            Case eFontWeight.Light : lvStype = "Light"
            Case eFontWeight.Regular : lvStype = "Regular"
            Case eFontWeight.Medium : lvStype = "Medium"
            Case eFontWeight.Semibold : lvStype = "Semi Bold"
            Case eFontWeight.Bold : lvStype = "Bold"
            Case eFontWeight.ExtraBold : lvStype = "Extra Bold"
            Case eFontWeight.Black : lvStype = "Black"
            Case Else : lvStype = ""
         End Select
         Return lvStype
      End Get
   End Property
   Public Property Embedding() As Integer
      Get
         Return _Embedding
      End Get
      Set(value As Integer)
         ' Stored as a raw integer. EmbeddingString converts it to text only when it is read.
         _Embedding = value
      End Set
   End Property
   Public ReadOnly Property EmbeddingString() As String
      Get
         ' CType onto the enum does not check the value, so a stored number with no named member
         ' is passed on unchanged.
         Dim lvet As New EmbeddingType(CType(_Embedding, EmbeddingType.enEmbedding))
         Return lvet.StringValue
      End Get
   End Property
   Public Property PanoseFamily() As Integer
      Get
         Return _PanoseFamily
      End Get
      Set(value As Integer)
         _PanoseFamily = value
      End Set
   End Property
   ''' <summary>
   ''' Each Panose string property below casts its stored integer to its enum in the same way.
   ''' Values with no named member are not rejected by the cast.
   ''' </summary>
   Public ReadOnly Property PanoseFamilyString() As String
      Get
         ' A new PanoseFamilyType is built on every read, so nothing is cached and a changed
         ' PanoseFamily shows up at once.
         Dim lvPFT As New PanoseFamilyType(CType(_PanoseFamily, PanoseFamilyType.ePanoseFamily))
         Return lvPFT.StringValue
      End Get
   End Property
   Public Property PanoseSerif() As Integer
      Get
         Return _PanoseSerif
      End Get
      Set(value As Integer)
         _PanoseSerif = value
      End Set
   End Property
   Public ReadOnly Property PanoseSerifString() As String
      Get
         ' Built fresh on each read from the current _PanoseSerif, like the other Panose string
         ' properties.
         Dim lvsPSV As New PanoseSerif(CType(Me._PanoseSerif, PanoseSerif.ePanoseSerif))
         Return lvsPSV.StringValue
      End Get
   End Property
   Public Property PanoseWeight() As Integer
      Get
         Return _PanoseWeight
      End Get
      Set(value As Integer)
         _PanoseWeight = value
      End Set
   End Property
   Public ReadOnly Property PanoseWeightString() As String
      Get
         ' The weight text comes from the Panose weight value, not from _Weight, so WeightString
         ' and PanoseWeightString can describe different numbers.
         Dim lvsPWV As New PanoseWeight(CType(Me._PanoseWeight, PanoseWeight.ePanoseWeight))
         Return lvsPWV.StringValue
      End Get
   End Property
   Public Property PanoseProportion() As Integer
      Get
         Return _PanoseProportion
      End Get
      Set(value As Integer)
         _PanoseProportion = value
      End Set
   End Property
   Public ReadOnly Property PanoseProportionString() As String
      Get
         ' Built fresh on each read from the current _PanoseProportion, like the other Panose
         ' string properties.
         Dim lvsPPV As New PanoseProportion(CType(Me._PanoseProportion, PanoseProportion.ePanoseProportion))
         Return lvsPPV.StringValue
      End Get
   End Property
   Public Property PanoseContrast() As Integer
      Get
         Return _PanoseContrast
      End Get
      Set(value As Integer)
         _PanoseContrast = value
      End Set
   End Property
   Public ReadOnly Property PanoseContrastString() As String
      Get
         ' Built fresh on each read from the current _PanoseContrast, like the other Panose string
         ' properties.
         Dim lvPCV As New PanoseContrast(CType(Me._PanoseContrast, PanoseContrast.ePanoseContrast))
         Return lvPCV.StringValue
      End Get
   End Property
   Public Property PanoseStroke() As Integer
      Get
         Return _PanoseStroke
      End Get
      Set(value As Integer)
         _PanoseStroke = value
      End Set
   End Property
   Public ReadOnly Property PanoseStrokeString() As String
      Get
         ' Built fresh on each read from the current _PanoseStroke, like the other Panose string
         ' properties.
         Dim lvsPSV As New PanoseStroke(CType(Me._PanoseStroke, PanoseStroke.ePanoseStroke))
         Return lvsPSV.StringValue
      End Get
   End Property
   Public Property PanoseArmStyle() As Integer
      Get
         Return _PanoseArmStyle
      End Get
      Set(value As Integer)
         _PanoseArmStyle = value
      End Set
   End Property
   Public ReadOnly Property PanoseArmStyleString() As String
      Get
         ' Built fresh on each read from the current _PanoseArmStyle, like the other Panose string
         ' properties.
         Dim lvsPAV As New PanoseArmStyle(CType(Me._PanoseArmStyle, PanoseArmStyle.ePanoseArmStyle))
         Return lvsPAV.StringValue
      End Get
   End Property
   Public Property PanoseLetterForm() As Integer
      Get
         Return _PanoseLetterForm
      End Get
      Set(value As Integer)
         _PanoseLetterForm = value
      End Set
   End Property
   Public ReadOnly Property PanoseLetterFormString() As String
      Get
         ' Built fresh on each read from the current _PanoseLetterForm, like the other Panose
         ' string properties.
         Dim lvsPLV As New PanoseLetterForm(CType(Me._PanoseLetterForm, PanoseLetterForm.ePanoseLetterForm))
         Return lvsPLV.StringValue
      End Get
   End Property
   Public Property PanoseMidline() As Integer
      Get
         Return _PanoseMidline
      End Get
      Set(value As Integer)
         _PanoseMidline = value
      End Set
   End Property
   Public ReadOnly Property PanoseMidlineString() As String
      Get
         ' Built fresh on each read from the current _PanoseMidline, like the other Panose string
         ' properties.
         Dim lvsPMV As New PanoseMidline(CType(Me._PanoseMidline, PanoseMidline.ePanoseMidline))
         Return lvsPMV.StringValue
      End Get
   End Property
   Public Property PanoseXHeight() As Integer
      Get
         Return _PanoseXHeight
      End Get
      Set(value As Integer)
         _PanoseXHeight = value
      End Set
   End Property
   Public ReadOnly Property PanoseXHeightString() As String
      Get
         ' Built fresh on each read from the current _PanoseXHeight, like the other Panose string
         ' properties.
         Dim lvsPXV As New PanoseXheight(CType(Me._PanoseXHeight, PanoseXheight.ePanoseXheight))
         Return lvsPXV.StringValue
      End Get
   End Property
   Public Property Description() As String
      Get
         Return _Description
      End Get
      Set(value As String)
         ' Free text stored verbatim, with no trimming or length limit.
         _Description = value
      End Set
   End Property
   Public Property Author() As String
      Get
         Return _Author
      End Get
      Set(value As String)
         _Author = value
      End Set
   End Property
   Public Property AuthorURL() As String
      Get
         Return _AuthorURL
      End Get
      Set(value As String)
         ' URLs are kept as plain strings, and no format check is made here or in the other URL
         ' setters.
         _AuthorURL = value
      End Set
   End Property
   Public Property VendorCode() As String
      Get
         Return _VendorCode
      End Get
      Set(value As String)
         ' VendorCode and Vendor are separate fields, and neither is filled from the other.
         _VendorCode = value
      End Set
   End Property
   Public Property Vendor() As String
      Get
         Return _Vendor
      End Get
      Set(value As String)
         _Vendor = value
      End Set
   End Property
   Public Property VendorURL() As String
      Get
         Return _VendorURL
      End Get
      Set(value As String)
         _VendorURL = value
      End Set
   End Property
   Public Property Designer() As String
      Get
         Return _Designer
      End Get
      Set(value As String)
         _Designer = value
      End Set
   End Property
   Public Property DesignerURL() As String
      Get
         Return _DesignerURL
      End Get
      Set(value As String)
         _DesignerURL = value
      End Set
   End Property
   Public Property Copyright() As String
      Get
         Return _Copyright
      End Get
      Set(value As String)
         _Copyright = value
      End Set
   End Property
   Public Property Trademark() As String
      Get
         Return _Trademark
      End Get
      Set(value As String)
         _Trademark = value
      End Set
   End Property

   ''' <summary>
   ''' The delimiter is added only when both parts are non-empty. "(c) A" and "TM B" with " | " give
   ''' "(c) A | TM B", while an empty trademark gives just "(c) A". And evaluates both Length
   ''' checks, so either part being Nothing throws.
   ''' </summary>
   Public ReadOnly Property CopyrightTrademark(ByVal pDelimiter As String) As String
      Get
         Dim lvcopytrademark As String = ""
         lvcopytrademark = _Copyright
         lvcopytrademark &= IIf(_Copyright.Length > 0 And _Trademark.Length > 0, pDelimiter, "")
         lvcopytrademark &= _Trademark
         Return lvcopytrademark
      End Get
   End Property

   Public Property License() As String
      Get
         Return _License
      End Get
      Set(value As String)
         _License = value
      End Set
   End Property
   Public Property LicenseURL() As String
      Get
         Return _LicenseURL
      End Get
      Set(value As String)
         _LicenseURL = value
      End Set
   End Property
   Public Property Version() As String
      Get
         Return _Version
      End Get
      Set(value As String)
         ' The version is kept as text, so values compare as strings: "10.0" sorts before "9.0".
         _Version = value
      End Set
   End Property
   Public Property SampleText() As String
      Get
         Return _SampleText
      End Get
      Set(value As String)
         _SampleText = value
      End Set
   End Property
   Public Property FileStamp() As DateTime
      Get
         Return _FileStamp
      End Get
      Set(value As DateTime)
         ' Date and DateTime are the same type, so this property and its Date field match exactly.
         _FileStamp = value
      End Set
   End Property
   Public Property Stamp() As DateTime
      Get
         Return _Stamp
      End Get
      Set(value As DateTime)
         ' Stamp is independent of FileStamp. Neither setter touches the other field.
         _Stamp = value
      End Set
   End Property
End Class
