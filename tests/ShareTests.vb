Imports System.Diagnostics
Imports System.Reflection
Imports System.Threading
Imports App.Text
Imports VELRELIA.ConfigurerTeamBox

''' <summary>
''' The share of a TeamBox at 127.0.0.1, with the Turbo-Self installer and its version file, under the
''' names the program builds, in the working directory; connected through the NetApi32 stand-in.
''' </summary>
Public Class ShareTests
    Implements IDisposable

    ''' <summary>
    ''' Each path joins the same StringTable prefix, the loopback address and a different suffix;
    ''' the constructor creates _share as a directory and writes the other two as files, and Dispose
    ''' deletes all three.
    ''' </summary>
    Private ReadOnly _share As String = StringTable.bt() & "127.0.0.1" & StringTable.bU()
    Private ReadOnly _installer As String = StringTable.bt() & "127.0.0.1" & StringTable.bv()
    Private ReadOnly _version As String = StringTable.bt() & "127.0.0.1" & StringTable.CG()
    ''' <summary>
    ''' A relative name, so the file lands in the working directory; the installer script creates it
    ''' with touch, which is how a test sees that the installer really ran.
    ''' </summary>
    Private Const Mark As String = "installer-ran"

    Sub New()
        ' xUnit builds a new instance for every test, so each test starts without a settings file
        ' or key folder left by an earlier one.
        DeleteSettingsAndKey()
        Directory.CreateDirectory(_share)
        ' Two lines, 4.2.0 then 4.1.0; the first test expects 4.2.0 in the button text, so the
        ' first line is the one shown.
        File.WriteAllText(_version, "4.2.0" & vbLf & "4.1.0" & vbLf)
        File.WriteAllText(_installer, "#!/bin/sh" & vbLf & "touch " & Mark & vbLf)
        ' The script must be executable to run directly, and WaitForExit makes sure the mode is
        ' set before any window is opened.
        Process.Start("chmod", "+x " & _installer).WaitForExit()
        ' Removes a leftover mark so that only a run during this test can make it appear.
        If File.Exists(Mark) Then File.Delete(Mark)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(_share)
        ' Each file is checked first because the second test already deleted the installer and the
        ' first two never create Mark.
        For Each name As String In {_installer, _version, Mark}
            If File.Exists(name) Then File.Delete(name)
        Next
    End Sub

    ''' <summary>Types the TeamBox address and leaves the box, then waits for the check to end.</summary>
    Private Sub CheckTheShare(ByVal f As frmMain)
        Dim check As FieldInfo = GetType(frmMain).GetField("m_thrThreadVerificationPresenceTeamboxEnCours", BindingFlags.Instance Or BindingFlags.NonPublic)
        ' Holds when no check thread was ever stored or the stored one has ended.
        Dim finished As Func(Of Boolean) = Function() check.GetValue(f) Is Nothing OrElse Not DirectCast(check.GetValue(f), Thread).IsAlive
        ' Lets any check already running end, so the wait below covers only the check that leaving
        ' the box starts.
        Assert.True(WaitFor(finished))
        TypeAddress(f, f.IpAddressBox, "127.0.0.1")
        ' Calling the handler directly does what leaving the box does, without depending on focus
        ' moving between controls.
        CallPrivate(f, "MesIP_LostFocus", f.IpAddressBox, EventArgs.Empty)
        Assert.True(WaitFor(finished))
        ' Processes the messages still pending on the window before the assertions read the
        ' button.
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub WithTheInstallerOnTheShare_TheInstallButtonIsEnabledWithItsVersion()
        Using f As frmMain = OpenWindow()
            CheckTheShare(f)
            Assert.True(f.InstallTurboSelfButton.Visible AndAlso f.InstallTurboSelfButton.Enabled)
            Assert.Equal(StringTable.Ce() & "4.2.0" & StringTable.CF(), f.InstallTurboSelfButton.Text)
        End Using
    End Sub

    <Fact>
    Public Sub WithoutTheInstaller_TheInstallButtonIsDisabled()
        ' Only the installer goes; the version file stays, so the disabled state comes from the
        ' missing installer alone.
        File.Delete(_installer)
        Using f As frmMain = OpenWindow()
            CheckTheShare(f)
            Assert.False(f.InstallTurboSelfButton.Enabled)
            Assert.Equal(StringTable.Cf(), f.InstallTurboSelfButton.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TheInstallButton_StartsTheInstallerFromTheShare()
        ' With no answers given, the answerer presses OK on any dialog and records it, so the
        ' empty Dialogs check below shows no message appeared.
        Using f As frmMain = OpenWindow(), answers As New DialogAnswerer()
            CheckTheShare(f)
            f.InstallTurboSelfButton.PerformClick()
            Assert.True(WaitFor(Function() File.Exists(Mark)))
            Assert.Empty(answers.Dialogs)
        End Using
    End Sub

End Class
