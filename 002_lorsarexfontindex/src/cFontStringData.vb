''' <summary>
''' Text fields read from a font. Unlike cFontIndexRow, most of these are public fields rather than
''' properties.
''' </summary>
Public Class cFontStringData
   ''' <summary>
   ''' _Vendor is private and reached only through pVendor. _VendorURL is public and also wrapped by
   ''' pVendorURL, so writing through either changes the same value.
   ''' </summary>
   Private _Vendor As String = ""
   Public _VendorURL As String = ""
   Public Designer As String = ""
   Public DesignerURL As String = ""
   Public Description As String = ""
   Public Copyright As String = ""
   Public Trademark As String = ""
   Public License As String = ""
   Public Version As String = ""
   ''' <summary>
   ''' Embedding is text here, whereas cFontIndexRow keeps embedding as an Integer.
   ''' </summary>
   Public Embedding As String = ""

   Public Property pVendor() As String
      Get
         Return _Vendor
      End Get
      Set(value As String)
         _Vendor = value
      End Set
   End Property
   Public Property pVendorURL() As String
      Get
         Return _VendorURL
      End Get
      Set(value As String)
         _VendorURL = value
      End Set
   End Property
   Public ReadOnly Property pCopyrightTrademark(ByVal pDelimiter As String) As String
      Get
         Dim lvcopytrademark As String = ""
         ' Copies both fields into locals, then joins them as cFontIndexRow does. A Nothing field
         ' makes the Length call throw.
         Dim lvCopy As String = Copyright
         Dim lvTrademark As String = Trademark
         lvcopytrademark = lvCopy
         lvcopytrademark &= IIf(lvCopy.Length > 0 And lvTrademark.Length > 0, pDelimiter, "")
         lvcopytrademark &= lvTrademark
         Return lvcopytrademark
      End Get
   End Property


End Class
