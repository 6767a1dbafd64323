' Collects network, clock and proxy settings for one selected hardware type and turns them into
' either configuration files and a setup script at the root of a drive, or an Install message sent
' over UDP to a box found by a Scan broadcast. Field text passes through
' formatage_DecimalSeparator and is checked by estIpCorrecteSTBox inside
' verifierSaisieDonneesReseau. The Ecrire* builders then join that text with StringTable
' fragments; Prepare_Click calls them in order and then saves the form's values as a one-row
' DataSet XML beside the executable. That file is read back at load, and restoring the hardware
' options raises OptionsReseau_CheckedChanged, which rebuilds the layout. A background thread
' pings the entered address and probes a network share to enable the install-from-box button; it
' and the UDP reply handler both reach the UI thread through Invoke.
Imports System.IO
Imports System.Management
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports System.Text.RegularExpressions
Imports App.Authentication
Imports App.Text

Namespace VELRELIA.ConfigurerTeamBox
''' <summary>
''' All working state lives in the form's controls plus the two fields below. The file builders read
''' the controls directly, so each file reflects what is on screen at the moment Prepare_Click runs,
''' not what was saved earlier.
''' </summary>
Public Class frmMain

#Region "Constantes"

    Private Const m_constSubFolderBdd = "start_maintenance"

    Private Const m_constReposConfigTeamBox31 = "etc\network"
    Private Const m_constFichierConfigTeamBox31 = "interfaces"
    Private Const m_constReposConfig3Python3 = "etc"
    Private Const m_constFichierConfigPython3Corrige = "dhcpcd.conf"
    Private Const m_constFichierConfigPython3EnCours = ".velrelia.conf"
    Private Const m_constFichierConfigTeamBox41 = "teambox-config.json"
    Private Const m_constReposConfigTeamBox42 = "etc\netplan"
    Private Const m_constFichierConfigTeamBox42 = "00-installer-config.yaml"

#End Region

#Region "Variables globales"

    ''' <summary>
    ''' Created once in frmMain_Load and kept for the form's lifetime. Scan packets go out from
    ''' cmdDetecter_Click and Install messages from the apply handler. Every reply comes back
    ''' through TraiterMessageRecu, which must switch to the UI thread before it touches any
    ''' control.
    ''' </summary>
    Private m_clsNetwork As UdpMessenger

    ''' <summary>
    ''' Thread de vérification de présence de TeamBox en cours sur lan
    ''' </summary>
    ''' <remarks></remarks>
    Private m_thrThreadVerificationPresenceTeamboxEnCours As Threading.Thread = Nothing

#End Region

#Region "Fonctions/Sub générées par IDE"

    ''' <summary>
    ''' Its signature matches AfficherBoutonInstallDepuisBOX exactly, so that method can wrap itself
    ''' in this delegate and re-enter through Invoke when the version-check worker thread calls it.
    ''' </summary>
    Delegate Sub AfficherBoutonInstallDepuisBoxCallback(ByVal bVisible As Boolean, ByVal sVersion As String)

    ''' <summary>
    ''' The steps run in a fixed order. The messenger and its handler are created before the
    ''' hardware selector and the saved settings are applied, because checking RaspberryOption,
    ''' LikaOption or LikaPi4Option fires OptionsReseau_CheckedChanged, which clicks DetectButton
    ''' and so sends a Scan packet through m_clsNetwork. Settings load before the version check and
    ''' the advanced-view test, so both read the restored IP address.
    ''' </summary>
    Private Sub frmMain_Load(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' 448 is the compact height. OptionsReseau_CheckedChanged switches between it and 685
        ' depending on whether the list of detected boxes is needed.
        Me.Height = 448

        'INIT du réseau
        m_clsNetwork = New UdpMessenger
        m_clsNetwork.AddMessageHandler(AddressOf TraiterMessageRecu)

        'INIT du selecteur de matériel
        prc_Init_SelecteurMateriel()

        'INIT de l'interface infos réseau
        prc_Init_InfosReseau()

        'Recherche des versions présentes sur la TeamBox
        prc_VerifierPresenceVersionsSurTeambox()

        'Proposition automatique d'affichage des paramètres avancés de TB si utilitaire copié dans le repos d'un Turbo Self pour le câblage sur l'appliance TeamBox embarquée dans le TS
        Dim sIpTs = formatage_DecimalSeparator(IpAddressBox.Text)
        ' The three tests are joined with AndAlso, so the startup-path comparison is only made for
        ' a complete address with TeamBoxV4Option checked. AfficherConfigurationAvancee(True)
        ' hides the network and update panels and puts focus on InstallTurboSelfButton.
        If estIpCorrecteSTBox(sIpTs) AndAlso TeamBoxV4Option.Checked AndAlso Application.StartupPath.StartsWith(StringTable.bn()) Then
            AfficherConfigurationAvancee(True)
        End If

        'INIT du select du timeZone
        If TimezoneCombo.SelectedIndex = -1 Then
            ' Index 0 acts as the neutral choice. EcrireScriptConfiguration and
            ' EcrireFichierJsonTeamBox write a time zone only when SelectedIndex is greater than
            ' 0, so this default means no zone change rather than the first real zone.
            TimezoneCombo.SelectedIndex = 0
        End If

        'INIT du select de l'appli
        If LikaAppCombo.SelectedIndex = -1 Then
            ' The selection stays at -1 when no settings file exists or the saved value is not in
            ' the list. Falling back to the first item gives the Lika script builders, which read
            ' SelectedItem and Text, an application to work with.
            LikaAppCombo.SelectedIndex = 0
        End If

        'Affichage du numéro de version de cette appli dans le titre 
        Me.Text &= StringTable.bO() & My.Application.Info.Version.ToString(4) & StringTable.bo()

        'Mise à jour de l'utilitaire
        SoftwareUpdater.Run()

        'Simulation de certaines interactions utilisateur par passage de paramètres en ligne de commande
        Dim sArguments As String() = Environment.GetCommandLineArgs()
        ' Element 0 of GetCommandLineArgs is the program's own path, so the scan starts at 1. A
        ' matching argument makes AdvancedConfigButton perform a click. Its handler calls
        ' AfficherConfigurationAvancee(False), which leaves the install-from-box view for the
        ' normal settings view.
        For iArg As Integer = 1 To sArguments.Length - 1
            If sArguments(iArg) = StringTable.bP() Then
                AdvancedConfigButton.PerformClick()
            End If
        Next

    End Sub

    Private Sub chkMajHeure_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpdateTimeCheckBox.CheckedChanged

        ' EcrireScriptConfiguration reads TimezoneCombo only inside its UpdateTimeCheckBox branch.
        ' The JSON file, by contrast, records the selected zone and the time-update flag as
        ' separate values.
        TimezoneCombo.Enabled = UpdateTimeCheckBox.Checked

    End Sub

    ''' <summary>
    ''' EcrireFichierJsonTeamBox writes the proxy section only when this box is checked.
    ''' verifierSaisieDonneesReseau still validates the proxy host and port fields whenever they
    ''' hold text.
    ''' </summary>
    Private Sub chkProxy_CheckedChanged(sender As Object, e As EventArgs) Handles UpdateProxyCheckBox.CheckedChanged

        'Panel infos proxy
        ProxyInfoPanel.Visible = UpdateProxyCheckBox.Checked

    End Sub

    ''' <summary>
    ''' Activation de la mise à jour réseau
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkMajReseau_CheckedChanged(sender As Object, e As EventArgs) Handles UpdateNetworkCheckBox.CheckedChanged

        'Configuration réseau
        DhcpOption.Enabled = UpdateNetworkCheckBox.Checked
        ' For non-TeamBox hardware, OptionsReseau_CheckedChanged forces UpdateNetworkCheckBox on
        ' and disables it, so these controls then stay enabled. The whole network section of the
        ' generated script depends on this box.
        StaticOption.Enabled = UpdateNetworkCheckBox.Checked
        NetworkInfoPanel.Visible = UpdateNetworkCheckBox.Checked

    End Sub

    ''' <summary>
    ''' switch IP Fixe / IP DHCP
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SwitchDHCP(ByVal Sender As Object, ByVal e As EventArgs) Handles DhcpOption.CheckedChanged, StaticOption.CheckedChanged
        ' One handler serves both radio buttons, so it runs twice per switch: once for the button
        ' losing its check and once for the one gaining it. It reads StaticOption each time. With
        ' DHCP the address fields stay visible but greyed out.
        NetworkInfoPanel.Enabled = StaticOption.Checked
    End Sub

    ''' <summary>
    ''' Handles both address boxes but reads only IpAddressBox. An incomplete address hides or
    ''' disables the install button at once. The positive check, which pings and opens a share,
    ''' waits for MesIP_LostFocus so it does not run on every keystroke.
    ''' </summary>
    Private Sub MesIP_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TeamBoxIpBox.TextChanged, IpAddressBox.TextChanged

        'Obtient l'adresse ip
        Dim sIp As String = formatage_DecimalSeparator(IpAddressBox.Text)

        'test adresse IP complète
        If Not estIpCorrecteSTBox(sIp) Then
            ' Passing False makes AfficherBoutonInstallDepuisBOX show the disabled button under
            ' TeamBoxV4Option, or hide it otherwise. The version text is not used on this path.
            AfficherBoutonInstallDepuisBOX(False, StringTable.l())
        End If

    End Sub

    ''' <summary>
    ''' prc_VerifierPresenceVersionsSurTeambox starts at most one background check. Leaving the box
    ''' while a check is still running does not start another.
    ''' </summary>
    Private Sub MesIP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles IpAddressBox.LostFocus, TeamBoxIpBox.LostFocus

        'Affiche bouton si IP puis versions trouvée sur TB
        prc_VerifierPresenceVersionsSurTeambox()

    End Sub

    ''' <summary>
    ''' Selecting all the text on click lets a new address replace the whole masked field instead of
    ''' being inserted among the characters already there.
    ''' </summary>
    Private Sub MesIP_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TeamBoxIpBox.MouseClick, IpAddressBox.MouseClick, MaskBox.MouseClick, GatewayBox.MouseClick, DnsServerBox.MouseClick, SecondaryDnsBox.MouseClick
        'sélectionne tout le contenu du bloc
        DirectCast(sender, System.Windows.Forms.MaskedTextBox).SelectAll()
    End Sub

    ''' <summary>
    ''' Saut de case sur un octet de l'IP complète sans séparator (sauf sur le dernier)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Mask_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TeamBoxIpBox.KeyPress, IpAddressBox.KeyPress, MaskBox.KeyPress, GatewayBox.KeyPress, DnsServerBox.KeyPress, SecondaryDnsBox.KeyPress

        ' Either of the two key characters moves the caret past the next separator found from the
        ' caret onward. With no separator left, in the last block, the caret does not move. The
        ' key is not marked handled, so the masked box still processes it normally.
        If e.KeyChar = StringTable.bp() OrElse e.KeyChar = StringTable.bQ() Then

            Dim txtip As System.Windows.Forms.MaskedTextBox = DirectCast(sender, System.Windows.Forms.MaskedTextBox)
            ' IndexOfAny works on the substring, so its result is the distance from the caret to
            ' the separator, and adding 1 lands just after it. Example: caret at 1 with a
            ' separator at absolute position 3 gives iIndexSep 2 and a new caret at 4.
            Dim iIndexSep As Integer = txtip.Text.Substring(txtip.SelectionStart).IndexOfAny(CType(StringTable.bq(), Char()))

            If iIndexSep >= 0 Then

                'Déplacement du curseur
                txtip.SelectionStart += iIndexSep + 1
                txtip.SelectionLength = 0

            End If

        End If

    End Sub

    ''' <summary>
    ''' Proxy HTTP : active les champs PORT et FTP
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtProxy_TextChanged(sender As Object, e As EventArgs) Handles ProxyBox.TextChanged
        ' A port or FTP flag is only used with a host. EcrireFichierJsonTeamBox writes them only
        ' when ProxyBox has text and the port parses to a value above 0.
        ProxyPortBox.Enabled = ProxyBox.Text.Length > 0
        ProxyFtpCheckBox.Enabled = ProxyBox.Text.Length > 0
    End Sub

    ''' <summary>
    ''' Proxy HTTPS : active le champ PORT 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtProxyHttps_TextChanged(sender As Object, e As EventArgs) Handles ProxyHttpsBox.TextChanged
        ' The same rule applies to HTTPS: the port is written only together with a host, and only
        ' when it parses to a value above 0.
        ProxyHttpsPortBox.Enabled = ProxyHttpsBox.Text.Length > 0
    End Sub

    ''' <summary>
    ''' Uses Click rather than MouseClick, but serves the same purpose as MesIP_MouseClick:
    ''' selecting all the text lets a new port replace the old one.
    ''' </summary>
    Private Sub Txtboxs_MouseClick(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles ProxyPortBox.Click, ProxyHttpsPortBox.Click
        'sélectionne tout le contenu du bloc
        CType(Sender, System.Windows.Forms.MaskedTextBox).SelectAll()
    End Sub

    ''' <summary>
    ''' Prépare la clé USB avec les fichiers de configuration
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Prepare_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles PrepareUsbButton.Click

        ' The steps run in order: validate the fields, ask for two confirmations, pick the drive
        ' root, write the files, then save the settings. An exception from a writer jumps to the
        ' Catch, so the settings are saved only after the files were written without error.
        Try

            'Vérifie la saisie des données réseau
            If Not verifierSaisieDonneesReseau() Then
                Return
            End If

            ' Second confirmation, asked after validation. A False result cancels before any
            ' folder dialog or file write.
            If Not CodeUtilities.ShowConfirmation() Then
                Return
            End If

            'Choix de la racine de la clé USB
            Dim sCheminCle As String = StringTable.l()
            ' Keeps asking for a folder until the chosen path, with the K() suffix ensured at its
            ' end, is exactly three characters long, the length of a drive root such as E:\.
            ' Deeper folders show an error and the dialog opens again. Cancelling returns without
            ' writing anything.
            While sCheminCle.Length <> 3

                If UsbFolderDialog.ShowDialog(Me) <> DialogResult.OK Then
                    Return
                End If

                sCheminCle = UsbFolderDialog.SelectedPath
                If Not sCheminCle.EndsWith(StringTable.K()) Then
                    sCheminCle &= StringTable.K()
                End If

                If sCheminCle.Length <> 3 Then
                    MessageBox.Show(StringTable.bR(), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

            End While

            'Ecriture des fichiers de configuration
            If LikaOption.Checked AndAlso LikaProCheckBox.Checked Then
                ' EcrireFichierNetplan shows its own error message and returns normally, so the
                ' flow still goes on to the script and the save. EcrireFichierConfigReseau instead
                ' rethrows into the Catch below.
                EcrireFichierNetplan(sCheminCle)
                EcrireScriptLika(sCheminCle)
            Else
                EcrireFichierConfigReseau(sCheminCle)
                EcrireScriptConfiguration(sCheminCle)
            End If

            'Sauvegarde des paramètres saisis
            SauvegarderParametres()

            ' NomMateriel picks a name from the checked option, or the fA() text when none is
            ' checked, and it appears twice in this confirmation.
            MessageBox.Show(StringTable.br() & NomMateriel() & StringTable.bS() & NomMateriel() & StringTable.bp(), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception

            ' Any exception from the writers lands here, with its message appended.
            ' SauvegarderParametres has not run at this point, so the previous settings file is
            ' left unchanged.
            MessageBox.Show(StringTable.bs() & NomMateriel() & StringTable.bT() & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Masque les paramètres de config avancée
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CmdConfigurationAvancee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdvancedConfigButton.Click
        ' AdvancedConfigButton is visible only in the install-from-box view, so clicking it always
        ' returns to the normal settings view.
        AfficherConfigurationAvancee(False)
    End Sub

    ''' <summary>
    ''' Ferme l'utilitaire
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdQuitter_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles QuitButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Lance l'installation Turbo-Self depuis le partage de la TeamBox
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdInstallerTurboSelfDepuisTeamBox_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles InstallTurboSelfButton.Click

        ' bPartageConnecte records whether ConnectShare succeeded, so Finally disconnects only a
        ' share this method actually opened. sIp is declared outside the Try so Finally can
        ' rebuild the same share path.
        Dim bPartageConnecte As Boolean = False
        Dim sIp As String = StringTable.l()

        Try

            'Affiche curseur sablier
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            sIp = formatage_DecimalSeparator(IpAddressBox.Text)
            If estIpCorrecteSTBox(sIp) Then

                ' An unreachable address returns quietly, and Finally still restores the cursor. A
                ' failed share connection likewise returns without any message.
                If Not My.Computer.Network.Ping(sIp) Then
                    Return
                End If

                'Connexion au partage de la TeamBox
                If Not NetUseConnector.ConnectShare(StringTable.bt() & sIp & StringTable.bU(), StringTable.B(), StringTable.bu(), StringTable.bV()) Then
                    Return
                End If
                bPartageConnecte = True

                ' The launcher at the share path ending in bv() must exist. Otherwise nothing is
                ' started and the settings file is not touched.
                If File.Exists(StringTable.bt() & sIp & StringTable.bv()) Then

                    System.Diagnostics.Process.Start(StringTable.bt() & sIp & StringTable.bv())

                    ' Runs after Process.Start, which does not wait for the launched program. It
                    ' records the box address in the settings file named by fK().
                    MajParametresTurboSelf(sIp)

                    ' The form closes only when this executable was started from a path beginning
                    ' with bW(). Otherwise it stays open after the launch.
                    If Application.ExecutablePath.StartsWith(StringTable.bW()) Then
                        Me.Close()
                    End If

                End If

            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally

            ' Once the share is connected, it is disconnected in every outcome, including an
            ' exception from Process.Start or from MajParametresTurboSelf.
            If bPartageConnecte Then
                NetUseConnector.DisconnectShare(StringTable.bt() & sIp & StringTable.bU())
            End If
            System.Windows.Forms.Cursor.Current = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' Recherche des boîtiers présents sur le réseau
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdDetecter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DetectButton.Click
        ' Clearing the list drops any selection, so ApplyConfigButton is disabled to match. The
        ' list refills asynchronously as Scan replies reach TraiterMessageRecu. Resetting the
        ' cursor also clears a wait cursor left by an earlier install request.
        RaspiList.Items.Clear()
        ApplyConfigButton.Enabled = False
        Me.Cursor = Cursors.Default
        m_clsNetwork.SendPacket(Packet.PacketType.Scan)
    End Sub

    ''' <summary>
    ''' Envoi de la configuration réseau au boîtier sélectionné
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub logoAppliquerConfigurationTeamBox_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles ApplyConfigButton.Click

        ' AndAlso checks the gates in order and stops at the first refusal. A box must be
        ' selected; the fields must be valid, with their own error shown otherwise; then the user
        ' must accept the warning listing address, mask, gateway and DNS, and finally
        ' CodeUtilities.ShowConfirmation. Any refusal leaves the list and the cursor untouched.
        If RaspiList.SelectedItems.Count > 0 AndAlso verifierSaisieDonneesReseau() AndAlso
            MessageBox.Show(
                        StringTable.bw() & StringTable.bX() & StringTable.bx() & StringTable.bY() &
                        StringTable.by() & formatage_DecimalSeparator(IpAddressBox.Text) & StringTable.bZ() &
                        StringTable.bz() & formatage_DecimalSeparator(MaskBox.Text) & StringTable.bZ() &
                        StringTable.CA() & formatage_DecimalSeparator(GatewayBox.Text) & StringTable.bZ() &
                        StringTable.Ca() & formatage_DecimalSeparator(DnsServerBox.Text) & StringTable.bZ(), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes AndAlso
            CodeUtilities.ShowConfirmation() Then

            'Affiche curseur sablier
            Me.Cursor = Cursors.WaitCursor

            ' The target must be read before the list is cleared, because clearing removes the
            ' selected item. The cleared list also means a second click has nothing to send until
            ' a new scan fills it.
            Dim sCible As String = RaspiList.SelectedItems(0).Text

            'Vider listview pour éviter envois multiples
            RaspiList.Items.Clear()

            ' Only the address, mask, gateway and primary DNS go into ShareCredentials; secondary
            ' DNS, domain, time and proxy settings are not part of the install message. The reply
            ' is handled by the Install case of TraiterMessageRecu.
            m_clsNetwork.SendMessage(Packet.PacketType.Install, New ShareCredentials(formatage_DecimalSeparator(IpAddressBox.Text), formatage_DecimalSeparator(MaskBox.Text), formatage_DecimalSeparator(GatewayBox.Text), formatage_DecimalSeparator(DnsServerBox.Text)), sCible)

        End If

    End Sub

    ''' <summary>
    ''' Ouvre la page du boîtier sélectionné
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Versions_DoubleClick(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles RaspiList.DoubleClick

        Try

            ' The first selected item's text, which is the box address, is appended to the CB()
            ' prefix and handed to Process.Start. IsValidHttpUrl adds the same prefix to URLs that
            ' lack the fj() marker.
            If RaspiList.SelectedItems.Count > 0 Then

                System.Diagnostics.Process.Start(StringTable.CB() & RaspiList.SelectedItems(0).Text)

            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    Private Sub lstRaspi_SelectedIndexChanged(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles RaspiList.SelectedIndexChanged
        ' Apply stays disabled while nothing is selected. The apply handler also checks the
        ' selection count itself.
        ApplyConfigButton.Enabled = RaspiList.SelectedItems.Count > 0
    End Sub

    ''' <summary>
    ''' Changement du type de matériel
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OptionsReseau_CheckedChanged(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles TeamBoxV3Option.CheckedChanged, RaspberryOption.CheckedChanged, TeamBoxV4Option.CheckedChanged, LikaOption.CheckedChanged, Vision41Option.CheckedChanged, LikaProCheckBox.CheckedChanged, LikaPi4Option.CheckedChanged

        ' Handles seven events and runs both for the option losing its check and for the one
        ' gaining it. The body therefore rebuilds every visibility from the current checks rather
        ' than from the event source, and the last call sees the final state. Side effects such as
        ' DetectButton.PerformClick and the version check can run more than once per switch.
        ' LikaProCheckBox changes also run chkLikaPro_CheckedChanged.
        LikaPanel.Visible = False
        LikaProCheckBox.Visible = LikaOption.Checked

        ' Hardware found through the UDP scan triggers a detection run and shows LikaPanel.
        ' Vision41Option shows the panel without a scan and without an application choice.
        If RaspberryOption.Checked OrElse LikaOption.Checked OrElse LikaPi4Option.Checked Then
            DetectButton.PerformClick()
            LikaOptionsGroup.Visible = LikaOption.Checked OrElse LikaPi4Option.Checked
            AppLabel.Visible = LikaProCheckBox.Checked OrElse LikaOption.Checked
            LikaAppCombo.Visible = LikaProCheckBox.Checked OrElse LikaOption.Checked
            LikaPanel.Visible = True
        ElseIf Vision41Option.Checked Then
            AppLabel.Visible = False
            LikaAppCombo.Visible = False
            LikaPanel.Visible = True
        ElseIf LikaProCheckBox.Checked Then
            AppLabel.Visible = LikaProCheckBox.Checked
            LikaAppCombo.Visible = LikaProCheckBox.Checked
        End If

        ' Only TeamBox generations offer time, DHCP and proxy choices. For other hardware, network
        ' update is forced on and locked and static addressing is selected, because
        ' EcrireFichierConfigReseau builds their file from the typed addresses.
        If TeamBoxV3Option.Checked OrElse TeamBoxV4Option.Checked Then
            UpdateTimeCheckBox.Visible = True
            TimezoneCombo.Visible = True
            UpdateNetworkCheckBox.Enabled = True
            DhcpOption.Visible = True
            StaticOption.Visible = True
            UpdateProxyCheckBox.Visible = True
        Else
            UpdateTimeCheckBox.Visible = False
            TimezoneCombo.Visible = False
            UpdateNetworkCheckBox.Checked = True
            UpdateNetworkCheckBox.Enabled = False
            DhcpOption.Visible = False
            StaticOption.Visible = False
            StaticOption.Checked = True
            UpdateProxyCheckBox.Visible = False
        End If

        'Redéfinit HEIGHT de la form en fonction des options proposées 
        Me.Height = CInt(IIf(RaspberryOption.Checked OrElse LikaOption.Checked OrElse LikaPi4Option.Checked, 685, 448))

        ' Enabled as soon as any hardware option is checked. With no option checked, nothing can
        ' be prepared.
        PrepareUsbButton.Enabled = TeamBoxV3Option.Checked OrElse TeamBoxV4Option.Checked OrElse RaspberryOption.Checked OrElse LikaPi4Option.Checked OrElse LikaOption.Checked OrElse Vision41Option.Checked

        ' Both calls repeat on every option change, so the terminal-number field and the install
        ' button follow the current hardware at once.
        AfficherNumeroBorne()
        prc_VerifierPresenceVersionsSurTeambox()

    End Sub

    ''' <summary>
    ''' The terminal number depends on LikaOption, LikaProCheckBox and the chosen application, so a
    ''' change to any of them recomputes it.
    ''' </summary>
    Private Sub chkLikaPro_CheckedChanged(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles LikaProCheckBox.CheckedChanged
        AfficherNumeroBorne()
    End Sub

    Private Sub cboAppliLika_SelectedValueChanged(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles LikaAppCombo.SelectedValueChanged
        AfficherNumeroBorne()
    End Sub

#End Region

#Region "Fonctions globales"

    ''' <summary>
    ''' Affiche le numéro de borne selon l'application choisie
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AfficherNumeroBorne()
        ' Uses And, so all three parts are evaluated. The field shows only for LikaOption with
        ' LikaProCheckBox and the application whose lowercase name equals Cb(). EcrireScriptLika
        ' uses the same application test, so TerminalNumberBox.Value is written exactly when this
        ' field was visible.
        TerminalNumberLabel.Visible = LikaOption.Checked And LikaProCheckBox.Checked And LikaAppCombo.Text.ToLower().Equals(StringTable.Cb())
        TerminalNumberBox.Visible = TerminalNumberLabel.Visible
    End Sub

    ''' <summary>
    ''' Charge les paramètres sauvegardés ou, à défaut, les données réseau du poste
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub prc_Init_InfosReseau()

        ' The settings file sits next to the executable and is named after the product.
        ' SauvegarderParametres builds the same path, so the two must change together.
        Dim sFichier As String = Application.StartupPath & StringTable.K() & Application.ProductName & StringTable.CC()

        If File.Exists(sFichier) Then

            Try

                Dim ds As New DataSet
                ' Controls are restored one by one; a failure on one control leaves it at its
                ' current value. The hardware options come after the address fields, so the
                ' CheckedChanged handlers they trigger already see the restored addresses.
                ds.ReadXml(sFichier)

                ChargerValeurControle(UpdateTimeCheckBox, ds)
                ChargerValeurControle(TimezoneCombo, ds)
                ChargerValeurControle(UpdateNetworkCheckBox, ds)
                ChargerValeurControle(DhcpOption, ds)
                ChargerValeurControle(StaticOption, ds)
                ChargerValeurControle(IpAddressBox, ds)
                ChargerValeurControle(MaskBox, ds)
                ChargerValeurControle(GatewayBox, ds)
                ChargerValeurControle(DnsServerBox, ds)
                ChargerValeurControle(SecondaryDnsBox, ds)
                ChargerValeurControle(DomainNameBox, ds)
                ChargerValeurControle(UpdateProxyCheckBox, ds)
                ChargerValeurControle(ProxyBox, ds)
                ChargerValeurControle(ProxyPortBox, ds)
                ChargerValeurControle(ProxyFtpCheckBox, ds)
                ChargerValeurControle(ProxyHttpsBox, ds)
                ChargerValeurControle(ProxyHttpsPortBox, ds)
                ChargerValeurControle(TeamBoxIpBox, ds)
                ChargerValeurControle(LikaAppCombo, ds)
                ChargerValeurControle(TeamBoxV3Option, ds)
                ChargerValeurControle(TeamBoxV4Option, ds)
                ChargerValeurControle(Vision41Option, ds)
                ChargerValeurControle(RaspberryOption, ds)
                ChargerValeurControle(LikaProCheckBox, ds)
                ChargerValeurControle(LikaOption, ds)
                ChargerValeurControle(TerminalNumberBox, ds)
                ChargerValeurControle(LikaPi4Option, ds)

                ' If the file sets no hardware option, or sets every option to False,
                ' TeamBoxV4Option is checked, the same default prc_Init_SelecteurMateriel sets.
                If Not TeamBoxV3Option.Checked AndAlso Not TeamBoxV4Option.Checked AndAlso Not RaspberryOption.Checked AndAlso Not LikaOption.Checked AndAlso Not LikaPi4Option.Checked AndAlso Not Vision41Option.Checked Then
                    TeamBoxV4Option.Checked = True
                End If

            Catch ex As Exception
            End Try

        Else

            Try

                ' prc_Init_SelecteurMateriel has just checked TeamBoxV4Option, so on a first start
                ' without a settings file this branch reads the machine's own network
                ' configuration.
                If TeamBoxV4Option.Checked Then

                    'Adresse IP du poste
                    For Each adresse As IPAddress In Dns.GetHostEntry(StringTable.Cc()).AddressList
                        If adresse.AddressFamily = AddressFamily.InterNetwork Then
                            IpAddressBox.Text = formatage_IpPourSaisie(adresse.ToString())
                            Exit For
                        End If
                    Next

                    ' Every interface that is up and not loopback is visited. Each field is filled
                    ' only while it is still invalid or equal to CD(), so the first interface that
                    ' supplies a value keeps it.
                    For Each carteReseau As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()

                        If carteReseau.NetworkInterfaceType <> NetworkInterfaceType.Loopback AndAlso carteReseau.OperationalStatus = OperationalStatus.Up Then

                            'Masque
                            If Not estIpCorrecteSTBox(formatage_DecimalSeparator(MaskBox.Text)) OrElse formatage_DecimalSeparator(MaskBox.Text) = StringTable.CD() Then
                                For Each unicast As UnicastIPAddressInformation In carteReseau.GetIPProperties().UnicastAddresses
                                    If unicast.Address.AddressFamily = AddressFamily.InterNetwork Then
                                        MaskBox.Text = formatage_IpPourSaisie(unicast.IPv4Mask.ToString())
                                        Exit For
                                    End If
                                Next
                            End If

                            'Passerelle
                            If Not estIpCorrecteSTBox(formatage_DecimalSeparator(GatewayBox.Text)) OrElse formatage_DecimalSeparator(GatewayBox.Text) = StringTable.CD() Then
                                For Each passerelle As GatewayIPAddressInformation In carteReseau.GetIPProperties().GatewayAddresses
                                    If passerelle.Address.AddressFamily = AddressFamily.InterNetwork Then
                                        GatewayBox.Text = formatage_IpPourSaisie(passerelle.Address.ToString())
                                        Exit For
                                    End If
                                Next
                            End If

                            'DNS
                            If Not estIpCorrecteSTBox(formatage_DecimalSeparator(DnsServerBox.Text)) OrElse formatage_DecimalSeparator(DnsServerBox.Text) = StringTable.CD() Then
                                For Each serveurDns As IPAddress In carteReseau.GetIPProperties().DnsAddresses
                                    If serveurDns.AddressFamily = AddressFamily.InterNetwork Then
                                        DnsServerBox.Text = formatage_IpPourSaisie(serveurDns.ToString())
                                        Exit For
                                    End If
                                Next
                            End If

                        End If

                    Next

                End If

            Catch ex As Exception
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Matches the exact runtime type with Is, so a subclass of these controls is ignored. The
    ''' value comes from row 0 of table Cd(), in the column named after the control. A missing
    ''' column or a failed conversion throws and is swallowed, leaving the control as it was.
    ''' </summary>
    Private Sub ChargerValeurControle(ByVal ctl As Control, ByVal ds As DataSet)

        Try

            If ctl.GetType() Is GetType(CheckBox) Then
                DirectCast(ctl, CheckBox).Checked = CBool(ds.Tables(StringTable.Cd()).Rows(0)(ctl.Name))
            ElseIf ctl.GetType() Is GetType(ComboBox) Then
                DirectCast(ctl, ComboBox).SelectedItem = ds.Tables(StringTable.Cd()).Rows(0)(ctl.Name)
            ElseIf ctl.GetType() Is GetType(RadioButton) Then
                DirectCast(ctl, RadioButton).Checked = CBool(ds.Tables(StringTable.Cd()).Rows(0)(ctl.Name))
            ElseIf ctl.GetType() Is GetType(MaskedTextBox) Then
                DirectCast(ctl, MaskedTextBox).Text = CStr(ds.Tables(StringTable.Cd()).Rows(0)(ctl.Name))
            ElseIf ctl.GetType() Is GetType(TextBox) Then
                DirectCast(ctl, TextBox).Text = CStr(ds.Tables(StringTable.Cd()).Rows(0)(ctl.Name))
            ElseIf ctl.GetType() Is GetType(NumericUpDown) Then
                ' A stored value outside the control's Minimum to Maximum range is rejected by
                ' NumericUpDown. The exception is swallowed and the current value stays.
                DirectCast(ctl, NumericUpDown).Value = CDec(ds.Tables(StringTable.Cd()).Rows(0)(ctl.Name))
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Sauvegarde les paramètres saisis
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SauvegarderParametres()

        ' Builds a fresh one-table, one-row DataSet each time and overwrites the file, so only the
        ' controls listed below are kept. Column names are the control names, so renaming a
        ' control silently loses its saved value on the next load.
        Dim sFichier As String = Application.StartupPath & StringTable.K() & Application.ProductName & StringTable.CC()

        Try

            Dim ds As New DataSet
            ds.Tables.Add(StringTable.Cd())
            ' The row exists before any column is added. Each SauvegarderValeurControle call then
            ' adds a column, which the existing row receives empty, and fills it.
            ds.Tables(StringTable.Cd()).Rows.Add(ds.Tables(StringTable.Cd()).NewRow())

            SauvegarderValeurControle(UpdateTimeCheckBox, ds)
            SauvegarderValeurControle(TimezoneCombo, ds)
            SauvegarderValeurControle(UpdateNetworkCheckBox, ds)
            SauvegarderValeurControle(DhcpOption, ds)
            SauvegarderValeurControle(StaticOption, ds)
            SauvegarderValeurControle(IpAddressBox, ds)
            SauvegarderValeurControle(MaskBox, ds)
            SauvegarderValeurControle(GatewayBox, ds)
            SauvegarderValeurControle(DnsServerBox, ds)
            SauvegarderValeurControle(SecondaryDnsBox, ds)
            SauvegarderValeurControle(DomainNameBox, ds)
            SauvegarderValeurControle(UpdateProxyCheckBox, ds)
            SauvegarderValeurControle(ProxyBox, ds)
            SauvegarderValeurControle(ProxyPortBox, ds)
            SauvegarderValeurControle(ProxyFtpCheckBox, ds)
            SauvegarderValeurControle(ProxyHttpsBox, ds)
            SauvegarderValeurControle(ProxyHttpsPortBox, ds)
            SauvegarderValeurControle(TeamBoxIpBox, ds)
            SauvegarderValeurControle(LikaAppCombo, ds)
            SauvegarderValeurControle(TeamBoxV3Option, ds)
            SauvegarderValeurControle(TeamBoxV4Option, ds)
            SauvegarderValeurControle(Vision41Option, ds)
            SauvegarderValeurControle(RaspberryOption, ds)
            SauvegarderValeurControle(LikaProCheckBox, ds)
            SauvegarderValeurControle(LikaOption, ds)
            SauvegarderValeurControle(TerminalNumberBox, ds)
            SauvegarderValeurControle(LikaPi4Option, ds)

            ' Any failure, from adding a column to writing the file, is swallowed. Prepare_Click
            ' therefore still reports success even if the settings were not saved.
            ds.WriteXml(sFichier)

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Same exact-type dispatch as ChargerValeurControle, with one column type per control: Boolean
    ''' for check and radio buttons, String for combo and text boxes, Short for NumericUpDown.
    ''' </summary>
    Private Sub SauvegarderValeurControle(ByVal ctl As Control, ByVal ds As DataSet)

        Try

            If ctl.GetType() Is GetType(CheckBox) Then
                ds.Tables(StringTable.Cd()).Columns.Add(ctl.Name, GetType(Boolean))
                ds.Tables(StringTable.Cd()).Rows(0)(ctl.Name) = DirectCast(ctl, CheckBox).Checked
            ElseIf ctl.GetType() Is GetType(ComboBox) Then
                ds.Tables(StringTable.Cd()).Columns.Add(ctl.Name, GetType(String))
                ds.Tables(StringTable.Cd()).Rows(0)(ctl.Name) = DirectCast(ctl, ComboBox).SelectedItem
            ElseIf ctl.GetType() Is GetType(RadioButton) Then
                ds.Tables(StringTable.Cd()).Columns.Add(ctl.Name, GetType(Boolean))
                ds.Tables(StringTable.Cd()).Rows(0)(ctl.Name) = DirectCast(ctl, RadioButton).Checked
            ElseIf ctl.GetType() Is GetType(MaskedTextBox) Then
                ds.Tables(StringTable.Cd()).Columns.Add(ctl.Name, GetType(String))
                ds.Tables(StringTable.Cd()).Rows(0)(ctl.Name) = DirectCast(ctl, MaskedTextBox).Text
            ElseIf ctl.GetType() Is GetType(TextBox) Then
                ds.Tables(StringTable.Cd()).Columns.Add(ctl.Name, GetType(String))
                ds.Tables(StringTable.Cd()).Rows(0)(ctl.Name) = DirectCast(ctl, TextBox).Text
            ElseIf ctl.GetType() Is GetType(NumericUpDown) Then
                ds.Tables(StringTable.Cd()).Columns.Add(ctl.Name, GetType(Short))
                ' The Decimal value is converted to the Short column on assignment; the loader
                ' reads it back with CDec.
                ds.Tables(StringTable.Cd()).Rows(0)(ctl.Name) = DirectCast(ctl, NumericUpDown).Value
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Affiche ou masque les paramètres de config avancée
    ''' </summary>
    ''' <param name="bAfficher"></param>
    ''' <remarks></remarks>
    Private Sub AfficherConfigurationAvancee(ByVal bAfficher As Boolean)

        ' True shows the install-from-box view: the network and update panels, the hardware
        ' selector and PrepareUsbButton are hidden, and AdvancedConfigButton appears. False
        ' restores them, showing the time and DHCP controls only for TeamBox generations and the
        ' proxy panel only when UpdateProxyCheckBox is checked.
        NewInstallLabel.Visible = bAfficher
        NetworkInfoPanel.Visible = Not bAfficher
        UpdatePanel.Visible = Not bAfficher
        UpdateTimeCheckBox.Visible = Not bAfficher AndAlso (TeamBoxV3Option.Checked OrElse TeamBoxV4Option.Checked)
        TimezoneCombo.Visible = Not bAfficher AndAlso (TeamBoxV3Option.Checked OrElse TeamBoxV4Option.Checked)
        DhcpOption.Visible = Not bAfficher AndAlso (TeamBoxV3Option.Checked OrElse TeamBoxV4Option.Checked)
        StaticOption.Visible = Not bAfficher AndAlso (TeamBoxV3Option.Checked OrElse TeamBoxV4Option.Checked)
        HardwareSelectionPanel.Visible = Not bAfficher
        PrepareUsbButton.Visible = Not bAfficher
        AdvancedConfigButton.Visible = bAfficher
        ProxyInfoPanel.Visible = Not bAfficher AndAlso UpdateProxyCheckBox.Checked

        If bAfficher Then
            ' Replace swaps the FT() token for the current address. After the first substitution
            ' the token is gone, so later calls leave the label as it was first filled.
            NewInstallLabel.Text = NewInstallLabel.Text.Replace(StringTable.FT(), formatage_DecimalSeparator(IpAddressBox.Text))
            InstallTurboSelfButton.Focus()
        Else
            IpAddressBox.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Lance la recherche des versions installées sur la TeamBox
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub prc_VerifierPresenceVersionsSurTeambox()

        Dim sIp As String = formatage_DecimalSeparator(IpAddressBox.Text)

        ' Only TeamBoxV4Option with a complete address starts a check. Every other case hides or
        ' disables the button synchronously.
        If estIpCorrecteSTBox(sIp) AndAlso TeamBoxV4Option.Checked Then

            ' Only one check runs at a time: a request made while the previous thread is still
            ' alive is dropped, not queued. The running check is handed the address read here.
            If m_thrThreadVerificationPresenceTeamboxEnCours Is Nothing OrElse m_thrThreadVerificationPresenceTeamboxEnCours.ThreadState = Threading.ThreadState.Stopped Then

                'Lancement du thread de détection des versions installées 
                m_thrThreadVerificationPresenceTeamboxEnCours = New Threading.Thread(AddressOf VerifierPresenceVersionsSurTeambox)
                ' Start passes the address as an Object to the thread's entry point. Reading it
                ' here, on the UI thread, keeps the worker from touching IpAddressBox.
                m_thrThreadVerificationPresenceTeamboxEnCours.Start(sIp)

            End If

        Else

            AfficherBoutonInstallDepuisBOX(False, StringTable.l())

        End If

    End Sub

    ''' <summary>
    ''' Lecture des données réseau par WMI
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub prc_LireConfigurationWmi()

        ' Lists the instances of the WMI class named by Ft() and takes the first whose FU()
        ' property converts to True. Each array property is walked in order and the field is
        ' assigned on every element, so the last element wins. A missing array makes the For Each
        ' throw, and the outer Try swallows it. Values are also echoed to the console.
        Dim colInstances As ManagementObjectCollection

        Try

            Dim clsCarte As New ManagementClass(StringTable.Ft())
            colInstances = clsCarte.GetInstances()

            For Each objCarte As ManagementObject In colInstances

                If CBool(objCarte(StringTable.FU())) Then

                    Console.WriteLine(objCarte(StringTable.Fu()) + StringTable.bQ() + objCarte(StringTable.FV()) + StringTable.bQ() + objCarte(StringTable.Fv()))

                    Dim adresses As String() = CType(objCarte(StringTable.FW()), String())
                    Dim masques As String() = CType(objCarte(StringTable.Fw()), String())
                    Dim passerelles As String() = CType(objCarte(StringTable.FX()), String())

                    Console.WriteLine(StringTable.Fx())
                    Console.WriteLine(objCarte(StringTable.FX()).ToString())

                    Console.WriteLine(StringTable.FY())
                    For Each sPasserelle As String In passerelles
                        Console.WriteLine(sPasserelle)
                        GatewayBox.Text = sPasserelle
                    Next

                    Console.WriteLine(StringTable.Fy())
                    For Each sAdresse As String In adresses
                        Console.WriteLine(sAdresse)
                        Try
                            sAdresse.Split("."c)
                            IpAddressBox.Text = String.Format(StringTable.FZ(), sAdresse(0), sAdresse(1), sAdresse(2))
                        Catch ex As Exception
                        End Try
                    Next

                    Console.WriteLine(StringTable.Fz())
                    For Each sMasque As String In masques
                        Console.WriteLine(sMasque)
                        MaskBox.Text = sMasque
                    Next

                    ' Only the first adapter that meets the test is read.
                    Exit For

                End If

            Next

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Met à jour l'IP de la TeamBox dans les paramètres du Turbo-Self
    ''' </summary>
    ''' <param name="sIp"></param>
    ''' <remarks></remarks>
    Private Sub MajParametresTurboSelf(ByVal sIp As String)

        ' Reads the settings file at fK() if it exists. Otherwise it creates table fk() with two
        ' string columns and a fixed set of default key/value rows. Either way, the first row
        ' matching GW() gets sIp in column Gw(), and the whole DataSet is written back without a
        ' schema.
        Try

            Dim sFichier As String = StringTable.fK()
            Dim ds As New DataSet

            If File.Exists(sFichier) Then

                ds.ReadXml(sFichier)

            Else

                ds.Tables.Add(StringTable.fk())
                Dim dt As DataTable = ds.Tables(StringTable.fk())
                dt.Columns.Add(StringTable.fL(), GetType(String))
                dt.Columns.Add(StringTable.fl(), GetType(String))
                dt.Rows.Add(New Object() {StringTable.fM(), StringTable.fm()})
                dt.Rows.Add(New Object() {StringTable.fN(), Nothing})
                dt.Rows.Add(New Object() {StringTable.fn(), StringTable.fO()})
                dt.Rows.Add(New Object() {StringTable.fo(), StringTable.fP()})
                dt.Rows.Add(New Object() {StringTable.fp(), StringTable.l()})
                dt.Rows.Add(New Object() {StringTable.fQ(), StringTable.fq()})
                dt.Rows.Add(New Object() {StringTable.fR(), StringTable.fq()})
                dt.Rows.Add(New Object() {StringTable.fr(), StringTable.fq()})
                dt.Rows.Add(New Object() {StringTable.fS(), StringTable.fs()})
                dt.Rows.Add(New Object() {StringTable.fT(), StringTable.fs()})
                dt.Rows.Add(New Object() {StringTable.ft(), StringTable.fU()})
                dt.Rows.Add(New Object() {StringTable.fu(), StringTable.fU()})
                dt.Rows.Add(New Object() {StringTable.fV(), Nothing})
                dt.Rows.Add(New Object() {StringTable.fv(), Nothing})
                dt.Rows.Add(New Object() {StringTable.fW(), StringTable.fs()})
                dt.Rows.Add(New Object() {StringTable.fw(), StringTable.fs()})
                dt.Rows.Add(New Object() {StringTable.fX(), StringTable.fs()})
                dt.Rows.Add(New Object() {StringTable.fx(), StringTable.fs()})
                dt.Rows.Add(New Object() {StringTable.fY(), StringTable.fm()})
                dt.Rows.Add(New Object() {StringTable.fy(), StringTable.fZ()})
                dt.Rows.Add(New Object() {StringTable.fz(), StringTable.l()})
                dt.Rows.Add(New Object() {StringTable.GA(), StringTable.ct()})
                dt.Rows.Add(New Object() {StringTable.Ga(), StringTable.GB()})
                dt.Rows.Add(New Object() {StringTable.Gb(), StringTable.fq()})
                dt.Rows.Add(New Object() {StringTable.GC(), StringTable.ct()})
                dt.Rows.Add(New Object() {StringTable.Gc(), StringTable.fq()})
                dt.Rows.Add(New Object() {StringTable.GD(), StringTable.ct()})
                dt.Rows.Add(New Object() {StringTable.Gd(), StringTable.ct()})
                dt.Rows.Add(New Object() {StringTable.GE(), StringTable.GB()})
                dt.Rows.Add(New Object() {StringTable.Ge(), StringTable.GF()})
                dt.Rows.Add(New Object() {StringTable.Gf(), StringTable.GG()})
                dt.Rows.Add(New Object() {StringTable.Gg(), StringTable.fs()})
                dt.Rows.Add(New Object() {StringTable.GH(), StringTable.fs()})
                dt.Rows.Add(New Object() {StringTable.Gh(), StringTable.fs()})
                dt.Rows.Add(New Object() {StringTable.GI(), StringTable.fs()})
                dt.Rows.Add(New Object() {StringTable.Gi(), StringTable.fs()})
                dt.Rows.Add(New Object() {StringTable.GJ(), StringTable.fs()})
                dt.Rows.Add(New Object() {StringTable.Gj(), StringTable.GK()})
                dt.Rows.Add(New Object() {StringTable.Gk(), StringTable.ct()})
                dt.Rows.Add(New Object() {StringTable.GL(), StringTable.Gl()})
                dt.Rows.Add(New Object() {StringTable.GM(), StringTable.Gm()})
                dt.Rows.Add(New Object() {StringTable.GN(), StringTable.ct()})
                dt.Rows.Add(New Object() {StringTable.Gn(), StringTable.GO()})
                dt.Rows.Add(New Object() {StringTable.Go(), StringTable.GB()})
                dt.Rows.Add(New Object() {StringTable.GP(), StringTable.fs()})
                dt.Rows.Add(New Object() {StringTable.Gp(), StringTable.fs()})
                dt.Rows.Add(New Object() {StringTable.GQ(), StringTable.fq()})
                dt.Rows.Add(New Object() {StringTable.Gq(), Nothing})
                dt.Rows.Add(New Object() {StringTable.GR(), StringTable.fU()})
                dt.Rows.Add(New Object() {StringTable.Gr(), StringTable.GS()})
                dt.Rows.Add(New Object() {StringTable.Gs(), StringTable.GT()})
                dt.Rows.Add(New Object() {StringTable.Gt(), StringTable.GU()})
                dt.Rows.Add(New Object() {StringTable.Gu(), StringTable.GG()})
                dt.Rows.Add(New Object() {StringTable.GV(), StringTable.GF()})
                dt.Rows.Add(New Object() {StringTable.Gv(), StringTable.GS()})

            End If

            ' If Select returns no rows, indexing (0) throws; the exception is swallowed and the
            ' file is left as it was. Tables(0) is used instead of the table name, so an existing
            ' file is updated in whatever table comes first.
            ds.Tables(0).Select(StringTable.GW())(0)(StringTable.Gw()) = sIp
            ds.WriteXml(sFichier, XmlWriteMode.IgnoreSchema)

        Catch ex As Exception
        End Try

    End Sub

#End Region

#Region "Génération des fichiers de configuration"

    ''' <summary>
    ''' Ecrit le fichier de configuration réseau
    ''' </summary>
    ''' <param name="sRepertoire"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function EcrireFichierConfigReseau(ByVal sRepertoire As String) As Boolean

        ' Assembles the text from a fixed header, the hardware name from NomMateriel, and then
        ' either DHCP lines or static lines. A static entry is added only for a field
        ' estIpCorrecteSTBox accepts, so an invalid gateway is left out rather than written.
        Dim bRetour As Boolean

        Dim sIpAddress As String = formatage_DecimalSeparator(IpAddressBox.Text)
        Dim sMask As String = formatage_DecimalSeparator(MaskBox.Text)
        Dim sGateway As String = formatage_DecimalSeparator(GatewayBox.Text)
        Dim sDNS As String = formatage_DecimalSeparator(DnsServerBox.Text)
        Dim sDNS2 As String = formatage_DecimalSeparator(SecondaryDnsBox.Text)

        Dim sContenu As String = StringTable.Cg()
        sContenu &= StringTable.CH()
        sContenu &= StringTable.Ch()
        sContenu &= StringTable.CI()
        sContenu &= StringTable.Ci()
        sContenu &= StringTable.CJ()
        sContenu &= StringTable.Ch()
        sContenu &= StringTable.Cj()
        sContenu &= StringTable.CK()
        sContenu &= StringTable.Ch()
        sContenu = sContenu & StringTable.Ck() & NomMateriel() & StringTable.Ch()

        ' DHCP is honoured only for TeamBox generations. Other hardware always gets the static
        ' branch, matching OptionsReseau_CheckedChanged, which forces StaticOption for them.
        If (TeamBoxV3Option.Checked OrElse TeamBoxV4Option.Checked) AndAlso DhcpOption.Checked Then

            sContenu &= StringTable.CL()
            sContenu &= StringTable.Cl()

        Else

            sContenu &= StringTable.CM()

            If estIpCorrecteSTBox(sIpAddress) Then
                sContenu = sContenu & StringTable.Cm() & sIpAddress & StringTable.Ch()
            End If

            If estIpCorrecteSTBox(sMask) Then
                sContenu = sContenu & StringTable.CN() & sMask & StringTable.Ch()
            End If

            If estIpCorrecteSTBox(sGateway) Then
                sContenu = sContenu & StringTable.Cn() & sGateway & StringTable.Ch()
            End If

            ' Primary DNS comes first and the secondary only for TeamBox generations, joined by
            ' CO() when both are present. Both valid gives primary, CO(), secondary; an invalid
            ' primary with a valid secondary gives just the secondary; neither valid writes no DNS
            ' line.
            Dim sServeursDns As String = StringTable.l()
            If estIpCorrecteSTBox(sDNS) Then
                sServeursDns &= sDNS
            End If

            If TeamBoxV3Option.Checked OrElse TeamBoxV4Option.Checked Then
                If estIpCorrecteSTBox(sDNS2) Then
                    If sServeursDns.Length > 0 Then
                        sServeursDns &= StringTable.CO()
                    End If
                    sServeursDns &= sDNS2
                End If
            End If

            If sServeursDns.Length > 0 Then
                sContenu = sContenu & StringTable.Co() & sServeursDns & StringTable.Ch()
            End If

        End If

        ' TeamBoxV3Option gets one extra trailing fragment, in both the DHCP and the static case.
        If TeamBoxV3Option.Checked Then
            sContenu &= StringTable.CP()
        End If

        Try

            Dim sRepertoireConfig As String = Path.Combine(sRepertoire, StringTable.Cp())
            If Not Directory.Exists(sRepertoireConfig) Then
                Directory.CreateDirectory(sRepertoireConfig)
            End If

            ' AndAlso binds tighter than OrElse. The file is therefore written when neither Lika
            ' option is checked, or when one is checked together with NetworkCheckBox. A Lika
            ' option without NetworkCheckBox instead deletes a file left by an earlier preparation
            ' on the same drive.
            If Not LikaPi4Option.Checked AndAlso Not LikaOption.Checked OrElse (LikaOption.Checked AndAlso NetworkCheckBox.Checked OrElse LikaPi4Option.Checked AndAlso NetworkCheckBox.Checked) Then
                File.WriteAllText(Path.Combine(sRepertoireConfig, StringTable.CQ()), sContenu)
            ElseIf LikaPi4Option.Checked AndAlso Not NetworkCheckBox.Checked OrElse LikaOption.Checked AndAlso Not NetworkCheckBox.Checked Then
                If File.Exists(Path.Combine(sRepertoireConfig, StringTable.CQ())) Then
                    File.Delete(Path.Combine(sRepertoireConfig, StringTable.CQ()))
                End If
            End If

        Catch ex As Exception
            ' Rethrows unchanged, so Prepare_Click reports the error and skips saving the
            ' settings.
            Throw
        End Try

        Return bRetour

    End Function

    ''' <summary>
    ''' Ecrit le fichier de configuration réseau netplan
    ''' </summary>
    ''' <param name="sRepertoire"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function EcrireFichierNetplan(ByVal sRepertoire As String) As Boolean

        ' Writes the netplan file for the Lika Pro path: the address with a prefix length, the
        ' gateway and one DNS server, with no validity tests of its own. IpToCIDR runs before the
        ' Try, so a mask that IPAddress.Parse rejects reaches Prepare_Click's handler instead of
        ' the message box below.
        Dim bRetour As Boolean

        Dim sIpAddress As String = formatage_DecimalSeparator(IpAddressBox.Text)
        Dim sMask As String = formatage_DecimalSeparator(MaskBox.Text)
        Dim sGateway As String = formatage_DecimalSeparator(GatewayBox.Text)
        Dim sDNS As String = formatage_DecimalSeparator(DnsServerBox.Text)
        Dim iCidr As Integer = IpToCIDR(sMask)

        Try

            Dim sContenu As String = StringTable.Cq()
            sContenu &= StringTable.CR()
            sContenu &= StringTable.Cr()
            sContenu &= StringTable.CS()
            sContenu &= StringTable.Cs()
            sContenu &= StringTable.CT()
            sContenu &= StringTable.Ct()
            sContenu &= StringTable.CU()
            sContenu &= StringTable.Cu()
            sContenu &= StringTable.CV()
            sContenu = sContenu & StringTable.Cv() & sIpAddress & StringTable.CW() & CStr(iCidr) & StringTable.Cw()
            sContenu = sContenu & StringTable.CX() & sGateway & StringTable.Ch()
            sContenu &= StringTable.Cx()
            sContenu = sContenu & StringTable.CY() & sDNS & StringTable.Cw()

            Dim sRepertoireConfig As String = Path.Combine(sRepertoire, StringTable.Cy())
            If Not Directory.Exists(sRepertoireConfig) Then
                Directory.CreateDirectory(sRepertoireConfig)
            End If

            File.WriteAllText(Path.Combine(sRepertoireConfig, StringTable.CZ()), sContenu)

        Catch ex As Exception

            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        Return bRetour

    End Function

    ''' <summary>
    ''' Convertit un masque en notation CIDR
    ''' </summary>
    ''' <param name="sMasque"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IpToCIDR(ByVal sMasque As String) As Integer

        Dim octets As Byte() = IPAddress.Parse(sMasque).GetAddressBytes()
        Dim lMasque As Long = 0
        Dim lBit As Long
        Dim iCidr As Integer

        For iOctet As Integer = 0 To 3
            lMasque = lMasque Or (Convert.ToInt64(octets(iOctet)) << ((3 - iOctet) * 8))
        Next

        ' 2147483648 is 2^31, the top bit of a 32-bit mask. A Long holds it as a positive value,
        ' which an Integer could not.
        lBit = 2147483648L
        iCidr = 0
        For iPosition As Integer = 31 To 0 Step -1
            If (lMasque And lBit) <> lBit Then
                Exit For
            End If
            iCidr += 1
            lBit >>= 1
        Next

        Return iCidr

    End Function

    ''' <summary>
    ''' Inverse of IpToCIDR: 2^(32−n)−1 sets the host bits, and Xor with 4294967295 (all 32 bits
    ''' set) keeps only the network bits. For n = 24, 2^8−1 = 255, and 255 Xor 4294967295 =
    ''' 4294967040, which is 0xFFFFFF00 or 255.255.255.0. n = 32 gives 4294967295 and n = 0 gives 0.
    ''' </summary>
    Private Function CidrVersMasque(ByVal iCidr As Integer) As Long
        Return Convert.ToInt64(Math.Pow(2, 32 - iCidr) - 1) Xor 4294967295L
    End Function

    ''' <summary>
    ''' Ecrit le fichier de configuration des interfaces
    ''' </summary>
    ''' <param name="sRepertoire"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function EcrireFichierInterfaces(ByVal sRepertoire As String) As Boolean

        ' Writes a fixed template with the address, the bit count from CompterBitsMasque, the
        ' gateway and the DNS, without checking any field. CompterBitsMasque runs outside the Try,
        ' so a non-numeric mask octet reaches the caller. Directory or write errors inside the Try
        ' are swallowed.
        Dim bRetour As Boolean

        Dim sIpAddress As String = formatage_DecimalSeparator(IpAddressBox.Text)
        Dim sMask As String = formatage_DecimalSeparator(MaskBox.Text)
        Dim sGateway As String = formatage_DecimalSeparator(GatewayBox.Text)
        Dim sDNS As String = formatage_DecimalSeparator(DnsServerBox.Text)

        Dim sContenu As String = StringTable.Cz()
        sContenu &= StringTable.cA()
        sContenu &= StringTable.ca()
        sContenu &= StringTable.cB()
        sContenu &= StringTable.cb()
        sContenu &= StringTable.cC()
        sContenu &= StringTable.cc()
        sContenu &= StringTable.cD()
        sContenu &= StringTable.cd()
        sContenu &= StringTable.cE()
        sContenu &= StringTable.ce()
        sContenu &= StringTable.cF()
        sContenu &= StringTable.cf()
        sContenu &= StringTable.cG()
        sContenu &= StringTable.cg()
        sContenu &= StringTable.cH()
        sContenu &= StringTable.ch()
        sContenu &= StringTable.cI()
        sContenu &= StringTable.ci()
        sContenu &= StringTable.cJ()
        sContenu &= StringTable.cj()
        sContenu &= StringTable.cK()
        sContenu &= StringTable.ck()
        sContenu &= StringTable.cL()
        sContenu &= StringTable.cl()
        sContenu &= StringTable.cM()
        sContenu &= StringTable.cm()
        sContenu &= StringTable.cN()
        sContenu &= StringTable.cn()
        sContenu &= StringTable.cO()
        sContenu &= StringTable.co()
        sContenu &= StringTable.cP()
        sContenu &= StringTable.cp()
        sContenu &= StringTable.cQ()
        sContenu += StringTable.cq() & sIpAddress & StringTable.CW() & CompterBitsMasque(sMask) & StringTable.Ch()
        sContenu &= StringTable.cR()
        sContenu = sContenu & StringTable.cr() & sGateway & StringTable.Ch()
        sContenu = sContenu & StringTable.cS() & sDNS & StringTable.Ch()

        Try

            Dim sRepertoireConfig As String = Path.Combine(sRepertoire, StringTable.cs())
            If Not Directory.Exists(sRepertoireConfig) Then
                Directory.CreateDirectory(sRepertoireConfig)
            End If

            File.WriteAllText(Path.Combine(sRepertoireConfig, StringTable.cT()), sContenu)

        Catch ex As Exception
        End Try

        Return bRetour

    End Function

    ''' <summary>
    ''' Compte les bits à 1 d'un masque
    ''' </summary>
    ''' <param name="sMasque"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CompterBitsMasque(ByVal sMasque As String) As Object

        Dim sBinaire As String = StringTable.l()
        Dim iNbBits As Integer
        Dim iValeurOctet As Integer

        For Each sOctet As String In sMasque.Split("."c)
            iValeurOctet = CInt(sOctet)
            sBinaire &= Convert.ToString(iValeurOctet, 2)
        Next

        iNbBits = 0
        For Each cBit As Char In sBinaire.ToCharArray()
            iNbBits = CInt(iNbBits + IIf(cBit = StringTable.ct(), 1, 0))
        Next

        Return iNbBits

    End Function

    ''' <summary>
    ''' Ecrit le script de configuration du boîtier
    ''' </summary>
    ''' <param name="sRepertoire"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function EcrireScriptConfiguration(ByVal sRepertoire As String) As Boolean

        ' Builds the setup script from string-table fragments, choosing blocks by hardware option
        ' and by UpdateTimeCheckBox, UpdateNetworkCheckBox, NetworkCheckBox and ConfigCheckBox,
        ' then writes it as eb() at the drive root. For TeamBoxV4Option it first produces the JSON
        ' file through EcrireFichierJsonTeamBox.
        Dim bRetour As Boolean
        Dim sScript As String
        Dim sFichierLika1 As String = StringTable.cU()
        Dim sFichierLika2 As String = StringTable.cu()
        Dim sFichierRaspberry1 As String = StringTable.cV()
        Dim sFichierRaspberry2 As String = StringTable.cv()
        Dim sFichierVision As String = StringTable.cW()
        Dim sRepertoireVision As String = StringTable.cw()

        sScript = StringTable.cX()
        sScript &= StringTable.Ch()
        sScript &= StringTable.cx()
        sScript &= StringTable.cY()
        sScript &= StringTable.cy()
        sScript &= StringTable.Ch()

        ' Any JSON file from an earlier preparation is removed first. A drive prepared for other
        ' hardware, or a run in which EcrireFichierJsonTeamBox writes nothing, then keeps no stale
        ' settings.
        If File.Exists(Path.Combine(sRepertoire, StringTable.cZ())) Then
            File.Delete(Path.Combine(sRepertoire, StringTable.cZ()))
        End If

        ' The JSON file is written before the script. The V4 block added here comes ahead of the
        ' time and network blocks in the script.
        If TeamBoxV4Option.Checked Then
            EcrireFichierJsonTeamBox(sRepertoire)
            sScript &= StringTable.cz()
            sScript &= StringTable.DA()
            sScript &= StringTable.Da()
            sScript &= StringTable.DB()
            sScript &= StringTable.Db()
            sScript &= StringTable.DC()
            sScript &= StringTable.Dc()
            sScript &= StringTable.DD()
            sScript &= StringTable.Dd()
            sScript &= StringTable.DE()
            sScript &= StringTable.De()
            sScript &= StringTable.DF()
            sScript &= StringTable.Ch()
            sScript &= StringTable.Df()
            sScript &= StringTable.DG()
            sScript &= StringTable.Dg()
            sScript &= StringTable.DH()
            sScript &= StringTable.Dh()
            sScript &= StringTable.DI()
            sScript &= StringTable.Di()
            sScript &= StringTable.DJ()
            sScript &= StringTable.Dj()
            sScript &= StringTable.Ch()
        End If

        'Mise à l'heure
        If TeamBoxV3Option.Checked OrElse TeamBoxV4Option.Checked Then
            If UpdateTimeCheckBox.Checked Then

                Dim sTimezone As String = CStr(TimezoneCombo.SelectedItem)
                ' SelectedIndex is tested first, so a missing selection, for which CStr gives
                ' Nothing, never reaches .Length. Index 0 leaves the zone unchanged.
                If TimezoneCombo.SelectedIndex > 0 AndAlso sTimezone.Length > 0 Then
                    sScript = sScript & StringTable.DK() & sTimezone & StringTable.Dk()
                    sScript = sScript & StringTable.DL() & sTimezone & StringTable.Dl()
                    sScript &= StringTable.Ch()
                End If

                ' Seconds since 1970-01-01 at the moment the drive is prepared, not when the
                ' script runs; CLng rounds away the fractional part. For example, UtcNow at
                ' 1970-01-02 00:00:00 gives 86400. This value is based on UTC, while the formatted
                ' dates below use local time from Now.
                Dim lTimestamp As Long = CLng(DateTime.UtcNow.Subtract(New DateTime(1970, 1, 1, 0, 0, 0)).TotalSeconds)
                sScript &= StringTable.DM()
                sScript = sScript & StringTable.Dm() & CStr(lTimestamp) & StringTable.DN()
                sScript = sScript & StringTable.Dn() & Now.ToString(StringTable.[DO]()) & StringTable.Dk()
                sScript &= StringTable.[Do]()
                sScript &= StringTable.DP()
                sScript &= StringTable.Dp()
                sScript &= StringTable.DQ()
                sScript = sScript & StringTable.Dq() & Now.ToString(StringTable.[DO]()) & StringTable.Dl()
                sScript &= StringTable.DP()
                sScript &= StringTable.DR()
                sScript &= StringTable.DQ()
                sScript &= StringTable.Dr()
                sScript &= StringTable.DS()
                sScript = sScript & StringTable.Ds() & Now.ToString(StringTable.[DO]()) & StringTable.Dk()
                sScript &= StringTable.Dj()
                sScript &= StringTable.Ch()

            End If
        End If

        'Configuration réseau
        If UpdateNetworkCheckBox.Checked Then

            ' And binds tighter than Or, so this reads Not Config Or (Network And Config), which
            ' equals Not ConfigCheckBox.Checked Or NetworkCheckBox.Checked. The block is added
            ' unless ConfigCheckBox is checked without NetworkCheckBox. The same expression
            ' appears again in the LikaPi4Option branch.
            If Not ConfigCheckBox.Checked Or NetworkCheckBox.Checked And ConfigCheckBox.Checked Then
                sScript &= StringTable.DT()
                sScript &= StringTable.Dt()
                sScript &= StringTable.Ch()
            End If

            ' These extra lines are added only for RaspberryOption and LikaOption.
            If RaspberryOption.Checked OrElse LikaOption.Checked Then
                sScript &= StringTable.DU()
                sScript &= StringTable.Du()
            End If

            ' Vision41Option and LikaPi4Option skip this fragment.
            If Not Vision41Option.Checked AndAlso Not LikaPi4Option.Checked Then
                sScript &= StringTable.DV()
            End If

            ' Every hardware type except LikaPi4Option takes the full block below. LikaPi4Option
            ' goes to the Else branch, whose content depends on NetworkCheckBox and
            ' ConfigCheckBox.
            If Not LikaPi4Option.Checked Then

                sScript &= StringTable.Dv()
                sScript &= StringTable.DW()
                sScript &= StringTable.Dw()
                sScript &= StringTable.DX()
                sScript &= StringTable.DQ()
                sScript &= StringTable.Ch()
                sScript &= StringTable.Dx()
                sScript &= StringTable.DY()
                sScript &= StringTable.Dy()
                sScript &= StringTable.Ch()
                sScript &= StringTable.DZ()
                sScript &= StringTable.Dz()
                sScript &= StringTable.dA()
                sScript &= StringTable.da()
                sScript &= StringTable.Ch()
                sScript &= StringTable.dB()
                sScript &= StringTable.db()
                sScript &= StringTable.Ch()
                sScript &= StringTable.dC()
                sScript &= StringTable.dc()

                ' Raspberry and Lika get the DNS fragment with the primary DNS plus a further
                ' block. Vision41 gets the DNS fragment only, and TeamBox generations get neither.
                If RaspberryOption.Checked OrElse LikaOption.Checked Then
                    sScript &= StringTable.dD()
                    sScript &= StringTable.dd()
                    sScript = sScript & StringTable.dE() & formatage_DecimalSeparator(DnsServerBox.Text) & StringTable.de()
                    sScript &= StringTable.Ch()
                    sScript &= StringTable.dF()
                    sScript &= StringTable.df()
                    sScript &= StringTable.dG()
                    sScript &= StringTable.dg()
                    sScript &= StringTable.dH()
                    sScript &= StringTable.dh()
                    sScript &= StringTable.Ch()
                ElseIf Vision41Option.Checked Then
                    sScript &= StringTable.dD()
                    sScript &= StringTable.dd()
                    sScript = sScript & StringTable.dE() & formatage_DecimalSeparator(DnsServerBox.Text) & StringTable.de()
                    sScript &= StringTable.Ch()
                End If

                ' Vision41 takes a different fragment at this point from every other hardware
                ' type.
                If Not Vision41Option.Checked Then
                    sScript &= StringTable.dI()
                Else
                    sScript &= StringTable.di()
                    sScript &= StringTable.dJ()
                    sScript &= StringTable.Ch()
                End If

                ' For Raspberry, two files are edited in turn, sFichierRaspberry2 then
                ' sFichierRaspberry1. Each receives the TeamBox address from TeamBoxIpBox.
                If RaspberryOption.Checked Then
                    sScript &= StringTable.dj()
                    sScript &= StringTable.dK()
                    sScript &= StringTable.Ch()
                    sScript = sScript & StringTable.dk() & sFichierRaspberry2 & StringTable.dL()
                    sScript = sScript & StringTable.dl() & formatage_DecimalSeparator(TeamBoxIpBox.Text) & StringTable.dM() & sFichierRaspberry2 & StringTable.dm()
                    sScript &= StringTable.dN()
                    sScript = sScript & StringTable.dn() & formatage_DecimalSeparator(TeamBoxIpBox.Text) & StringTable.[dO]() & sFichierRaspberry2 & StringTable.Ch()
                    sScript &= StringTable.[do]()
                    sScript = sScript & StringTable.dk() & sFichierRaspberry1 & StringTable.dL()
                    sScript = sScript & StringTable.dl() & formatage_DecimalSeparator(TeamBoxIpBox.Text) & StringTable.dM() & sFichierRaspberry1 & StringTable.dm()
                    sScript &= StringTable.dP()
                    sScript = sScript & StringTable.dp() & formatage_DecimalSeparator(TeamBoxIpBox.Text) & StringTable.[dO]() & sFichierRaspberry1 & StringTable.Ch()
                    sScript &= StringTable.[do]()
                    sScript &= StringTable.dQ()
                    sScript &= StringTable.dq()
                    sScript &= StringTable.Ch()
                    sScript &= StringTable.dR()
                    sScript &= StringTable.dr()
                End If

                ' Vision41 edits a single file: first the TeamBox address, then the box's own
                ' address, mask, gateway and DNS, each placed between the same pair of fragments.
                If Vision41Option.Checked Then
                    sScript &= StringTable.dS()
                    sScript = sScript & StringTable.ds() & sFichierVision & StringTable.dL()
                    sScript = sScript & StringTable.dT() & formatage_DecimalSeparator(TeamBoxIpBox.Text) & StringTable.dM() & sFichierVision & StringTable.dm()
                    sScript = sScript & StringTable.dt() & formatage_DecimalSeparator(TeamBoxIpBox.Text) & StringTable.[dO]() & sFichierVision & StringTable.Ch()
                    sScript &= StringTable.Ch()
                    sScript = sScript & StringTable.dU() & formatage_DecimalSeparator(IpAddressBox.Text) & StringTable.dM() & sFichierVision & StringTable.dm()
                    sScript = sScript & StringTable.du() & formatage_DecimalSeparator(IpAddressBox.Text) & StringTable.[dO]() & sFichierVision & StringTable.Ch()
                    sScript &= StringTable.Ch()
                    sScript = sScript & StringTable.dV() & formatage_DecimalSeparator(MaskBox.Text) & StringTable.dM() & sFichierVision & StringTable.dm()
                    sScript = sScript & StringTable.dv() & formatage_DecimalSeparator(MaskBox.Text) & StringTable.[dO]() & sFichierVision & StringTable.Ch()
                    sScript &= StringTable.Ch()
                    sScript = sScript & StringTable.dW() & formatage_DecimalSeparator(GatewayBox.Text) & StringTable.dM() & sFichierVision & StringTable.dm()
                    sScript = sScript & StringTable.dw() & formatage_DecimalSeparator(GatewayBox.Text) & StringTable.[dO]() & sFichierVision & StringTable.Ch()
                    sScript &= StringTable.Ch()
                    sScript = sScript & StringTable.dX() & formatage_DecimalSeparator(DnsServerBox.Text) & StringTable.dM() & sFichierVision & StringTable.dm()
                    sScript = sScript & StringTable.dx() & formatage_DecimalSeparator(DnsServerBox.Text) & StringTable.[dO]() & sFichierVision & StringTable.Ch()
                    sScript &= StringTable.dY()
                    sScript &= StringTable.Ch()
                End If

                ' TeamBoxV3Option and TeamBoxV4Option each end the network block with their own
                ' set of fragments.
                If TeamBoxV3Option.Checked Then
                    sScript &= StringTable.Ch()
                    sScript &= StringTable.dy()
                    sScript &= StringTable.dZ()
                    sScript &= StringTable.dz()
                    sScript &= StringTable.DQ()
                    sScript &= StringTable.Ch()
                End If

                If TeamBoxV4Option.Checked Then
                    sScript &= StringTable.Ch()
                    sScript &= StringTable.EA()
                    sScript &= StringTable.Ea()
                    sScript &= StringTable.EB()
                    sScript &= StringTable.DQ()
                    sScript &= StringTable.Ch()
                End If

                ' Vision41 ends with a fragment naming sRepertoireVision.
                If Vision41Option.Checked Then
                    sScript &= StringTable.Eb()
                    sScript = sScript & StringTable.EC() & sRepertoireVision & StringTable.Ec()
                    sScript &= StringTable.Ch()
                End If

                sScript &= StringTable.Dj()
                sScript &= StringTable.Ch()

                If LikaOption.Checked Then

                    ' Chooses the application fragment by comparing SelectedItem with bb(): equal
                    ' gives ED(), anything else gives Ed(). EcrireScriptLika uses a different
                    ' test, comparing the lowercase Text with Cb().
                    Dim sApplication As String = CStr(IIf(LikaAppCombo.SelectedItem = StringTable.bb(), StringTable.ED(), StringTable.Ed()))

                    ' With NetworkCheckBox, two Lika files are edited: sFichierLika1 gets the
                    ' TeamBox address, and sFichierLika2 gets the TeamBox address and the
                    ' application. A block using the box's own address follows.
                    If NetworkCheckBox.Checked Then
                        sScript &= StringTable.EE()
                        sScript &= StringTable.Ee()
                        sScript &= StringTable.EF()
                        sScript &= StringTable.Ef()
                        sScript &= StringTable.EG()
                        sScript &= StringTable.Eg()
                        sScript = sScript & StringTable.EH() & sFichierLika1 & StringTable.dL()
                        sScript = sScript & StringTable.Eh() & formatage_DecimalSeparator(TeamBoxIpBox.Text) & StringTable.dM() & sFichierLika1 & StringTable.dm()
                        sScript &= StringTable.EI()
                        sScript = sScript & StringTable.Ei() & formatage_DecimalSeparator(TeamBoxIpBox.Text) & StringTable.[dO]() & sFichierLika1 & StringTable.Ch()
                        sScript &= StringTable.Dj()
                        sScript = sScript & StringTable.EH() & sFichierLika2 & StringTable.dL()
                        sScript = sScript & StringTable.Eh() & formatage_DecimalSeparator(TeamBoxIpBox.Text) & StringTable.dM() & sFichierLika2 & StringTable.dm()
                        sScript &= StringTable.EJ()
                        sScript = sScript & StringTable.Ej() & formatage_DecimalSeparator(TeamBoxIpBox.Text) & StringTable.[dO]() & sFichierLika2 & StringTable.Ch()
                        sScript = sScript & StringTable.EK() & sFichierLika2 & StringTable.Ek()
                        sScript &= StringTable.EL()
                        sScript = sScript & StringTable.El() & sApplication & StringTable.dm()
                        sScript = sScript & StringTable.EM() & sApplication & StringTable.Em() & sFichierLika2 & StringTable.Ch()
                        sScript &= StringTable.[do]()
                        sScript &= StringTable.Dj()
                        sScript &= StringTable.EN()
                        sScript &= StringTable.En()
                        sScript &= StringTable.EO()
                        sScript &= StringTable.Eo()
                        sScript = sScript & StringTable.EP() & formatage_DecimalSeparator(IpAddressBox.Text) & StringTable.Ep()
                        sScript &= StringTable.EQ()
                        sScript &= StringTable.Eq()
                        sScript &= StringTable.ER()
                        sScript &= StringTable.dR()
                        sScript &= StringTable.dr()
                    End If

                    ' ConfigCheckBox adds a fixed pair of fragments. Otherwise a command is built
                    ' from the Es() format, with the TeamBox address, the application and the box
                    ' address as arguments 0, 1 and 2, and it is embedded twice with different
                    ' wrappers.
                    If ConfigCheckBox.Checked Then
                        sScript &= StringTable.Er()
                        sScript &= StringTable.ES()
                    Else
                        Dim sCommande As String = String.Format(StringTable.Es(), formatage_DecimalSeparator(TeamBoxIpBox.Text), sApplication, formatage_DecimalSeparator(IpAddressBox.Text))
                        sScript = sScript & StringTable.ET() & sCommande & StringTable.dm()
                        sScript = sScript & StringTable.Et() & sCommande & StringTable.EU()
                    End If

                End If

            Else

                ' For LikaPi4Option, the shared network block plus DNS and the sFichierVision edit
                ' are added only with NetworkCheckBox. Inside that block, ConfigCheckBox adds
                ' three more fragments.
                If NetworkCheckBox.Checked Then
                    sScript &= StringTable.Dv()
                    sScript &= StringTable.DW()
                    sScript &= StringTable.Dw()
                    sScript &= StringTable.DX()
                    sScript &= StringTable.DQ()
                    sScript &= StringTable.Ch()
                    sScript &= StringTable.Dx()
                    sScript &= StringTable.DY()
                    sScript &= StringTable.Dy()
                    sScript &= StringTable.Ch()
                    sScript &= StringTable.DZ()
                    sScript &= StringTable.Dz()
                    sScript &= StringTable.dA()
                    sScript &= StringTable.da()
                    sScript &= StringTable.Ch()
                    sScript &= StringTable.dB()
                    sScript &= StringTable.db()
                    sScript &= StringTable.Ch()
                    sScript &= StringTable.dC()
                    sScript &= StringTable.dc()
                    sScript &= StringTable.Ch()
                    sScript &= StringTable.dD()
                    sScript &= StringTable.dd()
                    sScript = sScript & StringTable.dE() & formatage_DecimalSeparator(DnsServerBox.Text) & StringTable.de()
                    sScript &= StringTable.Ch()
                    sScript &= StringTable.di()
                    sScript &= StringTable.Eu()
                    sScript &= StringTable.dJ()
                    sScript &= StringTable.Ch()
                    sScript &= StringTable.dS()
                    sScript = sScript & StringTable.ds() & sFichierVision & StringTable.dL()
                    sScript = sScript & StringTable.dT() & formatage_DecimalSeparator(TeamBoxIpBox.Text) & StringTable.dM() & sFichierVision & StringTable.dm()
                    sScript = sScript & StringTable.dt() & formatage_DecimalSeparator(TeamBoxIpBox.Text) & StringTable.[dO]() & sFichierVision & StringTable.Ch()
                    sScript &= StringTable.dY()
                    sScript &= StringTable.Ch()

                    If ConfigCheckBox.Checked Then
                        sScript &= StringTable.EV()
                        sScript &= StringTable.Ev()
                        sScript &= StringTable.EW()
                        sScript &= StringTable.Ch()
                    End If

                    sScript &= StringTable.Eb()
                    sScript &= StringTable.Ew()
                    sScript = sScript & StringTable.EC() & sRepertoireVision & StringTable.Ec()
                    sScript &= StringTable.Ch()
                End If

                ' ConfigCheckBox without NetworkCheckBox gets a separate block of its own instead.
                If ConfigCheckBox.Checked And Not NetworkCheckBox.Checked Then
                    sScript &= StringTable.EX()
                    sScript &= StringTable.Ex()
                    sScript &= StringTable.EY()
                    sScript &= StringTable.Ey()
                    sScript &= StringTable.EZ()
                    sScript &= StringTable.Ch()
                End If

                ' Same condition as the one that opens the network section above.
                If Not ConfigCheckBox.Checked Or NetworkCheckBox.Checked And ConfigCheckBox.Checked Then
                    sScript &= StringTable.Dj()
                    sScript &= StringTable.Ch()
                End If

            End If

        End If

        ' Common trailer for every hardware type; eA() is appended twice in a row.
        sScript &= StringTable.Ez()
        sScript &= StringTable.eA()
        sScript &= StringTable.eA()
        sScript &= StringTable.ea()
        sScript &= StringTable.eB()

        ' Written at the drive root under eb(), the same name EcrireScriptLika and
        ' EcrireScriptBorne use. WriteAllText overwrites any existing file.
        File.WriteAllText(Path.Combine(sRepertoire, StringTable.eb()), sScript)

        Return bRetour

    End Function

    ''' <summary>
    ''' Ecrit le fichier de configuration JSON de la TeamBox
    ''' </summary>
    ''' <param name="sRepertoire"></param>
    ''' <remarks></remarks>
    Private Sub EcrireFichierJsonTeamBox(ByVal sRepertoire As String)

        ' Builds up to three JSON sections as separate strings, joins the non-empty ones and
        ' writes them to cZ() at the drive root. That is the file EcrireScriptConfiguration
        ' deletes just before calling this method.
        Dim sGeneral As String = StringTable.l()
        Dim sReseau As String = StringTable.l()
        Dim sProxy As String = StringTable.l()

        'Section générale
        sGeneral &= StringTable.eC()
        ' The general section always receives the current local date formatted with eD() and the
        ' time-update flag. It also receives the zone name when a zone other than index 0 is
        ' chosen.
        sGeneral = sGeneral & StringTable.ec() & Now.ToString(StringTable.eD()) & StringTable.ed()

        Dim sTimezone As String = CStr(TimezoneCombo.SelectedItem)
        If TimezoneCombo.SelectedIndex > 0 AndAlso sTimezone.Length > 0 Then
            sGeneral = sGeneral & StringTable.eE() & sTimezone & StringTable.ed()
        End If

        ' Boolean.ToString gives True or False, and lowering it yields the JSON literal true or
        ' false. The DHCP and FTP flags are written the same way.
        sGeneral = sGeneral & StringTable.ee() & UpdateTimeCheckBox.Checked.ToString().ToLower() & StringTable.bZ()
        sGeneral &= StringTable.eF()

        'Section réseau
        If UpdateNetworkCheckBox.Checked AndAlso NetworkCheckBox.Checked Then

            Dim sIpAddress As String = formatage_DecimalSeparator(IpAddressBox.Text)
            Dim sMask As String = formatage_DecimalSeparator(MaskBox.Text)
            Dim sGateway As String = formatage_DecimalSeparator(GatewayBox.Text)
            Dim sDNS As String = formatage_DecimalSeparator(DnsServerBox.Text)
            Dim sDNS2 As String = formatage_DecimalSeparator(SecondaryDnsBox.Text)

            sReseau &= StringTable.ef()
            sReseau = sReseau & StringTable.eG() & sIpAddress & StringTable.ed()
            sReseau = sReseau & StringTable.eg() & sMask & StringTable.ed()
            sReseau = sReseau & StringTable.eH() & sGateway & StringTable.ed()

            If sDNS.Length > 4 OrElse sDNS2.Length > 4 Then

                sReseau &= StringTable.eh()

                If sDNS.Length > 4 Then
                    sReseau = sReseau & StringTable.eI() & sDNS & StringTable.m()
                End If

                If sDNS2.Length > 4 Then
                    If sDNS.Length > 4 Then
                        sReseau &= StringTable.ei()
                    End If
                    sReseau = sReseau & StringTable.eI() & sDNS2 & StringTable.m()
                End If

                sReseau &= StringTable.eJ()

            End If

            ' The domain name is written only when non-empty; verifierSaisieDonneesReseau has
            ' already checked it against the fG() pattern.
            If DomainNameBox.Text.Length > 0 Then
                sReseau = sReseau & StringTable.ej() & DomainNameBox.Text & StringTable.ed()
            End If

            sReseau = sReseau & StringTable.eK() & DhcpOption.Checked.ToString().ToLower() & StringTable.bZ()
            sReseau &= StringTable.eF()

        End If

        'Section proxy
        If UpdateProxyCheckBox.Checked Then

            ' The HTTP host entry is always written, even when empty. Its port and the FTP flag
            ' follow only with a host and a port that parses to a value above 0; TryParse leaves 0
            ' for bad text, so such a port is dropped. The HTTPS host and port follow the same
            ' pattern.
            Dim sProxyHttp As String = ProxyBox.Text
            Dim iPortHttp As Integer = 0
            Integer.TryParse(ProxyPortBox.Text, iPortHttp)
            Dim sProxyHttps As String = ProxyHttpsBox.Text
            Dim iPortHttps As Integer = 0
            Integer.TryParse(ProxyHttpsPortBox.Text, iPortHttps)

            If sProxy.Length > 0 Then
                sProxy &= StringTable.ei()
            End If
            sProxy = sProxy & StringTable.ek() & sProxyHttp & StringTable.m()

            If sProxyHttp.Length > 0 AndAlso iPortHttp > 0 Then
                If sProxy.Length > 0 Then
                    sProxy &= StringTable.ei()
                End If
                sProxy = sProxy & StringTable.eL() & CStr(iPortHttp)
                If sProxy.Length > 0 Then
                    sProxy &= StringTable.ei()
                End If
                sProxy = sProxy & StringTable.el() & ProxyFtpCheckBox.Checked.ToString().ToLower()
            End If

            If sProxy.Length > 0 Then
                sProxy &= StringTable.ei()
            End If
            sProxy = sProxy & StringTable.eM() & sProxyHttps & StringTable.m()

            If sProxyHttps.Length > 0 AndAlso iPortHttps > 0 Then
                If sProxy.Length > 0 Then
                    sProxy &= StringTable.ei()
                End If
                sProxy = sProxy & StringTable.em() & CStr(iPortHttps)
            End If

            If sProxy.Length > 0 Then
                ' The proxy entries are wrapped together as one object by eN() and en().
                sProxy = StringTable.eN() & sProxy & StringTable.en()
            End If

        End If

        ' Sections are joined with bQ() between them, each prefixed with bZ(), and the whole is
        ' wrapped in eO() and eo(). An empty section is skipped entirely.
        If sGeneral.Length > 0 OrElse sReseau.Length > 0 OrElse sProxy.Length > 0 Then

            Dim sJson As String = StringTable.l()

            If sGeneral.Length > 0 Then
                If sJson.Length > 0 Then
                    sJson &= StringTable.bQ()
                End If
                sJson = sJson & StringTable.bZ() & sGeneral
            End If

            If sReseau.Length > 0 Then
                If sJson.Length > 0 Then
                    sJson &= StringTable.bQ()
                End If
                sJson = sJson & StringTable.bZ() & sReseau
            End If

            If sProxy.Length > 0 Then
                If sJson.Length > 0 Then
                    sJson &= StringTable.bQ()
                End If
                sJson = sJson & StringTable.bZ() & sProxy
            End If

            File.WriteAllText(Path.Combine(sRepertoire, StringTable.cZ()), StringTable.eO() & sJson & StringTable.eo())

        End If

    End Sub

    ''' <summary>
    ''' Ecrit le script de configuration Lika
    ''' </summary>
    ''' <param name="sRepertoire"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function EcrireScriptLika(ByVal sRepertoire As String) As Boolean

        ' Writes the Lika Pro script with the same header as EcrireScriptConfiguration. With
        ' NetworkCheckBox it edits two network files and the file named by cW() with the box's
        ' settings; ConfigCheckBox adds its own block. It is written to eb() at the root, like the
        ' generic script.
        Dim bRetour As Boolean
        Dim sScript As String
        Dim sFichierLika As String = StringTable.cW()
        Dim sFichierReseau1 As String = StringTable.eP()
        Dim sFichierReseau2 As String = StringTable.ep()

        sScript = StringTable.cX()
        sScript &= StringTable.Ch()
        sScript &= StringTable.cx()
        sScript &= StringTable.cY()
        sScript &= StringTable.cy()
        sScript &= StringTable.Ch()

        If NetworkCheckBox.Checked Then

            sScript &= StringTable.DT()
            sScript = sScript & StringTable.eQ() & sFichierReseau1 & StringTable.eq()
            sScript &= StringTable.Ch()
            sScript &= StringTable.eR()
            sScript = sScript & StringTable.er() & sFichierReseau1 & StringTable.eS()
            sScript &= StringTable.es()
            sScript = sScript & StringTable.eT() & sFichierReseau1 & StringTable.CO() & sFichierReseau1 & StringTable.et()
            sScript &= StringTable.eU()
            sScript &= StringTable.Ch()
            sScript = sScript & StringTable.eu() & sFichierReseau2 & StringTable.eq()
            sScript &= StringTable.eV()
            sScript = sScript & StringTable.ev() & sFichierReseau2 & StringTable.Ch()
            sScript &= StringTable.eU()
            sScript = sScript & StringTable.eu() & sFichierReseau1 & StringTable.eq()
            sScript &= StringTable.eW()
            sScript &= StringTable.ew()
            sScript = sScript & StringTable.eX() & sFichierReseau1 & StringTable.CO() & sFichierReseau2 & StringTable.Ch()
            sScript &= StringTable.eU()
            sScript &= StringTable.Ch()
            sScript &= StringTable.ex()
            sScript &= StringTable.eY()
            sScript = sScript & StringTable.ey() & sFichierReseau1 & StringTable.Ch()
            sScript &= StringTable.Ch()
            sScript &= StringTable.eZ()
            sScript &= StringTable.ez()
            sScript = sScript & StringTable.FA() & sFichierReseau1 & StringTable.CO() & sFichierReseau1 & StringTable.Ch()
            sScript = sScript & StringTable.Fa() & sFichierReseau1 & StringTable.Ch()
            sScript &= StringTable.Ch()
            sScript &= StringTable.Dj()
            sScript &= StringTable.Ch()

            ' The application value is FB(), then Cb() when the lowercase LikaAppCombo text equals
            ' it and Ed() otherwise, then Fb().
            Dim sApplication As String = StringTable.FB()
            sApplication = sApplication & IIf(LikaAppCombo.Text.ToLower().Equals(StringTable.Cb()), StringTable.Cb(), StringTable.Ed())
            sApplication &= StringTable.Fb()

            sScript = sScript & StringTable.EH() & sFichierLika & StringTable.dL()
            sScript &= StringTable.FC()

            ' This is the same test as in AfficherNumeroBorne, and Prepare_Click calls this method
            ' only for LikaOption with LikaProCheckBox. The terminal number is therefore written
            ' exactly when its field was visible.
            If LikaAppCombo.Text.ToLower().Equals(StringTable.Cb()) Then
                sScript = sScript & StringTable.Fc() & CStr(TerminalNumberBox.Value) & StringTable.FD() & sFichierLika & StringTable.Ch()
            End If

            ' Address, mask, gateway and DNS each go into sFichierLika through the same FD()
            ' joiner, with no validity test here; verifierSaisieDonneesReseau ran before.
            sScript = sScript & StringTable.Fd() & formatage_DecimalSeparator(IpAddressBox.Text) & StringTable.FD() & sFichierLika & StringTable.Ch()
            sScript = sScript & StringTable.FE() & formatage_DecimalSeparator(MaskBox.Text) & StringTable.FD() & sFichierLika & StringTable.Ch()
            sScript = sScript & StringTable.Fe() & formatage_DecimalSeparator(GatewayBox.Text) & StringTable.FD() & sFichierLika & StringTable.Ch()
            sScript = sScript & StringTable.FF() & formatage_DecimalSeparator(DnsServerBox.Text) & StringTable.FD() & sFichierLika & StringTable.Ch()
            sScript = sScript & StringTable.Ff() & sFichierLika & StringTable.Ch()
            sScript &= StringTable.Ch()
            sScript = sScript & StringTable.FG() & formatage_DecimalSeparator(TeamBoxIpBox.Text) & StringTable.dM() & sFichierLika & StringTable.dm()
            sScript &= StringTable.Fg()
            sScript = sScript & StringTable.FH() & formatage_DecimalSeparator(TeamBoxIpBox.Text) & StringTable.FD() & sFichierLika & StringTable.Ch()
            sScript = sScript & StringTable.Fh() & formatage_DecimalSeparator(TeamBoxIpBox.Text) & StringTable.dM() & sFichierLika & StringTable.dm()
            sScript &= StringTable.FI()
            ' Both the raw lowercase application text and the composed sApplication value are
            ' written.
            sScript = sScript & StringTable.Fi() & LikaAppCombo.Text.ToLower() & StringTable.FD() & sFichierLika & StringTable.Ch()
            sScript = sScript & StringTable.FJ() & sApplication & StringTable.FD() & sFichierLika & StringTable.Ch()
            sScript &= StringTable.Fj()

        End If

        ' Independent of NetworkCheckBox: ConfigCheckBox alone adds its two fragments.
        If ConfigCheckBox.Checked Then
            sScript &= StringTable.FK()
            sScript &= StringTable.Fk()
        End If

        sScript &= StringTable.eB()

        File.WriteAllText(Path.Combine(sRepertoire, StringTable.eb()), sScript)

        Return bRetour

    End Function

    ''' <summary>
    ''' Ecrit le script de configuration de la borne
    ''' </summary>
    ''' <param name="sRepertoire"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function EcrireScriptBorne(ByVal sRepertoire As String) As Boolean

        ' Builds a script that edits a single file named by FL(). It adds a network block with
        ' DNS, then puts in the TeamBox address and the box's address, mask, gateway and DNS. No
        ' field is checked here, and the script goes to the same eb() name as the other script
        ' builders.
        Dim bRetour As Boolean
        Dim sScript As String
        Dim sIpTeamBox As String = formatage_DecimalSeparator(TeamBoxIpBox.Text)
        Dim sDNS As String = formatage_DecimalSeparator(DnsServerBox.Text)
        Dim sGateway As String = formatage_DecimalSeparator(GatewayBox.Text)
        Dim sMask As String = formatage_DecimalSeparator(MaskBox.Text)
        Dim sIpAddress As String = formatage_DecimalSeparator(IpAddressBox.Text)
        Dim sFichier As String = StringTable.FL()

        sScript = StringTable.cX()
        sScript &= StringTable.Ch()
        sScript &= StringTable.cx()
        sScript &= StringTable.cY()
        sScript &= StringTable.cy()
        sScript &= StringTable.Ch()
        sScript &= StringTable.Fl()
        sScript &= StringTable.FM()
        sScript &= StringTable.Ch()
        sScript &= StringTable.Fm()
        sScript &= StringTable.FN()
        sScript &= StringTable.Dw()
        sScript &= StringTable.Fn()
        sScript &= StringTable.DQ()
        sScript &= StringTable.Ch()
        sScript &= StringTable.FO()
        sScript &= StringTable.DY()
        sScript &= StringTable.Fo()
        sScript &= StringTable.Ch()
        sScript &= StringTable.DZ()
        sScript &= StringTable.Dz()
        sScript &= StringTable.FP()
        sScript &= StringTable.Fp()
        sScript &= StringTable.Ch()
        sScript &= StringTable.dB()
        sScript = sScript & StringTable.dE() & sDNS & StringTable.de()
        sScript &= StringTable.Ch()
        sScript &= StringTable.Dj()
        sScript &= StringTable.Ch()
        sScript &= StringTable.FQ()
        sScript = sScript & StringTable.EH() & sFichier & StringTable.dL()
        sScript = sScript & StringTable.Fq() & sIpTeamBox & StringTable.dM() & sFichier & StringTable.dm()
        sScript &= StringTable.EI()
        sScript = sScript & StringTable.Ei() & sIpTeamBox & StringTable.[dO]() & sFichier & StringTable.Ch()
        sScript = sScript & StringTable.FR() & sIpAddress & StringTable.[dO]() & sFichier & StringTable.Ch()
        sScript = sScript & StringTable.Fr() & sMask & StringTable.[dO]() & sFichier & StringTable.Ch()
        sScript = sScript & StringTable.FS() & sGateway & StringTable.[dO]() & sFichier & StringTable.Ch()
        sScript = sScript & StringTable.Fs() & sDNS & StringTable.[dO]() & sFichier & StringTable.Ch()
        sScript &= StringTable.Dj()
        sScript &= StringTable.Ch()
        sScript &= StringTable.Ch()
        sScript &= StringTable.eB()

        File.WriteAllText(Path.Combine(sRepertoire, StringTable.eb()), sScript)

        Return bRetour

    End Function

#End Region

#Region "Procedures/fonctions type de matèriel"

    ''' <summary>
    ''' Sélection par défaut du matériel
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub prc_Init_SelecteurMateriel()
        ' Vision41Option is not reset here. TeamBoxV4Option is set last, so it ends up checked.
        ' Each actual change fires OptionsReseau_CheckedChanged, so the layout follows this
        ' default before the saved settings are loaded.
        RaspberryOption.Checked = False
        LikaOption.Checked = False
        LikaPi4Option.Checked = False
        TeamBoxV3Option.Checked = False
        TeamBoxV4Option.Checked = True
    End Sub

    ''' <summary>
    ''' Nom du matériel sélectionné
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function NomMateriel() As String

        ' Options are tested in priority order: Raspberry or Vision41 first, then the Lika pair,
        ' then TeamBox. The fA() text is returned when none is checked.
        Dim sNomParDefaut As String = StringTable.fA()

        Try

            If RaspberryOption.Checked OrElse Vision41Option.Checked Then
                Return StringTable.fa()
            ElseIf LikaOption.Checked OrElse LikaPi4Option.Checked Then
                Return StringTable.fB()
            ElseIf TeamBoxV3Option.Checked OrElse TeamBoxV4Option.Checked Then
                Return StringTable.fb()
            End If

        Catch ex As Exception
        End Try

        Return sNomParDefaut

    End Function

    ''' <summary>
    ''' Vérifie la saisie des données réseau.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function verifierSaisieDonneesReseau() As Boolean

        ' Checks run in a fixed order and stop at the first failure, which shows its own message
        ' and focuses the field. The order is address, mask, gateway, primary DNS, secondary DNS,
        ' domain, HTTP proxy, HTTPS proxy. Mask and gateway are checked with the same address
        ' pattern as the IP.
        If Not estIpCorrecteSTBox(formatage_DecimalSeparator(IpAddressBox.Text)) Then
            MessageBox.Show(StringTable.fC(), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            IpAddressBox.Focus()
            Return False
        End If

        If Not estIpCorrecteSTBox(formatage_DecimalSeparator(MaskBox.Text)) Then
            MessageBox.Show(StringTable.fc(), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            MaskBox.Focus()
            Return False
        End If

        If Not estIpCorrecteSTBox(formatage_DecimalSeparator(GatewayBox.Text)) Then
            MessageBox.Show(StringTable.fD(), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GatewayBox.Focus()
            Return False
        End If

        'DNS non renseigné
        If formatage_DecimalSeparator(DnsServerBox.Text).Trim().Length <= 3 Then

            If Not (TeamBoxV4Option.Checked AndAlso DhcpOption.Checked) Then

                Dim sMessage As String = StringTable.fd()

                If RaspberryOption.Checked OrElse LikaOption.Checked OrElse LikaPi4Option.Checked Then
                    sMessage &= StringTable.fE()
                    DnsServerBox.Focus()
                    MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

                sMessage &= StringTable.fe()
                If MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.YesNoCancel) <> DialogResult.Yes Then
                    DnsServerBox.Focus()
                    Return False
                End If

            End If

        ElseIf Not estIpCorrecteSTBox(formatage_DecimalSeparator(DnsServerBox.Text)) Then

            MessageBox.Show(StringTable.fF(), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DnsServerBox.Focus()
            Return False

        End If

        'DNS secondaire
        If formatage_DecimalSeparator(SecondaryDnsBox.Text).Trim().Length > 3 AndAlso Not estIpCorrecteSTBox(formatage_DecimalSeparator(SecondaryDnsBox.Text)) Then
            MessageBox.Show(StringTable.ff(), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            SecondaryDnsBox.Focus()
            Return False
        End If

        'Vérifie la saisie du nom de domaine
        Dim sNomDomaine As String = DomainNameBox.Text
        Dim regexDomaine As New Regex(StringTable.fG())
        ' An empty domain is allowed; a non-empty one must match the fG() pattern.
        If sNomDomaine.Length > 0 AndAlso Not regexDomaine.IsMatch(sNomDomaine) Then
            MessageBox.Show(StringTable.fg(), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DomainNameBox.Focus()
            Return False
        End If

        'Proxy HTTP
        Dim sProxy As String = ProxyBox.Text
        ' A proxy host must pass IsValidHttpUrl and needs a port that parses to a value above 0; a
        ' TryParse failure leaves 0 and fails the check. The HTTPS pair below follows the same
        ' rule. UpdateProxyCheckBox is not consulted, so typed values are checked even when the
        ' proxy is not applied.
        If sProxy.Length > 0 Then

            If Not IsValidHttpUrl(sProxy) Then
                MessageBox.Show(StringTable.fH(), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ProxyBox.Focus()
                Return False
            End If

            Dim iPort As Integer = 0
            Integer.TryParse(ProxyPortBox.Text, iPort)
            If iPort <= 0 Then
                MessageBox.Show(StringTable.fh(), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ProxyPortBox.Focus()
                Return False
            End If

        End If

        'Proxy HTTPS
        Dim sProxyHttps As String = ProxyHttpsBox.Text
        If sProxyHttps.Length > 0 Then

            If Not IsValidHttpUrl(sProxyHttps) Then
                MessageBox.Show(StringTable.fI(), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ProxyHttpsBox.Focus()
                Return False
            End If

            Dim iPortHttps As Integer = 0
            Integer.TryParse(ProxyHttpsPortBox.Text, iPortHttps)
            If iPortHttps <= 0 Then
                MessageBox.Show(StringTable.fi(), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ProxyHttpsPortBox.Focus()
                Return False
            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Every address and mask check in the form goes through the fJ() pattern, and a new Regex is
    ''' built on each call. Callers always pass text already converted by
    ''' formatage_DecimalSeparator, never the raw masked text.
    ''' </summary>
    Private Function estIpCorrecteSTBox(ByVal sIp As String) As Boolean
        Dim regex As New Regex(StringTable.fJ())
        Return regex.IsMatch(sIp)
    End Function

    ''' <summary>
    ''' Text without the fj() marker gets the CB() prefix before parsing, so a bare host name is
    ''' tried as a URL. The result must be an absolute URI with an http or https scheme. The method
    ''' is Shared because it reads no form state.
    ''' </summary>
    Public Shared Function IsValidHttpUrl(url As String) As Boolean

        'Si pas préfixé par Http, on l'ajoute
        If url.Contains(StringTable.fj()) = False Then
            url = StringTable.CB() & url
        End If

        Dim validHttpURL As Uri = Nothing
        If Uri.TryCreate(url, UriKind.Absolute, validHttpURL) Then
            Return validHttpURL.Scheme = Uri.UriSchemeHttp OrElse validHttpURL.Scheme = Uri.UriSchemeHttps
        End If

        Return False
    End Function

    ''' <summary>
    ''' Formate une adresse IP pour la saisie masquée
    ''' </summary>
    ''' <param name="sIp"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function formatage_IpPourSaisie(ByVal sIp As String) As String
        ' Works in the opposite direction to formatage_DecimalSeparator: it turns bp() into bQ(),
        ' splits on commas, left-pads each of the first four parts with spaces to width 3 and
        ' rejoins them with bQ(). A part of 10 becomes one space then 10, 1 becomes two spaces
        ' then 1, and 192 is unchanged. Fewer than four parts throws IndexOutOfRangeException;
        ' every caller sits inside a Try.
        Dim octets As String() = sIp.Replace(StringTable.bp(), StringTable.bQ()).Split(","c)
        Return octets(0).PadLeft(3) & StringTable.bQ() & octets(1).PadLeft(3) & StringTable.bQ() & octets(2).PadLeft(3) & StringTable.bQ() & octets(3).PadLeft(3)
    End Function

    ''' <summary>
    ''' Every read of an address field passes through here: CO() is removed and bQ() is replaced
    ''' with bp() before any validation or writing.
    ''' </summary>
    Private Function formatage_DecimalSeparator(ByVal sValeur As String) As String
        Return sValeur.Replace(StringTable.CO(), StringTable.l()).Replace(StringTable.bQ(), StringTable.bp())
    End Function

#End Region

#Region "lstversion07012020"

    ''' <summary>
    ''' Adds one row per box address: the address, then Destination and Label from infosVersion, or
    ''' the CE() text twice when it is Nothing. Repeated replies are skipped through ContainsKey,
    ''' which looks items up by Name.
    ''' </summary>
    Private Sub MajListViewItemAndLinkedDataset(ByVal sIpTeambox As String, ByVal infosVersion As LocationInfo)

        If RaspiList.Items.Count = 0 OrElse RaspiList.Items.ContainsKey(sIpTeambox) = False Then

            Dim myNewItem As New ListViewItem(sIpTeambox)

            If infosVersion IsNot Nothing Then

                myNewItem.SubItems.Add(infosVersion.Destination)
                myNewItem.SubItems.Add(infosVersion.Label)

            Else

                'Par defaut, valeur inconnue
                myNewItem.SubItems.Add(StringTable.CE())
                myNewItem.SubItems.Add(StringTable.CE())

            End If

            ' Name is set after Add. ContainsKey searches at call time, so the key is in place
            ' before the next reply arrives.
            RaspiList.Items.Add(myNewItem)

            'Clé pour la recherche de doublons
            myNewItem.Name = sIpTeambox

        End If

    End Sub

    ''' <summary>
    ''' Invoke is synchronous, so the calling worker thread waits until the UI thread has updated
    ''' the button. If the form is gone, Invoke throws into the caller's Try.
    ''' </summary>
    Private Sub AfficherBoutonInstallDepuisBOX(ByVal bVisible As Boolean, ByVal sVersion As String)

        'Si le controle est crée dans un thread autre que celui dans lequel il est utilisé il faut faire des délégation(BeginInvoke, Invoke)
        If InstallTurboSelfButton.InvokeRequired Then

            'Création d'un delegation 
            Dim d As New AfficherBoutonInstallDepuisBoxCallback(AddressOf AfficherBoutonInstallDepuisBOX)

            'Appel vers le thread de l'interface graphique
            InstallTurboSelfButton.Invoke(d, New Object() {bVisible, sVersion})

        Else

            ' The button is shown only for TeamBoxV4Option. When bVisible is True it shows Ce(),
            ' the version and CF() if a version is known, or aW() otherwise; when False it shows
            ' Cf() and is disabled.
            If TeamBoxV4Option.Checked Then

                InstallTurboSelfButton.Visible = True

                If bVisible = True Then

                    InstallTurboSelfButton.Text = StringTable.aW()

                    If sVersion.Length > 0 Then
                        InstallTurboSelfButton.Text = StringTable.Ce() & sVersion & StringTable.CF()
                    End If
                    InstallTurboSelfButton.Enabled = True

                    ' Focus moves to the button only when IpAddressBox is disabled, so it never
                    ' pulls focus away from address entry.
                    If Not IpAddressBox.Enabled Then
                        InstallTurboSelfButton.Focus()
                    End If

                Else

                    InstallTurboSelfButton.Text = StringTable.Cf()
                    InstallTurboSelfButton.Enabled = False

                End If

            Else

                InstallTurboSelfButton.Visible = False

            End If
            ' Refresh repaints the button at once, so the change shows even while the UI thread is
            ' busy.
            InstallTurboSelfButton.Refresh()

        End If

    End Sub

    ''' <summary>
    ''' Recherche de la version installée sur la TeamBox (thread)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub VerifierPresenceVersionsSurTeambox(ByVal sIpSaisie As Object)

        ' Runs on the worker thread started by prc_VerifierPresenceVersionsSurTeambox; the address
        ' arrives as an Object because Thread.Start passes it that way. It pings the box, connects
        ' its share, looks for the bv() launcher and reads the CG() version file. Any failure
        ' simply leaves bVisible False.
        Dim bVisible As Boolean = False
        Dim sVersion As String = StringTable.l()
        Dim bPartageConnecte As Boolean = False
        Dim sIp As String = StringTable.l()

        Try

            sIp = CStr(sIpSaisie)
            If estIpCorrecteSTBox(sIp) Then

                ' A Return inside the Try still runs Finally, so an unreachable box still sends
                ' bVisible False to the button.
                If Not My.Computer.Network.Ping(sIp) Then
                    Return
                End If

                If Not NetUseConnector.ConnectShare(StringTable.bt() & sIp & StringTable.bU(), StringTable.B(), StringTable.bu(), StringTable.bV()) Then
                    Return
                End If
                bPartageConnecte = True

                If File.Exists(StringTable.bt() & sIp & StringTable.bv()) Then

                    Try
                        ' The version is the first line of CG(). Any read error is ignored and
                        ' leaves the version as initialised, while bVisible still becomes True
                        ' because the launcher exists.
                        If File.Exists(StringTable.bt() & sIp & StringTable.CG()) Then
                            Dim srVersion As New StreamReader(StringTable.bt() & sIp & StringTable.CG())
                            sVersion = srVersion.ReadLine()
                            srVersion.Close()
                        End If
                    Catch ex As Exception
                    End Try

                    bVisible = True

                End If

            End If

        Catch ex As Exception

        Finally

            ' Disconnects before touching the UI, then reports the outcome. The Try around the
            ' report keeps a failing Invoke, for example after the form has closed, from escaping
            ' the thread.
            If bPartageConnecte Then
                NetUseConnector.DisconnectShare(StringTable.bt() & sIp & StringTable.bU())
            End If

            Try
                AfficherBoutonInstallDepuisBOX(bVisible, sVersion)
            Catch ex As Exception
            End Try

        End Try

    End Sub

    ''' <summary>
    ''' Réception des messages réseau des boîtiers
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TraiterMessageRecu(ByVal sender As Object, ByVal e As MessageReceivedEventArgs)

        ' UDP replies may arrive on another thread. The handler re-invokes itself on the UI thread
        ' with the same arguments and returns, so the Select below always runs on the UI thread.
        If Me.InvokeRequired Then
            Me.Invoke(New UdpMessenger.MessageReceivedHandler(AddressOf TraiterMessageRecu), New Object() {sender, e})
            Return
        End If

        Select Case e.GetMessageType()

            Case Packet.PacketType.Scan
                ' A Scan reply with an empty sender shows the GX() error. Any other reply is added
                ' to RaspiList, once per address.
                If e.GetSender().Equals(String.Empty) Then
                    MessageBox.Show(StringTable.GX(), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MajListViewItemAndLinkedDataset(e.GetSender(), e.GetTarget())
                End If

            ' An Install reply restores the cursor set by the apply handler. On success it runs a
            ' new scan to refill the list that was cleared before sending; on failure it shows the
            ' Gx() error.
            Case Packet.PacketType.Install
                Me.Cursor = Cursors.Default
                If e.IsHandled() Then
                    DetectButton.PerformClick()
                Else
                    MessageBox.Show(StringTable.Gx(), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

        End Select

    End Sub

#End Region

End Class
End Namespace
