' Holds the built-in default for each application setting as a table of string pairs. Each pair is
' keyed by the text name of a SettingKey member. Everything is stored as text: numbers, flags,
' colors, window rectangles and long sample strings alike. Values are kept exactly as typed, so
' tokens such as "@date" and "@cr" stay literal. Nothing in this class replaces or expands them.
' Code that reads a setting must parse the text into the type it needs.
Imports System.Drawing.Color

Namespace WelteRia
''' <summary>
''' Has no methods and no instance state. The whole class is the single shared table below, so it
''' can be read without creating an instance.
''' </summary>
Public Class SettingDefaults
    ''' <summary>
    ''' Jagged array in which each inner array has exactly two elements. Index 0 is the key, made by
    ''' SettingKey member .ToString, so it is the enum member's name as spelled there. Index 1 is
    ''' the default value. The table gives no keyed access, so finding a default means comparing
    ''' index 0 of the entries in declaration order. Flags are written inconsistently: some are
    ''' "True"/"False" and others are "1"/"0", so each reader must parse the form its own key uses.
    ''' Window placements are four comma-separated integers, all "0" by default. Some defaults are
    ''' the empty string.
    ''' </summary>
    Public Shared Values()() As String = { _
       New String() {SettingKey.UserInterfaceFont.ToString, "Verdana"}, _
       New String() {SettingKey.UserInterfaceIcons.ToString, "1"}, _
       New String() {SettingKey.UserName.ToString, "[your name or company name]"}, _
       New String() {SettingKey.MainWindowPlacement.ToString, "0,0,0,0"}, _
       New String() {SettingKey.TabOrder.ToString, DEFAULT_TABORDER}, _
       New String() {SettingKey.SelectedTab.ToString, "60"}, _
       New String() {SettingKey.ShowFullPath.ToString, "False"}, _
       New String() {SettingKey.installedColNameWidth.ToString, "150"}, _
       New String() {SettingKey.installedColFamilyWidth.ToString, "60"}, _
       New String() {SettingKey.installedColFontFileWidth.ToString, "60"}, _
       New String() {SettingKey.installedColFontFileSizeWidth.ToString, "60"}, _
       New String() {SettingKey.installedColResourceFileWidth.ToString, "60"}, _
       New String() {SettingKey.installedColResourceFileSizeWidth.ToString, "60"}, _
       New String() {SettingKey.installedPropertySheetVisible.ToString, "True"}, _
       New String() {SettingKey.installedSplitterPos.ToString, "0"}, _
       New String() {SettingKey.fontfilesColNameWidth.ToString, "150"}, _
       New String() {SettingKey.fontfilesColFamilyWidth.ToString, "60"}, _
       New String() {SettingKey.fontfilesColFontFileWidth.ToString, "60"}, _
       New String() {SettingKey.fontfilesColFontFileSizeWidth.ToString, "60"}, _
       New String() {SettingKey.fontfilesColResourceFileWidth.ToString, "60"}, _
       New String() {SettingKey.fontfilesColResourceFileSizeWidth.ToString, "60"}, _
       New String() {SettingKey.fontfilesPropertySheetVisible.ToString, "True"}, _
       New String() {SettingKey.fontfilesSplitterTopPos.ToString, "0"}, _
       New String() {SettingKey.fontfilesSplitterBottomPos.ToString, "0"}, _
       New String() {SettingKey.fontgroupsColNameWidth.ToString, "150"}, _
       New String() {SettingKey.fontgroupsColFamilyWidth.ToString, "60"}, _
       New String() {SettingKey.fontgroupsColFontFileWidth.ToString, "60"}, _
       New String() {SettingKey.fontgroupsColFontFileSizeWidth.ToString, "60"}, _
       New String() {SettingKey.fontgroupsColResourceFileWidth.ToString, "60"}, _
       New String() {SettingKey.fontgroupsColResourceFileSizeWidth.ToString, "60"}, _
       New String() {SettingKey.fontgroupsPropertySheetVisible.ToString, "True"}, _
       New String() {SettingKey.fontgroupsSplitterTopPos.ToString, "0"}, _
       New String() {SettingKey.fontgroupsSplitterBottomPos.ToString, "0"}, _
       New String() {SettingKey.tabSingleCharValue.ToString, "65"}, _
       New String() {SettingKey.tabSinglePointSize.ToString, "120"}, _
       New String() {SettingKey.tabSingleForeColor.ToString, SystemColors.WindowText.ToArgb}, _
       New String() {SettingKey.tabSingleBackColor.ToString, SystemColors.Window.ToArgb}, _
       New String() {SettingKey.tabSingleDropShadow.ToString, "0"}, _
       New String() {SettingKey.tabMultiCharCharValue.ToString, "65"}, _
       New String() {SettingKey.tabMultiCharPointSize.ToString, "120"}, _
       New String() {SettingKey.tabMultiForeColor.ToString, SystemColors.WindowText.ToArgb}, _
       New String() {SettingKey.tabMultiBackColor.ToString, SystemColors.Window.ToArgb}, _
       New String() {SettingKey.tabMultiDropShadow.ToString, "0"}, _
       New String() {SettingKey.tabTextSampleText.ToString, "Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua."}, _
       New String() {SettingKey.tabTextPointSize.ToString, "60"}, _
       New String() {SettingKey.tabCompareTextSampleText.ToString, "AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz"}, _
       New String() {SettingKey.tabCompareTextPointSize.ToString, "48"}, _
       New String() {SettingKey.tabCompareSelectedTextSampleText.ToString, "AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz"}, _
       New String() {SettingKey.tabCompareSelectedTextPointSize.ToString, "48"}, _
       New String() {SettingKey.leftPanelWidth.ToString, "200"}, _
       New String() {SettingKey.NoisyDebug.ToString, "False"}, _
       New String() {SettingKey.PrintWindowPlacement.ToString, "0,0,0,0"}, _
       New String() {SettingKey.FontInstallWindowPlacement.ToString, "0,0,0,0"}, _
       New String() {SettingKey.FontUninstallWindowPlacement.ToString, "0,0,0,0"}, _
       New String() {SettingKey.AddToFontGroupWindowPlacement.ToString, "0,0,0,0"}, _
       New String() {SettingKey.CopyToFolderWindowPlacement.ToString, "0,0,0,0"}, _
       New String() {SettingKey.CopyToFolderTargetFolder.ToString, ""}, _
       New String() {SettingKey.MoveToFolderTargetFolder.ToString, ""}, _
       New String() {SettingKey.CopyToGroupTargetFolder.ToString, ""}, _
       New String() {SettingKey.MoveToGroupTargetFolder.ToString, ""}, _
       New String() {SettingKey.OptionShowAnsi.ToString, "1"}, _
       New String() {SettingKey.OptionShowUnicode.ToString, "1"}, _
       New String() {SettingKey.OptionShowDropShadow.ToString, "1"}, _
       New String() {SettingKey.OptionGridSize.ToString, "4"}, _
       New String() {SettingKey.OptionCharacterSet.ToString, "-1"}, _
       New String() {SettingKey.OptionVisualStyles.ToString, "1"}, _
       New String() {SettingKey.OptionFormFadeIn.ToString, "0"}, _
       New String() {SettingKey.OptionFormFadeOut.ToString, "0"}, _
       New String() {SettingKey.SampleSheetPrintFontName.ToString, "1"}, _
       New String() {SettingKey.SampleSheetPrintFontType.ToString, "1"}, _
       New String() {SettingKey.SampleSheetPrintFileName.ToString, "1"}, _
       New String() {SettingKey.SampleSheetPrintFileSize.ToString, "1"}, _
       New String() {SettingKey.SampleSheetPrintFullPath.ToString, "1"}, _
       New String() {SettingKey.SampleSheetPrintPageNumbers.ToString, "1"}, _
       New String() {SettingKey.SampleSheetLeftFooter.ToString, ""}, _
       New String() {SettingKey.SampleSheetRightFooter.ToString, "@date"}, _
       New String() {SettingKey.SampleText1.ToString, "AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz"}, _
       New String() {SettingKey.SampleText2.ToString, "1234567890"}, _
       New String() {SettingKey.SampleText3.ToString, "~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./"}, _
       New String() {SettingKey.SampleText4.ToString, "Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua."}, _
       New String() {SettingKey.InventoryPrintFontName.ToString, "1"}, _
       New String() {SettingKey.InventoryPrintFontType.ToString, "1"}, _
       New String() {SettingKey.InventoryPrintFileName.ToString, "1"}, _
       New String() {SettingKey.InventoryPrintFileSize.ToString, "1"}, _
       New String() {SettingKey.InventoryPrintFullPath.ToString, "1"}, _
       New String() {SettingKey.InventoryPrintPageNumbers.ToString, "1"}, _
       New String() {SettingKey.InformationFontName.ToString, "Tahoma"}, _
       New String() {SettingKey.InventoryFontSize.ToString, "16"}, _
       New String() {SettingKey.InventoryInfoSize.ToString, "10"}, _
       New String() {SettingKey.SampleParagraph1.ToString, "Lorem ipsum dolor sit amet, consectetuer adipiscing elit. Nunc faucibus nisl nec enim. Fusce id pede et nunc consectetuer ultrices. Phasellus in nulla. In quam felis, rutrum sit amet, tincidunt sit amet, varius vitae, pede. Cras ac neque. Suspendisse potenti. Mauris semper ante eu libero. Vestibulum eu velit. Proin non purus. Vestibulum a elit. Curabitur dolor elit, vestibulum a, feugiat a, vulputate in, velit. Nunc nec nisi. Sed vulputate. Duis leo ante, egestas id, bibendum mollis, mattis quis, tortor. Morbi mi nisi, gravida eu, commodo vitae, laoreet nec, nunc. Nullam consequat mi id nisi. Ut elit. Duis in nulla a lectus pulvinar vehicula. In non velit eu justo congue mollis.@cr@crNunc mauris neque, pharetra eu, semper quis, accumsan et, mauris. Morbi vulputate euismod nunc. Cras euismod consequat orci. Sed tempor posuere lorem. Lorem ipsum dolor sit amet, consectetuer adipiscing elit. Duis et mi. Etiam bibendum, odio at porttitor imperdiet, elit massa cursus nunc, ut rutrum purus ipsum sit amet est. Aliquam nulla. Curabitur tellus sapien, consectetuer sodales, ultrices id, posuere sit amet, orci. Duis ultricies. Nullam tempor posuere tortor. Morbi ultricies orci in augue. Proin libero purus, luctus quis, mollis ut, sollicitudin vitae, nibh. Sed sollicitudin. Phasellus tempus condimentum massa. Nulla facilisi. Integer pellentesque, nisi eget dictum sodales, lorem massa auctor urna, at porttitor neque neque at diam. Sed interdum. Pellentesque pretium tristique nulla. "}, _
       New String() {SettingKey.SampleParagraph2.ToString, "Maecenas nibh pede, condimentum ac, consequat in, commodo vel, metus. Vivamus luctus, metus non volutpat dapibus, lectus leo vestibulum mauris, id commodo augue magna sed ligula. Mauris orci. Curabitur tortor sapien, laoreet mollis, placerat nec, sollicitudin ut, est. Sed et lorem. Etiam vel diam. Proin consequat sapien in odio. Donec dignissim malesuada nunc. Ut urna tellus, adipiscing non, venenatis a, consectetuer nec, erat. Aenean est nibh, convallis vel, porta id, egestas et, erat. Praesent suscipit convallis ligula. Sed semper bibendum libero. Fusce blandit vestibulum magna. Sed interdum. Nunc vel ipsum. In vel pede in lorem pharetra elementum. Sed ipsum. Curabitur pretium viverra arcu.@cr@crUt elementum molestie erat. In hac habitasse platea dictumst. Morbi nulla nulla, blandit a, bibendum et, egestas sollicitudin, nunc. Integer faucibus nisi vel felis. Maecenas consectetuer vestibulum nisi. Ut in turpis. Vestibulum sed magna. Class aptent taciti sociosqu ad litora torquent per conubia nostra, per inceptos hymenaeos. Fusce commodo. In hac habitasse platea dictumst. Etiam posuere dapibus nunc. Pellentesque pellentesque. Suspendisse mi elit, tempor id, dictum at, tincidunt ut, orci. Cras eleifend elementum mi. Nullam nec sem. Vivamus gravida imperdiet velit. Donec sollicitudin mauris quis turpis. Aliquam eu pede. Nunc ac erat sit amet lacus adipiscing auctor. Integer risus. "}, _
       New String() {SettingKey.InventoryTitle.ToString, "Font Catalog"}, _
       New String() {SettingKey.InventorySampleText1.ToString, "AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz"}, _
       New String() {SettingKey.InventorySampleText2.ToString, "1234567890"}, _
       New String() {SettingKey.InventorySampleText3.ToString, "~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./"}, _
       New String() {SettingKey.InventorySampleText4.ToString, "Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua."}, _
       New String() {SettingKey.InventoryLeftFooter.ToString, ""}, _
       New String() {SettingKey.InventoryRightFooter.ToString, "@date"}, _
       New String() {SettingKey.FontInstallTargetFolder.ToString, 0}, _
       New String() {SettingKey.FontInstallTargetFolderPath.ToString, ""}, _
       New String() {SettingKey.FontInstallCreateLog.ToString, "1"}, _
       New String() {SettingKey.FontInstallShowLog.ToString, "0"}, _
       New String() {SettingKey.FontUninstallTargetFolder.ToString, 0}, _
       New String() {SettingKey.FontUinstallTargetCopyPath.ToString, ""}, _
       New String() {SettingKey.FontUinstallTargetMovePath.ToString, ""}, _
       New String() {SettingKey.FontUninstallCreateLog.ToString, "1"}, _
       New String() {SettingKey.FontUninstallShowLog.ToString, "0"}, _
       New String() {SettingKey.AddToFontGroupCreateLog.ToString, "1"}, _
       New String() {SettingKey.AddToFontGroupShowLog.ToString, "0"}, _
       New String() {SettingKey.UserQuote1.ToString, "Pellentesque congue pulvinar mauris. Morbi nulla sapien, pulvinar ac, tincidunt a, accumsan at, dui. "}, _
       New String() {SettingKey.UserQuote2.ToString, "Eleifend, nisi non fermentum posuere, pede quam venenatis sem, nec vestibulum nunc enim ac eros. "}, _
       New String() {SettingKey.UserQuote3.ToString, "Donec facilisis orci in leo. Curabitur ligula tellus, commodo id, hendrerit feugiat, vulputate placerat, sapien. "}, _
       New String() {SettingKey.UserQuote4.ToString, "Aliquam porta egestas nulla. In leo. Nunc laoreet, nulla ac tincidunt faucibus, neque neque tempor orci, eget convallis nibh felis et ipsum."}, _
       New String() {SettingKey.UserQuote5.ToString, "Nulla nec urna non quam imperdiet vulputate. Suspendisse convallis laoreet neque. "}, _
       New String() {SettingKey.UserQuote6.ToString, "Donec tempus augue a mi. Nam vel eros eget ante convallis molestie. Aliquam erat volutpat."}, _
       New String() {SettingKey.UserQuote7.ToString, "Quisque pretium. Sed rhoncus quam vel purus. Curabitur pulvinar tortor at pede."}, _
       New String() {SettingKey.UserQuote8.ToString, "Suspendisse iaculis cursus nulla. Cras rhoncus urna sit amet eros. Curabitur sed sapien id lectus convallis pellentesque."}, _
       New String() {SettingKey.cflFontName.ToString, "1"}, _
       New String() {SettingKey.cflFontType.ToString, "1"}, _
       New String() {SettingKey.cflFontFileName.ToString, "1"}, _
       New String() {SettingKey.cflFontFileSize.ToString, "0"}, _
       New String() {SettingKey.cflResourceFile.ToString, "0"}, _
       New String() {SettingKey.cflResourceFileSize.ToString, "0"}, _
       New String() {SettingKey.cflDelimiter.ToString, "9"}, _
       New String() {SettingKey.cflFullPath.ToString, "0"}, _
       New String() {SettingKey.MsgShowPostscriptPrintWarning.ToString, "1"}}

End Class
End Namespace
