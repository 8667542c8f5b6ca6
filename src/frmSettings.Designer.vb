<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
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
        Me.grpPasswort = New System.Windows.Forms.GroupBox()
        Me.txtNewPW2 = New System.Windows.Forms.TextBox()
        Me.txtNewPW1 = New System.Windows.Forms.TextBox()
        Me.txtOldPW = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdAbort = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.lblError = New System.Windows.Forms.Label()
        Me.grpPasswort.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpPasswort
        '
        Me.grpPasswort.Controls.Add(Me.txtNewPW2)
        Me.grpPasswort.Controls.Add(Me.txtNewPW1)
        Me.grpPasswort.Controls.Add(Me.txtOldPW)
        Me.grpPasswort.Controls.Add(Me.Label3)
        Me.grpPasswort.Controls.Add(Me.Label2)
        Me.grpPasswort.Controls.Add(Me.Label1)
        Me.grpPasswort.Location = New System.Drawing.Point(12, 12)
        Me.grpPasswort.Name = "grpPasswort"
        Me.grpPasswort.Size = New System.Drawing.Size(459, 111)
        Me.grpPasswort.TabIndex = 0
        Me.grpPasswort.TabStop = False
        Me.grpPasswort.Text = "Passwort ändern"
        '
        'txtNewPW2
        '
        Me.txtNewPW2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewPW2.Location = New System.Drawing.Point(179, 75)
        Me.txtNewPW2.MaxLength = 20
        Me.txtNewPW2.Name = "txtNewPW2"
        Me.txtNewPW2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtNewPW2.Size = New System.Drawing.Size(274, 22)
        Me.txtNewPW2.TabIndex = 3
        '
        'txtNewPW1
        '
        Me.txtNewPW1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewPW1.Location = New System.Drawing.Point(179, 47)
        Me.txtNewPW1.MaxLength = 20
        Me.txtNewPW1.Name = "txtNewPW1"
        Me.txtNewPW1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtNewPW1.Size = New System.Drawing.Size(274, 22)
        Me.txtNewPW1.TabIndex = 2
        '
        'txtOldPW
        '
        Me.txtOldPW.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOldPW.Location = New System.Drawing.Point(179, 19)
        Me.txtOldPW.MaxLength = 20
        Me.txtOldPW.Name = "txtOldPW"
        Me.txtOldPW.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtOldPW.Size = New System.Drawing.Size(274, 22)
        Me.txtOldPW.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(159, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Neues Passwort (Wiederholung)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Neues Passwort"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(101, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Bisheriges Passwort"
        '
        'cmdAbort
        '
        Me.cmdAbort.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAbort.Location = New System.Drawing.Point(12, 140)
        Me.cmdAbort.Name = "cmdAbort"
        Me.cmdAbort.Size = New System.Drawing.Size(75, 23)
        Me.cmdAbort.TabIndex = 4
        Me.cmdAbort.Text = "Abbrechen"
        Me.cmdAbort.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(396, 139)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.TabIndex = 5
        Me.cmdSave.Text = "Speichern"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'lblError
        '
        Me.lblError.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblError.Location = New System.Drawing.Point(93, 140)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(297, 22)
        Me.lblError.TabIndex = 3
        Me.lblError.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmSettings
        '
        Me.AcceptButton = Me.cmdSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdAbort
        Me.ClientSize = New System.Drawing.Size(483, 171)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdAbort)
        Me.Controls.Add(Me.grpPasswort)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Einstellungen"
        Me.grpPasswort.ResumeLayout(False)
        Me.grpPasswort.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpPasswort As GroupBox
    Friend WithEvents txtNewPW2 As TextBox
    Friend WithEvents txtNewPW1 As TextBox
    Friend WithEvents txtOldPW As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents cmdAbort As Button
    Friend WithEvents cmdSave As Button
    Public WithEvents Label1 As Label
    Friend WithEvents lblError As Label
End Class
