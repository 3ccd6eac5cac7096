' Defines part of the application's main window: a designer-built form that declares its menu,
' toolbar and tab controls alongside the objects and settings the form's own code uses. Three
' enumerator objects are created with the form, raising events that can be handled here. Two of
' them, for a font folder and a font group, are separate instances of the same class. The status
' bar helper receives the form itself. Other fields carry form-wide state: which font list is
' active, a numeric limit, a PostScript flag, a batch-selection flag and a three-slot selection
' array.
Option Explicit On 

Imports System.Resources
Imports System.Drawing.Text
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D

Namespace WelteRia
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        ' The base Form must be built before InitializeComponent creates the controls that the
        ' WithEvents fields below refer to; until that call those fields are Nothing.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from finalization, so only the base class is
        ' cleaned up and the component container is left alone.
        If disposing Then
            ' The container may be Nothing if the designer never created one, so it is checked
            ' before use.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Holds designer-created non-control components so the single Dispose call above releases them
    ''' together.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets Handles clauses on this form attach to each control's events as soon
    ''' as InitializeComponent assigns it.
    ''' </summary>
    Friend WithEvents pnlLeft As System.Windows.Forms.Panel
    Friend WithEvents tabFonts As System.Windows.Forms.TabControl
    Friend WithEvents tabInstalled As System.Windows.Forms.TabPage
    Friend WithEvents ctlFontGroups As ctlFontFiles
    Friend WithEvents mnuViewFontGroups As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewFontGroupsFontProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewFontGroupsResourceCols As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsCopy As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsCopyDD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMoveDD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsCopyToGroup As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsCopyToGroupDD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMoveToGroupDD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditMoveToFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditCopyToFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditMoveToFontGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditCopyToFontGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditCopyFontList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewInstalledFontFamilyCol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewFontFilesFontFamilyCol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewFontGroupsFontFamilyCol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCharAmp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpNeedFonts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpCheckForUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSelectFamily As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFamilyDecorative As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFamilyMonospaced As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFamilySansSerif As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFamilySerif As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFamilyScript As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectFamilySymbol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpTest As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tabCompareSelected As System.Windows.Forms.TabPage
    Friend WithEvents ctlTabCompareSelected As ctlTabCompareFonts
    Friend WithEvents mnuToolsOptions As System.Windows.Forms.ToolStripMenuItem
#End Region


#Region " Form Objects and Variables "

    ''' <summary>
    ''' Created when the form is constructed, before InitializeComponent runs, so their events can
    ''' reach this form's handlers from the start.
    ''' </summary>
    Private WithEvents oInstalledFonts As New cEnumFonts()
    Private WithEvents oEnumFontFolder As New cEnumFontFolder()
    ''' <summary>
    ''' A second instance of the same folder enumerator, so its events stay separate from those of
    ''' oEnumFontFolder.
    ''' </summary>
    Private WithEvents oEnumFontGroup As New cEnumFontFolder()

    ''' <summary>
    ''' Field initializers run before the constructor body, so cStatusBar receives the form before
    ''' any controls exist.
    ''' </summary>
    Public oStatus As New cStatusBar(Me)
    Private _Logger As cLogger
    Private _Splash As frmSplash

    ''' <summary>
    ''' Installed fonts are the active list at start-up.
    ''' </summary>
    Private mnActiveFontList As FontListSelection = FontListSelection.InstalledFonts
    ''' <summary>
    ''' Starts at 5000.
    ''' </summary>
    Private mnFontThrottle As Integer = 5000
    ''' <summary>
    ''' Starts True.
    ''' </summary>
    Private mnIncludePostscript As Boolean = True
    Private _BatchSelectingFonts As Boolean = False
    ''' <summary>
    ''' Three slots, all starting as Nothing.
    ''' </summary>
    Private moFontSelectionArray() As Object = {Nothing, Nothing, Nothing}

#End Region


End Class
End Namespace
