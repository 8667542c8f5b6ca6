<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSplash
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSplash))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.grpMain = New System.Windows.Forms.GroupBox()
        Me.pnlInfo = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblInfoLink = New System.Windows.Forms.LinkLabel()
        Me.lblInfoVersion = New System.Windows.Forms.Label()
        Me.cmdInfo = New System.Windows.Forms.Button()
        Me.pnlDemo = New System.Windows.Forms.Panel()
        Me.grpDemo = New System.Windows.Forms.GroupBox()
        Me.lblDemoLink = New System.Windows.Forms.LinkLabel()
        Me.lblDemo = New System.Windows.Forms.Label()
        Me.cmdDemo = New System.Windows.Forms.Button()
        Me.pnlPassword = New System.Windows.Forms.Panel()
        Me.grpPassword = New System.Windows.Forms.GroupBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdPassword = New System.Windows.Forms.Button()
        Me.txtPasword = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.pnlProgress = New System.Windows.Forms.Panel()
        Me.grpWait = New System.Windows.Forms.GroupBox()
        Me.picWait = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grpMain.SuspendLayout()
        Me.pnlInfo.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnlDemo.SuspendLayout()
        Me.grpDemo.SuspendLayout()
        Me.pnlPassword.SuspendLayout()
        Me.grpPassword.SuspendLayout()
        Me.pnlProgress.SuspendLayout()
        Me.grpWait.SuspendLayout()
        CType(Me.picWait, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        '
        'grpMain
        '
        Me.grpMain.Controls.Add(Me.pnlInfo)
        Me.grpMain.Controls.Add(Me.pnlDemo)
        Me.grpMain.Controls.Add(Me.pnlPassword)
        Me.grpMain.Controls.Add(Me.lblInfo)
        Me.grpMain.Controls.Add(Me.pnlProgress)
        Me.grpMain.Location = New System.Drawing.Point(1, 117)
        Me.grpMain.Name = "grpMain"
        Me.grpMain.Size = New System.Drawing.Size(420, 246)
        Me.grpMain.TabIndex = 0
        Me.grpMain.TabStop = False
        '
        'pnlInfo
        '
        Me.pnlInfo.Controls.Add(Me.GroupBox1)
        Me.pnlInfo.Location = New System.Drawing.Point(3, 41)
        Me.pnlInfo.Name = "pnlInfo"
        Me.pnlInfo.Size = New System.Drawing.Size(414, 202)
        Me.pnlInfo.TabIndex = 4
        Me.pnlInfo.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblInfoLink)
        Me.GroupBox1.Controls.Add(Me.lblInfoVersion)
        Me.GroupBox1.Controls.Add(Me.cmdInfo)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(408, 195)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'lblInfoLink
        '
        Me.lblInfoLink.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoLink.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblInfoLink.Location = New System.Drawing.Point(7, 134)
        Me.lblInfoLink.Name = "lblInfoLink"
        Me.lblInfoLink.Size = New System.Drawing.Size(396, 23)
        Me.lblInfoLink.TabIndex = 2
        Me.lblInfoLink.TabStop = True
        Me.lblInfoLink.Text = "www.fplm-product.example"
        Me.lblInfoLink.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblInfoVersion
        '
        Me.lblInfoVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoVersion.Location = New System.Drawing.Point(6, 16)
        Me.lblInfoVersion.Name = "lblInfoVersion"
        Me.lblInfoVersion.Size = New System.Drawing.Size(395, 107)
        Me.lblInfoVersion.TabIndex = 1
        Me.lblInfoVersion.Text = "Info Text"
        Me.lblInfoVersion.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdInfo
        '
        Me.cmdInfo.Location = New System.Drawing.Point(6, 166)
        Me.cmdInfo.Name = "cmdInfo"
        Me.cmdInfo.Size = New System.Drawing.Size(397, 23)
        Me.cmdInfo.TabIndex = 0
        Me.cmdInfo.Text = "Schließen"
        Me.cmdInfo.UseVisualStyleBackColor = True
        '
        'pnlDemo
        '
        Me.pnlDemo.Controls.Add(Me.grpDemo)
        Me.pnlDemo.Location = New System.Drawing.Point(3, 41)
        Me.pnlDemo.Name = "pnlDemo"
        Me.pnlDemo.Size = New System.Drawing.Size(414, 202)
        Me.pnlDemo.TabIndex = 3
        Me.pnlDemo.Visible = False
        '
        'grpDemo
        '
        Me.grpDemo.Controls.Add(Me.lblDemoLink)
        Me.grpDemo.Controls.Add(Me.lblDemo)
        Me.grpDemo.Controls.Add(Me.cmdDemo)
        Me.grpDemo.Location = New System.Drawing.Point(3, 3)
        Me.grpDemo.Name = "grpDemo"
        Me.grpDemo.Size = New System.Drawing.Size(408, 195)
        Me.grpDemo.TabIndex = 0
        Me.grpDemo.TabStop = False
        '
        'lblDemoLink
        '
        Me.lblDemoLink.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDemoLink.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblDemoLink.Location = New System.Drawing.Point(7, 134)
        Me.lblDemoLink.Name = "lblDemoLink"
        Me.lblDemoLink.Size = New System.Drawing.Size(396, 23)
        Me.lblDemoLink.TabIndex = 2
        Me.lblDemoLink.TabStop = True
        Me.lblDemoLink.Text = "http://www.fplm-product.example"
        Me.lblDemoLink.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblDemo
        '
        Me.lblDemo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDemo.Location = New System.Drawing.Point(6, 16)
        Me.lblDemo.Name = "lblDemo"
        Me.lblDemo.Size = New System.Drawing.Size(395, 107)
        Me.lblDemo.TabIndex = 1
        Me.lblDemo.Text = "Vielen Dank für Ihr Interesse am Flugplan-Manager. Die vorliegende Demo-Version s" &
    "imuliert alle wesentlichen Funktionen der Software. Bitte besuchen Sie auch unser" &
    "e Webseite."
        Me.lblDemo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdDemo
        '
        Me.cmdDemo.Location = New System.Drawing.Point(6, 166)
        Me.cmdDemo.Name = "cmdDemo"
        Me.cmdDemo.Size = New System.Drawing.Size(397, 23)
        Me.cmdDemo.TabIndex = 0
        Me.cmdDemo.Text = "Programm starten"
        Me.cmdDemo.UseVisualStyleBackColor = True
        '
        'pnlPassword
        '
        Me.pnlPassword.Controls.Add(Me.grpPassword)
        Me.pnlPassword.Location = New System.Drawing.Point(3, 139)
        Me.pnlPassword.Name = "pnlPassword"
        Me.pnlPassword.Size = New System.Drawing.Size(414, 104)
        Me.pnlPassword.TabIndex = 2
        '
        'grpPassword
        '
        Me.grpPassword.Controls.Add(Me.cmdCancel)
        Me.grpPassword.Controls.Add(Me.cmdPassword)
        Me.grpPassword.Controls.Add(Me.txtPasword)
        Me.grpPassword.Controls.Add(Me.Label1)
        Me.grpPassword.Enabled = False
        Me.grpPassword.Location = New System.Drawing.Point(3, 3)
        Me.grpPassword.Name = "grpPassword"
        Me.grpPassword.Size = New System.Drawing.Size(408, 97)
        Me.grpPassword.TabIndex = 0
        Me.grpPassword.TabStop = False
        Me.grpPassword.Text = "Zugriffskontrolle"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(4, 68)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(176, 23)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Abbrechen"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdPassword
        '
        Me.cmdPassword.Location = New System.Drawing.Point(227, 68)
        Me.cmdPassword.Name = "cmdPassword"
        Me.cmdPassword.Size = New System.Drawing.Size(176, 23)
        Me.cmdPassword.TabIndex = 2
        Me.cmdPassword.Text = "Anmelden"
        Me.cmdPassword.UseVisualStyleBackColor = True
        '
        'txtPasword
        '
        Me.txtPasword.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPasword.Location = New System.Drawing.Point(104, 28)
        Me.txtPasword.Name = "txtPasword"
        Me.txtPasword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPasword.Size = New System.Drawing.Size(299, 22)
        Me.txtPasword.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Passwort"
        '
        'lblInfo
        '
        Me.lblInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(6, 13)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(408, 25)
        Me.lblInfo.TabIndex = 1
        Me.lblInfo.Text = "..."
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlProgress
        '
        Me.pnlProgress.Controls.Add(Me.grpWait)
        Me.pnlProgress.Location = New System.Drawing.Point(3, 63)
        Me.pnlProgress.Name = "pnlProgress"
        Me.pnlProgress.Size = New System.Drawing.Size(414, 55)
        Me.pnlProgress.TabIndex = 0
        '
        'grpWait
        '
        Me.grpWait.Controls.Add(Me.picWait)
        Me.grpWait.Location = New System.Drawing.Point(3, 8)
        Me.grpWait.Name = "grpWait"
        Me.grpWait.Size = New System.Drawing.Size(408, 44)
        Me.grpWait.TabIndex = 12
        Me.grpWait.TabStop = False
        '
        'picWait
        '
        Me.picWait.BackColor = System.Drawing.Color.Navy
        Me.picWait.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picWait.Location = New System.Drawing.Point(6, 12)
        Me.picWait.Name = "picWait"
        Me.picWait.Size = New System.Drawing.Size(43, 26)
        Me.picWait.TabIndex = 0
        Me.picWait.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 7)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(117, 109)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 12
        Me.PictureBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(129, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(292, 42)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "skyline-systems"
        '
        'frmSplash
        '
        Me.AcceptButton = Me.cmdPassword
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(424, 380)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.grpMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmSplash"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Flugplan-Manager"
        Me.grpMain.ResumeLayout(False)
        Me.pnlInfo.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.pnlDemo.ResumeLayout(False)
        Me.grpDemo.ResumeLayout(False)
        Me.pnlPassword.ResumeLayout(False)
        Me.grpPassword.ResumeLayout(False)
        Me.grpPassword.PerformLayout()
        Me.pnlProgress.ResumeLayout(False)
        Me.grpWait.ResumeLayout(False)
        CType(Me.picWait, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Timer1 As Timer
    Friend WithEvents grpMain As GroupBox
    Friend WithEvents pnlPassword As Panel
    Friend WithEvents grpPassword As GroupBox
    Friend WithEvents cmdPassword As Button
    Friend WithEvents txtPasword As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents lblInfo As Label
    Friend WithEvents pnlProgress As Panel
    Friend WithEvents grpWait As GroupBox
    Friend WithEvents picWait As PictureBox
    Friend WithEvents pnlDemo As Panel
    Friend WithEvents grpDemo As GroupBox
    Friend WithEvents cmdCancel As Button
    Friend WithEvents cmdDemo As Button
    Friend WithEvents lblDemo As Label
    Friend WithEvents lblDemoLink As LinkLabel
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Label2 As Label
    Friend WithEvents pnlInfo As Panel
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lblInfoLink As LinkLabel
    Friend WithEvents lblInfoVersion As Label
    Friend WithEvents cmdInfo As Button
End Class
