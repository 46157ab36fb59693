''' <summary>
''' Drives Form1 as a user would, with windir pointing at a temporary folder that has System32 and
''' SysWOW64.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' A random folder name under the temp path gives each test instance its own directory, so one
    ''' test's file checks never see files left by another.
    ''' </summary>
    Private ReadOnly windir As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    ''' <summary>
    ''' Set only by ShowForm, so it stays Nothing in a test that never shows the form; Dispose
    ''' checks for that before disposing.
    ''' </summary>
    Private form As Form1

    Public Sub New()
        IO.Directory.CreateDirectory(IO.Path.Combine(windir, "System32"))
        IO.Directory.CreateDirectory(IO.Path.Combine(windir, "SysWOW64"))
        ' Runs before any test calls ShowForm, so every file expectation below is rooted in this
        ' folder rather than the real Windows directory.
        Environment.SetEnvironmentVariable("windir", windir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If form IsNot Nothing Then form.Dispose()
        ' The True flag deletes recursively, removing System32, SysWOW64 and whatever files the
        ' test wrote into them.
        IO.Directory.Delete(windir, True)
    End Sub

    Private Sub ShowForm(Optional textBox2 As String = "")
        form = New Form1()
        ' Text is set before Show, so a test can preset the architecture;
        ' InstallOn64BitWritesIntoSysWow64 passes "64 Bit" here.
        form.Controls("TextBox2").Text = textBox2
        form.Show()
    End Sub

    Private Sub Click(name As String)
        ' PerformClick raises the button's Click event as a user click would; CType throws if the
        ' named control is not a Button.
        CType(form.Controls(name), Button).PerformClick()
    End Sub

    Private Shared ReadOnly ScreensaverValues As String() = {"SCRNSAVE.EXE", "ScreenSaveActive", "ScreenSaveIsSecure", "ScreenSaveTimeOut"}

    Private Shared Function DefaultDesktop() As Microsoft.Win32.RegistryKey
        ' CreateSubKey opens the key writable and creates it when absent, so the helpers below
        ' always get a key to write or read in the HKEY_USERS hive.
        Return Microsoft.Win32.Registry.Users.CreateSubKey(".Default\Control Panel\Desktop")
    End Function

    Private Shared Sub SetScreensaverValues()
        Using key = DefaultDesktop()
            For Each name In ScreensaverValues
                ' Every value is set to "1" because ScreensaverValueCount checks only which names
                ' exist, not their data.
                key.SetValue(name, "1")
            Next
        End Using
    End Sub

    Private Shared Function ScreensaverValueCount() As Integer
        Using key = DefaultDesktop()
            ' Intersect yields the distinct names present, giving 0 to 4; all four seeded gives 4,
            ' which equals ScreensaverValues.Length.
            Return key.GetValueNames().Intersect(ScreensaverValues).Count()
        End Using
    End Function

    Private Function InSystem32(name As String) As String
        Return IO.Path.Combine(windir, "System32", name)
    End Function

    <Fact>
    Public Sub StartLoadsResourcesAndPicks32Bit()
        ShowForm()
        Assert.NotNull(form.Icon)
        Assert.NotNull(form.Controls("PictureBox1").BackgroundImage)
        Assert.NotNull(form.Controls("PictureBox2").BackgroundImage)
        Assert.Equal("32 Bit", form.Controls("TextBox2").Text)
        Assert.True(form.Controls("chksetup").Enabled)
    End Sub

    <Fact>
    Public Sub LoadLocksOptionsWhenV2IsInstalled()
        IO.File.WriteAllText(InSystem32("W8Clockv2.scr"), "")
        ShowForm()
        Assert.False(form.Controls("CheckBox2").Enabled)
        Assert.False(form.Controls("chksetup").Enabled)
    End Sub

    <Fact>
    Public Sub CloseEndsTheApplication()
        ShowForm()
        Click("Button2")
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub InstallWritesFilesAndKeepsAnExistingDll()
        IO.File.WriteAllText(InSystem32("Interop.WMPLib.dll"), "mine")
        IO.File.WriteAllText(InSystem32("W8Clockv2Settings.exe"), "old")
        ShowForm()
        Click("btncontinue")
        Assert.Equal("mine", IO.File.ReadAllText(InSystem32("Interop.WMPLib.dll")))
        Assert.Contains("Stand-in", IO.File.ReadAllText(InSystem32("AxInterop.WMPLib.dll")))
        Assert.Contains("Stand-in", IO.File.ReadAllText(InSystem32("W8Clockv2.scr")))
        Assert.NotEqual("old", IO.File.ReadAllText(InSystem32("W8Clockv2Settings.exe")))
    End Sub

    <Fact>
    Public Sub RemoveV1OptionDeletesV1FilesOnlyWhenChecked()
        ' These files get content "v1", and the first continue click runs with CheckBox2
        ' unchecked, so they must survive it.
        Dim v1Files = {"W8Clock.scr", "W8ClockSettings.exe", "W8ClockSettings.txt"}
        For Each name In v1Files
            IO.File.WriteAllText(InSystem32(name), "v1")
        Next
        ShowForm()
        Click("btncontinue")
        Assert.All(v1Files, Sub(name) Assert.True(IO.File.Exists(InSystem32(name))))
        CType(form.Controls("CheckBox2"), CheckBox).Checked = True
        Click("btncontinue")
        Assert.All(v1Files, Sub(name) Assert.False(IO.File.Exists(InSystem32(name))))
    End Sub

    <Fact>
    Public Sub ScreensaverOptionSetsScrnsaveExeAndWithV1OptionClearsDefaultValues()
        SetScreensaverValues()
        Try
            ShowForm()
            CType(form.Controls("chksetup"), CheckBox).Checked = True
            CType(form.Controls("CheckBox2"), CheckBox).Checked = True
            Click("btncontinue")
            ' The expected value is the windir folder followed by \System32\W8Clockv2.scr.
            Assert.Equal(windir & "\System32\W8Clockv2.scr", Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\Desktop", "SCRNSAVE.EXE", Nothing))
            Assert.Equal(0, ScreensaverValueCount())
        Finally
            ' The Finally block removes the current user's value even when an assertion fails; the
            ' False flag means DeleteValue does not throw when the value is missing.
            Using key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Control Panel\Desktop", True)
                If key IsNot Nothing Then key.DeleteValue("SCRNSAVE.EXE", False)
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub UninstallAfterInstallWithScreensaverOptionRemovesFilesAndTheCurrentUsersValue()
        ShowForm()
        ' Button1 is clicked once with nothing installed, then again after the install, and only
        ' the second click's effects are asserted.
        Click("Button1")
        SetScreensaverValues()
        CType(form.Controls("chksetup"), CheckBox).Checked = True
        Click("btncontinue")
        ' The settings file is written after the install, so the uninstall must remove it too for
        ' System32 to end empty.
        IO.File.WriteAllText(InSystem32("W8Clockv2Settings.txt"), "settings")
        Click("Button1")
        Assert.Empty(IO.Directory.GetFiles(IO.Path.Combine(windir, "System32")))
        Assert.Null(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\Desktop", "SCRNSAVE.EXE", Nothing))
        ' CheckBox2 stays unchecked in this test, so all four default-user values must remain.
        Assert.Equal(ScreensaverValues.Length, ScreensaverValueCount())
    End Sub

    <Fact>
    Public Sub InstallOn64BitWritesIntoSysWow64()
        ShowForm("64 Bit")
        Click("btncontinue")
        Assert.True(IO.File.Exists(IO.Path.Combine(windir, "SysWOW64", "W8Clockv2.scr")))
        ' With "64 Bit" every file goes to SysWOW64, leaving System32 empty.
        Assert.Empty(IO.Directory.GetFiles(IO.Path.Combine(windir, "System32")))
    End Sub
End Class
