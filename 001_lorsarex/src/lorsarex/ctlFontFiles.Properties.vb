Imports System.Drawing
Imports System.Web
Imports Microsoft.Win32
Imports lorsarex.fontindex

Namespace lorsarex
Partial Public Class ctlFontFiles
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Holds the current list mode. Setting it relabels the pcFontFiles header but does not reload
    ''' or refilter the list.
    ''' </summary>
    Public Property pFontListSelection() As eFontListSelection
        Get
            Return Me._Mode
        End Get
        Set(ByVal Value As eFontListSelection)
            Me._Mode = Value
            ' Only these two modes relabel the header. Any other value still updates _Mode but
            ' keeps the previous caption.
            Select Case Value
                Case eFontListSelection.FontGroups
                    Me.pcFontFiles.Text = "Font Groups"
                Case eFontListSelection.UninstalledFonts
                    Me.pcFontFiles.Text = "Font Files"
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Stored exactly as given, with no check, so Nothing is accepted.
    ''' </summary>
    Public Property oLogger() As cLogger
        Get
            Return _Logger
        End Get
        Set(ByVal Value As cLogger)
            _Logger = Value
        End Set
    End Property

    ''' <summary>
    ''' ReadOnly only stops the field from being replaced. Callers get the same ArrayList object, so
    ''' adding or removing entries changes the control's own list.
    ''' </summary>
    Public ReadOnly Property aFiles() As System.Collections.ArrayList
        Get
            Return _aFiles
        End Get
    End Property

    ' Context menu "select" events

    ' Context menu "print" event

    ' Context menu "install/uninstall" events

    ' Context menu "delete" and "rename" events

    ' Context menu "properties" event

    ' Context menu "refresh"

End Class
End Namespace
