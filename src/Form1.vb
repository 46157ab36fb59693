' Installs and removes a screensaver from a single form. On load, the form appends 64 Bit or 32
' Bit to TextBox2. Both the install and removal handlers then choose SysWOW64 or System32 under
' the windir folder by searching that text, so the label set at load is the state they share. The
' continue button can first delete the older W8Clock files, then extracts the v2 screensaver, its
' settings program and two interop DLLs through ExtractEmbedded.SaveToDisk. With chksetup checked,
' it also starts the settings program and points SCRNSAVE.EXE at the new file. Button1 undoes the
' install, and the remaining handlers exit or open web pages.
Imports System.IO
Public Class Form1
    ''' <summary>
    ''' Ends the whole application, not just this form.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Application.Exit()
    End Sub


    ''' <summary>
    ''' Runs in two phases: an optional cleanup of the old version, then the v2 install. The
    ''' cleanup's try swallows every exception without a message, so a failed delete never blocks
    ''' the install. If TextBox2 holds neither 64 Bit nor 32 Bit, both phases do nothing.
    ''' </summary>
    Private Sub btncontinue_Click(sender As Object, e As EventArgs) Handles btncontinue.Click

        Try

            ' CheckBox2 asks for the old version to be removed; both paths delete the same three
            ' file names and differ only in folder.
            If CheckBox2.Checked = True Then
                If TextBox2.Text.Contains("64 Bit") Then
                    ' With windir as C:\Windows this tests C:\Windows\SysWOW64\W8Clock.scr; each
                    ' file is tested before its delete, so a missing one is simply passed over.
                    If System.IO.File.Exists(System.Environment.GetEnvironmentVariable("windir") & "\SysWOW64\W8Clock.scr") Then
                        System.IO.File.Delete(System.Environment.GetEnvironmentVariable("windir") & "\SysWOW64\W8Clock.scr")
                    End If
                    If System.IO.File.Exists(System.Environment.GetEnvironmentVariable("windir") & "\SysWOW64\W8ClockSettings.exe") Then
                        System.IO.File.Delete(System.Environment.GetEnvironmentVariable("windir") & "\SysWOW64\W8ClockSettings.exe")
                    End If
                    If System.IO.File.Exists(System.Environment.GetEnvironmentVariable("windir") & "\SysWOW64\W8ClockSettings.txt") Then
                        System.IO.File.Delete(System.Environment.GetEnvironmentVariable("windir") & "\SysWOW64\W8ClockSettings.txt")
                    End If
                ElseIf TextBox2.Text.Contains("32 Bit") Then
                    If System.IO.File.Exists(System.Environment.GetEnvironmentVariable("windir") & "\System32\W8Clock.scr") Then
                        System.IO.File.Delete(System.Environment.GetEnvironmentVariable("windir") & "\System32\W8Clock.scr")
                    End If
                    If System.IO.File.Exists(System.Environment.GetEnvironmentVariable("windir") & "\System32\W8ClockSettings.exe") Then
                        System.IO.File.Delete(System.Environment.GetEnvironmentVariable("windir") & "\System32\W8ClockSettings.exe")
                    End If
                    If System.IO.File.Exists(System.Environment.GetEnvironmentVariable("windir") & "\System32\W8ClockSettings.txt") Then
                        System.IO.File.Delete(System.Environment.GetEnvironmentVariable("windir") & "\System32\W8ClockSettings.txt")
                    End If
                    ' Only the 32 Bit path clears the screensaver values of the .Default user
                    ' hive, and only when chksetup is checked; the 64 Bit path deletes files
                    ' alone.
                    If chksetup.Checked = True Then
                        Dim key As Microsoft.Win32.RegistryKey
                        ' Opened writable so the values below can be deleted; OpenSubKey returns
                        ' Nothing when the key is absent, and then nothing is cleared.
                        key = Microsoft.Win32.Registry.Users.OpenSubKey(".Default\Control Panel\Desktop", True)
                        If key Is Nothing Then
                        Else
                            Dim keyValue As Object = key.GetValue("SCRNSAVE.EXE")
                            ' With no SCRNSAVE.EXE value, the other three values are left as they
                            ' are, even if present.
                            If keyValue Is Nothing Then
                                key.Close()
                            Else
                                ' Only SCRNSAVE.EXE is checked for first. Any of the next three
                                ' values that is missing is skipped.
                                key.DeleteValue("SCRNSAVE.EXE", False)
                                key.DeleteValue("ScreenSaveActive", False)
                                key.DeleteValue("ScreenSaveIsSecure", False)
                                key.DeleteValue("ScreenSaveTimeOut", False)
                                key.Close()
                            End If
                        End If
                    End If
                End If
            ElseIf CheckBox2.Checked = False Then
                ' nothing to do here
            End If
        Catch ex As Exception
        End Try

        ' then write new files and install v2

        Try
            ' Each interop DLL is written in its own try whose failure is ignored, so the
            ' screensaver files are still attempted after a DLL fails.
            If TextBox2.Text.Contains("64 Bit") Then
                Try
                    ' The DLLs are written only when absent, so an existing copy is kept; the
                    ' screensaver and settings program below are written with no such test.
                    If File.Exists(Environment.GetEnvironmentVariable("windir") & "\SysWOW64\AxInterop.WMPLib.dll") Then
                        ' do nothing skip this dll save already exists
                    Else
                        ExtractEmbedded.SaveToDisk("AxInterop.WMPLib.dll", Environment.GetEnvironmentVariable("windir") & "\SysWOW64\AxInterop.WMPLib.dll")
                    End If
                Catch ex As Exception
                    ' ignore error
                End Try
                Try
                    If File.Exists(Environment.GetEnvironmentVariable("windir") & "\SysWOW64\Interop.WMPLib.dll") Then
                        ' do nothing skip this dll save already exists
                    Else
                        ExtractEmbedded.SaveToDisk("Interop.WMPLib.dll", Environment.GetEnvironmentVariable("windir") & "\SysWOW64\Interop.WMPLib.dll")
                    End If
                Catch ex As Exception
                    ' ignore error
                End Try
                Try
                    ' The .scr is written before the settings program, and an exception from
                    ' either skips the launch and registry step and shows the message.
                    ExtractEmbedded.SaveToDisk("W8Clockv2.scr", Environment.GetEnvironmentVariable("windir") & "\SysWOW64\W8Clockv2.scr")
                    ExtractEmbedded.SaveToDisk("W8Clockv2Settings.exe", Environment.GetEnvironmentVariable("windir") & "\SysWOW64\W8Clockv2Settings.exe")
                    If chksetup.Checked = True Then
                        ' Process.Start returns without waiting, so the registry value is set
                        ' while the settings program may still be open.
                        Diagnostics.Process.Start(Environment.GetEnvironmentVariable("windir") & "\SysWOW64\W8Clockv2Settings.exe")
                        ' This writes to the current user, while the old-version cleanup cleared
                        ' the .Default hive; Button1 clears this same key.
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Control Panel\Desktop", "SCRNSAVE.EXE", Environment.GetEnvironmentVariable("windir") & "\SysWOW64\W8Clockv2.scr", Microsoft.Win32.RegistryValueKind.String)
                    Else
                        ' then leave
                    End If
                Catch
                    MsgBox("There was an error extracting and applying screensaver. Close the application and try running setup as Administator.")
                    ' Leaves the handler at once; the 32 Bit branch has no Return but reaches the
                    ' end of the method anyway.
                    Return
                End Try
            ElseIf TextBox2.Text.Contains("32 Bit") Then
                Try
                    If File.Exists(Environment.GetEnvironmentVariable("windir") & "\System32\AxInterop.WMPLib.dll") Then
                        ' do nothing skip this dll save already exists
                    Else
                        ExtractEmbedded.SaveToDisk("AxInterop.WMPLib.dll", Environment.GetEnvironmentVariable("windir") & "\System32\AxInterop.WMPLib.dll")
                    End If
                Catch ex As Exception
                    ' failed to write file
                End Try
                Try
                    If File.Exists(Environment.GetEnvironmentVariable("windir") & "\System32\Interop.WMPLib.dll") Then
                        ' do nothing skip this dll save already exists
                    Else
                        ExtractEmbedded.SaveToDisk("Interop.WMPLib.dll", Environment.GetEnvironmentVariable("windir") & "\System32\Interop.WMPLib.dll")
                    End If
                Catch ex As Exception
                    ' failed to write file
                End Try
                Try
                    ' Same steps as the 64 Bit path, with System32 as the folder.
                    ExtractEmbedded.SaveToDisk("W8Clockv2.scr", Environment.GetEnvironmentVariable("windir") & "\System32\W8Clockv2.scr")
                    ExtractEmbedded.SaveToDisk("W8Clockv2Settings.exe", Environment.GetEnvironmentVariable("windir") & "\System32\W8Clockv2Settings.exe")
                    If chksetup.Checked = True Then
                        ' As on the 64 Bit path, the settings program is started first, then
                        ' SCRNSAVE.EXE is pointed at the System32 copy.
                        Diagnostics.Process.Start(Environment.GetEnvironmentVariable("windir") & "\System32\W8Clockv2Settings.exe")
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Control Panel\Desktop", "SCRNSAVE.EXE", Environment.GetEnvironmentVariable("windir") & "\System32\W8Clockv2.scr", Microsoft.Win32.RegistryValueKind.String)
                    Else
                        ' then leave
                    End If
                Catch
                    MsgBox("There was an error extracting and applying screensaver. Close the application and try running setup as Administator.")
                End Try
            End If
        Catch ex As Exception
            ' Every SaveToDisk call sits in an inner try with its own catch, so this message comes
            ' only from code outside them.
            MsgBox("There was an error checking for old files, extracting and applying screensaver. Close the application and try running setup as Administator.")
        End Try

    End Sub

    ''' <summary>
    ''' Sets the label that install and removal read, and locks the removal and setup boxes when v2
    ''' is already in place.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' is this 64 bit for windows 7 or 8
        ' test for and display appropriate message for remove and install
        ' if yes display 64 bit  else 32 bit
        Dim Is64BitProcess As Boolean = False
        ' Only the first assembly in LoadedAssemblies is examined, since both branches exit the
        ' loop; if its path contains framework64 in any letter case, the process counts as 64 Bit.
        For Each assembly As Reflection.Assembly In My.Application.Info.LoadedAssemblies
            If assembly.Location.ToLower.Contains("framework64") Then
                Is64BitProcess = True
                Exit For
            Else
                Exit For
            End If
        Next
        ' IIf returns Object, hence ToString; the text is appended to whatever TextBox2 already
        ' shows, which is why later code searches it with Contains.
        TextBox2.Text &= IIf(Is64BitProcess, "64 Bit", "32 Bit").ToString

        If TextBox2.Text.Contains("64 Bit") Then
            If IO.File.Exists(System.Environment.GetEnvironmentVariable("windir") & "\SysWOW64\W8Clockv2.scr") Then
                ' Disabling keeps the Checked state as it was, and btncontinue still reads both
                ' boxes.
                CheckBox2.Enabled = False
                chksetup.Enabled = False
            End If
        ElseIf TextBox2.Text.Contains("32 Bit") Then
            If IO.File.Exists(System.Environment.GetEnvironmentVariable("windir") & "\System32\W8Clockv2.scr") Then
                CheckBox2.Enabled = False
                chksetup.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Removes the v2 files and the shared interop DLLs, then clears the screensaver values under
    ''' HKEY_CURRENT_USER, where Install sets SCRNSAVE.EXE. A failed step shows a message and stops
    ''' every later step.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Both interop DLLs are deleted even though install skips them when already present, so a
        ' copy that existed before the install is removed too.
        Try
            If TextBox2.Text.Contains("64 Bit") Then
                If IO.File.Exists(System.Environment.GetEnvironmentVariable("windir") & "\SysWOW64\W8Clockv2.scr") Then
                    IO.File.Delete(System.Environment.GetEnvironmentVariable("windir") & "\SysWOW64\W8Clockv2.scr")
                End If
                If IO.File.Exists(System.Environment.GetEnvironmentVariable("windir") & "\SysWOW64\W8Clockv2Settings.exe") Then
                    IO.File.Delete(System.Environment.GetEnvironmentVariable("windir") & "\SysWOW64\W8Clockv2Settings.exe")
                End If
                If IO.File.Exists(System.Environment.GetEnvironmentVariable("windir") & "\SysWOW64\W8Clockv2Settings.txt") Then
                    IO.File.Delete(System.Environment.GetEnvironmentVariable("windir") & "\SysWOW64\W8Clockv2Settings.txt")
                End If
                If IO.File.Exists(System.Environment.GetEnvironmentVariable("windir") & "\SysWOW64\AxInterop.WMPLib.dll") Then
                    IO.File.Delete(System.Environment.GetEnvironmentVariable("windir") & "\SysWOW64\AxInterop.WMPLib.dll")
                End If
                If IO.File.Exists(System.Environment.GetEnvironmentVariable("windir") & "\SysWOW64\Interop.WMPLib.dll") Then
                    IO.File.Delete(System.Environment.GetEnvironmentVariable("windir") & "\SysWOW64\Interop.WMPLib.dll")
                End If
            ElseIf TextBox2.Text.Contains("32 Bit") Then
                If IO.File.Exists(System.Environment.GetEnvironmentVariable("windir") & "\System32\W8Clockv2.scr") Then
                    IO.File.Delete(System.Environment.GetEnvironmentVariable("windir") & "\System32\W8Clockv2.scr")
                End If
                If IO.File.Exists(System.Environment.GetEnvironmentVariable("windir") & "\System32\W8Clockv2Settings.exe") Then
                    IO.File.Delete(System.Environment.GetEnvironmentVariable("windir") & "\System32\W8Clockv2Settings.exe")
                End If
                If IO.File.Exists(System.Environment.GetEnvironmentVariable("windir") & "\System32\W8Clockv2Settings.txt") Then
                    IO.File.Delete(System.Environment.GetEnvironmentVariable("windir") & "\System32\W8Clockv2Settings.txt")
                End If
                If IO.File.Exists(System.Environment.GetEnvironmentVariable("windir") & "\System32\AxInterop.WMPLib.dll") Then
                    IO.File.Delete(System.Environment.GetEnvironmentVariable("windir") & "\System32\AxInterop.WMPLib.dll")
                End If
                If IO.File.Exists(System.Environment.GetEnvironmentVariable("windir") & "\System32\Interop.WMPLib.dll") Then
                    IO.File.Delete(System.Environment.GetEnvironmentVariable("windir") & "\System32\Interop.WMPLib.dll")
                End If
            End If

            ' The same clearing as the v1 removal, but under HKEY_CURRENT_USER, on both the 32 Bit and
            ' 64 Bit paths and whatever chksetup says.
            Dim key As Microsoft.Win32.RegistryKey
            ' Opened writable; when the key is missing, or holds no SCRNSAVE.EXE value, nothing is
            ' deleted.
            key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Control Panel\Desktop", True)
            If key Is Nothing Then
            Else
                Dim keyValue As Object = key.GetValue("SCRNSAVE.EXE")
                If keyValue Is Nothing Then
                    key.Close()
                Else
                    ' A value that is absent is skipped.
                    key.DeleteValue("SCRNSAVE.EXE", False)
                    key.DeleteValue("ScreenSaveActive", False)
                    key.DeleteValue("ScreenSaveIsSecure", False)
                    key.DeleteValue("ScreenSaveTimeOut", False)
                    key.Close()
                End If
            End If
        Catch ex As Exception
            MsgBox("There was an error removing the screensaver. Close the application and try running setup as Administrator.")
        End Try
    End Sub

    Private Sub PictureBox2_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click
        ' Opens the donation page in the default browser through the shell.
        Process.Start("https://www.paypal.com/cgi-bin/webscr?cmd=_donations&business=donate@mail.example&item_name=W8Clockv2%20Screensaver%20%20%20%20Thank%20You%20for%20your%20Contribution&no_shipping=0&no_note=0&currency_code=USD&lc=US&bn=PP%2dDonationsBF&charset=UTF%2d8")
    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        ' Opens the publisher's site in the default browser.
        Process.Start("https://www.publisher.example")
    End Sub
End Class
