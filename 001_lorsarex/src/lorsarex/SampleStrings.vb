' Supplies fixed sample text for showing fonts: letter pairs, digits and symbols, a pangram, short
' lorem ipsum sentences and two long paragraphs. All members are Const, so they are shared, fixed
' when compiled and cannot be assigned at run time.
Namespace lorsarex
Public Class SampleStrings

	''' <summary>
	''' Each letter appears as an upper and lower case pair, 52 characters in all, so both cases of
	''' every Latin letter show side by side.
	''' </summary>
	Public Const Abc As String = "AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz"
	''' <summary>
	''' Built from the same digits and symbols as Numbers and Symbols below, joined by two spaces;
	''' the doubled quote in the second literal puts one double quote character at the start of that
	''' piece.
	''' </summary>
	Public Const NumbersAndSymbols As String = "1234567890  ~!@#$%^&*()_+|`-=\{}[]:;" & """'<>?,./"

	Public Const Numbers As String = "1234567890"
	''' <summary>
	''' Split into two literals so the double quote can be escaped by doubling; joining constants
	''' this way is evaluated at compile time.
	''' </summary>
	Public Const Symbols As String = "~!@#$%^&*()_+|`-=\{}[]:;" & """'<>?,./"

	Public Const FontName As String = "@fontname"
	''' <summary>
	''' Uses every letter of the alphabet, so one line exercises all 26 lower case glyphs.
	''' </summary>
	Public Const QuickBrownFox As String = "The quick brown fox jumps over the lazy dogs."
	Public Const LoremIpsum1 As String = "Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua."
	''' <summary>
	''' Some of these sentences end with a trailing space and some do not (LoremIpsum2 does,
	''' LoremIpsum1 does not), so joining them directly can run two sentences together.
	''' </summary>
	Public Const LoremIpsum2 As String = "Pellentesque congue pulvinar mauris. Morbi nulla sapien, pulvinar ac, tincidunt a, accumsan at, dui. "
	Public Const LoremIpsum3 As String = "Eleifend, nisi non fermentum posuere, pede quam venenatis sem, nec vestibulum nunc enim ac eros. "
	Public Const LoremIpsum4 As String = "Donec facilisis orci in leo. Curabitur ligula tellus, commodo id, hendrerit feugiat, vulputate placerat, sapien. "
	Public Const LoremIpsum5 As String = "Aliquam porta egestas nulla. In leo. Nunc laoreet, nulla ac tincidunt faucibus, neque neque tempor orci, eget convallis nibh felis et ipsum."
	Public Const LoremIpsum6 As String = "Nulla nec urna non quam imperdiet vulputate. Suspendisse convallis laoreet neque. "
	Public Const LoremIpsum7 As String = "Donec tempus augue a mi. Nam vel eros eget ante convallis molestie. Aliquam erat volutpat."
	Public Const LoremIpsum8 As String = "Quisque pretium. Sed rhoncus quam vel purus. Curabitur pulvinar tortor at pede."
	Public Const LoremIpsum9 As String = "Suspendisse iaculis cursus nulla. Cras rhoncus urna sit amet eros. Curabitur sed sapien id lectus convallis pellentesque."
	Public Const LoremIpsum10 As String = "Curabitur convallis. Cras vehicula turpis nec tellus. Aenean aliquam diam id elit. "
	Public Const LoremIpsum11 As String = "Integer eget mi vel orci vestibulum fringilla. Nunc quis libero quis nisl sodales porttitor."
	Public Const Paragraph1 As String = "Lorem ipsum dolor sit amet, consectetuer adipiscing elit. Nunc faucibus nisl nec enim. Fusce id pede et nunc consectetuer ultrices. Phasellus in nulla. In quam felis, rutrum sit amet, tincidunt sit amet, varius vitae, pede. Cras ac neque. Suspendisse potenti. Mauris semper ante eu libero. Vestibulum eu velit. Proin non purus. Vestibulum a elit. Curabitur dolor elit, vestibulum a, feugiat a, vulputate in, velit. Nunc nec nisi. Sed vulputate. Duis leo ante, egestas id, bibendum mollis, mattis quis, tortor. Morbi mi nisi, gravida eu, commodo vitae, laoreet nec, nunc. Nullam consequat mi id nisi. Ut elit. Duis in nulla a lectus pulvinar vehicula. In non velit eu justo congue mollis.@cr@crNunc mauris neque, pharetra eu, semper quis, accumsan et, mauris. Morbi vulputate euismod nunc. Cras euismod consequat orci. Sed tempor posuere lorem. Lorem ipsum dolor sit amet, consectetuer adipiscing elit. Duis et mi. Etiam bibendum, odio at porttitor imperdiet, elit massa cursus nunc, ut rutrum purus ipsum sit amet est. Aliquam nulla. Curabitur tellus sapien, consectetuer sodales, ultrices id, posuere sit amet, orci. Duis ultricies. Nullam tempor posuere tortor. Morbi ultricies orci in augue. Proin libero purus, luctus quis, mollis ut, sollicitudin vitae, nibh. Sed sollicitudin. Phasellus tempus condimentum massa. Nulla facilisi. Integer pellentesque, nisi eget dictum sodales, lorem massa auctor urna, at porttitor neque neque at diam. Sed interdum. Pellentesque pretium tristique nulla. "
	Public Const Paragraph2 As String = "Maecenas nibh pede, condimentum ac, consequat in, commodo vel, metus. Vivamus luctus, metus non volutpat dapibus, lectus leo vestibulum mauris, id commodo augue magna sed ligula. Mauris orci. Curabitur tortor sapien, laoreet mollis, placerat nec, sollicitudin ut, est. Sed et lorem. Etiam vel diam. Proin consequat sapien in odio. Donec dignissim malesuada nunc. Ut urna tellus, adipiscing non, venenatis a, consectetuer nec, erat. Aenean est nibh, convallis vel, porta id, egestas et, erat. Praesent suscipit convallis ligula. Sed semper bibendum libero. Fusce blandit vestibulum magna. Sed interdum. Nunc vel ipsum. In vel pede in lorem pharetra elementum. Sed ipsum. Curabitur pretium viverra arcu.@cr@crUt elementum molestie erat. In hac habitasse platea dictumst. Morbi nulla nulla, blandit a, bibendum et, egestas sollicitudin, nunc. Integer faucibus nisi vel felis. Maecenas consectetuer vestibulum nisi. Ut in turpis. Vestibulum sed magna. Class aptent taciti sociosqu ad litora torquent per conubia nostra, per inceptos hymenaeos. Fusce commodo. In hac habitasse platea dictumst. Etiam posuere dapibus nunc. Pellentesque pellentesque. Suspendisse mi elit, tempor id, dictum at, tincidunt ut, orci. Cras eleifend elementum mi. Nullam nec sem. Vivamus gravida imperdiet velit. Donec sollicitudin mauris quis turpis. Aliquam eu pede. Nunc ac erat sit amet lacus adipiscing auctor. Integer risus. "

End Class

End Namespace
