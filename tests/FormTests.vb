Imports System.Net
Imports System.Net.Sockets
Imports App.Text
Imports VELRELIA.ConfigurerTeamBox

''' <summary>
''' Start, device type choice, input check, USB key preparation and advanced view, through the window
''' as the program builds it.
''' </summary>
Public Class FormTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit creates a new instance for each test and disposes it afterwards, so this cleanup runs
    ''' both before and after every test.
    ''' </summary>
    Sub New()
        DeleteSettingsAndKey()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        DeleteSettingsAndKey()
    End Sub

    <Fact>
    Public Sub Start_WithoutSettings_TakesThisMachinesAddressForTeamBoxV4AndShowsTheVersion()
        ' Dns.GetHostEntry with an empty name resolves this machine; First throws if it has no
        ' IPv4 address, so the test needs one.
        Dim ipv4 As String = Dns.GetHostEntry("").AddressList.First(Function(a) a.AddressFamily = AddressFamily.InterNetwork).ToString()
        Using f As frmMain = OpenWindow()
            Assert.True(f.TeamBoxV4Option.Checked)
            Assert.Equal(ipv4, ReadAddress(f, f.IpAddressBox))
            Assert.Contains(GetType(frmMain).Assembly.GetName().Version.ToString(4), f.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Start_LoadsTheSavedSettingsIntoTheControls()
        Dim ds As New DataSet
        ' Builds a settings file by hand: a table named CD with one column per key and a single
        ' row of values.
        Dim table As DataTable = ds.Tables.Add(StringTable.Cd())
        Dim values As New Dictionary(Of String, String) From {
            {StringTable.am(), "True"}, {StringTable.au(), "False"}, {StringTable.ae(), "127,  0,  0, 10"},
            {StringTable.be(), "False"}, {StringTable.Bg(), StringTable.Bb()}, {StringTable.BL(), "site.example"}}
        For Each column As String In values.Keys
            table.Columns.Add(column)
        Next
        ' Dictionary keeps Keys and Values in matching order, so each value lands in the column of
        ' its own key.
        table.Rows.Add(values.Values.ToArray())
        ds.WriteXml(SettingsFile)

        Using f As frmMain = OpenWindow()
            Assert.True(f.TeamBoxV3Option.Checked)
            ' The saved address "127,  0,  0, 10", comma-separated with padding, must come back as
            ' the dotted 127.0.0.10.
            Assert.Equal("127.0.0.10", ReadAddress(f, f.IpAddressBox))
            Assert.False(f.UpdateTimeCheckBox.Checked)
            Assert.Equal(StringTable.Bb(), f.TimezoneCombo.SelectedItem)
            Assert.Equal("site.example", f.DomainNameBox.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingTheDeviceType_ShowsItsOptionsAndSetsTheHeight()
        Using f As frmMain = OpenWindow()
            f.LikaOption.Checked = True
            ' These are exact window heights in pixels; a layout change that alters them must
            ' update these assertions.
            Assert.Equal(685, f.Height)
            Assert.True(f.LikaPanel.Visible AndAlso f.LikaProCheckBox.Visible AndAlso f.LikaOptionsGroup.Visible AndAlso f.LikaAppCombo.Visible)
            Assert.False(f.UpdateTimeCheckBox.Visible OrElse f.DhcpOption.Visible OrElse f.UpdateNetworkCheckBox.Enabled)
            ' Choosing Lika forces the static option on while DHCP is hidden.
            Assert.True(f.StaticOption.Checked)

            f.Vision41Option.Checked = True
            Assert.Equal(448, f.Height)
            Assert.True(f.LikaPanel.Visible)
            Assert.False(f.LikaAppCombo.Visible OrElse f.LikaProCheckBox.Visible)

            ' Going back to TeamBox V3 must undo every Lika change: the panel is hidden again, and
            ' time, DHCP and network update become available.
            f.TeamBoxV3Option.Checked = True
            Assert.False(f.LikaPanel.Visible)
            Assert.True(f.UpdateTimeCheckBox.Visible AndAlso f.DhcpOption.Visible AndAlso f.UpdateNetworkCheckBox.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub InputCheck_RefusesAWrongFieldWithItsMessageAndPassesAGoodSet()
        Using f As frmMain = OpenWindow(), answers As New DialogAnswerer()
            TypeNetwork(f, "127.0.0.10", "255.255.255.0", "127.0.0.1", "127.0.0.53")
            Assert.True(InputAccepted(f))
            Assert.Empty(answers.Dialogs)

            TypeAddress(f, f.MaskBox, "255.255.256.0")
            Assert.False(InputAccepted(f))
            ' Only the mask changed, so exactly one dialog, with the text of fc(), is expected.
            Assert.Equal({StringTable.fc()}, answers.Dialogs)
        End Using
    End Sub

    <Fact>
    Public Sub InputCheck_DnsIsRequiredForScannedDevices_AskedForOthers_AndNotNeededWithDhcp()
        Using f As frmMain = OpenWindow()
            TypeNetwork(f, "127.0.0.10", "255.255.255.0", "127.0.0.1", "127.0.0.53")
            f.DnsServerBox.Text = ""

            ' With DHCP an empty DNS field is accepted and no question is asked.
            f.DhcpOption.Checked = True
            Using answers As New DialogAnswerer()
                Assert.True(InputAccepted(f))
                Assert.Empty(answers.Dialogs)
            End Using

            f.TeamBoxV3Option.Checked = True
            f.StaticOption.Checked = True
            ' Answers are used in order: No refuses the input, Yes accepts it, and the same
            ' question appears each time.
            Using answers As New DialogAnswerer("No", "Yes")
                Assert.False(InputAccepted(f))
                Assert.True(InputAccepted(f))
                ' With StringTable's values, fd() & fe() and fd() & fE() are both FDFE, so these
                ' cases are told apart by the results and the dialog counts rather than by the
                ' text.
                Assert.Equal({StringTable.fd() & StringTable.fe(), StringTable.fd() & StringTable.fe()}, answers.Dialogs)
            End Using

            f.RaspberryOption.Checked = True
            Using answers As New DialogAnswerer()
                ' For Raspberry the input is refused even though no answer is queued, with a
                ' single dialog.
                Assert.False(InputAccepted(f))
                Assert.Equal({StringTable.fd() & StringTable.fE()}, answers.Dialogs)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub InputCheck_RefusesAWrongDomainAndAProxyWithoutPort()
        Using f As frmMain = OpenWindow(), answers As New DialogAnswerer()
            TypeNetwork(f, "127.0.0.10", "255.255.255.0", "127.0.0.1", "127.0.0.53")
            f.DomainNameBox.Text = "bad_domain!"
            Assert.False(InputAccepted(f))
            f.DomainNameBox.Text = "site.example"
            Assert.True(InputAccepted(f))
            f.ProxyBox.Text = "proxy.example"
            Assert.False(InputAccepted(f))
            ' The good domain adds no dialog; the proxy without a port adds the second one.
            Assert.Equal({StringTable.fg(), StringTable.fh()}, answers.Dialogs)
        End Using
    End Sub

    <Fact>
    Public Sub PreparingTheKey_ForTeamBoxV4_WritesTheTypedValues_AndANewWindowReadsThemBack()
        Directory.CreateDirectory(KeyFolder)
        Dim timezone As String
        Using f As frmMain = OpenWindow()
            TypeNetwork(f, "127.0.0.10", "255.255.255.0", "127.0.0.1", "127.0.0.53")
            f.TimezoneCombo.SelectedIndex = 2
            timezone = CStr(f.TimezoneCombo.SelectedItem)
            f.UsbFolderDialog.SelectedPath = KeyFolder
            ' Yes confirms, then come two OK dialogs; the third is br() & fb() & bS() & fb() &
            ' bp(), that is BRFBBSFB followed by a dot.
            Using answers As New DialogAnswerer("Yes", "OK", "OK")
                f.PrepareUsbButton.PerformClick()
                Assert.Equal(3, answers.Dialogs.Count)
                Assert.Equal(StringTable.br() & StringTable.fb() & StringTable.bS() & StringTable.fb() & StringTable.bp(), answers.Dialogs(2))
            End Using
        End Using

        Dim network As String = File.ReadAllText(Path.Combine(KeyFolder, StringTable.Cp(), StringTable.CQ()))
        Assert.Contains(StringTable.Cm() & "127.0.0.10" & StringTable.Ch() & StringTable.CN() & "255.255.255.0", network)
        Assert.Contains(StringTable.Co() & "127.0.0.53", network)
        Dim script As String = File.ReadAllText(Path.Combine(KeyFolder, StringTable.eb()))
        ' DK() and Dk() are one member, so the timezone must appear between two DK texts.
        Assert.Contains(StringTable.DK() & timezone & StringTable.Dk(), script)
        Dim json As String = File.ReadAllText(Path.Combine(KeyFolder, StringTable.cZ()))
        Assert.Contains(StringTable.eG() & "127.0.0.10" & StringTable.ed() & StringTable.eg() & "255.255.255.0", json)
        Assert.Contains(StringTable.eI() & "127.0.0.53", json)

        ' A second window must restore the values typed in the first, so preparing the key also
        ' saved the settings.
        Using f As frmMain = OpenWindow()
            Assert.True(f.TeamBoxV4Option.Checked)
            Assert.Equal("127.0.0.10", ReadAddress(f, f.IpAddressBox))
            Assert.Equal("127.0.0.1", ReadAddress(f, f.GatewayBox))
            Assert.Equal(timezone, f.TimezoneCombo.SelectedItem)
        End Using
    End Sub

    <Fact>
    Public Sub PreparingTheKey_ForLikaPro_WritesNetplanWithThePrefixLengthAndTheLikaScript()
        Directory.CreateDirectory(KeyFolder)
        Using f As frmMain = OpenWindow()
            f.LikaOption.Checked = True
            f.LikaProCheckBox.Checked = True
            TypeNetwork(f, "127.0.0.10", "255.255.255.0", "127.0.0.1", "127.0.0.53")
            f.UsbFolderDialog.SelectedPath = KeyFolder
            Using answers As New DialogAnswerer("Yes", "OK", "OK")
                f.PrepareUsbButton.PerformClick()
            End Using
        End Using

        Dim netplan As String = File.ReadAllText(Path.Combine(KeyFolder, StringTable.Cy(), StringTable.CZ()))
        Assert.Contains(StringTable.Cv() & "127.0.0.10" & StringTable.CW() & "24", netplan)
        Dim script As String = File.ReadAllText(Path.Combine(KeyFolder, StringTable.eb()))
        Assert.Contains(StringTable.Fd() & "127.0.0.10", script)
        ' For Lika Pro the netplan file is written instead of the network file.
        Assert.False(File.Exists(Path.Combine(KeyFolder, StringTable.Cp(), StringTable.CQ())))
    End Sub

    <Fact>
    Public Sub PreparingTheKey_ForLikaWithoutTheNetworkOption_RemovesTheNetworkFile()
        Dim network As String = Path.Combine(KeyFolder, StringTable.Cp(), StringTable.CQ())
        Directory.CreateDirectory(Path.GetDirectoryName(network))
        File.WriteAllText(network, "earlier key")
        Using f As frmMain = OpenWindow()
            f.LikaOption.Checked = True
            f.NetworkCheckBox.Checked = False
            TypeNetwork(f, "127.0.0.10", "255.255.255.0", "127.0.0.1", "127.0.0.53")
            f.UsbFolderDialog.SelectedPath = KeyFolder
            Using answers As New DialogAnswerer("Yes", "OK")
                f.PrepareUsbButton.PerformClick()
            End Using
        End Using
        ' A network file left from an earlier key is removed when the network option is off.
        Assert.False(File.Exists(network))
    End Sub

    <Fact>
    Public Sub PreparingTheKey_WritesNothingWhenNotConfirmed()
        Directory.CreateDirectory(KeyFolder)
        Using f As frmMain = OpenWindow()
            TypeNetwork(f, "127.0.0.10", "255.255.255.0", "127.0.0.1", "127.0.0.53")
            Using answers As New DialogAnswerer("No")
                f.PrepareUsbButton.PerformClick()
                Assert.Single(answers.Dialogs)
            End Using
        End Using
        ' Refusing the confirmation writes neither files into the key folder nor the settings
        ' file.
        Assert.Empty(Directory.GetFileSystemEntries(KeyFolder))
        Assert.False(File.Exists(SettingsFile))
    End Sub

    <Fact>
    Public Sub AdvancedView_ShowsTheAddressAndTheInstallButton_AndGoesBack()
        Using f As frmMain = OpenWindow()
            TypeAddress(f, f.IpAddressBox, "127.0.0.10")
            ' The private method is named by a string, so renaming it breaks this test only at run
            ' time.
            CallPrivate(f, "AfficherConfigurationAvancee", True)
            Assert.True(f.NewInstallLabel.Visible AndAlso f.InstallTurboSelfButton.Visible AndAlso f.AdvancedConfigButton.Visible)
            Assert.Equal("127.0.0.10", f.NewInstallLabel.Text)
            Assert.False(f.HardwareSelectionPanel.Visible OrElse f.PrepareUsbButton.Visible)

            ' The same button leads back to the normal view.
            f.AdvancedConfigButton.PerformClick()
            Assert.False(f.NewInstallLabel.Visible OrElse f.AdvancedConfigButton.Visible)
            Assert.True(f.HardwareSelectionPanel.Visible AndAlso f.PrepareUsbButton.Visible)
        End Using
    End Sub

End Class
