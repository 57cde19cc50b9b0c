<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Main
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.tsmi_Modules = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_BallastInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Monitor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_DaliTester = New System.Windows.Forms.ToolStripMenuItem()
        Me.InstellingenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_CommPC = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_About = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Versie = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmr_Timeout = New System.Windows.Forms.Timer(Me.components)
        Me.TextBox31 = New System.Windows.Forms.TextBox()
        Me.lbl_Version = New System.Windows.Forms.Label()
        Me.rct_MainButtons = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.cmb_EVVANEXGroup = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lstv_Ballasts = New System.Windows.Forms.ListView()
        Me.Blank = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Ballast_ID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Zone = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.EVVANEX = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lstv_Zones = New System.Windows.Forms.ListView()
        Me.Blank1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Zone_ID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.EVVANEX_Groep = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.EVVANEX_Adres = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmb_EVVANEXAddress = New System.Windows.Forms.ComboBox()
        Me.btn_ZoneADD = New System.Windows.Forms.Button()
        Me.btn_BallastZoneLink = New System.Windows.Forms.Button()
        Me.btn_BallastZoneUnlink = New System.Windows.Forms.Button()
        Me.btn_ZoneEVVANEXEdit = New System.Windows.Forms.Button()
        Me.btn_ZoneTest = New System.Windows.Forms.Button()
        Me.cmb_Brightness = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btn_RenewAllBallasts = New System.Windows.Forms.Button()
        Me.btn_BallastTest = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btn_SearchNew = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btn_ZoneDelete = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btn_ReadEVVANEXAddress = New System.Windows.Forms.Button()
        Me.btn_TestEVVANEX = New System.Windows.Forms.Button()
        Me.Algemeen = New System.Windows.Forms.GroupBox()
        Me.lbl_GatewayVersion = New System.Windows.Forms.Label()
        Me.btn_DaliGatewayClear = New System.Windows.Forms.Button()
        Me.btn_DaliGatewayConnect = New System.Windows.Forms.Button()
        Me.btn_AllOff = New System.Windows.Forms.Button()
        Me.btn_AllOn = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.pnl_Comm = New System.Windows.Forms.Panel()
        Me.lbl_Busy = New System.Windows.Forms.Label()
        Me.UpdateCOMPoortenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Algemeen.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Comm.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_Modules, Me.InstellingenToolStripMenuItem, Me.tsmi_About})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(9, 1, 0, 1)
        Me.MenuStrip1.Size = New System.Drawing.Size(1163, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'tsmi_Modules
        '
        Me.tsmi_Modules.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_BallastInfo, Me.mnu_Monitor, Me.mnu_DaliTester})
        Me.tsmi_Modules.Name = "tsmi_Modules"
        Me.tsmi_Modules.Size = New System.Drawing.Size(65, 22)
        Me.tsmi_Modules.Text = "Modules"
        '
        'mnu_BallastInfo
        '
        Me.mnu_BallastInfo.Name = "mnu_BallastInfo"
        Me.mnu_BallastInfo.Size = New System.Drawing.Size(152, 22)
        Me.mnu_BallastInfo.Text = "Ballast Info"
        '
        'mnu_Monitor
        '
        Me.mnu_Monitor.Name = "mnu_Monitor"
        Me.mnu_Monitor.Size = New System.Drawing.Size(152, 22)
        Me.mnu_Monitor.Text = "Monitor"
        '
        'mnu_DaliTester
        '
        Me.mnu_DaliTester.Name = "mnu_DaliTester"
        Me.mnu_DaliTester.Size = New System.Drawing.Size(152, 22)
        Me.mnu_DaliTester.Text = "Dali tester"
        '
        'InstellingenToolStripMenuItem
        '
        Me.InstellingenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_CommPC, Me.UpdateCOMPoortenToolStripMenuItem})
        Me.InstellingenToolStripMenuItem.Name = "InstellingenToolStripMenuItem"
        Me.InstellingenToolStripMenuItem.Size = New System.Drawing.Size(80, 22)
        Me.InstellingenToolStripMenuItem.Text = "Instellingen"
        '
        'mnu_CommPC
        '
        Me.mnu_CommPC.Name = "mnu_CommPC"
        Me.mnu_CommPC.Size = New System.Drawing.Size(188, 22)
        Me.mnu_CommPC.Text = "Comm. PC"
        '
        'tsmi_About
        '
        Me.tsmi_About.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Versie})
        Me.tsmi_About.Name = "tsmi_About"
        Me.tsmi_About.Size = New System.Drawing.Size(40, 22)
        Me.tsmi_About.Text = "Info"
        '
        'mnu_Versie
        '
        Me.mnu_Versie.Name = "mnu_Versie"
        Me.mnu_Versie.Size = New System.Drawing.Size(104, 22)
        Me.mnu_Versie.Text = "Versie"
        '
        'TextBox31
        '
        Me.TextBox31.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox31.Location = New System.Drawing.Point(355, 63)
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.Size = New System.Drawing.Size(207, 22)
        Me.TextBox31.TabIndex = 45
        '
        'lbl_Version
        '
        Me.lbl_Version.AutoSize = True
        Me.lbl_Version.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Version.ForeColor = System.Drawing.Color.Blue
        Me.lbl_Version.Location = New System.Drawing.Point(832, 631)
        Me.lbl_Version.Name = "lbl_Version"
        Me.lbl_Version.Size = New System.Drawing.Size(47, 16)
        Me.lbl_Version.TabIndex = 28
        Me.lbl_Version.Text = "Versie"
        '
        'rct_MainButtons
        '
        Me.rct_MainButtons.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rct_MainButtons.BackColor = System.Drawing.Color.White
        Me.rct_MainButtons.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.rct_MainButtons.BorderWidth = 25
        Me.rct_MainButtons.CornerRadius = 25
        Me.rct_MainButtons.Location = New System.Drawing.Point(48, 35)
        Me.rct_MainButtons.Name = "rct_MainButtons"
        Me.rct_MainButtons.Size = New System.Drawing.Size(350, 450)
        '
        'cmb_EVVANEXGroup
        '
        Me.cmb_EVVANEXGroup.BackColor = System.Drawing.Color.White
        Me.cmb_EVVANEXGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_EVVANEXGroup.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmb_EVVANEXGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_EVVANEXGroup.FormattingEnabled = True
        Me.cmb_EVVANEXGroup.Location = New System.Drawing.Point(102, 39)
        Me.cmb_EVVANEXGroup.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmb_EVVANEXGroup.Name = "cmb_EVVANEXGroup"
        Me.cmb_EVVANEXGroup.Size = New System.Drawing.Size(95, 24)
        Me.cmb_EVVANEXGroup.TabIndex = 31
        Me.cmb_EVVANEXGroup.TabStop = False
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(33, 42)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(46, 16)
        Me.Label22.TabIndex = 160
        Me.Label22.Text = "Groep"
        '
        'lstv_Ballasts
        '
        Me.lstv_Ballasts.Alignment = System.Windows.Forms.ListViewAlignment.[Default]
        Me.lstv_Ballasts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Blank, Me.Ballast_ID, Me.Zone, Me.EVVANEX})
        Me.lstv_Ballasts.FullRowSelect = True
        Me.lstv_Ballasts.GridLines = True
        Me.lstv_Ballasts.Location = New System.Drawing.Point(74, 37)
        Me.lstv_Ballasts.Name = "lstv_Ballasts"
        Me.lstv_Ballasts.Size = New System.Drawing.Size(257, 372)
        Me.lstv_Ballasts.TabIndex = 161
        Me.lstv_Ballasts.TabStop = False
        Me.lstv_Ballasts.UseCompatibleStateImageBehavior = False
        Me.lstv_Ballasts.View = System.Windows.Forms.View.Details
        '
        'Blank
        '
        Me.Blank.Text = "Blank"
        Me.Blank.Width = 0
        '
        'Ballast_ID
        '
        Me.Ballast_ID.Text = "Ballast_ID"
        Me.Ballast_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Ballast_ID.Width = 80
        '
        'Zone
        '
        Me.Zone.Text = "Zone"
        Me.Zone.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Zone.Width = 89
        '
        'EVVANEX
        '
        Me.EVVANEX.Text = "SyriLor"
        Me.EVVANEX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.EVVANEX.Width = 80
        '
        'lstv_Zones
        '
        Me.lstv_Zones.Alignment = System.Windows.Forms.ListViewAlignment.[Default]
        Me.lstv_Zones.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Blank1, Me.Zone_ID, Me.EVVANEX_Groep, Me.EVVANEX_Adres})
        Me.lstv_Zones.FullRowSelect = True
        Me.lstv_Zones.GridLines = True
        Me.lstv_Zones.Location = New System.Drawing.Point(22, 38)
        Me.lstv_Zones.Name = "lstv_Zones"
        Me.lstv_Zones.Size = New System.Drawing.Size(316, 372)
        Me.lstv_Zones.TabIndex = 162
        Me.lstv_Zones.TabStop = False
        Me.lstv_Zones.UseCompatibleStateImageBehavior = False
        Me.lstv_Zones.View = System.Windows.Forms.View.Details
        '
        'Blank1
        '
        Me.Blank1.Text = "Blank"
        Me.Blank1.Width = 0
        '
        'Zone_ID
        '
        Me.Zone_ID.Text = "Zone-ID"
        Me.Zone_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Zone_ID.Width = 113
        '
        'EVVANEX_Groep
        '
        Me.EVVANEX_Groep.Text = "EVVANEX Groep"
        Me.EVVANEX_Groep.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.EVVANEX_Groep.Width = 89
        '
        'EVVANEX_Adres
        '
        Me.EVVANEX_Adres.Text = "EVVANEX Adres"
        Me.EVVANEX_Adres.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.EVVANEX_Adres.Width = 98
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(35, 81)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 16)
        Me.Label1.TabIndex = 164
        Me.Label1.Text = "Adres"
        '
        'cmb_EVVANEXAddress
        '
        Me.cmb_EVVANEXAddress.BackColor = System.Drawing.Color.White
        Me.cmb_EVVANEXAddress.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_EVVANEXAddress.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmb_EVVANEXAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_EVVANEXAddress.FormattingEnabled = True
        Me.cmb_EVVANEXAddress.Location = New System.Drawing.Point(102, 78)
        Me.cmb_EVVANEXAddress.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmb_EVVANEXAddress.Name = "cmb_EVVANEXAddress"
        Me.cmb_EVVANEXAddress.Size = New System.Drawing.Size(95, 24)
        Me.cmb_EVVANEXAddress.TabIndex = 163
        Me.cmb_EVVANEXAddress.TabStop = False
        '
        'btn_ZoneADD
        '
        Me.btn_ZoneADD.Location = New System.Drawing.Point(22, 434)
        Me.btn_ZoneADD.Name = "btn_ZoneADD"
        Me.btn_ZoneADD.Size = New System.Drawing.Size(90, 32)
        Me.btn_ZoneADD.TabIndex = 165
        Me.btn_ZoneADD.TabStop = False
        Me.btn_ZoneADD.Text = "Toevoegen"
        Me.btn_ZoneADD.UseVisualStyleBackColor = True
        '
        'btn_BallastZoneLink
        '
        Me.btn_BallastZoneLink.Location = New System.Drawing.Point(259, 426)
        Me.btn_BallastZoneLink.Name = "btn_BallastZoneLink"
        Me.btn_BallastZoneLink.Size = New System.Drawing.Size(100, 64)
        Me.btn_BallastZoneLink.TabIndex = 166
        Me.btn_BallastZoneLink.TabStop = False
        Me.btn_BallastZoneLink.Text = "Koppelen zone"
        Me.btn_BallastZoneLink.UseVisualStyleBackColor = True
        '
        'btn_BallastZoneUnlink
        '
        Me.btn_BallastZoneUnlink.Location = New System.Drawing.Point(259, 508)
        Me.btn_BallastZoneUnlink.Name = "btn_BallastZoneUnlink"
        Me.btn_BallastZoneUnlink.Size = New System.Drawing.Size(100, 64)
        Me.btn_BallastZoneUnlink.TabIndex = 167
        Me.btn_BallastZoneUnlink.TabStop = False
        Me.btn_BallastZoneUnlink.Text = "Ontkoppelen zone"
        Me.btn_BallastZoneUnlink.UseVisualStyleBackColor = True
        '
        'btn_ZoneEVVANEXEdit
        '
        Me.btn_ZoneEVVANEXEdit.Location = New System.Drawing.Point(136, 484)
        Me.btn_ZoneEVVANEXEdit.Name = "btn_ZoneEVVANEXEdit"
        Me.btn_ZoneEVVANEXEdit.Size = New System.Drawing.Size(90, 48)
        Me.btn_ZoneEVVANEXEdit.TabIndex = 168
        Me.btn_ZoneEVVANEXEdit.TabStop = False
        Me.btn_ZoneEVVANEXEdit.Text = "Adres Wijzigen"
        Me.btn_ZoneEVVANEXEdit.UseVisualStyleBackColor = True
        '
        'btn_ZoneTest
        '
        Me.btn_ZoneTest.Location = New System.Drawing.Point(248, 434)
        Me.btn_ZoneTest.Name = "btn_ZoneTest"
        Me.btn_ZoneTest.Size = New System.Drawing.Size(90, 32)
        Me.btn_ZoneTest.TabIndex = 169
        Me.btn_ZoneTest.TabStop = False
        Me.btn_ZoneTest.Text = "Test"
        Me.btn_ZoneTest.UseVisualStyleBackColor = True
        '
        'cmb_Brightness
        '
        Me.cmb_Brightness.BackColor = System.Drawing.Color.White
        Me.cmb_Brightness.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Brightness.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmb_Brightness.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Brightness.FormattingEnabled = True
        Me.cmb_Brightness.Location = New System.Drawing.Point(111, 26)
        Me.cmb_Brightness.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmb_Brightness.Name = "cmb_Brightness"
        Me.cmb_Brightness.Size = New System.Drawing.Size(95, 24)
        Me.cmb_Brightness.TabIndex = 170
        Me.cmb_Brightness.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(33, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 171
        Me.Label2.Text = "Lichtnveau"
        '
        'btn_RenewAllBallasts
        '
        Me.btn_RenewAllBallasts.Location = New System.Drawing.Point(29, 508)
        Me.btn_RenewAllBallasts.Name = "btn_RenewAllBallasts"
        Me.btn_RenewAllBallasts.Size = New System.Drawing.Size(100, 64)
        Me.btn_RenewAllBallasts.TabIndex = 172
        Me.btn_RenewAllBallasts.TabStop = False
        Me.btn_RenewAllBallasts.Text = "Zoek alle ballasten opnieuw"
        Me.btn_RenewAllBallasts.UseVisualStyleBackColor = True
        '
        'btn_BallastTest
        '
        Me.btn_BallastTest.Location = New System.Drawing.Point(154, 483)
        Me.btn_BallastTest.Name = "btn_BallastTest"
        Me.btn_BallastTest.Size = New System.Drawing.Size(80, 32)
        Me.btn_BallastTest.TabIndex = 173
        Me.btn_BallastTest.TabStop = False
        Me.btn_BallastTest.Text = "Test"
        Me.btn_BallastTest.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.LightCyan
        Me.GroupBox1.Controls.Add(Me.btn_SearchNew)
        Me.GroupBox1.Controls.Add(Me.btn_BallastTest)
        Me.GroupBox1.Controls.Add(Me.btn_RenewAllBallasts)
        Me.GroupBox1.Controls.Add(Me.lstv_Ballasts)
        Me.GroupBox1.Controls.Add(Me.btn_BallastZoneUnlink)
        Me.GroupBox1.Controls.Add(Me.btn_BallastZoneLink)
        Me.GroupBox1.Location = New System.Drawing.Point(44, 45)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(399, 589)
        Me.GroupBox1.TabIndex = 174
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Ballasten"
        '
        'btn_SearchNew
        '
        Me.btn_SearchNew.Location = New System.Drawing.Point(29, 426)
        Me.btn_SearchNew.Name = "btn_SearchNew"
        Me.btn_SearchNew.Size = New System.Drawing.Size(100, 64)
        Me.btn_SearchNew.TabIndex = 174
        Me.btn_SearchNew.TabStop = False
        Me.btn_SearchNew.Text = "Zoek nieuwe of verwijderde ballasten"
        Me.btn_SearchNew.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.LightCyan
        Me.GroupBox2.Controls.Add(Me.btn_ZoneDelete)
        Me.GroupBox2.Controls.Add(Me.btn_ZoneEVVANEXEdit)
        Me.GroupBox2.Controls.Add(Me.btn_ZoneADD)
        Me.GroupBox2.Controls.Add(Me.lstv_Zones)
        Me.GroupBox2.Controls.Add(Me.btn_ZoneTest)
        Me.GroupBox2.Location = New System.Drawing.Point(475, 44)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(370, 564)
        Me.GroupBox2.TabIndex = 175
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Zones"
        '
        'btn_ZoneDelete
        '
        Me.btn_ZoneDelete.Location = New System.Drawing.Point(136, 434)
        Me.btn_ZoneDelete.Name = "btn_ZoneDelete"
        Me.btn_ZoneDelete.Size = New System.Drawing.Size(90, 32)
        Me.btn_ZoneDelete.TabIndex = 170
        Me.btn_ZoneDelete.TabStop = False
        Me.btn_ZoneDelete.Text = "Verwijderen"
        Me.btn_ZoneDelete.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.LightCyan
        Me.GroupBox3.Controls.Add(Me.btn_ReadEVVANEXAddress)
        Me.GroupBox3.Controls.Add(Me.btn_TestEVVANEX)
        Me.GroupBox3.Controls.Add(Me.cmb_EVVANEXGroup)
        Me.GroupBox3.Controls.Add(Me.Label22)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.cmb_EVVANEXAddress)
        Me.GroupBox3.Location = New System.Drawing.Point(873, 45)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(249, 178)
        Me.GroupBox3.TabIndex = 176
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "SyriLor adressen"
        '
        'btn_ReadEVVANEXAddress
        '
        Me.btn_ReadEVVANEXAddress.Location = New System.Drawing.Point(10, 122)
        Me.btn_ReadEVVANEXAddress.Name = "btn_ReadEVVANEXAddress"
        Me.btn_ReadEVVANEXAddress.Size = New System.Drawing.Size(100, 32)
        Me.btn_ReadEVVANEXAddress.TabIndex = 172
        Me.btn_ReadEVVANEXAddress.TabStop = False
        Me.btn_ReadEVVANEXAddress.Text = "Lees"
        Me.btn_ReadEVVANEXAddress.UseVisualStyleBackColor = True
        '
        'btn_TestEVVANEX
        '
        Me.btn_TestEVVANEX.Location = New System.Drawing.Point(139, 122)
        Me.btn_TestEVVANEX.Name = "btn_TestEVVANEX"
        Me.btn_TestEVVANEX.Size = New System.Drawing.Size(100, 32)
        Me.btn_TestEVVANEX.TabIndex = 171
        Me.btn_TestEVVANEX.TabStop = False
        Me.btn_TestEVVANEX.Text = "Test"
        Me.btn_TestEVVANEX.UseVisualStyleBackColor = True
        '
        'Algemeen
        '
        Me.Algemeen.BackColor = System.Drawing.Color.LightCyan
        Me.Algemeen.Controls.Add(Me.lbl_GatewayVersion)
        Me.Algemeen.Controls.Add(Me.btn_DaliGatewayClear)
        Me.Algemeen.Controls.Add(Me.btn_DaliGatewayConnect)
        Me.Algemeen.Controls.Add(Me.btn_AllOff)
        Me.Algemeen.Controls.Add(Me.btn_AllOn)
        Me.Algemeen.Controls.Add(Me.cmb_Brightness)
        Me.Algemeen.Controls.Add(Me.Label2)
        Me.Algemeen.Location = New System.Drawing.Point(873, 240)
        Me.Algemeen.Name = "Algemeen"
        Me.Algemeen.Size = New System.Drawing.Size(249, 213)
        Me.Algemeen.TabIndex = 177
        Me.Algemeen.TabStop = False
        Me.Algemeen.Text = "Algemeen"
        '
        'lbl_GatewayVersion
        '
        Me.lbl_GatewayVersion.AutoSize = True
        Me.lbl_GatewayVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_GatewayVersion.ForeColor = System.Drawing.Color.Black
        Me.lbl_GatewayVersion.Location = New System.Drawing.Point(178, 192)
        Me.lbl_GatewayVersion.Name = "lbl_GatewayVersion"
        Me.lbl_GatewayVersion.Size = New System.Drawing.Size(29, 16)
        Me.lbl_GatewayVersion.TabIndex = 175
        Me.lbl_GatewayVersion.Text = "Ver"
        Me.lbl_GatewayVersion.Visible = False
        '
        'btn_DaliGatewayClear
        '
        Me.btn_DaliGatewayClear.Location = New System.Drawing.Point(139, 70)
        Me.btn_DaliGatewayClear.Name = "btn_DaliGatewayClear"
        Me.btn_DaliGatewayClear.Size = New System.Drawing.Size(100, 64)
        Me.btn_DaliGatewayClear.TabIndex = 174
        Me.btn_DaliGatewayClear.TabStop = False
        Me.btn_DaliGatewayClear.Text = "Dali Gateway wissen"
        Me.btn_DaliGatewayClear.UseVisualStyleBackColor = True
        '
        'btn_DaliGatewayConnect
        '
        Me.btn_DaliGatewayConnect.Location = New System.Drawing.Point(10, 70)
        Me.btn_DaliGatewayConnect.Name = "btn_DaliGatewayConnect"
        Me.btn_DaliGatewayConnect.Size = New System.Drawing.Size(100, 64)
        Me.btn_DaliGatewayConnect.TabIndex = 173
        Me.btn_DaliGatewayConnect.TabStop = False
        Me.btn_DaliGatewayConnect.Text = "Dali Gateway verbinden"
        Me.btn_DaliGatewayConnect.UseVisualStyleBackColor = True
        '
        'btn_AllOff
        '
        Me.btn_AllOff.Location = New System.Drawing.Point(139, 146)
        Me.btn_AllOff.Name = "btn_AllOff"
        Me.btn_AllOff.Size = New System.Drawing.Size(100, 32)
        Me.btn_AllOff.TabIndex = 172
        Me.btn_AllOff.TabStop = False
        Me.btn_AllOff.Text = "Alles UIT"
        Me.btn_AllOff.UseVisualStyleBackColor = True
        '
        'btn_AllOn
        '
        Me.btn_AllOn.Location = New System.Drawing.Point(10, 146)
        Me.btn_AllOn.Name = "btn_AllOn"
        Me.btn_AllOn.Size = New System.Drawing.Size(100, 32)
        Me.btn_AllOn.TabIndex = 170
        Me.btn_AllOn.TabStop = False
        Me.btn_AllOn.Text = "Alles AAN"
        Me.btn_AllOn.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.MadeInBelgium_250_238
        Me.PictureBox1.Location = New System.Drawing.Point(978, 467)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(144, 141)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 178
        Me.PictureBox1.TabStop = False
        '
        'pnl_Comm
        '
        Me.pnl_Comm.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnl_Comm.Controls.Add(Me.lbl_Busy)
        Me.pnl_Comm.Location = New System.Drawing.Point(873, 569)
        Me.pnl_Comm.Name = "pnl_Comm"
        Me.pnl_Comm.Size = New System.Drawing.Size(62, 39)
        Me.pnl_Comm.TabIndex = 179
        '
        'lbl_Busy
        '
        Me.lbl_Busy.AutoSize = True
        Me.lbl_Busy.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Busy.ForeColor = System.Drawing.Color.White
        Me.lbl_Busy.Location = New System.Drawing.Point(10, 10)
        Me.lbl_Busy.Name = "lbl_Busy"
        Me.lbl_Busy.Size = New System.Drawing.Size(39, 20)
        Me.lbl_Busy.TabIndex = 173
        Me.lbl_Busy.Text = "000"
        '
        'UpdateCOMPoortenToolStripMenuItem
        '
        Me.UpdateCOMPoortenToolStripMenuItem.Name = "UpdateCOMPoortenToolStripMenuItem"
        Me.UpdateCOMPoortenToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.UpdateCOMPoortenToolStripMenuItem.Text = "Update COM poorten"
        '
        'frm_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(20, 20)
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(1163, 670)
        Me.Controls.Add(Me.pnl_Comm)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Algemeen)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lbl_Version)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frm_Main"
        Me.Text = "SyriLor Dali Gateway Commisioning"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Algemeen.ResumeLayout(False)
        Me.Algemeen.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Comm.ResumeLayout(False)
        Me.pnl_Comm.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmi_Modules As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmr_Timeout As System.Windows.Forms.Timer
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents tsmi_About As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Versie As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbl_Version As System.Windows.Forms.Label
    Friend WithEvents rct_MainButtons As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents cmb_EVVANEXGroup As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lstv_Ballasts As System.Windows.Forms.ListView
    Friend WithEvents Blank As System.Windows.Forms.ColumnHeader
    Friend WithEvents Ballast_ID As System.Windows.Forms.ColumnHeader
    Friend WithEvents Zone As System.Windows.Forms.ColumnHeader
    Friend WithEvents lstv_Zones As System.Windows.Forms.ListView
    Friend WithEvents Blank1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Zone_ID As System.Windows.Forms.ColumnHeader
    Friend WithEvents EVVANEX_Groep As System.Windows.Forms.ColumnHeader
    Friend WithEvents EVVANEX_Adres As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmb_EVVANEXAddress As System.Windows.Forms.ComboBox
    Friend WithEvents btn_ZoneADD As System.Windows.Forms.Button
    Friend WithEvents btn_BallastZoneLink As System.Windows.Forms.Button
    Friend WithEvents btn_BallastZoneUnlink As System.Windows.Forms.Button
    Friend WithEvents btn_ZoneEVVANEXEdit As System.Windows.Forms.Button
    Friend WithEvents btn_ZoneTest As System.Windows.Forms.Button
    Friend WithEvents cmb_Brightness As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btn_RenewAllBallasts As System.Windows.Forms.Button
    Friend WithEvents btn_BallastTest As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_SearchNew As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_ZoneDelete As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Algemeen As System.Windows.Forms.GroupBox
    Friend WithEvents btn_AllOff As System.Windows.Forms.Button
    Friend WithEvents btn_AllOn As System.Windows.Forms.Button
    Friend WithEvents btn_DaliGatewayClear As System.Windows.Forms.Button
    Friend WithEvents btn_DaliGatewayConnect As System.Windows.Forms.Button
    Friend WithEvents btn_TestEVVANEX As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents mnu_DaliTester As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_BallastInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Monitor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EVVANEX As System.Windows.Forms.ColumnHeader
    Friend WithEvents btn_ReadEVVANEXAddress As System.Windows.Forms.Button
    Friend WithEvents InstellingenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_CommPC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnl_Comm As System.Windows.Forms.Panel
    Friend WithEvents lbl_Busy As System.Windows.Forms.Label
    Friend WithEvents lbl_GatewayVersion As System.Windows.Forms.Label
    Friend WithEvents UpdateCOMPoortenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
