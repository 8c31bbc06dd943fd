' Drives the real winMain under a display, in the scratch home that the test command hands on.
' One class, so that the form tests do not run in parallel.
Public Class winMainTests

    ''' <summary>
    ''' The entry that stands for making a new preset. Every expected list ends with it, after the
    ''' presets, which the form lists with a leading space.
    ''' </summary>
    Private Const NewPreset As String = "> -- new preset -- <"
    ''' <summary>
    ''' The user's game folder under Documents, which winMain is expected to read and write. The
    ''' constructor wipes it before each test.
    ''' </summary>
    Private ReadOnly GameDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "My Games", "Unreal Tournament 3", "UTGame")
    Private ReadOnly Config As String = Path.Combine(GameDir, "Config")
    Private ReadOnly Presets As String = Path.Combine(GameDir, "ConfigPresets")

    Sub New()
        ' Deletes the whole game folder so that no presets from an earlier test remain. Then it
        ' recreates Config with two ini files whose text is "config", which later assertions
        ' compare against.
        If Directory.Exists(GameDir) Then Directory.Delete(GameDir, True)
        Directory.CreateDirectory(Config)
        File.WriteAllText(Path.Combine(Config, "UTGame.ini"), "config")
        File.WriteAllText(Path.Combine(Config, "UTInput.ini"), "config")
    End Sub

    ''' <summary>
    ''' Writes each named file with the preset's own name as its text, so that a read shows whether
    ''' a file came from the preset or from Config.
    ''' </summary>
    Private Function MakePreset(name As String, ParamArray files() As String) As String
        Dim dir = Directory.CreateDirectory(Path.Combine(Presets, name)).FullName
        For Each f In files
            File.WriteAllText(Path.Combine(dir, f), name)
        Next
        Return dir
    End Function

    ''' <summary>
    ''' Shows a new form and handles pending messages once before the test inspects it.
    ''' </summary>
    Private Function Open() As Form
        Dim form As New winMain()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>
    ''' Finds the list box by its name among the form's top-level controls.
    ''' </summary>
    Private Function List(form As Form) As ListBox
        Return CType(form.Controls("lstPresets"), ListBox)
    End Function

    Private Function Items(form As Form) As String()
        Return List(form).Items.Cast(Of String)().ToArray()
    End Function

    Private Function Read(dir As String, ParamArray files() As String) As String()
        Return files.Select(Function(f) File.ReadAllText(Path.Combine(dir, f))).ToArray()
    End Function

    ' Presses a button of the form and answers the modal dialogs it opens, in turn, as a user
    ' would, from a timer on the form's thread: a text is typed into an input box and accepted,
    ' otherwise the message box's button of that name is pressed.
    Private Sub Click(form As Form, button As String, ParamArray answers() As String)
        Dim pending As New Queue(Of String)(answers)
        ' Holds every dialog already handled, so that each dialog is answered at most once even if
        ' it is still open on a later tick.
        Dim answered As New List(Of Form)
        ' The click below blocks this thread, so ticks run only inside the message loop of a modal
        ' dialog that the click opened.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick,
            Sub()
                ' Any open form other than the one under test counts as a dialog.
                Dim dialog = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot form AndAlso Not answered.Contains(f))
                If dialog Is Nothing Then Return
                answered.Add(dialog)
                If pending.Count = 0 Then
                    dialog.Close() ' one more than asked for: the count below fails
                    Return
                End If
                Dim answer = pending.Dequeue()
                ' A text box marks an input box. Otherwise the answer is a button caption such as
                ' "Yes".
                Dim box = dialog.Controls.OfType(Of TextBox)().FirstOrDefault()
                If box IsNot Nothing Then
                    box.Text = answer
                    CType(dialog.AcceptButton, Button).PerformClick()
                Else
                    dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = answer).PerformClick()
                End If
            End Sub
        t.Start()
        CType(form.Controls(button), Button).PerformClick()
        ' Stopped once the click returns, so no later dialog is answered.
        t.Dispose()
        ' An unexpected extra dialog is also counted, so the counts differ and the test fails.
        Assert.Equal(answers.Length, answered.Count)
    End Sub

    <Fact>
    Sub StartMakesPresetFolderAndListsPresets()
        Using form = Open()
            Assert.True(Directory.Exists(Presets))
            Assert.Equal({NewPreset}, Items(form))
        End Using
        MakePreset("Duel")
        MakePreset("CTF")
        ' Only folders are listed: the plain file notes.txt does not appear.
        File.WriteAllText(Path.Combine(Presets, "notes.txt"), "not a preset")
        Using form = Open()
            Assert.Equal({" CTF", " Duel", NewPreset}, Items(form))
        End Using
    End Sub

    <Fact>
    Sub NewPresetCopiesConfig()
        Using form = Open()
            List(form).SelectedItem = NewPreset
            ' Types the name, then presses "OK" on the message box that follows. Both Config files
            ' are copied into the new preset.
            Click(form, "btnUpdatePreset", "My Preset", "OK")
            Dim dir = Path.Combine(Presets, "My Preset")
            Assert.Equal({"config", "config"}, Read(dir, "UTGame.ini", "UTInput.ini"))
            Assert.Equal({" My Preset", NewPreset}, Items(form))

            List(form).SelectedItem = NewPreset
            ' With an empty name only the input box appears, and no second preset folder is made.
            Click(form, "btnUpdatePreset", "")
            Assert.Single(Directory.GetDirectories(Presets))
        End Using
    End Sub

    <Fact>
    Sub UpdatePresetOverwritesAndKeepsPresetOnlyFiles()
        Dim dir = MakePreset("Duel", "UTGame.ini", "Mine.ini")
        Using form = Open()
            List(form).SelectedItem = " Duel"
            Click(form, "btnUpdatePreset", "OK")
        End Using
        ' UTGame.ini is overwritten from Config and UTInput.ini is added. Mine.ini exists only in
        ' the preset and keeps "Duel".
        Assert.Equal({"config", "config", "Duel"}, Read(dir, "UTGame.ini", "UTInput.ini", "Mine.ini"))
    End Sub

    <Fact>
    Sub DeletePresetAsksFirst()
        Dim dir = MakePreset("Duel", "UTGame.ini")
        Using form = Open()
            List(form).SelectedItem = " Duel"
            Click(form, "btnDelPreset", "No")
            Assert.True(Directory.Exists(dir))
            Click(form, "btnDelPreset", "Yes")
            Assert.False(Directory.Exists(dir))
            Assert.Equal({NewPreset}, Items(form))
        End Using
    End Sub

    <Fact>
    Sub ApplyPresetCopiesToConfigAndWaitsForGame()
        MakePreset("Duel", "UTGame.ini", "Mine.ini")
        Dim cwd = Environment.CurrentDirectory
        ' Points the working directory at the stubs folder four levels above the test's output
        ' folder, so that relative paths the form starts resolve there. Finally restores it for
        ' the other tests.
        Environment.CurrentDirectory = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs")
        Try
            Using form = Open()
                Dim clock = Stopwatch.StartNew()
                List(form).SelectedItem = NewPreset
                Click(form, "btnApplyPreset")
                ' Applying the new-preset entry returns at once and leaves Config with only its
                ' two files.
                Assert.True(clock.Elapsed.TotalSeconds < 1, "no game starts")
                Assert.Equal(2, Directory.GetFiles(Config).Length)

                List(form).SelectedItem = " Duel"
                clock.Restart()
                Click(form, "btnApplyPreset")
                ' The stand-in game ends by itself after two seconds.
                Assert.True(clock.Elapsed.TotalSeconds >= 1.9, "the game ran")
                ' Duel's files replace or join those in Config. UTInput.ini, which Duel lacks,
                ' keeps "config".
                Assert.Equal({"Duel", "config", "Duel"}, Read(Config, "UTGame.ini", "UTInput.ini", "Mine.ini"))
                ' Every button is enabled again once applying has returned.
                Assert.True(form.Controls.OfType(Of Button)().All(Function(b) b.Enabled))
                Assert.Equal({" Duel", NewPreset}, Items(form))
            End Using
        Finally
            Environment.CurrentDirectory = cwd
        End Try
    End Sub

End Class
