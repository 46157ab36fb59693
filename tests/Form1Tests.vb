Imports W8Clockv2_Installer_Uninstaller

''' <summary>
''' Drives Form1 as a user would, with windir pointing at a temporary folder that has System32 and
''' SysWOW64.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly windir As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    Private form As Form1

    Public Sub New()
        IO.Directory.CreateDirectory(IO.Path.Combine(windir, "System32"))
        IO.Directory.CreateDirectory(IO.Path.Combine(windir, "SysWOW64"))
        Environment.SetEnvironmentVariable("windir", windir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If form IsNot Nothing Then form.Dispose()
        IO.Directory.Delete(windir, True)
    End Sub

    Private Function Shown(Optional textBox2 As String = "") As Form1
        form = New Form1()
        form.Controls("TextBox2").Text = textBox2
        form.Show()
        Return form
    End Function

    Private Sub Click(name As String)
        CType(form.Controls(name), Button).PerformClick()
    End Sub

    Private Function InSystem32(name As String) As String
        Return IO.Path.Combine(windir, "System32", name)
    End Function

    <Fact>
    Public Sub StartLoadsResourcesAndPicks32Bit()
        Shown()
        Assert.NotNull(form.Icon)
        Assert.NotNull(form.Controls("PictureBox1").BackgroundImage)
        Assert.NotNull(form.Controls("PictureBox2").BackgroundImage)
        Assert.Equal("32 Bit", form.Controls("TextBox2").Text)
        Assert.True(form.Controls("chksetup").Enabled)
    End Sub

    <Fact>
    Public Sub LoadLocksOptionsWhenV2IsInstalled()
        IO.File.WriteAllText(InSystem32("W8Clockv2.scr"), "")
        Shown()
        Assert.False(form.Controls("CheckBox2").Enabled)
        Assert.False(form.Controls("chksetup").Enabled)
    End Sub

    <Fact>
    Public Sub CloseEndsTheApplication()
        Shown()
        Click("Button2")
        Assert.True(form.IsDisposed)
    End Sub
End Class
