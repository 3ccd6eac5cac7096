Imports System.Drawing.Printing


Namespace lorsarex.bralerel.printing
Module printing
    'Print job related
    '----------------------------------------------------------------------------------------
    Public Function IsValidPaperSize() As Boolean  'Check for A4/Letter
        ' A failure reading the default page settings, such as when no printer is installed, gives
        ' False instead of an exception.
        Dim hasValidPS As Boolean = False
        Dim ps As PaperKind = PaperKind.Custom
        Dim aValidPS As PaperKind() = {PaperKind.A4, PaperKind.A4Small, PaperKind.A4Transverse, PaperKind.Letter, PaperKind.LetterSmall, PaperKind.LetterTransverse}

        Try
            ps = oGlobal.PrinterSettings.DefaultPageSettings.PaperSize.Kind
            ' Only the six A4 and Letter kinds in the list count; Custom and every other kind give
            ' False.
            hasValidPS = (Array.IndexOf(aValidPS, ps) > -1)
        Catch ex As Exception
            hasValidPS = False
        End Try
        Return hasValidPS
    End Function

    Public Function IsA4Paper() As Boolean  'Check for A4 only
        Dim pk As PaperKind = PaperKind.Custom
        Dim pn As String = ""
        Dim isA4 As Boolean = False

        pn = oGlobal.PrinterSettings.DefaultPageSettings.PaperSize.PaperName.ToUpper
        pk = oGlobal.PrinterSettings.DefaultPageSettings.PaperSize.Kind

        ' A paper whose name contains A4 in any letter case also counts, even when its kind is not
        ' A4.
        isA4 = (pn.IndexOf("A4") > -1) Or (pk = PaperKind.A4)

        Return isA4
    End Function

    Public Function GetPrinterInformationString() As String
        Dim s As String = Nothing
        Dim ps As PrinterSettings = Nothing
        Dim pg As PageSettings = Nothing

        ' If the settings cannot be read, one fixed line is returned instead of the four-line
        ' report.
        Try
            ps = oGlobal.PrinterSettings
            pg = oGlobal.PrinterSettings.DefaultPageSettings
        Catch ex As Exception
            s = "Printer name: No printer installd"
            Return s
        End Try

        ' {0} is the line break after each field; {1} to {4} follow the argument order of the
        ' Format call below.
        s = "Printer name: {1}{0}"
        s &= "Paper size (kind): {2}{0}"
        s &= "Paper size (name): {3}{0}"
        s &= "Is landscape: {4}{0}"

        s = String.Format(s, vbCrLf, ps.PrinterName, pg.PaperSize.Kind,
             pg.PaperSize.PaperName, pg.Landscape)

        Return s
    End Function
End Module
End Namespace
