' Builds one fixed table of default settings, pairing each SettingKey name with its starting value
' as text. The shared constructor runs once, before Values is first read, and fills the table in a
' single pass, so nothing has to call it and nothing has to be set up first. Readers of Values get
' entries in the order they are added below. Values that are not already strings, such as enum
' members and ARGB colour integers, are turned into text as each pair array is built.
' Boolean-style settings are not stored in one way: some hold "False" and others hold "0" or "1",
' so code reading a key has to match that key's form.
Namespace lorsarex
Public Class SettingDefaults
  ''' <summary>
  ''' Each inner array has exactly two elements, the key name at index 0 and the default value at
  ''' index 1. The field is public and shared, so any caller can replace or change the table for the
  ''' whole application.
  ''' </summary>
  Public Shared Values As String()()
  ''' <summary>
  ''' The runtime runs a shared constructor at most once per application domain, before the first
  ''' use of the class's shared members, so Values is already filled when it is first read.
  ''' </summary>
  Shared Sub New()
    ' A growable list is used so pairs can be added one after another without counting them first;
    ' it is turned into a fixed array at the end.
    Dim c As New List(Of String())
    ' Each key is stored by its enum member name through ToString, not its numeric value, so
    ' lookups match on text such as "UserInterfaceFont".
    c.Add({SettingKey.UserInterfaceFont.ToString, "Verdana"})
    c.Add({SettingKey.UserInterfaceIcons.ToString, "0"})
    c.Add({SettingKey.UserName.ToString, "[your name or company name]"})
    c.Add({SettingKey.MinimizeToTray.ToString, "0"})
    c.Add({SettingKey.MainWindowPlacement.ToString, "0,0,0,0"})
    ' The enum member is converted to text by the array's String element type, which gives its
    ' numeric value as digits, not the member name as on the PrintWhat entry further down.
    c.Add({SettingKey.MainWindowState.ToString, FormWindowState.Normal})
    ' The default comes from the DEFAULT_TABORDER constant, so changing that constant changes this
    ' default too.
    c.Add({SettingKey.TabOrder.ToString, DEFAULT_TABORDER})
    c.Add({SettingKey.SelectedTab.ToString, "60"})
    c.Add({SettingKey.ShowFullPath.ToString, "False"})
    ' Like MainWindowState, this enum value goes into the table as its numeric text.
    c.Add({SettingKey.SelectionMode.ToString, eLvSelectionMode.Classic})
    c.Add({SettingKey.installedPropertySheetVisible.ToString, "False"})
    c.Add({SettingKey.installedSplitterPos.ToString, "0"}) '0 for right edge and <0 for left edge
    c.Add({SettingKey.fontfilesPropertySheetVisible.ToString, "False"})
    c.Add({SettingKey.fontfilesSplitterTopPos.ToString, "0"}) '0 for right edge and <0 for left edge
    c.Add({SettingKey.fontfilesSplitterBottomPos.ToString, "0"}) '0 for right edge and <0 for left edge
    c.Add({SettingKey.fontgroupsPropertySheetVisible.ToString, "False"})
    c.Add({SettingKey.fontgroupsSplitterTopPos.ToString, "0"}) '0 for right edge and <0 for left edge
    c.Add({SettingKey.fontgroupsSplitterBottomPos.ToString, "0"}) '0 for right edge and <0 for left edge
    c.Add({SettingKey.searchPropertySheetVisible.ToString, "False"})
    c.Add({SettingKey.searchSplitterTopPos.ToString, "0"}) '0 for right edge and <0 for left edge
    c.Add({SettingKey.searchSplitterBottomPos.ToString, "0"}) '0 for right edge and <0 for left edge
    c.Add({SettingKey.tabSingleCharValue.ToString, "65"})
    c.Add({SettingKey.tabSinglePointSize.ToString, "120"})
    ' ToArgb gives a signed Integer that is stored as decimal text. It is read from the current
    ' system colours only once, when the shared constructor runs, so a later theme change does not
    ' alter this default.
    c.Add({SettingKey.tabSingleForeColor.ToString, SystemColors.WindowText.ToArgb})
    c.Add({SettingKey.tabSingleBackColor.ToString, SystemColors.Window.ToArgb})
    c.Add({SettingKey.tabMultiCharCharValue.ToString, "65"})
    c.Add({SettingKey.tabMultiCharPointSize.ToString, "36"})
    c.Add({SettingKey.tabMultiForeColor.ToString, SystemColors.WindowText.ToArgb})
    c.Add({SettingKey.tabMultiBackColor.ToString, SystemColors.Window.ToArgb})
    ' Several tab sample texts, SampleText4 and InventorySampleText4 begin with the same sentence.
    ' Each is a separate entry, so editing one leaves the others unchanged.
    c.Add({SettingKey.tabTextSampleText.ToString, "Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua."})
    c.Add({SettingKey.tabTextPointSize.ToString, "60"})
    c.Add({SettingKey.tabTextLetterCase.ToString, "0"}) '0 = normal, 1 = all caps, 2 = other
    c.Add({SettingKey.tabTextForeColor.ToString, SystemColors.WindowText.ToArgb})
    c.Add({SettingKey.tabTextBackColor.ToString, SystemColors.Window.ToArgb})
    c.Add({SettingKey.tabCompareTextSampleText.ToString, "AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz"})
    c.Add({SettingKey.tabCompareTextPointSize.ToString, "48"})
    c.Add({SettingKey.tabCompareSelectedTextSampleText.ToString, "AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz"})
    c.Add({SettingKey.tabCompareSelectedTextPointSize.ToString, "48"})
    c.Add({SettingKey.leftPanelWidth.ToString, "320"})
    c.Add({SettingKey.NoisyDebug.ToString, "False"})
    ' Each window placement default is four comma-separated numbers in the same form as
    ' MainWindowPlacement, so any code that splits these strings must expect four parts.
    c.Add({SettingKey.PrintWindowPlacement.ToString, "0,0,0,0"})
    c.Add({SettingKey.FontInstallWindowPlacement.ToString, "0,0,0,0"})
    c.Add({SettingKey.FontUninstallWindowPlacement.ToString, "0,0,0,0"})
    c.Add({SettingKey.AddToFontGroupWindowPlacement.ToString, "0,0,0,0"})
    c.Add({SettingKey.CopyToFolderWindowPlacement.ToString, "0,0,0,0"})
    c.Add({SettingKey.CopyToFolderTargetFolder.ToString, ""})
    c.Add({SettingKey.MoveToFolderTargetFolder.ToString, ""})
    c.Add({SettingKey.CopyToGroupTargetFolder.ToString, ""})
    c.Add({SettingKey.MoveToGroupTargetFolder.ToString, ""})
    c.Add({SettingKey.OptionSingleCharacterValueSize.ToString, "14"})
    c.Add({SettingKey.OptionShowAnsi.ToString, "1"})
    c.Add({SettingKey.OptionShowUnicode.ToString, "1"})
    c.Add({SettingKey.OptionShowDropShadow.ToString, "0"})
    c.Add({SettingKey.OptionGridSize.ToString, "6"})
    c.Add({SettingKey.OptionGridValueSize.ToString, "8"})
    c.Add({SettingKey.OptionCharacterSet.ToString, "199"})
    c.Add({SettingKey.OptionSubRange.ToString, "0"})
    c.Add({SettingKey.OptionFormFadeIn.ToString, "0"})
    c.Add({SettingKey.OptionFormFadeOut.ToString, "0"})
    c.Add({SettingKey.SampleSheetPrintFontName.ToString, "1"})
    c.Add({SettingKey.SampleSheetPrintFontType.ToString, "1"})
    c.Add({SettingKey.SampleSheetPrintFileName.ToString, "1"})
    c.Add({SettingKey.SampleSheetPrintFileSize.ToString, "1"})
    c.Add({SettingKey.SampleSheetPrintFullPath.ToString, "1"})
    c.Add({SettingKey.SampleSheetPrintPageNumbers.ToString, "1"})
    c.Add({SettingKey.SampleSheetInformationFont.ToString, "Tahoma"})
    c.Add({SettingKey.SampleSheetLeftFooter.ToString, ""})
    ' The "@date" marker is stored here as literal text; nothing in this class replaces it.
    c.Add({SettingKey.SampleSheetRightFooter.ToString, "@date"})
    c.Add({SettingKey.SampleText1.ToString, "AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz"})
    c.Add({SettingKey.SampleText2.ToString, "1234567890"})
    ' Inside a VB string literal a doubled quote stands for one quote character and the backslash
    ' needs no escape, so the stored text has a single " between ; and '.
    c.Add({SettingKey.SampleText3.ToString, "~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./"})
    c.Add({SettingKey.SampleText4.ToString, "Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua."})

    c.Add({SettingKey.InventoryPrintFontName.ToString, "1"})
    c.Add({SettingKey.InventoryPrintFontType.ToString, "1"})
    c.Add({SettingKey.InventoryPrintFileName.ToString, "1"})
    c.Add({SettingKey.InventoryPrintFileSize.ToString, "1"})
    c.Add({SettingKey.InventoryPrintFullPath.ToString, "1"})
    c.Add({SettingKey.InventoryPrintPageNumbers.ToString, "1"})
    c.Add({SettingKey.InventoryInformationFont.ToString, "Tahoma"})
    c.Add({SettingKey.InventoryFontSize.ToString, "16"})
    c.Add({SettingKey.InventoryInfoSize.ToString, "10"})
    ' The "@cr@cr" sequence is kept as plain characters in the stored paragraph; this table does
    ' no line-break expansion. The paragraph also ends with a trailing space.
    c.Add({SettingKey.SampleParagraph1.ToString, "Lorem ipsum dolor sit amet, consectetuer adipiscing elit. Nunc faucibus nisl nec enim. Fusce id pede et nunc consectetuer ultrices. Phasellus in nulla. In quam felis, rutrum sit amet, tincidunt sit amet, varius vitae, pede. Cras ac neque. Suspendisse potenti. Mauris semper ante eu libero. Vestibulum eu velit. Proin non purus. Vestibulum a elit. Curabitur dolor elit, vestibulum a, feugiat a, vulputate in, velit. Nunc nec nisi. Sed vulputate. Duis leo ante, egestas id, bibendum mollis, mattis quis, tortor. Morbi mi nisi, gravida eu, commodo vitae, laoreet nec, nunc. Nullam consequat mi id nisi. Ut elit. Duis in nulla a lectus pulvinar vehicula. In non velit eu justo congue mollis.@cr@crNunc mauris neque, pharetra eu, semper quis, accumsan et, mauris. Morbi vulputate euismod nunc. Cras euismod consequat orci. Sed tempor posuere lorem. Lorem ipsum dolor sit amet, consectetuer adipiscing elit. Duis et mi. Etiam bibendum, odio at porttitor imperdiet, elit massa cursus nunc, ut rutrum purus ipsum sit amet est. Aliquam nulla. Curabitur tellus sapien, consectetuer sodales, ultrices id, posuere sit amet, orci. Duis ultricies. Nullam tempor posuere tortor. Morbi ultricies orci in augue. Proin libero purus, luctus quis, mollis ut, sollicitudin vitae, nibh. Sed sollicitudin. Phasellus tempus condimentum massa. Nulla facilisi. Integer pellentesque, nisi eget dictum sodales, lorem massa auctor urna, at porttitor neque neque at diam. Sed interdum. Pellentesque pretium tristique nulla. "})
    c.Add({SettingKey.SampleParagraph2.ToString, "Maecenas nibh pede, condimentum ac, consequat in, commodo vel, metus. Vivamus luctus, metus non volutpat dapibus, lectus leo vestibulum mauris, id commodo augue magna sed ligula. Mauris orci. Curabitur tortor sapien, laoreet mollis, placerat nec, sollicitudin ut, est. Sed et lorem. Etiam vel diam. Proin consequat sapien in odio. Donec dignissim malesuada nunc. Ut urna tellus, adipiscing non, venenatis a, consectetuer nec, erat. Aenean est nibh, convallis vel, porta id, egestas et, erat. Praesent suscipit convallis ligula. Sed semper bibendum libero. Fusce blandit vestibulum magna. Sed interdum. Nunc vel ipsum. In vel pede in lorem pharetra elementum. Sed ipsum. Curabitur pretium viverra arcu.@cr@crUt elementum molestie erat. In hac habitasse platea dictumst. Morbi nulla nulla, blandit a, bibendum et, egestas sollicitudin, nunc. Integer faucibus nisi vel felis. Maecenas consectetuer vestibulum nisi. Ut in turpis. Vestibulum sed magna. Class aptent taciti sociosqu ad litora torquent per conubia nostra, per inceptos hymenaeos. Fusce commodo. In hac habitasse platea dictumst. Etiam posuere dapibus nunc. Pellentesque pellentesque. Suspendisse mi elit, tempor id, dictum at, tincidunt ut, orci. Cras eleifend elementum mi. Nullam nec sem. Vivamus gravida imperdiet velit. Donec sollicitudin mauris quis turpis. Aliquam eu pede. Nunc ac erat sit amet lacus adipiscing auctor. Integer risus. "})
    c.Add({SettingKey.InventoryTitle.ToString, "Font Catalog"})
    c.Add({SettingKey.InventorySampleText1.ToString, "AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz"})
    c.Add({SettingKey.InventorySampleText2.ToString, "1234567890"})
    c.Add({SettingKey.InventorySampleText3.ToString, "~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./"})
    c.Add({SettingKey.InventorySampleText4.ToString, "Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua."})
    c.Add({SettingKey.InventoryLeftFooter.ToString, ""})
    c.Add({SettingKey.InventoryRightFooter.ToString, "@date"})

    ' This enum value is also converted to its numeric text, in the same way as the other enum
    ' values in the table.
    c.Add({SettingKey.FontInstallTargetFolder.ToString, FontInstallTargetOption.nSystemFolder})
    c.Add({SettingKey.FontInstallTargetFolderPath.ToString, ""})
    c.Add({SettingKey.FontInstallCreateLog.ToString, "1"})
    c.Add({SettingKey.FontInstallShowLog.ToString, "0"})
    c.Add({SettingKey.FontUninstallTargetFolder.ToString, FontUninstallTargetOption.nDeleteFonts}) '0 = user font folder, 1 = folder to copy fonts into, 2 = folder to move fonts into
    ' The key names FontUinstallTargetCopyPath and FontUinstallTargetMovePath are spelled this way
    ' in SettingKey, and the stored key text copies that spelling exactly.
    c.Add({SettingKey.FontUinstallTargetCopyPath.ToString, ""})
    c.Add({SettingKey.FontUinstallTargetMovePath.ToString, ""})
    c.Add({SettingKey.FontUninstallCreateLog.ToString, "1"})
    c.Add({SettingKey.FontUninstallShowLog.ToString, "0"})
    c.Add({SettingKey.AddToFontGroupCreateLog.ToString, "1"})
    c.Add({SettingKey.AddToFontGroupShowLog.ToString, "0"})

    ' Most of the UserQuote defaults end with a trailing space. That space is part of the stored
    ' value and is kept wherever the value is used as is.
    c.Add({SettingKey.UserQuote1.ToString, "Pellentesque congue pulvinar mauris. Morbi nulla sapien, pulvinar ac, tincidunt a, accumsan at, dui. "})
    c.Add({SettingKey.UserQuote2.ToString, "Eleifend, nisi non fermentum posuere, pede quam venenatis sem, nec vestibulum nunc enim ac eros. "})
    c.Add({SettingKey.UserQuote3.ToString, "Donec facilisis orci in leo. Curabitur ligula tellus, commodo id, hendrerit feugiat, vulputate placerat, sapien. "})
    c.Add({SettingKey.UserQuote4.ToString, "Aliquam porta egestas nulla. In leo. Nunc laoreet, nulla ac tincidunt faucibus, neque neque tempor orci, eget convallis nibh felis et ipsum."})
    c.Add({SettingKey.UserQuote5.ToString, "Nulla nec urna non quam imperdiet vulputate. Suspendisse convallis laoreet neque. "})
    c.Add({SettingKey.UserQuote6.ToString, "Donec tempus augue a mi. Nam vel eros eget ante convallis molestie. Aliquam erat volutpat."})
    c.Add({SettingKey.UserQuote7.ToString, "Quisque pretium. Sed rhoncus quam vel purus. Curabitur pulvinar tortor at pede."})
    c.Add({SettingKey.UserQuote8.ToString, "Suspendisse iaculis cursus nulla. Cras rhoncus urna sit amet eros. Curabitur sed sapien id lectus convallis pellentesque."})

    ' The default field list is one string with items separated by a comma and a space, so code
    ' splitting it has to trim the space or split on ", ".
    c.Add({SettingKey.cflFields.ToString, "Name, Font Type, Font File"})
    c.Add({SettingKey.cflDelimiter.ToString, "9"})
    c.Add({SettingKey.cflFullPath.ToString, "0"})
    c.Add({SettingKey.cflHeaderRow.ToString, "1"})

    c.Add({SettingKey.MsgShowPostscriptPrintWarning.ToString, "1"})
    c.Add({SettingKey.MsgShowPfbFileWarning.ToString, "1"})

    c.Add({SettingKey.MenuStyle.ToString, "0"})
    c.Add({SettingKey.ToolbarStyle.ToString, "0"})
    c.Add({SettingKey.Windows7ShowHiddenFonts.ToString, "0"})
    c.Add({SettingKey.ProtectSystemFonts.ToString, "1"})


    c.Add({SettingKey.PaneCaptionColor1.ToString, ""})
    c.Add({SettingKey.PaneCaptionColor2.ToString, ""})
    c.Add({SettingKey.PaneCaptionColorText.ToString, ""})

    ' Unlike the other enum defaults, this one calls ToString, so the stored value is the member
    ' name "Catalog" and not a number. Code that reads it must parse a name here but digits for
    ' the other enum-based keys.
    c.Add({SettingKey.PrintWhat.ToString, ePrintWhat.Catalog.ToString})
    c.Add({SettingKey.PrintCatalogStyle.ToString, "0"})
    c.Add({SettingKey.PrintSort.ToString, "0"})
    c.Add({SettingKey.PrintSortDirection.ToString, "0"})

    ' The startup refresh flag uses the "1"/"0" form, not "True"/"False".
    c.Add({SettingKey.IndexRefreshOnStartup.ToString, "1"})
    c.Add({SettingKey.IndexFolderListCSV.ToString, ""})

    ' ToArray copies the list into a fixed-length array, so Values holds exactly the pairs added
    ' above, in that order. The list does not check for repeated keys, so adding one twice would
    ' leave two entries, and which one a reader finds depends on how it searches.
    Values = c.ToArray
  End Sub

  Public Sub getcolor()

  End Sub
End Class
End Namespace
