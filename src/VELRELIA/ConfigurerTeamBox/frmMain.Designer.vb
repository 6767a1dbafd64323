Imports App.Text

Namespace VELRELIA.ConfigurerTeamBox
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.IpAddressLabel = New System.Windows.Forms.Label()
        Me.PrepareUsbButton = New System.Windows.Forms.Button()
        Me.IpAddressBox = New System.Windows.Forms.MaskedTextBox()
        Me.MaskBox = New System.Windows.Forms.MaskedTextBox()
        Me.MaskLabel = New System.Windows.Forms.Label()
        Me.GatewayBox = New System.Windows.Forms.MaskedTextBox()
        Me.GatewayLabel = New System.Windows.Forms.Label()
        Me.DnsServerBox = New System.Windows.Forms.MaskedTextBox()
        Me.DnsServerLabel = New System.Windows.Forms.Label()
        Me.UsbFolderDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.QuitButton = New System.Windows.Forms.Button()
        Me.TeamBoxV3Option = New System.Windows.Forms.RadioButton()
        Me.RaspberryOption = New System.Windows.Forms.RadioButton()
        Me.ApplyConfigButton = New System.Windows.Forms.Button()
        Me.RaspiList = New System.Windows.Forms.ListView()
        Me.IpColumn = New System.Windows.Forms.ColumnHeader()
        Me.DbVersionColumn = New System.Windows.Forms.ColumnHeader()
        Me.AppVersionColumn = New System.Windows.Forms.ColumnHeader()
        Me.DetectButton = New System.Windows.Forms.Button()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.TeamBoxV4Option = New System.Windows.Forms.RadioButton()
        Me.InstallTurboSelfButton = New System.Windows.Forms.Button()
        Me.LikaOption = New System.Windows.Forms.RadioButton()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.NetworkCheckBox = New System.Windows.Forms.CheckBox()
        Me.ConfigCheckBox = New System.Windows.Forms.CheckBox()
        Me.TimezoneCombo = New System.Windows.Forms.ComboBox()
        Me.LikaOptionsGroup = New System.Windows.Forms.GroupBox()
        Me.IconPictureBox = New System.Windows.Forms.PictureBox()
        Me.AdvancedLabel = New System.Windows.Forms.Label()
        Me.NetworkInfoPanel = New System.Windows.Forms.Panel()
        Me.DomainNameBox = New System.Windows.Forms.TextBox()
        Me.DomainNameLabel = New System.Windows.Forms.Label()
        Me.SecondaryDnsLabel = New System.Windows.Forms.Label()
        Me.SecondaryDnsBox = New System.Windows.Forms.MaskedTextBox()
        Me.ProxyBox = New System.Windows.Forms.TextBox()
        Me.ProxyHttpsBox = New System.Windows.Forms.TextBox()
        Me.ProxyHttpsPortBox = New System.Windows.Forms.MaskedTextBox()
        Me.ProxyHttpsTitleLabel = New System.Windows.Forms.Label()
        Me.ProxyPortBox = New System.Windows.Forms.MaskedTextBox()
        Me.ProxyTitleLabel = New System.Windows.Forms.Label()
        Me.HardwareSelectionPanel = New System.Windows.Forms.Panel()
        Me.LikaPi4Option = New System.Windows.Forms.RadioButton()
        Me.LikaProCheckBox = New System.Windows.Forms.CheckBox()
        Me.Vision41Option = New System.Windows.Forms.RadioButton()
        Me.AdvancedConfigButton = New System.Windows.Forms.Button()
        Me.NewInstallLabel = New System.Windows.Forms.Label()
        Me.TeamBoxIpLabel = New System.Windows.Forms.Label()
        Me.TeamBoxIpBox = New System.Windows.Forms.MaskedTextBox()
        Me.LikaPanel = New System.Windows.Forms.Panel()
        Me.TerminalNumberBox = New System.Windows.Forms.NumericUpDown()
        Me.LikaAppCombo = New System.Windows.Forms.ComboBox()
        Me.TerminalNumberLabel = New System.Windows.Forms.Label()
        Me.AppLabel = New System.Windows.Forms.Label()
        Me.UpdateTimeCheckBox = New System.Windows.Forms.CheckBox()
        Me.UpdateNetworkCheckBox = New System.Windows.Forms.CheckBox()
        Me.UpdatePanel = New System.Windows.Forms.Panel()
        Me.UpdateProxyCheckBox = New System.Windows.Forms.CheckBox()
        Me.TimezoneLabel = New System.Windows.Forms.Label()
        Me.DhcpOption = New System.Windows.Forms.RadioButton()
        Me.StaticOption = New System.Windows.Forms.RadioButton()
        Me.ProxyInfoPanel = New System.Windows.Forms.Panel()
        Me.ProxyFtpCheckBox = New System.Windows.Forms.CheckBox()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LikaOptionsGroup.SuspendLayout()
        CType(Me.IconPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NetworkInfoPanel.SuspendLayout()
        Me.HardwareSelectionPanel.SuspendLayout()
        Me.LikaPanel.SuspendLayout()
        CType(Me.TerminalNumberBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UpdatePanel.SuspendLayout()
        Me.ProxyInfoPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'IpAddressLabel
        '
        Me.IpAddressLabel.AutoSize = True
        Me.IpAddressLabel.Location = New System.Drawing.Point(5, 6)
        Me.IpAddressLabel.Name = StringTable.aC()
        Me.IpAddressLabel.Size = New System.Drawing.Size(58, 13)
        Me.IpAddressLabel.TabIndex = 0
        Me.IpAddressLabel.Text = StringTable.ac()
        '
        'PrepareUsbButton
        '
        Me.PrepareUsbButton.Location = New System.Drawing.Point(147, 371)
        Me.PrepareUsbButton.Name = StringTable.aD()
        Me.PrepareUsbButton.Size = New System.Drawing.Size(204, 26)
        Me.PrepareUsbButton.TabIndex = 8
        Me.PrepareUsbButton.Text = StringTable.ad()
        Me.PrepareUsbButton.UseVisualStyleBackColor = True
        '
        'IpAddressBox
        '
        Me.IpAddressBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IpAddressBox.Font = New System.Drawing.Font(StringTable.R(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IpAddressBox.Location = New System.Drawing.Point(138, 3)
        Me.IpAddressBox.Mask = StringTable.aE()
        Me.IpAddressBox.Name = StringTable.ae()
        Me.IpAddressBox.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.IpAddressBox.Size = New System.Drawing.Size(115, 20)
        Me.IpAddressBox.TabIndex = 1
        '
        'MaskBox
        '
        Me.MaskBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MaskBox.Font = New System.Drawing.Font(StringTable.R(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskBox.Location = New System.Drawing.Point(138, 29)
        Me.MaskBox.Mask = StringTable.aF()
        Me.MaskBox.Name = StringTable.af()
        Me.MaskBox.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskBox.Size = New System.Drawing.Size(115, 20)
        Me.MaskBox.TabIndex = 3
        '
        'MaskLabel
        '
        Me.MaskLabel.AutoSize = True
        Me.MaskLabel.Location = New System.Drawing.Point(5, 32)
        Me.MaskLabel.Name = StringTable.aG()
        Me.MaskLabel.Size = New System.Drawing.Size(120, 13)
        Me.MaskLabel.TabIndex = 2
        Me.MaskLabel.Text = StringTable.ag()
        '
        'GatewayBox
        '
        Me.GatewayBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GatewayBox.Font = New System.Drawing.Font(StringTable.R(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GatewayBox.Location = New System.Drawing.Point(138, 55)
        Me.GatewayBox.Mask = StringTable.aF()
        Me.GatewayBox.Name = StringTable.aH()
        Me.GatewayBox.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GatewayBox.Size = New System.Drawing.Size(115, 20)
        Me.GatewayBox.TabIndex = 5
        '
        'GatewayLabel
        '
        Me.GatewayLabel.AutoSize = True
        Me.GatewayLabel.Location = New System.Drawing.Point(5, 58)
        Me.GatewayLabel.Name = StringTable.ah()
        Me.GatewayLabel.Size = New System.Drawing.Size(106, 13)
        Me.GatewayLabel.TabIndex = 4
        Me.GatewayLabel.Text = StringTable.aI()
        '
        'DnsServerBox
        '
        Me.DnsServerBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DnsServerBox.Font = New System.Drawing.Font(StringTable.R(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DnsServerBox.Location = New System.Drawing.Point(138, 81)
        Me.DnsServerBox.Mask = StringTable.aF()
        Me.DnsServerBox.Name = StringTable.ai()
        Me.DnsServerBox.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.DnsServerBox.Size = New System.Drawing.Size(115, 20)
        Me.DnsServerBox.TabIndex = 7
        '
        'DnsServerLabel
        '
        Me.DnsServerLabel.AutoSize = True
        Me.DnsServerLabel.Location = New System.Drawing.Point(5, 84)
        Me.DnsServerLabel.Name = StringTable.aJ()
        Me.DnsServerLabel.Size = New System.Drawing.Size(112, 13)
        Me.DnsServerLabel.TabIndex = 6
        Me.DnsServerLabel.Text = StringTable.aj()
        '
        'UsbFolderDialog
        '
        Me.UsbFolderDialog.Description = StringTable.aK()
        Me.UsbFolderDialog.RootFolder = System.Environment.SpecialFolder.MyComputer
        Me.UsbFolderDialog.ShowNewFolderButton = False
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.Image = CType(resources.GetObject(StringTable.ak()), System.Drawing.Image)
        Me.LogoPictureBox.Location = New System.Drawing.Point(12, 12)
        Me.LogoPictureBox.Name = StringTable.aL()
        Me.LogoPictureBox.Size = New System.Drawing.Size(128, 128)
        Me.LogoPictureBox.TabIndex = 9
        Me.LogoPictureBox.TabStop = False
        '
        'QuitButton
        '
        Me.QuitButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.QuitButton.Location = New System.Drawing.Point(357, 371)
        Me.QuitButton.Name = StringTable.al()
        Me.QuitButton.Size = New System.Drawing.Size(59, 26)
        Me.QuitButton.TabIndex = 10
        Me.QuitButton.Text = StringTable.aM()
        Me.QuitButton.UseVisualStyleBackColor = True
        '
        'TeamBoxV3Option
        '
        Me.TeamBoxV3Option.AutoSize = True
        Me.TeamBoxV3Option.Location = New System.Drawing.Point(3, 2)
        Me.TeamBoxV3Option.Name = StringTable.am()
        Me.TeamBoxV3Option.Size = New System.Drawing.Size(113, 17)
        Me.TeamBoxV3Option.TabIndex = 11
        Me.TeamBoxV3Option.Text = StringTable.aN()
        Me.TeamBoxV3Option.UseVisualStyleBackColor = True
        '
        'RaspberryOption
        '
        Me.RaspberryOption.AutoSize = True
        Me.RaspberryOption.Location = New System.Drawing.Point(3, 40)
        Me.RaspberryOption.Name = StringTable.an()
        Me.RaspberryOption.Size = New System.Drawing.Size(101, 17)
        Me.RaspberryOption.TabIndex = 11
        Me.RaspberryOption.Text = StringTable.aO()
        Me.RaspberryOption.UseVisualStyleBackColor = True
        '
        'ApplyConfigButton
        '
        Me.ApplyConfigButton.Enabled = False
        Me.ApplyConfigButton.Location = New System.Drawing.Point(12, 603)
        Me.ApplyConfigButton.Name = StringTable.ao()
        Me.ApplyConfigButton.Size = New System.Drawing.Size(204, 26)
        Me.ApplyConfigButton.TabIndex = 8
        Me.ApplyConfigButton.Text = StringTable.aP()
        Me.ApplyConfigButton.UseVisualStyleBackColor = True
        '
        'RaspiList
        '
        Me.RaspiList.AllowColumnReorder = True
        Me.RaspiList.AllowDrop = True
        Me.RaspiList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.IpColumn, Me.DbVersionColumn, Me.AppVersionColumn})
        Me.RaspiList.Font = New System.Drawing.Font(StringTable.O(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaspiList.FullRowSelect = True
        Me.RaspiList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.RaspiList.HideSelection = False
        Me.RaspiList.Location = New System.Drawing.Point(12, 499)
        Me.RaspiList.MultiSelect = False
        Me.RaspiList.Name = StringTable.ap()
        Me.RaspiList.ShowGroups = False
        Me.RaspiList.Size = New System.Drawing.Size(404, 89)
        Me.RaspiList.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.RaspiList.TabIndex = 12
        Me.HelpToolTip.SetToolTip(Me.RaspiList, StringTable.aQ())
        Me.RaspiList.UseCompatibleStateImageBehavior = False
        Me.RaspiList.View = System.Windows.Forms.View.Details
        '
        'IpColumn
        '
        Me.IpColumn.Text = StringTable.aq()
        Me.IpColumn.Width = 140
        '
        'DbVersionColumn
        '
        Me.DbVersionColumn.Text = StringTable.aR()
        Me.DbVersionColumn.Width = 109
        '
        'AppVersionColumn
        '
        Me.AppVersionColumn.Text = StringTable.ar()
        Me.AppVersionColumn.Width = 149
        '
        'DetectButton
        '
        Me.DetectButton.Image = CType(resources.GetObject(StringTable.aS()), System.Drawing.Image)
        Me.DetectButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DetectButton.Location = New System.Drawing.Point(12, 437)
        Me.DetectButton.Name = StringTable.[as]()
        Me.DetectButton.Size = New System.Drawing.Size(92, 26)
        Me.DetectButton.TabIndex = 13
        Me.DetectButton.Text = StringTable.aT()
        Me.DetectButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DetectButton.UseVisualStyleBackColor = True
        '
        'StatusLabel
        '
        Me.StatusLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.StatusLabel.Location = New System.Drawing.Point(222, 604)
        Me.StatusLabel.Name = StringTable.at()
        Me.StatusLabel.Size = New System.Drawing.Size(177, 32)
        Me.StatusLabel.TabIndex = 14
        Me.StatusLabel.Text = StringTable.aU()
        '
        'TeamBoxV4Option
        '
        Me.TeamBoxV4Option.AutoSize = True
        Me.TeamBoxV4Option.Checked = True
        Me.TeamBoxV4Option.Location = New System.Drawing.Point(3, 21)
        Me.TeamBoxV4Option.Name = StringTable.au()
        Me.TeamBoxV4Option.Size = New System.Drawing.Size(113, 17)
        Me.TeamBoxV4Option.TabIndex = 16
        Me.TeamBoxV4Option.TabStop = True
        Me.TeamBoxV4Option.Text = StringTable.aV()
        Me.TeamBoxV4Option.UseVisualStyleBackColor = True
        '
        'InstallTurboSelfButton
        '
        Me.InstallTurboSelfButton.Enabled = False
        Me.InstallTurboSelfButton.Location = New System.Drawing.Point(147, 339)
        Me.InstallTurboSelfButton.Name = StringTable.av()
        Me.InstallTurboSelfButton.Size = New System.Drawing.Size(269, 26)
        Me.InstallTurboSelfButton.TabIndex = 17
        Me.InstallTurboSelfButton.Text = StringTable.aW()
        Me.InstallTurboSelfButton.UseVisualStyleBackColor = True
        '
        'LikaOption
        '
        Me.LikaOption.AutoSize = True
        Me.LikaOption.Location = New System.Drawing.Point(3, 78)
        Me.LikaOption.Name = StringTable.aw()
        Me.LikaOption.Size = New System.Drawing.Size(79, 17)
        Me.LikaOption.TabIndex = 18
        Me.LikaOption.Text = StringTable.aX()
        Me.LikaOption.UseVisualStyleBackColor = True
        '
        'NetworkCheckBox
        '
        Me.NetworkCheckBox.AutoSize = True
        Me.NetworkCheckBox.Checked = True
        Me.NetworkCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.NetworkCheckBox.ForeColor = System.Drawing.Color.Black
        Me.NetworkCheckBox.Location = New System.Drawing.Point(18, 21)
        Me.NetworkCheckBox.Name = StringTable.ax()
        Me.NetworkCheckBox.Size = New System.Drawing.Size(176, 17)
        Me.NetworkCheckBox.TabIndex = 19
        Me.NetworkCheckBox.Text = StringTable.aY()
        Me.HelpToolTip.SetToolTip(Me.NetworkCheckBox, StringTable.ay())
        Me.NetworkCheckBox.UseVisualStyleBackColor = True
        '
        'ConfigCheckBox
        '
        Me.ConfigCheckBox.AutoSize = True
        Me.ConfigCheckBox.ForeColor = System.Drawing.Color.Black
        Me.ConfigCheckBox.Location = New System.Drawing.Point(18, 41)
        Me.ConfigCheckBox.Name = StringTable.aZ()
        Me.ConfigCheckBox.Size = New System.Drawing.Size(221, 17)
        Me.ConfigCheckBox.TabIndex = 19
        Me.ConfigCheckBox.Text = StringTable.az()
        Me.HelpToolTip.SetToolTip(Me.ConfigCheckBox, StringTable.BA())
        Me.ConfigCheckBox.UseVisualStyleBackColor = True
        '
        'TimezoneCombo
        '
        Me.TimezoneCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TimezoneCombo.FormattingEnabled = True
        Me.TimezoneCombo.Items.AddRange(New Object() {StringTable.Ba(), StringTable.BB(), StringTable.Bb(), StringTable.BC(), StringTable.Bc(), StringTable.BD(), StringTable.Bd(), StringTable.BE(), StringTable.Be(), StringTable.BF(), StringTable.Bf(), StringTable.BG()})
        Me.TimezoneCombo.Location = New System.Drawing.Point(128, 0)
        Me.TimezoneCombo.Name = StringTable.Bg()
        Me.TimezoneCombo.Size = New System.Drawing.Size(141, 21)
        Me.TimezoneCombo.TabIndex = 28
        Me.HelpToolTip.SetToolTip(Me.TimezoneCombo, StringTable.BH())
        '
        'LikaOptionsGroup
        '
        Me.LikaOptionsGroup.Controls.Add(Me.NetworkCheckBox)
        Me.LikaOptionsGroup.Controls.Add(Me.ConfigCheckBox)
        Me.LikaOptionsGroup.ForeColor = System.Drawing.Color.Blue
        Me.LikaOptionsGroup.Location = New System.Drawing.Point(130, 411)
        Me.LikaOptionsGroup.Name = StringTable.Bh()
        Me.LikaOptionsGroup.Size = New System.Drawing.Size(286, 63)
        Me.LikaOptionsGroup.TabIndex = 2
        Me.LikaOptionsGroup.TabStop = False
        Me.LikaOptionsGroup.Text = StringTable.BI()
        '
        'IconPictureBox
        '
        Me.IconPictureBox.Image = CType(resources.GetObject(StringTable.Bi()), System.Drawing.Image)
        Me.IconPictureBox.Location = New System.Drawing.Point(16, 461)
        Me.IconPictureBox.Name = StringTable.BJ()
        Me.IconPictureBox.Size = New System.Drawing.Size(20, 20)
        Me.IconPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.IconPictureBox.TabIndex = 19
        Me.IconPictureBox.TabStop = False
        '
        'AdvancedLabel
        '
        Me.AdvancedLabel.AutoSize = True
        Me.AdvancedLabel.Location = New System.Drawing.Point(33, 480)
        Me.AdvancedLabel.Name = StringTable.Bj()
        Me.AdvancedLabel.Size = New System.Drawing.Size(277, 13)
        Me.AdvancedLabel.TabIndex = 6
        Me.AdvancedLabel.Text = StringTable.BK()
        '
        'NetworkInfoPanel
        '
        Me.NetworkInfoPanel.Controls.Add(Me.DomainNameBox)
        Me.NetworkInfoPanel.Controls.Add(Me.DomainNameLabel)
        Me.NetworkInfoPanel.Controls.Add(Me.SecondaryDnsLabel)
        Me.NetworkInfoPanel.Controls.Add(Me.SecondaryDnsBox)
        Me.NetworkInfoPanel.Controls.Add(Me.MaskBox)
        Me.NetworkInfoPanel.Controls.Add(Me.MaskLabel)
        Me.NetworkInfoPanel.Controls.Add(Me.GatewayLabel)
        Me.NetworkInfoPanel.Controls.Add(Me.GatewayBox)
        Me.NetworkInfoPanel.Controls.Add(Me.DnsServerLabel)
        Me.NetworkInfoPanel.Controls.Add(Me.DnsServerBox)
        Me.NetworkInfoPanel.Controls.Add(Me.IpAddressBox)
        Me.NetworkInfoPanel.Controls.Add(Me.IpAddressLabel)
        Me.NetworkInfoPanel.Location = New System.Drawing.Point(163, 74)
        Me.NetworkInfoPanel.Name = StringTable.Bk()
        Me.NetworkInfoPanel.Size = New System.Drawing.Size(258, 156)
        Me.NetworkInfoPanel.TabIndex = 0
        '
        'DomainNameBox
        '
        Me.DomainNameBox.Location = New System.Drawing.Point(138, 132)
        Me.DomainNameBox.Name = StringTable.BL()
        Me.DomainNameBox.Size = New System.Drawing.Size(115, 20)
        Me.DomainNameBox.TabIndex = 13
        '
        'DomainNameLabel
        '
        Me.DomainNameLabel.AutoSize = True
        Me.DomainNameLabel.Location = New System.Drawing.Point(5, 135)
        Me.DomainNameLabel.Name = StringTable.Bl()
        Me.DomainNameLabel.Size = New System.Drawing.Size(87, 13)
        Me.DomainNameLabel.TabIndex = 12
        Me.DomainNameLabel.Text = StringTable.BM()
        '
        'SecondaryDnsLabel
        '
        Me.SecondaryDnsLabel.AutoSize = True
        Me.SecondaryDnsLabel.Location = New System.Drawing.Point(5, 110)
        Me.SecondaryDnsLabel.Name = StringTable.Bm()
        Me.SecondaryDnsLabel.Size = New System.Drawing.Size(125, 13)
        Me.SecondaryDnsLabel.TabIndex = 8
        Me.SecondaryDnsLabel.Text = StringTable.BN()
        '
        'SecondaryDnsBox
        '
        Me.SecondaryDnsBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecondaryDnsBox.Font = New System.Drawing.Font(StringTable.R(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SecondaryDnsBox.Location = New System.Drawing.Point(138, 107)
        Me.SecondaryDnsBox.Mask = StringTable.aF()
        Me.SecondaryDnsBox.Name = StringTable.Bn()
        Me.SecondaryDnsBox.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.SecondaryDnsBox.Size = New System.Drawing.Size(115, 20)
        Me.SecondaryDnsBox.TabIndex = 9
        Me.SecondaryDnsBox.Text = StringTable.BO()
        '
        'ProxyBox
        '
        Me.ProxyBox.Location = New System.Drawing.Point(85, 3)
        Me.ProxyBox.Name = StringTable.Bo()
        Me.ProxyBox.Size = New System.Drawing.Size(120, 20)
        Me.ProxyBox.TabIndex = 11
        '
        'ProxyHttpsBox
        '
        Me.ProxyHttpsBox.Location = New System.Drawing.Point(85, 52)
        Me.ProxyHttpsBox.Name = StringTable.BP()
        Me.ProxyHttpsBox.Size = New System.Drawing.Size(120, 20)
        Me.ProxyHttpsBox.TabIndex = 14
        '
        'ProxyHttpsPortBox
        '
        Me.ProxyHttpsPortBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProxyHttpsPortBox.Enabled = False
        Me.ProxyHttpsPortBox.Font = New System.Drawing.Font(StringTable.R(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProxyHttpsPortBox.Location = New System.Drawing.Point(211, 52)
        Me.ProxyHttpsPortBox.Mask = StringTable.Bp()
        Me.ProxyHttpsPortBox.Name = StringTable.BQ()
        Me.ProxyHttpsPortBox.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.ProxyHttpsPortBox.Size = New System.Drawing.Size(44, 20)
        Me.ProxyHttpsPortBox.TabIndex = 15
        '
        'ProxyHttpsTitleLabel
        '
        Me.ProxyHttpsTitleLabel.AutoSize = True
        Me.ProxyHttpsTitleLabel.Location = New System.Drawing.Point(7, 55)
        Me.ProxyHttpsTitleLabel.Name = StringTable.Bq()
        Me.ProxyHttpsTitleLabel.Size = New System.Drawing.Size(72, 13)
        Me.ProxyHttpsTitleLabel.TabIndex = 13
        Me.ProxyHttpsTitleLabel.Text = StringTable.BR()
        '
        'ProxyPortBox
        '
        Me.ProxyPortBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProxyPortBox.Enabled = False
        Me.ProxyPortBox.Font = New System.Drawing.Font(StringTable.R(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProxyPortBox.Location = New System.Drawing.Point(211, 3)
        Me.ProxyPortBox.Mask = StringTable.Bp()
        Me.ProxyPortBox.Name = StringTable.Br()
        Me.ProxyPortBox.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.ProxyPortBox.Size = New System.Drawing.Size(44, 20)
        Me.ProxyPortBox.TabIndex = 12
        '
        'ProxyTitleLabel
        '
        Me.ProxyTitleLabel.AutoSize = True
        Me.ProxyTitleLabel.Location = New System.Drawing.Point(7, 6)
        Me.ProxyTitleLabel.Name = StringTable.BS()
        Me.ProxyTitleLabel.Size = New System.Drawing.Size(65, 13)
        Me.ProxyTitleLabel.TabIndex = 10
        Me.ProxyTitleLabel.Text = StringTable.Bs()
        '
        'HardwareSelectionPanel
        '
        Me.HardwareSelectionPanel.Controls.Add(Me.LikaPi4Option)
        Me.HardwareSelectionPanel.Controls.Add(Me.LikaProCheckBox)
        Me.HardwareSelectionPanel.Controls.Add(Me.TeamBoxV3Option)
        Me.HardwareSelectionPanel.Controls.Add(Me.Vision41Option)
        Me.HardwareSelectionPanel.Controls.Add(Me.RaspberryOption)
        Me.HardwareSelectionPanel.Controls.Add(Me.TeamBoxV4Option)
        Me.HardwareSelectionPanel.Controls.Add(Me.LikaOption)
        Me.HardwareSelectionPanel.Location = New System.Drawing.Point(9, 151)
        Me.HardwareSelectionPanel.Name = StringTable.BT()
        Me.HardwareSelectionPanel.Size = New System.Drawing.Size(120, 140)
        Me.HardwareSelectionPanel.TabIndex = 21
        '
        'LikaPi4Option
        '
        Me.LikaPi4Option.AutoSize = True
        Me.LikaPi4Option.Location = New System.Drawing.Point(3, 97)
        Me.LikaPi4Option.Name = StringTable.Bt()
        Me.LikaPi4Option.Size = New System.Drawing.Size(105, 17)
        Me.LikaPi4Option.TabIndex = 25
        Me.LikaPi4Option.Text = StringTable.BU()
        Me.LikaPi4Option.UseVisualStyleBackColor = True
        '
        'LikaProCheckBox
        '
        Me.LikaProCheckBox.AutoSize = True
        Me.LikaProCheckBox.Location = New System.Drawing.Point(80, 79)
        Me.LikaProCheckBox.Name = StringTable.Bu()
        Me.LikaProCheckBox.Size = New System.Drawing.Size(42, 17)
        Me.LikaProCheckBox.TabIndex = 24
        Me.LikaProCheckBox.Text = StringTable.BV()
        Me.LikaProCheckBox.UseVisualStyleBackColor = True
        Me.LikaProCheckBox.Visible = False
        '
        'Vision41Option
        '
        Me.Vision41Option.AutoSize = True
        Me.Vision41Option.Location = New System.Drawing.Point(3, 59)
        Me.Vision41Option.Name = StringTable.Bv()
        Me.Vision41Option.Size = New System.Drawing.Size(119, 17)
        Me.Vision41Option.TabIndex = 11
        Me.Vision41Option.Text = StringTable.BW()
        Me.Vision41Option.UseVisualStyleBackColor = True
        '
        'AdvancedConfigButton
        '
        Me.AdvancedConfigButton.Location = New System.Drawing.Point(147, 371)
        Me.AdvancedConfigButton.Name = StringTable.Bw()
        Me.AdvancedConfigButton.Size = New System.Drawing.Size(182, 26)
        Me.AdvancedConfigButton.TabIndex = 22
        Me.AdvancedConfigButton.Text = StringTable.BX()
        Me.AdvancedConfigButton.UseVisualStyleBackColor = True
        Me.AdvancedConfigButton.Visible = False
        '
        'NewInstallLabel
        '
        Me.NewInstallLabel.Location = New System.Drawing.Point(184, 73)
        Me.NewInstallLabel.Name = StringTable.Bx()
        Me.NewInstallLabel.Size = New System.Drawing.Size(232, 108)
        Me.NewInstallLabel.TabIndex = 23
        Me.NewInstallLabel.Text = resources.GetString(StringTable.BY())
        Me.NewInstallLabel.Visible = False
        '
        'TeamBoxIpLabel
        '
        Me.TeamBoxIpLabel.AutoSize = True
        Me.TeamBoxIpLabel.Location = New System.Drawing.Point(5, 6)
        Me.TeamBoxIpLabel.Name = StringTable.By()
        Me.TeamBoxIpLabel.Size = New System.Drawing.Size(64, 13)
        Me.TeamBoxIpLabel.TabIndex = 0
        Me.TeamBoxIpLabel.Text = StringTable.BZ()
        '
        'TeamBoxIpBox
        '
        Me.TeamBoxIpBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TeamBoxIpBox.Font = New System.Drawing.Font(StringTable.R(), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TeamBoxIpBox.Location = New System.Drawing.Point(138, 3)
        Me.TeamBoxIpBox.Mask = StringTable.aE()
        Me.TeamBoxIpBox.Name = StringTable.Bz()
        Me.TeamBoxIpBox.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.TeamBoxIpBox.Size = New System.Drawing.Size(115, 20)
        Me.TeamBoxIpBox.TabIndex = 1
        '
        'LikaPanel
        '
        Me.LikaPanel.Controls.Add(Me.TerminalNumberBox)
        Me.LikaPanel.Controls.Add(Me.LikaAppCombo)
        Me.LikaPanel.Controls.Add(Me.TerminalNumberLabel)
        Me.LikaPanel.Controls.Add(Me.AppLabel)
        Me.LikaPanel.Controls.Add(Me.TeamBoxIpLabel)
        Me.LikaPanel.Controls.Add(Me.TeamBoxIpBox)
        Me.LikaPanel.Location = New System.Drawing.Point(163, 178)
        Me.LikaPanel.Name = StringTable.bA()
        Me.LikaPanel.Size = New System.Drawing.Size(258, 81)
        Me.LikaPanel.TabIndex = 1
        Me.LikaPanel.Visible = False
        '
        'TerminalNumberBox
        '
        Me.TerminalNumberBox.Location = New System.Drawing.Point(177, 51)
        Me.TerminalNumberBox.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.TerminalNumberBox.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.TerminalNumberBox.Name = StringTable.ba()
        Me.TerminalNumberBox.Size = New System.Drawing.Size(76, 20)
        Me.TerminalNumberBox.TabIndex = 24
        Me.TerminalNumberBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TerminalNumberBox.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.TerminalNumberBox.Visible = False
        '
        'LikaAppCombo
        '
        Me.LikaAppCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LikaAppCombo.FormattingEnabled = True
        Me.LikaAppCombo.Items.AddRange(New Object() {StringTable.bB(), StringTable.bb()})
        Me.LikaAppCombo.Location = New System.Drawing.Point(138, 27)
        Me.LikaAppCombo.Name = StringTable.bC()
        Me.LikaAppCombo.Size = New System.Drawing.Size(115, 21)
        Me.LikaAppCombo.TabIndex = 2
        '
        'TerminalNumberLabel
        '
        Me.TerminalNumberLabel.AutoSize = True
        Me.TerminalNumberLabel.Location = New System.Drawing.Point(135, 53)
        Me.TerminalNumberLabel.Name = StringTable.bc()
        Me.TerminalNumberLabel.Size = New System.Drawing.Size(35, 13)
        Me.TerminalNumberLabel.TabIndex = 0
        Me.TerminalNumberLabel.Text = StringTable.bD()
        Me.TerminalNumberLabel.Visible = False
        '
        'AppLabel
        '
        Me.AppLabel.AutoSize = True
        Me.AppLabel.Location = New System.Drawing.Point(5, 30)
        Me.AppLabel.Name = StringTable.bd()
        Me.AppLabel.Size = New System.Drawing.Size(59, 13)
        Me.AppLabel.TabIndex = 0
        Me.AppLabel.Text = StringTable.bE()
        '
        'UpdateTimeCheckBox
        '
        Me.UpdateTimeCheckBox.AutoSize = True
        Me.UpdateTimeCheckBox.Checked = True
        Me.UpdateTimeCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UpdateTimeCheckBox.ForeColor = System.Drawing.Color.Black
        Me.UpdateTimeCheckBox.Location = New System.Drawing.Point(3, 2)
        Me.UpdateTimeCheckBox.Name = StringTable.be()
        Me.UpdateTimeCheckBox.Size = New System.Drawing.Size(119, 17)
        Me.UpdateTimeCheckBox.TabIndex = 25
        Me.UpdateTimeCheckBox.Text = StringTable.bF()
        Me.UpdateTimeCheckBox.UseVisualStyleBackColor = True
        '
        'UpdateNetworkCheckBox
        '
        Me.UpdateNetworkCheckBox.AutoSize = True
        Me.UpdateNetworkCheckBox.Checked = True
        Me.UpdateNetworkCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UpdateNetworkCheckBox.ForeColor = System.Drawing.Color.Black
        Me.UpdateNetworkCheckBox.Location = New System.Drawing.Point(3, 33)
        Me.UpdateNetworkCheckBox.Name = StringTable.bf()
        Me.UpdateNetworkCheckBox.Size = New System.Drawing.Size(195, 17)
        Me.UpdateNetworkCheckBox.TabIndex = 26
        Me.UpdateNetworkCheckBox.Text = StringTable.bG()
        Me.UpdateNetworkCheckBox.UseVisualStyleBackColor = True
        '
        'UpdatePanel
        '
        Me.UpdatePanel.Controls.Add(Me.UpdateProxyCheckBox)
        Me.UpdatePanel.Controls.Add(Me.TimezoneLabel)
        Me.UpdatePanel.Controls.Add(Me.TimezoneCombo)
        Me.UpdatePanel.Controls.Add(Me.DhcpOption)
        Me.UpdatePanel.Controls.Add(Me.StaticOption)
        Me.UpdatePanel.Controls.Add(Me.UpdateTimeCheckBox)
        Me.UpdatePanel.Controls.Add(Me.UpdateNetworkCheckBox)
        Me.UpdatePanel.Location = New System.Drawing.Point(147, 11)
        Me.UpdatePanel.Name = StringTable.bg()
        Me.UpdatePanel.Size = New System.Drawing.Size(274, 244)
        Me.UpdatePanel.TabIndex = 27
        '
        'UpdateProxyCheckBox
        '
        Me.UpdateProxyCheckBox.AutoSize = True
        Me.UpdateProxyCheckBox.ForeColor = System.Drawing.Color.Black
        Me.UpdateProxyCheckBox.Location = New System.Drawing.Point(3, 224)
        Me.UpdateProxyCheckBox.Name = StringTable.bH()
        Me.UpdateProxyCheckBox.Size = New System.Drawing.Size(188, 17)
        Me.UpdateProxyCheckBox.TabIndex = 30
        Me.UpdateProxyCheckBox.Text = StringTable.bh()
        Me.UpdateProxyCheckBox.UseVisualStyleBackColor = True
        '
        'TimezoneLabel
        '
        Me.TimezoneLabel.AutoSize = True
        Me.TimezoneLabel.Font = New System.Drawing.Font(StringTable.t(), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TimezoneLabel.Location = New System.Drawing.Point(40, 48)
        Me.TimezoneLabel.Name = StringTable.bI()
        Me.TimezoneLabel.Size = New System.Drawing.Size(125, 13)
        Me.TimezoneLabel.TabIndex = 29
        Me.TimezoneLabel.Text = StringTable.bi()
        '
        'DhcpOption
        '
        Me.DhcpOption.AutoSize = True
        Me.DhcpOption.Location = New System.Drawing.Point(199, 27)
        Me.DhcpOption.Name = StringTable.bJ()
        Me.DhcpOption.Size = New System.Drawing.Size(70, 17)
        Me.DhcpOption.TabIndex = 28
        Me.DhcpOption.Text = StringTable.bj()
        Me.DhcpOption.UseVisualStyleBackColor = True
        '
        'StaticOption
        '
        Me.StaticOption.AutoSize = True
        Me.StaticOption.Checked = True
        Me.StaticOption.Location = New System.Drawing.Point(199, 44)
        Me.StaticOption.Name = StringTable.bK()
        Me.StaticOption.Size = New System.Drawing.Size(69, 17)
        Me.StaticOption.TabIndex = 27
        Me.StaticOption.TabStop = True
        Me.StaticOption.Text = StringTable.bk()
        Me.StaticOption.UseVisualStyleBackColor = True
        '
        'ProxyInfoPanel
        '
        Me.ProxyInfoPanel.Controls.Add(Me.ProxyFtpCheckBox)
        Me.ProxyInfoPanel.Controls.Add(Me.ProxyBox)
        Me.ProxyInfoPanel.Controls.Add(Me.ProxyPortBox)
        Me.ProxyInfoPanel.Controls.Add(Me.ProxyHttpsBox)
        Me.ProxyInfoPanel.Controls.Add(Me.ProxyTitleLabel)
        Me.ProxyInfoPanel.Controls.Add(Me.ProxyHttpsPortBox)
        Me.ProxyInfoPanel.Controls.Add(Me.ProxyHttpsTitleLabel)
        Me.ProxyInfoPanel.Location = New System.Drawing.Point(163, 255)
        Me.ProxyInfoPanel.Name = StringTable.bL()
        Me.ProxyInfoPanel.Size = New System.Drawing.Size(258, 78)
        Me.ProxyInfoPanel.TabIndex = 28
        Me.ProxyInfoPanel.Visible = False
        '
        'ProxyFtpCheckBox
        '
        Me.ProxyFtpCheckBox.AutoSize = True
        Me.ProxyFtpCheckBox.Enabled = False
        Me.ProxyFtpCheckBox.ForeColor = System.Drawing.Color.Black
        Me.ProxyFtpCheckBox.Location = New System.Drawing.Point(34, 29)
        Me.ProxyFtpCheckBox.Name = StringTable.bl()
        Me.ProxyFtpCheckBox.Size = New System.Drawing.Size(220, 17)
        Me.ProxyFtpCheckBox.TabIndex = 20
        Me.ProxyFtpCheckBox.Text = StringTable.bM()
        Me.ProxyFtpCheckBox.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AcceptButton = Me.PrepareUsbButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.QuitButton
        Me.ClientSize = New System.Drawing.Size(431, 646)
        Me.Controls.Add(Me.LikaPanel)
        Me.Controls.Add(Me.ProxyInfoPanel)
        Me.Controls.Add(Me.NetworkInfoPanel)
        Me.Controls.Add(Me.UpdatePanel)
        Me.Controls.Add(Me.NewInstallLabel)
        Me.Controls.Add(Me.AdvancedConfigButton)
        Me.Controls.Add(Me.HardwareSelectionPanel)
        Me.Controls.Add(Me.IconPictureBox)
        Me.Controls.Add(Me.LikaOptionsGroup)
        Me.Controls.Add(Me.InstallTurboSelfButton)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.DetectButton)
        Me.Controls.Add(Me.RaspiList)
        Me.Controls.Add(Me.QuitButton)
        Me.Controls.Add(Me.LogoPictureBox)
        Me.Controls.Add(Me.AdvancedLabel)
        Me.Controls.Add(Me.ApplyConfigButton)
        Me.Controls.Add(Me.PrepareUsbButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject(StringTable.y()), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringTable.bm()
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = StringTable.bN()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LikaOptionsGroup.ResumeLayout(False)
        Me.LikaOptionsGroup.PerformLayout()
        CType(Me.IconPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NetworkInfoPanel.ResumeLayout(False)
        Me.NetworkInfoPanel.PerformLayout()
        Me.HardwareSelectionPanel.ResumeLayout(False)
        Me.HardwareSelectionPanel.PerformLayout()
        Me.LikaPanel.ResumeLayout(False)
        Me.LikaPanel.PerformLayout()
        CType(Me.TerminalNumberBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UpdatePanel.ResumeLayout(False)
        Me.UpdatePanel.PerformLayout()
        Me.ProxyInfoPanel.ResumeLayout(False)
        Me.ProxyInfoPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents IpAddressLabel As System.Windows.Forms.Label
    Friend WithEvents PrepareUsbButton As System.Windows.Forms.Button
    Friend WithEvents IpAddressBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents MaskBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents MaskLabel As System.Windows.Forms.Label
    Friend WithEvents GatewayBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents GatewayLabel As System.Windows.Forms.Label
    Friend WithEvents DnsServerBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents DnsServerLabel As System.Windows.Forms.Label
    Friend WithEvents UsbFolderDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents QuitButton As System.Windows.Forms.Button
    Friend WithEvents TeamBoxV3Option As System.Windows.Forms.RadioButton
    Friend WithEvents RaspberryOption As System.Windows.Forms.RadioButton
    Friend WithEvents ApplyConfigButton As System.Windows.Forms.Button
    Friend WithEvents RaspiList As System.Windows.Forms.ListView
    Friend WithEvents IpColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents DbVersionColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents AppVersionColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents DetectButton As System.Windows.Forms.Button
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents TeamBoxV4Option As System.Windows.Forms.RadioButton
    Friend WithEvents InstallTurboSelfButton As System.Windows.Forms.Button
    Friend WithEvents LikaOption As System.Windows.Forms.RadioButton
    Friend WithEvents HelpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents NetworkCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ConfigCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents LikaOptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents IconPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents AdvancedLabel As System.Windows.Forms.Label
    Friend WithEvents NetworkInfoPanel As System.Windows.Forms.Panel
    Friend WithEvents HardwareSelectionPanel As System.Windows.Forms.Panel
    Friend WithEvents AdvancedConfigButton As System.Windows.Forms.Button
    Friend WithEvents NewInstallLabel As System.Windows.Forms.Label
    Friend WithEvents SecondaryDnsLabel As System.Windows.Forms.Label
    Friend WithEvents SecondaryDnsBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TeamBoxIpLabel As System.Windows.Forms.Label
    Friend WithEvents TeamBoxIpBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents LikaPanel As System.Windows.Forms.Panel
    Friend WithEvents LikaAppCombo As System.Windows.Forms.ComboBox
    Friend WithEvents AppLabel As System.Windows.Forms.Label
    Friend WithEvents Vision41Option As System.Windows.Forms.RadioButton
    Friend WithEvents LikaProCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents LikaPi4Option As System.Windows.Forms.RadioButton
    Friend WithEvents TerminalNumberBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents TerminalNumberLabel As System.Windows.Forms.Label
    Friend WithEvents UpdateTimeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents UpdateNetworkCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents UpdatePanel As System.Windows.Forms.Panel
    Friend WithEvents DhcpOption As System.Windows.Forms.RadioButton
    Friend WithEvents StaticOption As System.Windows.Forms.RadioButton
    Friend WithEvents TimezoneCombo As System.Windows.Forms.ComboBox
    Friend WithEvents TimezoneLabel As System.Windows.Forms.Label
    Friend WithEvents ProxyPortBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents ProxyTitleLabel As System.Windows.Forms.Label
    Friend WithEvents ProxyHttpsPortBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents ProxyHttpsTitleLabel As System.Windows.Forms.Label
    Friend WithEvents ProxyHttpsBox As System.Windows.Forms.TextBox
    Friend WithEvents ProxyBox As System.Windows.Forms.TextBox
    Friend WithEvents UpdateProxyCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ProxyInfoPanel As System.Windows.Forms.Panel
    Friend WithEvents ProxyFtpCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DomainNameBox As System.Windows.Forms.TextBox
    Friend WithEvents DomainNameLabel As System.Windows.Forms.Label
End Class
End Namespace
