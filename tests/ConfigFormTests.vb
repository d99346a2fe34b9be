Imports Microsoft.Win32

''' <summary>
''' xUnit makes a new instance for each test, so each test gets its own options path and a freshly
''' emptied Run key from the constructor.
''' </summary>
Public Class ConfigFormTests

    ''' <summary>
    ''' The startup checkbox writes a value named Color-Clicker under this key below LocalMachine,
    ''' and RunValue reads it back.
    ''' </summary>
    Private Const RunKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
    ' Mono reads MONO_REGISTRY_PATH once, so every test shares this folder, never the machine's store.
    Private Shared ReadOnly RegistryFolder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ''' <summary>
    ''' Only the random folder is created here, so the options file exists only after something
    ''' calls Store.
    ''' </summary>
    Private ReadOnly Options As String = Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName, "Color-Clicker.xml")

    ''' <summary>
    ''' Order matters: the registry path is set before any Registry access, the Run key is emptied,
    ''' and ConfigOpt is then pointed at a file that doesn't exist yet, which gives it an empty
    ''' ConfigValues table.
    ''' </summary>
    Public Sub New()
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", RegistryFolder)
        ' Passing False lets the delete pass without an error when the key is absent, as it is on
        ' the first run.
        Registry.LocalMachine.DeleteSubKeyTree(RunKey, False)
        Registry.LocalMachine.CreateSubKey(RunKey).Close()
        ConfigOpt.Initialize(Options)
    End Sub

    ''' <summary>
    ''' Returns Nothing when the value is absent; the key is opened read-only and closed once the
    ''' value is read.
    ''' </summary>
    Private Shared Function RunValue() As Object
        Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(RunKey)
            Return key.GetValue("Color-Clicker")
        End Using
    End Function

    ''' <summary>
    ''' Show raises the form's Load, and DoEvents then handles pending messages so the controls are
    ''' settled before a test asserts on them.
    ''' </summary>
    Private Shared Function Shown() As ConfigForm
        Dim form As New ConfigForm
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>
    ''' The options are stored and read back from disk first, so the form sees what a saved file
    ''' yields rather than only the rows in memory.
    ''' </summary>
    <Fact>
    Public Sub LoadShowsTheStoredOptions()
        ConfigOpt.SetOption("trigColor", Color.Red.ToArgb.ToString)
        ConfigOpt.SetOption("KeyString", "plain-key")
        ConfigOpt.SetOption("AutoLoad", "True")
        ConfigOpt.SetOption("AutoArm", "True")
        ConfigOpt.SetOption("AutoLoad-Filename", "clicks.mcs")
        ConfigOpt.SetOption("WindowsStartup", "True")
        ConfigOpt.SetOption("DetectDelay_textbox", "300")
        ConfigOpt.SetOption("CheckDelay_textbox", "50")
        ConfigOpt.Store()
        ConfigOpt.Initialize(Options)

        Using form As ConfigForm = Shown()
            Assert.Equal("300", form.DetectDelay_textbox.Text)
            Assert.Equal("50", form.CheckDelay_textbox.Text)
            Assert.True(form.AutoLoad.Checked)
            Assert.True(form.CheckBox_AutoArm.Checked)
            Assert.True(form.CheckBoxStartWindows.Checked)
            Assert.Equal("clicks.mcs", form.TextBox_Loadfilename.Text)
            ' trigColor is stored as the ARGB integer in text; Color.Red gives -65536, and the
            ' panel must show that same colour.
            Assert.Equal(Color.Red.ToArgb, form.panEyedropper.BackColor.ToArgb)
            Assert.Equal("plain-key", form.TextBoxKey.Text)
            Assert.True(form.TextBoxKey.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub SaveWritesEveryFieldAndCloses()
        Dim form As ConfigForm = Shown()
        form.DetectDelay_textbox.Text = "120"
        form.CheckDelay_textbox.Text = ""
        form.AutoLoad.Checked = True
        form.TextBox_Loadfilename.Text = "run.mcs"
        form.TextBoxKey.Text = "plain-key"
        form.panEyedropper.BackColor = Color.Blue

        form.SaveButton.PerformClick()

        ' Save closes the form on its own, and IsDisposed shows that the close finished.
        Assert.True(form.IsDisposed)
        ConfigOpt.Initialize(Options)
        Assert.Equal("120", ConfigOpt.GetOption("DetectDelay_textbox"))
        ' The cleared delay box comes back as an empty string, and the untouched AutoArm and
        ' WindowsStartup boxes come back as "False", so Save writes a row for every field, blank
        ' or not.
        Assert.Equal("", ConfigOpt.GetOption("CheckDelay_textbox"))
        Assert.Equal("True", ConfigOpt.GetOption("AutoLoad"))
        Assert.Equal("False", ConfigOpt.GetOption("AutoArm"))
        Assert.Equal("False", ConfigOpt.GetOption("WindowsStartup"))
        Assert.Equal("run.mcs", ConfigOpt.GetOption("AutoLoad-Filename"))
        Assert.Equal("plain-key", ConfigOpt.GetOption("KeyString"))
        Assert.Equal(Color.Blue.ToArgb.ToString, ConfigOpt.GetOption("trigColor"))
    End Sub

    <Fact>
    Public Sub CancelClosesAndWritesNothing()
        Dim form As ConfigForm = Shown()
        form.DetectDelay_textbox.Text = "120"

        form.CancelButt.PerformClick()

        Assert.True(form.IsDisposed)
        ' No options file appears, so Cancel calls no Store and the edited delay is lost.
        Assert.False(File.Exists(Options))
    End Sub

    <Fact>
    Public Sub StartWithWindowsAddsAndRemovesTheRunValue()
        Environment.CurrentDirectory = Path.GetDirectoryName(Options)
        Using form As ConfigForm = Shown()
            form.CheckBoxStartWindows.Checked = True
            ' The stored path uses backslashes, so they are replaced with the platform separator
            ' before checking that the file exists.
            Assert.True(File.Exists(CStr(RunValue()).Replace("\", Path.DirectorySeparatorChar)))

            form.CheckBoxStartWindows.Checked = False
            Assert.Null(RunValue())

            Registry.LocalMachine.DeleteSubKeyTree(RunKey)
            ' With the Run key deleted, StartUpInstall has to report failure by returning False
            ' instead of throwing.
            Assert.False(form.StartUpInstall("Color-Clicker", "Color-Clicker.exe", True))
        End Using
    End Sub

    ''' <summary>
    ''' Calls Control's protected mouse handlers through reflection, so events reach the dropper
    ''' without real input; 1 is the click count and 13,13 is a point inside the control.
    ''' </summary>
    Private Shared Sub Mouse(dropper As Control, handler As String, button As MouseButtons)
        GetType(Control).GetMethod(handler, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic) _
            .Invoke(dropper, {New MouseEventArgs(button, 1, 13, 13, 0)})
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub EyeDropperPicksTheColourUnderTheCursor()
        ' The target sits at 600,400 and is 120 wide and high, so the cursor at 660,460 lands on
        ' its centre and reads its green.
        Using form As ConfigForm = Shown(), target As New Form
            target.StartPosition = FormStartPosition.Manual
            target.Bounds = New Rectangle(600, 400, 120, 120)
            target.BackColor = Color.FromArgb(0, 160, 0)
            target.Show()
            Application.DoEvents()
            Dim reported As Color
            AddHandler form.EyeDropper1.SelectedColorChanged, Sub(sender, picked) reported = picked
            Cursor.Position = New Point(660, 460)

            ' Pressing, moving and releasing with the right button must not pick the target's
            ' colour.
            For Each handler As String In {"OnMouseDown", "OnMouseMove", "OnMouseUp"}
                Mouse(form.EyeDropper1, handler, MouseButtons.Right)
            Next
            Assert.NotEqual(target.BackColor.ToArgb, form.panEyedropper.BackColor.ToArgb)

            ' The same sequence with the left button picks the colour under the cursor, and it
            ' must reach both the event handler and the panel.
            For Each handler As String In {"OnMouseDown", "OnMouseMove", "OnMouseUp"}
                Mouse(form.EyeDropper1, handler, MouseButtons.Left)
            Next
            Assert.Equal(target.BackColor.ToArgb, reported.ToArgb)
            Assert.Equal(target.BackColor.ToArgb, form.panEyedropper.BackColor.ToArgb)
        End Using
    End Sub

End Class
