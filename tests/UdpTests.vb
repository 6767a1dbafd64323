Imports System.Diagnostics
Imports App.Text
Imports VELRELIA.ConfigurerTeamBox

''' <summary>
''' Two device stand-ins on this machine: 127.0.0.2 takes the settings, 127.0.0.3 refuses them.
''' </summary>
Public Class Devices
    Implements IDisposable

    ''' <summary>
    ''' Both dictionaries are keyed by the address each device is started with; Output and Dispose
    ''' look them up by that key.
    ''' </summary>
    Private ReadOnly _processes As New Dictionary(Of String, Process)
    ''' <summary>
    ''' Each list is filled on a process output thread and read on the test thread, so every access
    ''' locks the list itself.
    ''' </summary>
    Private ReadOnly _output As New Dictionary(Of String, List(Of String))

    Sub New()
        Start("127.0.0.2", "TB-A 4.1 Cuisine")
        ' The extra arguments go to Device.exe as given; only this device gets --refuse.
        Start("127.0.0.3", "TB-B 4.2 Salle --refuse")
        ' Waits until each device has printed at least one line, so the devices are up before any
        ' test scans; Lines takes the copy under the lock.
        Assert.True(WaitFor(Function() _output.Values.All(Function(printed) Lines(printed).Count > 0)))
    End Sub

    Private Sub Start(ByVal address As String, ByVal args As String)
        Dim lines As New List(Of String)
        ' Runs Device.exe from the test output folder under mono; UseShellExecute must be False
        ' for standard output to be redirected.
        Dim p As New Process With {.StartInfo = New ProcessStartInfo("mono", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Device.exe") & " " & address & " " & args) With {.UseShellExecute = False, .RedirectStandardOutput = True}}
        AddHandler p.OutputDataReceived, Sub(s, e)
                                             SyncLock lines
                                                 ' A Nothing value marks the end of the stream and is
                                                 ' not stored.
                                                 If e.Data IsNot Nothing Then lines.Add(e.Data)
                                             End SyncLock
                                         End Sub
        p.Start()
        ' Asynchronous reading, which raises OutputDataReceived, can only begin after Start.
        p.BeginOutputReadLine()
        _processes(address) = p
        _output(address) = lines
    End Sub

    ''' <summary>What the device at this address printed so far.</summary>
    Function Output(ByVal address As String) As List(Of String)
        Return Lines(_output(address))
    End Function

    Private Shared Function Lines(ByVal list As List(Of String)) As List(Of String)
        ' Copies under the same lock the output handler takes, so callers can enumerate the result
        ' while the device keeps printing.
        SyncLock list
            Return list.ToList()
        End SyncLock
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each p As Process In _processes.Values
            ' The fixture is shared by the whole class and disposed once, so the devices run until
            ' every UdpTests test has finished.
            p.Kill()
        Next
    End Sub

End Class

''' <summary>
''' Detecting devices, sending them the network settings and opening a device's page.
''' </summary>
Public Class UdpTests
    Implements IClassFixture(Of Devices)

    ''' <summary>
    ''' Through IClassFixture xUnit hands this same instance to every test of the class.
    ''' </summary>
    Private ReadOnly _devices As Devices

    Sub New(ByVal devices As Devices)
        _devices = devices
        DeleteSettingsAndKey()
    End Sub

    Private Function ScannedWindow() As frmMain
        Dim f As frmMain = OpenWindow()
        f.DetectButton.PerformClick()
        ' Two rows mean both device processes answered the scan.
        Assert.True(WaitFor(Function() f.RaspiList.Items.Count = 2))
        Return f
    End Function

    ''' <summary>Selects the row of a device as a click does (Mono's lookup by key ignores the sorting).</summary>
    Private Sub SelectDevice(ByVal f As frmMain, ByVal address As String)
        ' Finds the item by comparing its text and sets Selected on it directly.
        f.RaspiList.Items.Cast(Of ListViewItem)().First(Function(item) item.Text = address).Selected = True
    End Sub

    <Fact>
    Public Sub Detect_ListsEveryAnsweringDeviceWithItsInformation()
        Using f As frmMain = ScannedWindow()
            ' Each row joins the texts of all its subitems with spaces.
            Dim rows = f.RaspiList.Items.Cast(Of ListViewItem)().Select(Function(item) String.Join(" ", item.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text)))
            ' Sorted because answers arrive in any order; the printed information "TB-A 4.1
            ' Cuisine" is expected to list as "4.1 Cuisine", so the first word does not show.
            Assert.Equal({"127.0.0.2 4.1 Cuisine", "127.0.0.3 4.2 Salle"}, rows.OrderBy(Function(r) r))
        End Using
    End Sub

    <Fact>
    Public Sub Detect_WhenTheScanCannotBeSent_ShowsTheError()
        Dim settings As Global.My.MySettings = Global.My.MySettings.Default
        Dim broadcast As Object = settings("BroadcastAddress")
        ' An unusable broadcast address makes the scan fail; the old value is put back in Finally
        ' so later tests scan normally.
        settings("BroadcastAddress") = "no address"
        Try
            Using f As frmMain = OpenWindow(), answers As New DialogAnswerer()
                f.DetectButton.PerformClick()
                ' Checked straight after the click with no wait, so the error dialog must be shown
                ' and answered while the click is still running.
                Assert.Equal({StringTable.GX()}, answers.Dialogs)
                Assert.Equal(0, f.RaspiList.Items.Count)
            End Using
        Finally
            settings("BroadcastAddress") = broadcast
        End Try
    End Sub

    <Fact>
    Public Sub Detect_ListsEachAddressOnce_WhateverTheOrderOfTheAnswers()
        Using f As frmMain = OpenWindow()
            ' Each address answers twice and in reversed order, so the assertion checks that
            ' duplicates are dropped.
            For Each address As String In {"127.0.0.3", "127.0.0.2", "127.0.0.3", "127.0.0.2"}
                ' Feeds the private handler a scan answer from the address directly, with no
                ' network traffic.
                CallPrivate(f, "TraiterMessageRecu", Nothing, New App.Authentication.MessageReceivedEventArgs(App.Authentication.Packet.PacketType.Scan, address, Nothing, False))
            Next
            Assert.Equal({"127.0.0.2", "127.0.0.3"}, f.RaspiList.Items.Cast(Of ListViewItem)().Select(Function(item) item.Text).OrderBy(Function(text) text))
        End Using
    End Sub

    ''' <summary>Sends the typed settings to the device at this address, confirming both questions.</summary>
    Private Function SendTheSettingsTo(ByVal f As frmMain, ByVal address As String) As DialogAnswerer
        SelectDevice(f, address)
        ' The two Yes answers confirm the two questions in the order they open.
        Dim answers As New DialogAnswerer("Yes", "Yes")
        f.ApplyConfigButton.PerformClick()
        ' Checked at once after the click: the list is already cleared when the settings go out.
        Assert.Equal(0, f.RaspiList.Items.Count)
        Return answers
    End Function

    <Fact>
    Public Sub SendingTheSettings_DeliversTheFourTypedValues_AHandledAnswerRescans_ARefusalShowsTheError()
        Using f As frmMain = ScannedWindow()
            TypeNetwork(f, "127.0.0.20", "255.255.255.0", "127.0.0.1", "127.0.0.53")
            Using answers As DialogAnswerer = SendTheSettingsTo(f, "127.0.0.2")
                ' The device prints "Install:" followed by the four values in the order ip, mask,
                ' gateway, DNS.
                Assert.True(WaitFor(Function() _devices.Output("127.0.0.2").Contains("Install: 127.0.0.20 255.255.255.0 127.0.0.1 127.0.0.53")))
                ' The list filling again to two rows shows the rescan after the handled answer.
                Assert.True(WaitFor(Function() f.RaspiList.Items.Count = 2))
                ' Only the two confirmations were shown, no error.
                Assert.Equal(2, answers.Dialogs.Count)
            End Using

            Using answers As DialogAnswerer = SendTheSettingsTo(f, "127.0.0.3")
                ' The third dialog, after the two confirmations, carries the refusal; the list
                ' stays empty, so no rescan follows a refusal.
                Assert.True(WaitFor(Function() answers.Dialogs.Count = 3))
                Assert.Equal(StringTable.Gx(), answers.Dialogs(2))
                Assert.Equal(0, f.RaspiList.Items.Count)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub DoubleClick_OpensTheDevicePageInTheBrowser()
        ' The log is written in the working directory; an old one is removed so only this double
        ' click can produce it.
        Dim log As String = Path.Combine(Environment.CurrentDirectory, "xdg-open.log")
        If File.Exists(log) Then File.Delete(log)
        ' The browser stand-in, under the name that Mono runs for this address (see stubs/xdg-open).
        Directory.CreateDirectory("http:")
        Process.Start("ln", "-sf " & Path.Combine(RepositoryRoot, "stubs", "xdg-open") & " http:/127.0.0.2").WaitForExit()
        Using f As frmMain = ScannedWindow()
            SelectDevice(f, "127.0.0.2")
            Using answers As New DialogAnswerer()
                CallPrivate(f, "Versions_DoubleClick", f.RaspiList, EventArgs.Empty)
                ' The log must hold a StringTable prefix followed by the address of the selected
                ' row.
                Assert.True(WaitFor(Function() File.Exists(log) AndAlso File.ReadAllText(log).Trim() = StringTable.CB() & "127.0.0.2"))
                Assert.Empty(answers.Dialogs)
            End Using
        End Using
    End Sub

End Class
