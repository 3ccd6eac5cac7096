' Tracks the folder that holds font groups, keeping its path both in a field and in the
' application settings under the FontGroupFolder key. InitFontGroup loads the stored path. Only
' when nothing is stored does it call CreateDefaultFolder, which builds a Font Groups folder with
' four category subfolders under the user's Personal folder. Validity is judged from the stored
' setting rather than the field, so the pPath setter and CreateDefaultFolder both write the
' setting to keep the two in step.
Imports System.IO

Namespace lorsarex
Public Class cFontGroup

    Private _Path As String

    Public Sub New()
    End Sub

    Public Sub InitFontGroup()
        _Path = oGlobal.Settings.GetString(SettingKey.FontGroupFolder)
        ' A stored path whose directory has since vanished is kept as it is; a default is created
        ' only when the setting is empty.
        If pIsValid = False Then
            If _Path.Length = 0 Then
                CreateDefaultFolder()
            End If
        End If
    End Sub

    Public Property pPath As String
        Get
            Return _Path
        End Get
        Set(value As String)
            _Path = value
            oGlobal.Settings.SetValue(SettingKey.FontGroupFolder, value)
        End Set
    End Property

    Public ReadOnly Property pIsValid As Boolean
        Get
            Dim dirExists As Boolean = False
            Dim nameLen As Boolean = True
            Dim folderName As String = ""
            Try
                ' The setting is read afresh on every call, so a value placed only in _Path is not
                ' seen here; any error while reading it or probing the disk counts as invalid.
                folderName = oGlobal.Settings.GetString(SettingKey.FontGroupFolder)
                If folderName.Length > 0 Then
                    dirExists = Directory.Exists(folderName)
                End If
            Catch ex As System.Exception
                folderName = ""
                dirExists = False
            End Try
            Return (dirExists And folderName.Length > 0)
        End Get
    End Property

    Public Sub CreateDefaultFolder()
        If pIsValid = False Then
            Dim subdir As String

            'first try to created the root level folder...
            Dim folderName As String = System.IO.Path.Combine(Environment.GetFolderPath(System.Environment.SpecialFolder.Personal), "Font Groups")
            folderName = Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
            folderName = IO.Path.Combine(folderName, "Font Groups")
            ' An existing folder is adopted as it is, without checking for or adding the four
            ' subfolders.
            If IO.Directory.Exists(folderName) Then
                'DO NOTHING...
            Else
                Try
                    System.IO.Directory.CreateDirectory(folderName)
                    'create the subfolders...
                    subdir = IO.Path.Combine(folderName, "Serif")
                    System.IO.Directory.CreateDirectory(subdir)
                    subdir = IO.Path.Combine(folderName, "Sans Serif")
                    System.IO.Directory.CreateDirectory(subdir)
                    subdir = IO.Path.Combine(folderName, "Decorative")
                    System.IO.Directory.CreateDirectory(subdir)
                    subdir = IO.Path.Combine(folderName, "Dingbats")
                    System.IO.Directory.CreateDirectory(subdir)
                    pPath = folderName
                Catch ex As System.Exception
                    Dim msg As String
                    msg = folderName & vbCrLf & vbCrLf
                    msg &= "Could not create this folder..." & vbCrLf & vbCrLf
                    msg &= ex.Message
                    MsgBox(msg, MsgBoxStyle.Exclamation, oGlobal.appName)
                End Try
            End If
            ' This runs whether or not creation succeeded, so after a failure the setting still
            ' points at the uncreated folder and pIsValid stays False.
            _Path = folderName
            oGlobal.Settings.SetValue(SettingKey.FontGroupFolder, _Path)
            'done... we tried
        End If
    End Sub

End Class
End Namespace
