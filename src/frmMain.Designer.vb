<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.MainMenue = New System.Windows.Forms.MenuStrip()
        Me.DateiToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EinstellungenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DemoModusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.BeendenToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnzeigeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlleFPLDesTagesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NurAktiveFPLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.NoCountryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IntCountryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NonEUToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NonSchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ALTNMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NoALTNMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.AnzeigeInLokalzeitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnzeigeInUTCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.AnzeigeSRSSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnzeigeBMCTECETToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.StandardSortierungToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AktualisiereProtokollToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaltenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AktuelleSpaltenformatierungSpeichernToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StandardWiederherstellenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HilfeToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        Me.InfoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.VFRFlugpläneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VFRFlugplanÖffnenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VFRFlugplanSchließenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DateiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.BeendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.HilfeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AktualisierungAnfordernToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblSR_SS = New System.Windows.Forms.Label()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.lblAirport = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.FlightPlans = New System.Windows.Forms.DataGridView()
        Me.lblLicense = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.FollowOnProt = New System.Windows.Forms.DataGridView()
        Me.SendTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Callsign = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MsgType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Departure = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Departure_Name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Destination = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Destination_Name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.toolLastUpdate = New System.Windows.Forms.ToolTip(Me.components)
        Me.SaveFileDlg = New System.Windows.Forms.SaveFileDialog()
        Me.ColHeaderMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.HideColMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainMenue.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.FlightPlans, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.FollowOnProt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ColHeaderMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenue
        '
        Me.MainMenue.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DateiToolStripMenuItem1, Me.AnzeigeToolStripMenuItem, Me.HelpToolStripMenuItem, Me.VFRFlugpläneToolStripMenuItem})
        Me.MainMenue.Location = New System.Drawing.Point(0, 0)
        Me.MainMenue.Name = "MainMenue"
        Me.MainMenue.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MainMenue.Size = New System.Drawing.Size(1060, 24)
        Me.MainMenue.TabIndex = 0
        Me.MainMenue.Text = "MenuStrip1"
        '
        'DateiToolStripMenuItem1
        '
        Me.DateiToolStripMenuItem1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.DateiToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EinstellungenToolStripMenuItem, Me.ExportToolStripMenuItem, Me.DemoModusToolStripMenuItem, Me.ToolStripMenuItem4, Me.BeendenToolStripMenuItem1})
        Me.DateiToolStripMenuItem1.Name = "DateiToolStripMenuItem1"
        Me.DateiToolStripMenuItem1.Size = New System.Drawing.Size(46, 20)
        Me.DateiToolStripMenuItem1.Text = "Datei"
        '
        'EinstellungenToolStripMenuItem
        '
        Me.EinstellungenToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.EinstellungenToolStripMenuItem.Name = "EinstellungenToolStripMenuItem"
        Me.EinstellungenToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.EinstellungenToolStripMenuItem.Text = "Einstellungen"
        '
        'ExportToolStripMenuItem
        '
        Me.ExportToolStripMenuItem.Name = "ExportToolStripMenuItem"
        Me.ExportToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.ExportToolStripMenuItem.Text = "Protokoll-Export"
        '
        'DemoModusToolStripMenuItem
        '
        Me.DemoModusToolStripMenuItem.Name = "DemoModusToolStripMenuItem"
        Me.DemoModusToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.DemoModusToolStripMenuItem.Text = "Demo-Modus"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(158, 6)
        '
        'BeendenToolStripMenuItem1
        '
        Me.BeendenToolStripMenuItem1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BeendenToolStripMenuItem1.Name = "BeendenToolStripMenuItem1"
        Me.BeendenToolStripMenuItem1.Size = New System.Drawing.Size(161, 22)
        Me.BeendenToolStripMenuItem1.Text = "Beenden"
        '
        'AnzeigeToolStripMenuItem
        '
        Me.AnzeigeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AlleFPLDesTagesToolStripMenuItem, Me.NurAktiveFPLToolStripMenuItem, Me.ToolStripMenuItem7, Me.NoCountryToolStripMenuItem, Me.IntCountryToolStripMenuItem, Me.NonEUToolStripMenuItem, Me.NonSchToolStripMenuItem, Me.ToolStripSeparator1, Me.ALTNMenuItem, Me.NoALTNMenuItem, Me.ToolStripSeparator2, Me.AnzeigeInLokalzeitToolStripMenuItem, Me.AnzeigeInUTCToolStripMenuItem, Me.ToolStripMenuItem6, Me.AnzeigeSRSSToolStripMenuItem, Me.AnzeigeBMCTECETToolStripMenuItem, Me.ToolStripMenuItem5, Me.StandardSortierungToolStripMenuItem, Me.AktualisiereProtokollToolStripMenuItem, Me.SpaltenToolStripMenuItem})
        Me.AnzeigeToolStripMenuItem.Name = "AnzeigeToolStripMenuItem"
        Me.AnzeigeToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.AnzeigeToolStripMenuItem.Text = "Anzeige"
        '
        'AlleFPLDesTagesToolStripMenuItem
        '
        Me.AlleFPLDesTagesToolStripMenuItem.CheckOnClick = True
        Me.AlleFPLDesTagesToolStripMenuItem.Name = "AlleFPLDesTagesToolStripMenuItem"
        Me.AlleFPLDesTagesToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.AlleFPLDesTagesToolStripMenuItem.Text = "Alle FPL des Tages"
        '
        'NurAktiveFPLToolStripMenuItem
        '
        Me.NurAktiveFPLToolStripMenuItem.Checked = True
        Me.NurAktiveFPLToolStripMenuItem.CheckOnClick = True
        Me.NurAktiveFPLToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.NurAktiveFPLToolStripMenuItem.Name = "NurAktiveFPLToolStripMenuItem"
        Me.NurAktiveFPLToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.NurAktiveFPLToolStripMenuItem.Text = "Nur aktive FPL"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(188, 6)
        '
        'NoCountryToolStripMenuItem
        '
        Me.NoCountryToolStripMenuItem.Checked = True
        Me.NoCountryToolStripMenuItem.CheckOnClick = True
        Me.NoCountryToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.NoCountryToolStripMenuItem.Name = "NoCountryToolStripMenuItem"
        Me.NoCountryToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.NoCountryToolStripMenuItem.Text = "Kein Länderfilter"
        '
        'IntCountryToolStripMenuItem
        '
        Me.IntCountryToolStripMenuItem.CheckOnClick = True
        Me.IntCountryToolStripMenuItem.Name = "IntCountryToolStripMenuItem"
        Me.IntCountryToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.IntCountryToolStripMenuItem.Text = "Internationale Flüge"
        '
        'NonEUToolStripMenuItem
        '
        Me.NonEUToolStripMenuItem.CheckOnClick = True
        Me.NonEUToolStripMenuItem.Name = "NonEUToolStripMenuItem"
        Me.NonEUToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.NonEUToolStripMenuItem.Text = "Non-EU Flüge"
        '
        'NonSchToolStripMenuItem
        '
        Me.NonSchToolStripMenuItem.CheckOnClick = True
        Me.NonSchToolStripMenuItem.Name = "NonSchToolStripMenuItem"
        Me.NonSchToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.NonSchToolStripMenuItem.Text = "Non-Schengen Flüge"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(188, 6)
        '
        'ALTNMenuItem
        '
        Me.ALTNMenuItem.Checked = True
        Me.ALTNMenuItem.CheckOnClick = True
        Me.ALTNMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ALTNMenuItem.Name = "ALTNMenuItem"
        Me.ALTNMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.ALTNMenuItem.Text = "Alternates einblenden"
        '
        'NoALTNMenuItem
        '
        Me.NoALTNMenuItem.CheckOnClick = True
        Me.NoALTNMenuItem.Name = "NoALTNMenuItem"
        Me.NoALTNMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.NoALTNMenuItem.Text = "Alternates ausblenden"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(188, 6)
        '
        'AnzeigeInLokalzeitToolStripMenuItem
        '
        Me.AnzeigeInLokalzeitToolStripMenuItem.CheckOnClick = True
        Me.AnzeigeInLokalzeitToolStripMenuItem.Name = "AnzeigeInLokalzeitToolStripMenuItem"
        Me.AnzeigeInLokalzeitToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.AnzeigeInLokalzeitToolStripMenuItem.Text = "Anzeige in Lokalzeit"
        '
        'AnzeigeInUTCToolStripMenuItem
        '
        Me.AnzeigeInUTCToolStripMenuItem.Checked = True
        Me.AnzeigeInUTCToolStripMenuItem.CheckOnClick = True
        Me.AnzeigeInUTCToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AnzeigeInUTCToolStripMenuItem.Name = "AnzeigeInUTCToolStripMenuItem"
        Me.AnzeigeInUTCToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.AnzeigeInUTCToolStripMenuItem.Text = "Anzeige in UTC"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(188, 6)
        '
        'AnzeigeSRSSToolStripMenuItem
        '
        Me.AnzeigeSRSSToolStripMenuItem.Checked = True
        Me.AnzeigeSRSSToolStripMenuItem.CheckOnClick = True
        Me.AnzeigeSRSSToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AnzeigeSRSSToolStripMenuItem.Name = "AnzeigeSRSSToolStripMenuItem"
        Me.AnzeigeSRSSToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.AnzeigeSRSSToolStripMenuItem.Text = "Anzeige SR/SS"
        '
        'AnzeigeBMCTECETToolStripMenuItem
        '
        Me.AnzeigeBMCTECETToolStripMenuItem.CheckOnClick = True
        Me.AnzeigeBMCTECETToolStripMenuItem.Name = "AnzeigeBMCTECETToolStripMenuItem"
        Me.AnzeigeBMCTECETToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.AnzeigeBMCTECETToolStripMenuItem.Text = "Anzeige BCMT/ECET"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(188, 6)
        '
        'StandardSortierungToolStripMenuItem
        '
        Me.StandardSortierungToolStripMenuItem.Name = "StandardSortierungToolStripMenuItem"
        Me.StandardSortierungToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.StandardSortierungToolStripMenuItem.Text = "Standard-Sortierung"
        '
        'AktualisiereProtokollToolStripMenuItem
        '
        Me.AktualisiereProtokollToolStripMenuItem.Name = "AktualisiereProtokollToolStripMenuItem"
        Me.AktualisiereProtokollToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.AktualisiereProtokollToolStripMenuItem.Text = "Aktualisiere Protokoll"
        '
        'SpaltenToolStripMenuItem
        '
        Me.SpaltenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AktuelleSpaltenformatierungSpeichernToolStripMenuItem, Me.StandardWiederherstellenToolStripMenuItem})
        Me.SpaltenToolStripMenuItem.Name = "SpaltenToolStripMenuItem"
        Me.SpaltenToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.SpaltenToolStripMenuItem.Text = "Spalten"
        '
        'AktuelleSpaltenformatierungSpeichernToolStripMenuItem
        '
        Me.AktuelleSpaltenformatierungSpeichernToolStripMenuItem.Name = "AktuelleSpaltenformatierungSpeichernToolStripMenuItem"
        Me.AktuelleSpaltenformatierungSpeichernToolStripMenuItem.Size = New System.Drawing.Size(283, 22)
        Me.AktuelleSpaltenformatierungSpeichernToolStripMenuItem.Text = "Aktuelle Spaltenformatierung speichern"
        '
        'StandardWiederherstellenToolStripMenuItem
        '
        Me.StandardWiederherstellenToolStripMenuItem.Name = "StandardWiederherstellenToolStripMenuItem"
        Me.StandardWiederherstellenToolStripMenuItem.Size = New System.Drawing.Size(283, 22)
        Me.StandardWiederherstellenToolStripMenuItem.Text = "Standard wiederherstellen"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.HelpToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HilfeToolStripMenuItem1, Me.ToolStripMenuItem8, Me.InfoToolStripMenuItem1})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(24, 20)
        Me.HelpToolStripMenuItem.Text = "?"
        '
        'HilfeToolStripMenuItem1
        '
        Me.HilfeToolStripMenuItem1.Name = "HilfeToolStripMenuItem1"
        Me.HilfeToolStripMenuItem1.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.HilfeToolStripMenuItem1.Size = New System.Drawing.Size(118, 22)
        Me.HilfeToolStripMenuItem1.Text = "Hilfe"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(115, 6)
        '
        'InfoToolStripMenuItem1
        '
        Me.InfoToolStripMenuItem1.Name = "InfoToolStripMenuItem1"
        Me.InfoToolStripMenuItem1.Size = New System.Drawing.Size(118, 22)
        Me.InfoToolStripMenuItem1.Text = "Info"
        '
        'VFRFlugpläneToolStripMenuItem
        '
        Me.VFRFlugpläneToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VFRFlugplanÖffnenToolStripMenuItem, Me.VFRFlugplanSchließenToolStripMenuItem})
        Me.VFRFlugpläneToolStripMenuItem.Name = "VFRFlugpläneToolStripMenuItem"
        Me.VFRFlugpläneToolStripMenuItem.Size = New System.Drawing.Size(260, 20)
        Me.VFRFlugpläneToolStripMenuItem.Text = "Folgemeldungen ohne vorliegenden Flugplan"
        '
        'VFRFlugplanÖffnenToolStripMenuItem
        '
        Me.VFRFlugplanÖffnenToolStripMenuItem.Name = "VFRFlugplanÖffnenToolStripMenuItem"
        Me.VFRFlugplanÖffnenToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.VFRFlugplanÖffnenToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.VFRFlugplanÖffnenToolStripMenuItem.Text = "Flugplan öffnen"
        '
        'VFRFlugplanSchließenToolStripMenuItem
        '
        Me.VFRFlugplanSchließenToolStripMenuItem.Name = "VFRFlugplanSchließenToolStripMenuItem"
        Me.VFRFlugplanSchließenToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.VFRFlugplanSchließenToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.VFRFlugplanSchließenToolStripMenuItem.Text = "Flugplan schließen"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DateiToolStripMenuItem, Me.ToolStripMenuItem2, Me.BeendenToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(46, 20)
        Me.ToolStripMenuItem1.Text = "Datei"
        Me.ToolStripMenuItem1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DateiToolStripMenuItem
        '
        Me.DateiToolStripMenuItem.Name = "DateiToolStripMenuItem"
        Me.DateiToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.DateiToolStripMenuItem.Text = "Einstellungen"
        Me.DateiToolStripMenuItem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DateiToolStripMenuItem.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(142, 6)
        '
        'BeendenToolStripMenuItem
        '
        Me.BeendenToolStripMenuItem.Name = "BeendenToolStripMenuItem"
        Me.BeendenToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.BeendenToolStripMenuItem.Text = "Beenden"
        Me.BeendenToolStripMenuItem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripMenuItem3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HilfeToolStripMenuItem, Me.InfoToolStripMenuItem})
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(24, 20)
        Me.ToolStripMenuItem3.Text = "?"
        Me.ToolStripMenuItem3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'HilfeToolStripMenuItem
        '
        Me.HilfeToolStripMenuItem.Name = "HilfeToolStripMenuItem"
        Me.HilfeToolStripMenuItem.Size = New System.Drawing.Size(99, 22)
        Me.HilfeToolStripMenuItem.Text = "Hilfe"
        '
        'InfoToolStripMenuItem
        '
        Me.InfoToolStripMenuItem.Name = "InfoToolStripMenuItem"
        Me.InfoToolStripMenuItem.Size = New System.Drawing.Size(99, 22)
        Me.InfoToolStripMenuItem.Text = "Info"
        '
        'AktualisierungAnfordernToolStripMenuItem
        '
        Me.AktualisierungAnfordernToolStripMenuItem.Name = "AktualisierungAnfordernToolStripMenuItem"
        Me.AktualisierungAnfordernToolStripMenuItem.Size = New System.Drawing.Size(150, 20)
        Me.AktualisierungAnfordernToolStripMenuItem.Text = "Aktualisierung anfordern"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblSR_SS)
        Me.Panel1.Controls.Add(Me.lblTime)
        Me.Panel1.Controls.Add(Me.lblAirport)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.Panel1.Size = New System.Drawing.Size(1060, 27)
        Me.Panel1.TabIndex = 1
        '
        'lblSR_SS
        '
        Me.lblSR_SS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSR_SS.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSR_SS.Location = New System.Drawing.Point(50, 0)
        Me.lblSR_SS.Name = "lblSR_SS"
        Me.lblSR_SS.Size = New System.Drawing.Size(960, 27)
        Me.lblSR_SS.TabIndex = 2
        Me.lblSR_SS.Text = "XX"
        Me.lblSR_SS.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTime
        '
        Me.lblTime.AutoSize = True
        Me.lblTime.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTime.Location = New System.Drawing.Point(1010, 0)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(40, 24)
        Me.lblTime.TabIndex = 1
        Me.lblTime.Text = "XX"
        '
        'lblAirport
        '
        Me.lblAirport.AutoSize = True
        Me.lblAirport.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblAirport.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAirport.Location = New System.Drawing.Point(10, 0)
        Me.lblAirport.Name = "lblAirport"
        Me.lblAirport.Size = New System.Drawing.Size(40, 24)
        Me.lblAirport.TabIndex = 0
        Me.lblAirport.Text = "XX"
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 51)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(10, 374)
        Me.Panel2.TabIndex = 2
        '
        'Panel3
        '
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel3.Location = New System.Drawing.Point(1050, 51)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(10, 374)
        Me.Panel3.TabIndex = 3
        '
        'Panel4
        '
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(10, 415)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1040, 10)
        Me.Panel4.TabIndex = 4
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(10, 51)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1040, 364)
        Me.TabControl1.TabIndex = 5
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.FlightPlans)
        Me.TabPage1.Controls.Add(Me.lblLicense)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(10, 10, 10, 3)
        Me.TabPage1.Size = New System.Drawing.Size(1032, 338)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Flugpläne des Tages"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'FlightPlans
        '
        Me.FlightPlans.AllowUserToAddRows = False
        Me.FlightPlans.AllowUserToDeleteRows = False
        Me.FlightPlans.AllowUserToOrderColumns = True
        Me.FlightPlans.AllowUserToResizeRows = False
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlightPlans.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.FlightPlans.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FlightPlans.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlightPlans.Location = New System.Drawing.Point(10, 10)
        Me.FlightPlans.MultiSelect = False
        Me.FlightPlans.Name = "FlightPlans"
        Me.FlightPlans.ReadOnly = True
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlightPlans.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.FlightPlans.RowHeadersVisible = False
        Me.FlightPlans.RowHeadersWidth = 30
        Me.FlightPlans.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FlightPlans.RowsDefaultCellStyle = DataGridViewCellStyle7
        Me.FlightPlans.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlightPlans.ShowCellErrors = False
        Me.FlightPlans.ShowEditingIcon = False
        Me.FlightPlans.ShowRowErrors = False
        Me.FlightPlans.Size = New System.Drawing.Size(1012, 299)
        Me.FlightPlans.TabIndex = 3
        '
        'lblLicense
        '
        Me.lblLicense.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblLicense.Location = New System.Drawing.Point(10, 309)
        Me.lblLicense.Name = "lblLicense"
        Me.lblLicense.Size = New System.Drawing.Size(1012, 26)
        Me.lblLicense.TabIndex = 2
        Me.lblLicense.Text = resources.GetString("lblLicense.Text")
        Me.lblLicense.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.FollowOnProt)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(10)
        Me.TabPage2.Size = New System.Drawing.Size(1032, 338)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Protokoll"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'FollowOnProt
        '
        Me.FollowOnProt.AllowUserToAddRows = False
        Me.FollowOnProt.AllowUserToDeleteRows = False
        Me.FollowOnProt.AllowUserToResizeRows = False
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FollowOnProt.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.FollowOnProt.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FollowOnProt.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SendTime, Me.Callsign, Me.MsgType, Me.Departure, Me.Departure_Name, Me.Destination, Me.Destination_Name})
        Me.FollowOnProt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FollowOnProt.Location = New System.Drawing.Point(10, 10)
        Me.FollowOnProt.MultiSelect = False
        Me.FollowOnProt.Name = "FollowOnProt"
        Me.FollowOnProt.ReadOnly = True
        Me.FollowOnProt.RowHeadersVisible = False
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.FollowOnProt.RowsDefaultCellStyle = DataGridViewCellStyle9
        Me.FollowOnProt.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FollowOnProt.Size = New System.Drawing.Size(1012, 318)
        Me.FollowOnProt.TabIndex = 0
        '
        'SendTime
        '
        DataGridViewCellStyle10.Format = "g"
        DataGridViewCellStyle10.NullValue = Nothing
        Me.SendTime.DefaultCellStyle = DataGridViewCellStyle10
        Me.SendTime.HeaderText = "Gesendet um"
        Me.SendTime.Name = "SendTime"
        Me.SendTime.ReadOnly = True
        Me.SendTime.Width = 130
        '
        'Callsign
        '
        Me.Callsign.HeaderText = "Rufzeichen"
        Me.Callsign.Name = "Callsign"
        Me.Callsign.ReadOnly = True
        Me.Callsign.Width = 90
        '
        'MsgType
        '
        Me.MsgType.HeaderText = "Meldungsinhalt"
        Me.MsgType.Name = "MsgType"
        Me.MsgType.ReadOnly = True
        Me.MsgType.Width = 240
        '
        'Departure
        '
        Me.Departure.HeaderText = "Start"
        Me.Departure.Name = "Departure"
        Me.Departure.ReadOnly = True
        Me.Departure.Width = 70
        '
        'Departure_Name
        '
        Me.Departure_Name.HeaderText = "Start Bezeichnung"
        Me.Departure_Name.Name = "Departure_Name"
        Me.Departure_Name.ReadOnly = True
        Me.Departure_Name.Width = 200
        '
        'Destination
        '
        Me.Destination.HeaderText = "Ziel"
        Me.Destination.Name = "Destination"
        Me.Destination.ReadOnly = True
        Me.Destination.Width = 70
        '
        'Destination_Name
        '
        Me.Destination_Name.HeaderText = "Ziel Bezeichnung"
        Me.Destination_Name.Name = "Destination_Name"
        Me.Destination_Name.ReadOnly = True
        Me.Destination_Name.Width = 200
        '
        'toolLastUpdate
        '
        Me.toolLastUpdate.AutoPopDelay = 10000
        Me.toolLastUpdate.InitialDelay = 500
        Me.toolLastUpdate.IsBalloon = True
        Me.toolLastUpdate.ReshowDelay = 100
        Me.toolLastUpdate.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.toolLastUpdate.ToolTipTitle = "Letzte Aktualisierung"
        '
        'SaveFileDlg
        '
        Me.SaveFileDlg.DefaultExt = "CSV"
        Me.SaveFileDlg.Filter = "CSV-Datei|*.CSV"
        '
        'ColHeaderMenu
        '
        Me.ColHeaderMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HideColMenuItem})
        Me.ColHeaderMenu.Name = "ColHeaderMenu"
        Me.ColHeaderMenu.ShowImageMargin = False
        Me.ColHeaderMenu.Size = New System.Drawing.Size(146, 26)
        '
        'HideColMenuItem
        '
        Me.HideColMenuItem.Name = "HideColMenuItem"
        Me.HideColMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.HideColMenuItem.Text = "Spalte ausblenden"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1060, 425)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.MainMenue)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MainMenue
        Me.Name = "frmMain"
        Me.Text = "Flugplan-Manager powered by Contoso Labs"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MainMenue.ResumeLayout(False)
        Me.MainMenue.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.FlightPlans, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.FollowOnProt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ColHeaderMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
