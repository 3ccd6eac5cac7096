' Supplies font-type images for the interface: a single icon chosen by font kind and size, and
' small and large ImageLists keyed by name. Each routine reads the UserInterfaceIcons setting. A
' value of 2 picks one resource set; any other value, or a failure while reading, picks the
' alternate set whose resource names end in xp. Both sets use the same keys within each list, so
' lookups by key work with either set.
Option Strict On
Option Explicit On

Namespace WelteRia
Module modImageList
	
	''' <summary>
	''' Returns Nothing for any document kind or size not listed. The two OpenType kinds share one
	''' image in each set.
	''' </summary>
	Public Function GetDocumentIcon(ByVal pDocument As FontDocumentIcon, ByVal pSize As IconSize) As System.Drawing.Image
		
		Dim tempImg As System.Drawing.Image = Nothing
		Dim IsXP As Boolean = False
		Try
			' The default is 1 when the setting is missing. The Catch also covers oGlobal not yet
			' existing, which falls back to the xp resources.
			IsXP = (oGlobal.Settings.GetInt(SettingKey.UserInterfaceIcons, 1) = 2)
		Catch ex As Exception
			IsXP = False
		End Try
		
		If IsXP Then
			Select Case pDocument
				Case FontDocumentIcon.ftypeOpenTypeOutline
					Select Case pSize
						Case IconSize.Small16
							tempImg = My.Resources.Resources.opentype16
						Case IconSize.Medium32
							tempImg = My.Resources.Resources.opentype32
					End Select
				Case FontDocumentIcon.ftypeOpenTypeTrueType
					Select Case pSize
						Case IconSize.Small16
							tempImg = My.Resources.Resources.opentype16
						Case IconSize.Medium32
							tempImg = My.Resources.Resources.opentype32
					End Select
				Case FontDocumentIcon.ftypeTrueType
					Select Case pSize
						Case IconSize.Small16
							tempImg = My.Resources.Resources.truetype16
						Case IconSize.Medium32
							tempImg = My.Resources.Resources.truetype32
					End Select
				Case FontDocumentIcon.ftypeType1
					Select Case pSize
						Case IconSize.Small16
							tempImg = My.Resources.Resources.typeone16
						Case IconSize.Medium32
							tempImg = My.Resources.Resources.typeone32
					End Select
			End Select
		Else
			Select Case pDocument
				Case FontDocumentIcon.ftypeOpenTypeOutline
					Select Case pSize
						Case IconSize.Small16
							tempImg = My.Resources.Resources.opentype16xp
						Case IconSize.Medium32
							tempImg = My.Resources.Resources.opentype32xp
					End Select
				Case FontDocumentIcon.ftypeOpenTypeTrueType
					Select Case pSize
						Case IconSize.Small16
							tempImg = My.Resources.Resources.opentype16xp
						Case IconSize.Medium32
							tempImg = My.Resources.Resources.opentype32xp
					End Select
				Case FontDocumentIcon.ftypeTrueType
					Select Case pSize
						Case IconSize.Small16
							tempImg = My.Resources.Resources.truetype16xp
						Case IconSize.Medium32
							tempImg = My.Resources.Resources.truetype32xp
					End Select
				Case FontDocumentIcon.ftypeType1
					Select Case pSize
						Case IconSize.Small16
							tempImg = My.Resources.Resources.typeone16xp
						Case IconSize.Medium32
							tempImg = My.Resources.Resources.typeone32xp
					End Select
			End Select
			
		End If
		
		Return tempImg
		
	End Function
	
	
	''' <summary>
	''' Builds a list of eight images at the ImageList default size of 16 by 16 pixels, with 32-bit
	''' colour so alpha edges are kept.
	''' </summary>
	Public Function GetSmallImageList() As System.Windows.Forms.ImageList
		
		Dim tempISmall As New System.Windows.Forms.ImageList
		Dim IsXP As Boolean = False
		
		With tempISmall
			.TransparentColor = System.Drawing.Color.Transparent
			.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
		End With
		
		Try
			IsXP = (oGlobal.Settings.GetInt(SettingKey.UserInterfaceIcons, 1) = 2)
		Catch ex As Exception
			IsXP = False
		End Try
		
		If IsXP Then
			With tempISmall
				.Images.Add("question", My.Resources.Resources.unknown_font16x16)
				.Images.Add("truetype", My.Resources.Resources.truetype16)
				.Images.Add("typeone", My.Resources.Resources.typeone16)
				.Images.Add("opentypeo", My.Resources.Resources.opentype16)
				' The two OpenType outline kinds get separate keys that hold the same image.
				.Images.Add("opentypett", My.Resources.Resources.opentype16)
				.Images.Add("windows", My.Resources.Resources.windows16x16)
				' The check and cross images are the same in both sets.
				.Images.Add("check", My.Resources.Resources.greencheck16)
				.Images.Add("redcross", My.Resources.Resources.redcross16)
			End With
		Else
			With tempISmall
			
				.Images.Add("question", My.Resources.Resources.xpunknown_font16x16)
				.Images.Add("truetype", My.Resources.Resources.truetype16xp)
				.Images.Add("typeone", My.Resources.Resources.typeone16xp)
				.Images.Add("opentypeo", My.Resources.Resources.opentype16xp)
				.Images.Add("opentypett", My.Resources.Resources.opentype16xp)
				.Images.Add("windows", My.Resources.Resources.xpwindows16x16)
				.Images.Add("check", My.Resources.Resources.greencheck16)
				.Images.Add("redcross", My.Resources.Resources.redcross16)
			End With
		End If
		
		Return tempISmall
		
	End Function
	
	
	''' <summary>
	''' Builds a list of six images at 32 by 32 pixels; unlike the small list, it has no check or
	''' cross entries.
	''' </summary>
	Public Function GetLargeImageList() As System.Windows.Forms.ImageList
		
		Dim tempILarge As New System.Windows.Forms.ImageList
		Dim IsXP As Boolean = False
		
		With tempILarge
			.TransparentColor = System.Drawing.Color.Transparent
			.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
			.ImageSize = New System.Drawing.Size(32, 32)
		End With
		
		Try
			IsXP = (oGlobal.Settings.GetInt(SettingKey.UserInterfaceIcons) = 2)
		Catch ex As Exception
			IsXP = False
		End Try
		
		If IsXP Then
			With tempILarge
				.Images.Add("question", My.Resources.Resources.unknown_font32x32)
				.Images.Add("truetype", My.Resources.Resources.truetype32)
				.Images.Add("typeone", My.Resources.Resources.typeone32)
				.Images.Add("opentypeo", My.Resources.Resources.opentype32)
				.Images.Add("opentypett", My.Resources.Resources.opentype32)
				.Images.Add("windows", My.Resources.Resources.windows32x32)
			End With
		Else
			With tempILarge
				
				.Images.Add("question", My.Resources.Resources.xpunknown_font32x32)
				.Images.Add("truetype", My.Resources.Resources.truetype32xp)
				.Images.Add("typeone", My.Resources.Resources.typeone32xp)
				.Images.Add("opentypeo", My.Resources.Resources.opentype32xp)
				.Images.Add("opentypett", My.Resources.Resources.opentype32xp)
				.Images.Add("windows", My.Resources.Resources.xpwindows32x32)
			End With
		End If
		
		Return tempILarge
		
	End Function
	
	
End Module
End Namespace
