' Keeps named copies of a game's configuration folder under the user's Documents, one subfolder of
' UTGame\ConfigPresets per preset. LoadConfig must run first because it sets the folder paths that
' every other method builds on. The list shows each preset with a leading space, plus a final
' sentinel entry; handlers strip the space with Mid(text, 2) to get the folder name. Update copies
' the live Config into a preset, Apply copies a preset back and runs the game, and Delete removes
' it; each reloads the list afterwards.
Imports System.IO

Public Class winMain

    ''' <summary>
    ''' Relative path, so the game executable is looked up in the current working directory.
    ''' </summary>
    Private UTDir As String
    Private UserDir As String

    Private Sub winMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadConfig()
        'Make sure ConfigPresets dir exists
        On Error Resume Next
        ' Errors here are swallowed so the form still opens; the list then shows only the
        ' sentinel.
        My.Computer.FileSystem.CreateDirectory(UserDir & "UTGame\ConfigPresets")
        On Error GoTo 0

        LoadPresetList()
    End Sub

    Private Sub LoadPresetList()
        Dim pdir As String

        lstPresets.Items.Clear()

        ' vbDirectory makes Dir return subfolders as well as files, and each Dir() call continues
        ' this same enumeration.
        pdir = Dir(UserDir & "UTGame\ConfigPresets\*.*", vbDirectory)
        While pdir <> ""
            ' Dir also returns plain files, and on Windows the "." and ".." entries: none is a preset.
            If pdir <> "." AndAlso pdir <> ".." AndAlso (GetAttr(UserDir & "UTGame\ConfigPresets\" & pdir) And vbDirectory) = vbDirectory Then
                ' A folder "CTF" appears as " CTF", so it can never equal the sentinel text, and
                ' Mid(text, 2) gives back "CTF".
                lstPresets.Items.Add(" " & pdir)
            End If
            pdir = Dir()
        End While
        lstPresets.Items.Add("> -- new preset -- <")
    End Sub

    Private Sub LoadConfig()

        UTDir = ".\"
        UserDir = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\My Games\Unreal Tournament 3\"
    End Sub

    Private Sub btnUpdatePreset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdatePreset.Click
        Dim pdir As String

        If lstPresets.Text = "" Then
            Exit Sub
        ElseIf lstPresets.Text = "> -- new preset -- <" Then
            ' InputBox returns "" on Cancel, which the next check treats as abort.
            Dim pname As String = InputBox("Enter name of new preset:", "New preset", "New Preset")
            If pname = "" Then
                Exit Sub
            End If
            pdir = UserDir & "UTGame\ConfigPresets\" & pname
            My.Computer.FileSystem.CreateDirectory(pdir)
        Else
            pdir = UserDir & "UTGame\ConfigPresets\" & Mid(lstPresets.Text, 2)
        End If
        ' Overwrite replaces same-named files, but files that exist only in the preset are kept.
        My.Computer.FileSystem.CopyDirectory(UserDir & "UTGame\Config", pdir, True)
        If lstPresets.Text = "> -- new preset -- <" Then
            MsgBox("Current UT3 configuration has been copied to new preset", MsgBoxStyle.OkOnly, "Done....")
        Else
            MsgBox("Current UT3 configuration has been copied to preset '" & Mid(lstPresets.Text, 2) & "'", MsgBoxStyle.OkOnly, "Done....")
        End If

        LoadPresetList()
    End Sub

    Private Sub btnApplyPreset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApplyPreset.Click
        If lstPresets.Text = "> -- new preset -- <" Then
            Exit Sub
        ElseIf lstPresets.Text = "" Then
            Exit Sub
        End If

        ' Files in Config that the preset lacks are left in place.
        My.Computer.FileSystem.CopyDirectory(UserDir & "UTGame\ConfigPresets\" & Mid(lstPresets.Text, 2), UserDir & "UTGame\Config", True)

        btnApplyPreset.Enabled = False
        btnDelPreset.Enabled = False
        btnUpdatePreset.Enabled = False
        ' The list and buttons are cleared and disabled so no preset action can run while the game
        ' is open.
        lstPresets.Items.Clear()
        lstPresets.Items.Add("game running....")
        Application.DoEvents()
        Try
            ' Wait is True, so this blocks the UI thread until the game exits.
            Shell(UTDir & "ut3.exe", AppWinStyle.NormalFocus, True)
        Catch ex As FileNotFoundException
            MsgBox("Could not start '" & UTDir & "ut3.exe': " & ex.Message, MsgBoxStyle.OkOnly, "Game not found....")
        End Try
        Application.DoEvents()
        btnApplyPreset.Enabled = True
        btnDelPreset.Enabled = True
        btnUpdatePreset.Enabled = True

        LoadPresetList()
    End Sub

    Private Sub btnDelPreset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelPreset.Click
        If lstPresets.Text = "> -- new preset -- <" Then
            Exit Sub
        ElseIf lstPresets.Text = "" Then
            Exit Sub
        End If
        If MsgBox("Are you sure to delete preset '" & Mid(lstPresets.Text, 2) & "'?", vbYesNo, "Delete preset....") = MsgBoxResult.Yes Then
            My.Computer.FileSystem.DeleteDirectory(UserDir & "UTGame\ConfigPresets\" & Mid(lstPresets.Text, 2), FileIO.DeleteDirectoryOption.DeleteAllContents)
            LoadPresetList()
        End If
    End Sub

End Class
