<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVFRPlan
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVFRPlan))
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdSend = New System.Windows.Forms.Button()
        Me.lblMeldungsart = New System.Windows.Forms.Label()
        Me.lblCallsign = New System.Windows.Forms.Label()
        Me.lblDeparture = New System.Windows.Forms.Label()
        Me.lblDestination = New System.Windows.Forms.Label()
        Me.lblZeit = New System.Windows.Forms.Label()
        Me.cmbMeldung = New System.Windows.Forms.ComboBox()
        Me.txtCallsign = New System.Windows.Forms.TextBox()
        Me.txtDestination = New System.Windows.Forms.TextBox()
        Me.txtDeparture = New System.Windows.Forms.TextBox()
        Me.txtDeparture_Lang = New System.Windows.Forms.TextBox()
        Me.txtDestination_Lang = New System.Windows.Forms.TextBox()
        Me.txtZeit_MM = New System.Windows.Forms.TextBox()
        Me.txtZeit_HH = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblAusweich = New System.Windows.Forms.Label()
        Me.txtAusweich = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblTimeZone = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(15, 244)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 11
        Me.cmdCancel.Text = "Abbrechen"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdSend
        '
        Me.cmdSend.Location = New System.Drawing.Point(322, 244)
        Me.cmdSend.Name = "cmdSend"
        Me.cmdSend.Size = New System.Drawing.Size(75, 23)
        Me.cmdSend.TabIndex = 10
        Me.cmdSend.Text = "Senden!"
        Me.cmdSend.UseVisualStyleBackColor = True
        '
        'lblMeldungsart
        '
        Me.lblMeldungsart.AutoSize = True
        Me.lblMeldungsart.Location = New System.Drawing.Point(12, 20)
        Me.lblMeldungsart.Name = "lblMeldungsart"
        Me.lblMeldungsart.Size = New System.Drawing.Size(65, 13)
        Me.lblMeldungsart.TabIndex = 2
        Me.lblMeldungsart.Text = "Meldungsart"
        '
        'lblCallsign
        '
        Me.lblCallsign.AutoSize = True
        Me.lblCallsign.Location = New System.Drawing.Point(12, 51)
        Me.lblCallsign.Name = "lblCallsign"
        Me.lblCallsign.Size = New System.Drawing.Size(61, 13)
        Me.lblCallsign.TabIndex = 3
        Me.lblCallsign.Text = "Rufzeichen"
        '
        'lblDeparture
        '
        Me.lblDeparture.AutoSize = True
        Me.lblDeparture.Location = New System.Drawing.Point(12, 113)
        Me.lblDeparture.Name = "lblDeparture"
        Me.lblDeparture.Size = New System.Drawing.Size(74, 13)
        Me.lblDeparture.TabIndex = 4
        Me.lblDeparture.Text = "Start-Flugplatz"
        '
        'lblDestination
        '
        Me.lblDestination.AutoSize = True
        Me.lblDestination.Location = New System.Drawing.Point(12, 144)
        Me.lblDestination.Name = "lblDestination"
        Me.lblDestination.Size = New System.Drawing.Size(69, 13)
        Me.lblDestination.TabIndex = 5
        Me.lblDestination.Text = "Ziel-Flugplatz"
        '
        'lblZeit
        '
        Me.lblZeit.AutoSize = True
        Me.lblZeit.Location = New System.Drawing.Point(12, 82)
        Me.lblZeit.Name = "lblZeit"
        Me.lblZeit.Size = New System.Drawing.Size(25, 13)
        Me.lblZeit.TabIndex = 6
        Me.lblZeit.Text = "Zeit"
        '
        'cmbMeldung
        '
        Me.cmbMeldung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbMeldung.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbMeldung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMeldung.FormattingEnabled = True
        Me.cmbMeldung.Location = New System.Drawing.Point(113, 17)
        Me.cmbMeldung.Name = "cmbMeldung"
        Me.cmbMeldung.Size = New System.Drawing.Size(284, 21)
        Me.cmbMeldung.TabIndex = 1
        '
        'txtCallsign
        '
        Me.txtCallsign.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCallsign.Location = New System.Drawing.Point(113, 48)
        Me.txtCallsign.MaxLength = 7
        Me.txtCallsign.Name = "txtCallsign"
        Me.txtCallsign.Size = New System.Drawing.Size(80, 20)
        Me.txtCallsign.TabIndex = 2
        '
        'txtDestination
        '
        Me.txtDestination.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDestination.Location = New System.Drawing.Point(113, 141)
        Me.txtDestination.MaxLength = 4
        Me.txtDestination.Name = "txtDestination"
        Me.txtDestination.Size = New System.Drawing.Size(80, 20)
        Me.txtDestination.TabIndex = 7
        '
        'txtDeparture
        '
        Me.txtDeparture.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDeparture.Location = New System.Drawing.Point(113, 110)
        Me.txtDeparture.MaxLength = 4
        Me.txtDeparture.Name = "txtDeparture"
        Me.txtDeparture.Size = New System.Drawing.Size(80, 20)
        Me.txtDeparture.TabIndex = 5
        '
        'txtDeparture_Lang
        '
        Me.txtDeparture_Lang.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDeparture_Lang.Location = New System.Drawing.Point(199, 110)
        Me.txtDeparture_Lang.MaxLength = 30
        Me.txtDeparture_Lang.Name = "txtDeparture_Lang"
        Me.txtDeparture_Lang.Size = New System.Drawing.Size(198, 20)
        Me.txtDeparture_Lang.TabIndex = 6
        '
        'txtDestination_Lang
        '
        Me.txtDestination_Lang.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDestination_Lang.Location = New System.Drawing.Point(199, 141)
        Me.txtDestination_Lang.MaxLength = 30
        Me.txtDestination_Lang.Name = "txtDestination_Lang"
        Me.txtDestination_Lang.Size = New System.Drawing.Size(198, 20)
        Me.txtDestination_Lang.TabIndex = 8
        '
        'txtZeit_MM
        '
        Me.txtZeit_MM.Location = New System.Drawing.Point(163, 79)
        Me.txtZeit_MM.MaxLength = 2
        Me.txtZeit_MM.Name = "txtZeit_MM"
        Me.txtZeit_MM.Size = New System.Drawing.Size(30, 20)
        Me.txtZeit_MM.TabIndex = 4
        '
        'txtZeit_HH
        '
        Me.txtZeit_HH.Location = New System.Drawing.Point(113, 79)
        Me.txtZeit_HH.MaxLength = 2
        Me.txtZeit_HH.Name = "txtZeit_HH"
        Me.txtZeit_HH.Size = New System.Drawing.Size(28, 20)
        Me.txtZeit_HH.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(147, 82)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(10, 13)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = ":"
        '
        'lblAusweich
        '
        Me.lblAusweich.AutoSize = True
        Me.lblAusweich.Location = New System.Drawing.Point(12, 175)
        Me.lblAusweich.Name = "lblAusweich"
        Me.lblAusweich.Size = New System.Drawing.Size(91, 13)
        Me.lblAusweich.TabIndex = 16
        Me.lblAusweich.Text = "Ausweichlandung"
        '
        'txtAusweich
        '
        Me.txtAusweich.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtAusweich.Enabled = False
        Me.txtAusweich.Location = New System.Drawing.Point(113, 172)
        Me.txtAusweich.MaxLength = 4
        Me.txtAusweich.Name = "txtAusweich"
        Me.txtAusweich.Size = New System.Drawing.Size(80, 20)
        Me.txtAusweich.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(199, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 13)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "ohne Bindestrich"
        '
        'lblTimeZone
        '
        Me.lblTimeZone.AutoSize = True
        Me.lblTimeZone.Location = New System.Drawing.Point(199, 82)
        Me.lblTimeZone.Name = "lblTimeZone"
        Me.lblTimeZone.Size = New System.Drawing.Size(55, 13)
        Me.lblTimeZone.TabIndex = 18
        Me.lblTimeZone.Text = "TimeZone"
        '
        'lblInfo
        '
        Me.lblInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(12, 195)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(385, 46)
        Me.lblInfo.TabIndex = 19
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmVFRPlan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(412, 279)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.lblTimeZone)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtAusweich)
        Me.Controls.Add(Me.lblAusweich)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtZeit_HH)
        Me.Controls.Add(Me.txtZeit_MM)
        Me.Controls.Add(Me.txtDestination_Lang)
        Me.Controls.Add(Me.txtDeparture_Lang)
        Me.Controls.Add(Me.txtDeparture)
        Me.Controls.Add(Me.txtDestination)
        Me.Controls.Add(Me.txtCallsign)
        Me.Controls.Add(Me.cmbMeldung)
        Me.Controls.Add(Me.lblZeit)
        Me.Controls.Add(Me.lblDestination)
        Me.Controls.Add(Me.lblDeparture)
        Me.Controls.Add(Me.lblCallsign)
        Me.Controls.Add(Me.lblMeldungsart)
        Me.Controls.Add(Me.cmdSend)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmVFRPlan"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmVFRPlan"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdSend As System.Windows.Forms.Button
    Friend WithEvents lblMeldungsart As System.Windows.Forms.Label
    Friend WithEvents lblCallsign As System.Windows.Forms.Label
    Friend WithEvents lblDeparture As System.Windows.Forms.Label
    Friend WithEvents lblDestination As System.Windows.Forms.Label
    Friend WithEvents lblZeit As System.Windows.Forms.Label
    Friend WithEvents cmbMeldung As System.Windows.Forms.ComboBox
    Friend WithEvents txtCallsign As System.Windows.Forms.TextBox
    Friend WithEvents txtDestination As System.Windows.Forms.TextBox
    Friend WithEvents txtDeparture As System.Windows.Forms.TextBox
    Friend WithEvents txtDeparture_Lang As System.Windows.Forms.TextBox
    Friend WithEvents txtDestination_Lang As System.Windows.Forms.TextBox
    Friend WithEvents txtZeit_MM As System.Windows.Forms.TextBox
    Friend WithEvents txtZeit_HH As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblAusweich As System.Windows.Forms.Label
    Friend WithEvents txtAusweich As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblTimeZone As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
End Class
