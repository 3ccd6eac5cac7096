' Inspects the default page of oGlobal.PrinterSettings to classify its paper and to describe the
' printer in text. cPrintRegistry prints registry editor entries page by page, keeping its
' position in a field between PrintPage events.
Imports System.Drawing.Printing


Namespace lorsarex.bralerel.printing
Module printing
    'Print job related
    '----------------------------------------------------------------------------------------
    Public Function IsValidPaperSize() As Boolean  'Check for A4/Letter
        Dim hasValidPS As Boolean = False
        Dim ps As PaperKind = PaperKind.Custom
        ' The six A4 and Letter kinds that are accepted, including their small and transverse
        ' variants.
        Dim aValidPS As PaperKind() = {PaperKind.A4, PaperKind.A4Small, PaperKind.A4Transverse, PaperKind.Letter, PaperKind.LetterSmall, PaperKind.LetterTransverse}

        Try
            ps = oGlobal.PrinterSettings.DefaultPageSettings.PaperSize.Kind
            ' IndexOf returns -1 when the kind is not in the list, so any index above -1 means the
            ' kind is one of the six accepted.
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

        ' Unlike IsValidPaperSize, there is no Try here, so a failure reading the settings raises
        ' to the caller.
        pn = oGlobal.PrinterSettings.DefaultPageSettings.PaperSize.PaperName.ToUpper
        pk = oGlobal.PrinterSettings.DefaultPageSettings.PaperSize.Kind

        ' A name match is enough on its own. A paper whose Kind is Custom but whose name contains
        ' "A4" still returns True.
        isA4 = (pn.IndexOf("A4") > -1) Or (pk = PaperKind.A4)

        Return isA4
    End Function

    Public Function GetPrinterInformationString() As String
        Dim s As String = Nothing
        Dim ps As PrinterSettings = Nothing
        Dim pg As PageSettings = Nothing

        ' Only fetching the settings is guarded. The PaperSize and Landscape reads below run
        ' outside the Try.
        Try
            ps = oGlobal.PrinterSettings
            pg = oGlobal.PrinterSettings.DefaultPageSettings
        Catch ex As Exception
            s = "Printer name: No printer installd"
            Return s
        End Try

        ' Placeholder {0} is filled with vbCrLf, so each field ends its own line; {1} to {4} take
        ' the values in argument order.
        s = "Printer name: {1}{0}"
        s &= "Paper size (kind): {2}{0}"
        s &= "Paper size (name): {3}{0}"
        s &= "Is landscape: {4}{0}"

        s = String.Format(s, vbCrLf, ps.PrinterName, pg.PaperSize.Kind,
             pg.PaperSize.PaperName, pg.Landscape)

        Return s
    End Function

    ''' <summary>
    ''' Prints the font entries of the Registry editor, one line each (the entry and its status),
    ''' in the order given, on as many pages as they need.
    ''' </summary>
    Public Class cPrintRegistry
        ''' <summary>
        ''' WithEvents lets _Doc_PrintPage handle this document's PrintPage event.
        ''' </summary>
        Private WithEvents _Doc As New PrintDocument
        Private _Entries As List(Of cRegistryEditorEntry)
        ''' <summary>
        ''' Index of the next entry to draw. It carries over from one page to the next.
        ''' </summary>
        Private _Next As Integer = 0

        Public Sub New(ByVal pEntries As List(Of cRegistryEditorEntry))
            _Entries = pEntries
            _Doc.DocumentName = "Font Registry Entries"
        End Sub

        Public Property pPrinterSettings As PrinterSettings
            Get
                Return _Doc.PrinterSettings
            End Get
            Set(ByVal value As PrinterSettings)
                _Doc.PrinterSettings = value
                ' Copying the default page settings makes margins and paper follow the printer
                ' that was chosen.
                _Doc.DefaultPageSettings = value.DefaultPageSettings
            End Set
        End Property

        Public Sub Print()
            ' Resetting the index lets a second Print start again from the first entry.
            _Next = 0
            _Doc.Print()
        End Sub

        Private Sub _Doc_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles _Doc.PrintPage
            Dim r As Rectangle = e.MarginBounds
            Dim y As Single = r.Top
            Using oTitle As New Font("Arial", 12, FontStyle.Bold), oText As New Font("Arial", 9)
                e.Graphics.DrawString(_Doc.DocumentName, oTitle, Brushes.Black, r.Left, y)
                ' Leaves twice the title's line height, so a blank line separates the title from
                ' the entries.
                y += oTitle.GetHeight(e.Graphics) * 2
                Dim h As Single = oText.GetHeight(e.Graphics)
                ' An entry is drawn only if its whole line ends inside the bottom margin. With
                ' Bottom 1000, h 15 and y 990, the entry waits for the next page.
                While _Next < _Entries.Count AndAlso y + h <= r.Bottom
                    e.Graphics.DrawString(_Entries(_Next).pShortStatusText, oText, Brushes.Black, r.Left, y)
                    ' The status takes the first 100 units of the line. The registry string is
                    ' clipped to a one-line rectangle filling the rest of the width.
                    e.Graphics.DrawString(_Entries(_Next).pRegistryString, oText, Brushes.Black, New RectangleF(r.Left + 100, y, r.Width - 100, h))
                    y += h
                    _Next += 1
                End While
            End Using
            ' True makes the document raise PrintPage again, and every page redraws the title
            ' first.
            e.HasMorePages = _Next < _Entries.Count
        End Sub
    End Class
End Module
End Namespace
