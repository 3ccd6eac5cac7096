Namespace lorsarex.bralerel.html
''' <summary>
''' Reads the anchors of a short HTML message, such as a promotion's panel text.
''' </summary>
Module html

    ''' <summary>
    ''' The text between the first pStart and the next pEnd after it, or "" when either is missing.
    ''' </summary>
    Public Function TextFromTag(ByVal pHTML As String, ByVal pStart As String, ByVal pEnd As String) As String
        Dim nStart As Integer = pHTML.IndexOf(pStart)
        If nStart < 0 Then Return ""
        nStart += pStart.Length
        Dim nEnd As Integer = pHTML.IndexOf(pEnd, nStart)
        If nEnd < 0 Then Return ""
        Return pHTML.Substring(nStart, nEnd - nStart)
    End Function

    ''' <summary>
    ''' Shows the message on the label: each &lt;a href='...'&gt;text&lt;/a&gt; becomes a link on its
    ''' text with the href as LinkData, and the rest stays plain text.
    ''' </summary>
    Public Sub HtmlToLinkLabel(ByVal pHTML As String, ByVal pLabel As LinkLabel)
        Dim sText As New Text.StringBuilder
        Dim oLinks As New List(Of LinkLabel.Link)
        Dim nPos As Integer = 0
        Do
            Dim nOpen As Integer = pHTML.IndexOf("<a ", nPos, StringComparison.OrdinalIgnoreCase)
            Dim nClose As Integer = If(nOpen < 0, -1, pHTML.IndexOf("</a>", nOpen, StringComparison.OrdinalIgnoreCase))
            If nClose < 0 Then
                sText.Append(pHTML.Substring(nPos))
                Exit Do
            End If
            sText.Append(pHTML.Substring(nPos, nOpen - nPos))
            Dim oLink As New cLink(pHTML.Substring(nOpen, nClose + 4 - nOpen))
            oLinks.Add(New LinkLabel.Link(sText.Length, oLink.InnerHtml.Length, oLink.Href))
            sText.Append(oLink.InnerHtml)
            nPos = nClose + 4
        Loop
        pLabel.Text = sText.ToString
        pLabel.Links.Clear()
        For Each oLink As LinkLabel.Link In oLinks
            pLabel.Links.Add(oLink)
        Next
    End Sub

End Module
End Namespace
