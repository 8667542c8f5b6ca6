<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFPLInfo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFPLInfo))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabTimes = New System.Windows.Forms.TabPage()
        Me.lblRoute = New System.Windows.Forms.TextBox()
        Me.lblDivArr_Name = New System.Windows.Forms.Label()
        Me.lblDivArr = New System.Windows.Forms.Label()
        Me.lblDivArr_Descr = New System.Windows.Forms.Label()
        Me.lblAlternate2_Name = New System.Windows.Forms.Label()
        Me.lblAlternate1_Name = New System.Windows.Forms.Label()
        Me.lblAlternate2 = New System.Windows.Forms.Label()
        Me.lblAlternate1 = New System.Windows.Forms.Label()
        Me.lblAlternate1_Descr = New System.Windows.Forms.Label()
        Me.lblAlternate2_Descr = New System.Windows.Forms.Label()
        Me.lblFlightRules_Info = New System.Windows.Forms.Label()
        Me.lblFlightRules = New System.Windows.Forms.Label()
        Me.lblFlightRules_Descr = New System.Windows.Forms.Label()
        Me.lblATA_Info = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblDistance_NM = New System.Windows.Forms.Label()
        Me.lblDistance = New System.Windows.Forms.Label()
        Me.lblEET = New System.Windows.Forms.Label()
        Me.lblATA = New System.Windows.Forms.Label()
        Me.lblATOT = New System.Windows.Forms.Label()
        Me.lblCTOT = New System.Windows.Forms.Label()
        Me.lblETOT = New System.Windows.Forms.Label()
        Me.lblEOBT = New System.Windows.Forms.Label()
        Me.lblDistance_Descr = New System.Windows.Forms.Label()
        Me.lblADES_Land = New System.Windows.Forms.Label()
        Me.lblADEP_Land = New System.Windows.Forms.Label()
        Me.lblADES_Name = New System.Windows.Forms.Label()
        Me.lblADEP_Name = New System.Windows.Forms.Label()
        Me.lblADES = New System.Windows.Forms.Label()
        Me.lblADEP = New System.Windows.Forms.Label()
        Me.lblADES_Descr = New System.Windows.Forms.Label()
        Me.lblADEP_Descr = New System.Windows.Forms.Label()
        Me.lblRoute_Descr = New System.Windows.Forms.Label()
        Me.lblEET_Descr = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tabSlot = New System.Windows.Forms.TabPage()
        Me.lblRegReason = New System.Windows.Forms.Label()
        Me.lblReg = New System.Windows.Forms.Label()
        Me.lblDelay_Descr = New System.Windows.Forms.Label()
        Me.lblReg_Descr = New System.Windows.Forms.Label()
        Me.lblRegReason_Descr = New System.Windows.Forms.Label()
        Me.lblDelay = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblCTOT2 = New System.Windows.Forms.Label()
        Me.lblCTOT2_Info = New System.Windows.Forms.Label()
        Me.lblCTOT2_Descr = New System.Windows.Forms.Label()
        Me.tabAircraft = New System.Windows.Forms.TabPage()
        Me.lblRMK = New System.Windows.Forms.Label()
        Me.lblRMK_Descr = New System.Windows.Forms.Label()
        Me.lblCrewContact_Descr = New System.Windows.Forms.Label()
        Me.lblCrewContact = New System.Windows.Forms.Label()
        Me.lblAirline_Country = New System.Windows.Forms.Label()
        Me.lblAirline = New System.Windows.Forms.Label()
        Me.lblAirline_Name = New System.Windows.Forms.Label()
        Me.lblExempt = New System.Windows.Forms.Label()
        Me.lblExempt_Descr = New System.Windows.Forms.Label()
        Me.lblEndurance_Min = New System.Windows.Forms.Label()
        Me.lblFlightType_Name = New System.Windows.Forms.Label()
        Me.lblFlightType = New System.Windows.Forms.Label()
        Me.lblEndurance = New System.Windows.Forms.Label()
        Me.lblPOB = New System.Windows.Forms.Label()
        Me.lblPIC = New System.Windows.Forms.Label()
        Me.lblPIC_Descr = New System.Windows.Forms.Label()
        Me.lblEndurance_Descr = New System.Windows.Forms.Label()
        Me.lblPOB_Descr = New System.Windows.Forms.Label()
        Me.lblFlightType_Descr = New System.Windows.Forms.Label()
        Me.lblSSR = New System.Windows.Forms.Label()
        Me.lblAirline_Descr = New System.Windows.Forms.Label()
        Me.lblSSR_Descr = New System.Windows.Forms.Label()
        Me.lblATC = New System.Windows.Forms.Label()
        Me.lblATC_Descr = New System.Windows.Forms.Label()
        Me.lblWTC_Descr = New System.Windows.Forms.Label()
        Me.lblWTC = New System.Windows.Forms.Label()
        Me.lblGeneral_Descr = New System.Windows.Forms.Label()
        Me.lblAircraft = New System.Windows.Forms.Label()
        Me.lblAircraft_Name = New System.Windows.Forms.Label()
        Me.lblAircraft_Descr = New System.Windows.Forms.Label()
        Me.tabFollowOn = New System.Windows.Forms.TabPage()
        Me.grpOtherFollowOn = New System.Windows.Forms.GroupBox()
        Me.cmdDelayMsg_Send = New System.Windows.Forms.Button()
        Me.txtDelayMsg_MM = New System.Windows.Forms.TextBox()
        Me.txtDelayMsg_HH = New System.Windows.Forms.TextBox()
        Me.txtDelayMsg_Min = New System.Windows.Forms.TextBox()
        Me.lblDelayMsg_Uhr = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblDelayMsg_um = New System.Windows.Forms.Label()
        Me.lblDelayMsg_MinDescr = New System.Windows.Forms.Label()
        Me.cmdCancelMsg_Send = New System.Windows.Forms.Button()
        Me.lblDelayMsg_Descr = New System.Windows.Forms.Label()
        Me.lblCancelMsg_Descr = New System.Windows.Forms.Label()
        Me.grpDEPARR = New System.Windows.Forms.GroupBox()
        Me.cmdDEPARR_Send = New System.Windows.Forms.Button()
        Me.lblDEPARR_Uhr = New System.Windows.Forms.Label()
        Me.txtDEPARR_MM = New System.Windows.Forms.TextBox()
        Me.txtDEPARR_HH = New System.Windows.Forms.TextBox()
        Me.lblDEPARR_Ort = New System.Windows.Forms.Label()
        Me.lblDEPARR_Typ = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.TabControl1.SuspendLayout()
        Me.tabTimes.SuspendLayout()
        Me.tabSlot.SuspendLayout()
        Me.tabAircraft.SuspendLayout()
        Me.tabFollowOn.SuspendLayout()
        Me.grpOtherFollowOn.SuspendLayout()
        Me.grpDEPARR.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabTimes)
        Me.TabControl1.Controls.Add(Me.tabSlot)
        Me.TabControl1.Controls.Add(Me.tabAircraft)
        Me.TabControl1.Controls.Add(Me.tabFollowOn)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(10, 10)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(544, 368)
        Me.TabControl1.TabIndex = 0
        '
        'tabTimes
        '
        Me.tabTimes.AutoScroll = True
        Me.tabTimes.Controls.Add(Me.lblRoute)
        Me.tabTimes.Controls.Add(Me.lblDivArr_Name)
        Me.tabTimes.Controls.Add(Me.lblDivArr)
        Me.tabTimes.Controls.Add(Me.lblDivArr_Descr)
        Me.tabTimes.Controls.Add(Me.lblAlternate2_Name)
        Me.tabTimes.Controls.Add(Me.lblAlternate1_Name)
        Me.tabTimes.Controls.Add(Me.lblAlternate2)
        Me.tabTimes.Controls.Add(Me.lblAlternate1)
        Me.tabTimes.Controls.Add(Me.lblAlternate1_Descr)
        Me.tabTimes.Controls.Add(Me.lblAlternate2_Descr)
        Me.tabTimes.Controls.Add(Me.lblFlightRules_Info)
        Me.tabTimes.Controls.Add(Me.lblFlightRules)
        Me.tabTimes.Controls.Add(Me.lblFlightRules_Descr)
        Me.tabTimes.Controls.Add(Me.lblATA_Info)
        Me.tabTimes.Controls.Add(Me.Label9)
        Me.tabTimes.Controls.Add(Me.lblDistance_NM)
        Me.tabTimes.Controls.Add(Me.lblDistance)
        Me.tabTimes.Controls.Add(Me.lblEET)
        Me.tabTimes.Controls.Add(Me.lblATA)
        Me.tabTimes.Controls.Add(Me.lblATOT)
        Me.tabTimes.Controls.Add(Me.lblCTOT)
        Me.tabTimes.Controls.Add(Me.lblETOT)
        Me.tabTimes.Controls.Add(Me.lblEOBT)
        Me.tabTimes.Controls.Add(Me.lblDistance_Descr)
        Me.tabTimes.Controls.Add(Me.lblADES_Land)
        Me.tabTimes.Controls.Add(Me.lblADEP_Land)
        Me.tabTimes.Controls.Add(Me.lblADES_Name)
        Me.tabTimes.Controls.Add(Me.lblADEP_Name)
        Me.tabTimes.Controls.Add(Me.lblADES)
        Me.tabTimes.Controls.Add(Me.lblADEP)
        Me.tabTimes.Controls.Add(Me.lblADES_Descr)
        Me.tabTimes.Controls.Add(Me.lblADEP_Descr)
        Me.tabTimes.Controls.Add(Me.lblRoute_Descr)
        Me.tabTimes.Controls.Add(Me.lblEET_Descr)
        Me.tabTimes.Controls.Add(Me.Label5)
        Me.tabTimes.Controls.Add(Me.Label4)
        Me.tabTimes.Controls.Add(Me.Label3)
        Me.tabTimes.Controls.Add(Me.Label2)
        Me.tabTimes.Controls.Add(Me.Label1)
        Me.tabTimes.Location = New System.Drawing.Point(4, 22)
        Me.tabTimes.Name = "tabTimes"
        Me.tabTimes.Padding = New System.Windows.Forms.Padding(3)
        Me.tabTimes.Size = New System.Drawing.Size(536, 342)
        Me.tabTimes.TabIndex = 0
        Me.tabTimes.Text = "Route und Zeiten"
        Me.tabTimes.UseVisualStyleBackColor = True
        '
        'lblRoute
        '
        Me.lblRoute.BackColor = System.Drawing.Color.White
        Me.lblRoute.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRoute.Location = New System.Drawing.Point(6, 264)
        Me.lblRoute.Multiline = True
        Me.lblRoute.Name = "lblRoute"
        Me.lblRoute.ReadOnly = True
        Me.lblRoute.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.lblRoute.Size = New System.Drawing.Size(524, 72)
        Me.lblRoute.TabIndex = 38
        '
        'lblDivArr_Name
        '
        Me.lblDivArr_Name.AutoSize = True
        Me.lblDivArr_Name.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblDivArr_Name.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDivArr_Name.Location = New System.Drawing.Point(407, 108)
        Me.lblDivArr_Name.Name = "lblDivArr_Name"
        Me.lblDivArr_Name.Size = New System.Drawing.Size(39, 13)
        Me.lblDivArr_Name.TabIndex = 37
        Me.lblDivArr_Name.Text = "XXXX"
        '
        'lblDivArr
        '
        Me.lblDivArr.AutoSize = True
        Me.lblDivArr.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblDivArr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDivArr.Location = New System.Drawing.Point(366, 108)
        Me.lblDivArr.Name = "lblDivArr"
        Me.lblDivArr.Size = New System.Drawing.Size(39, 13)
        Me.lblDivArr.TabIndex = 36
        Me.lblDivArr.Text = "XXXX"
        '
        'lblDivArr_Descr
        '
        Me.lblDivArr_Descr.AutoSize = True
        Me.lblDivArr_Descr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDivArr_Descr.Location = New System.Drawing.Point(267, 108)
        Me.lblDivArr_Descr.Name = "lblDivArr_Descr"
        Me.lblDivArr_Descr.Size = New System.Drawing.Size(91, 13)
        Me.lblDivArr_Descr.TabIndex = 35
        Me.lblDivArr_Descr.Text = "Ausweichlandung"
        '
        'lblAlternate2_Name
        '
        Me.lblAlternate2_Name.AutoSize = True
        Me.lblAlternate2_Name.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblAlternate2_Name.Location = New System.Drawing.Point(407, 90)
        Me.lblAlternate2_Name.Name = "lblAlternate2_Name"
        Me.lblAlternate2_Name.Size = New System.Drawing.Size(35, 13)
        Me.lblAlternate2_Name.TabIndex = 34
        Me.lblAlternate2_Name.Text = "XXXX"
        '
        'lblAlternate1_Name
        '
        Me.lblAlternate1_Name.AutoSize = True
        Me.lblAlternate1_Name.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblAlternate1_Name.Location = New System.Drawing.Point(407, 72)
        Me.lblAlternate1_Name.Name = "lblAlternate1_Name"
        Me.lblAlternate1_Name.Size = New System.Drawing.Size(35, 13)
        Me.lblAlternate1_Name.TabIndex = 33
        Me.lblAlternate1_Name.Text = "XXXX"
        '
        'lblAlternate2
        '
        Me.lblAlternate2.AutoSize = True
        Me.lblAlternate2.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblAlternate2.Location = New System.Drawing.Point(366, 90)
        Me.lblAlternate2.Name = "lblAlternate2"
        Me.lblAlternate2.Size = New System.Drawing.Size(35, 13)
        Me.lblAlternate2.TabIndex = 32
        Me.lblAlternate2.Text = "XXXX"
        '
        'lblAlternate1
        '
        Me.lblAlternate1.AutoSize = True
        Me.lblAlternate1.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblAlternate1.Location = New System.Drawing.Point(366, 72)
        Me.lblAlternate1.Name = "lblAlternate1"
        Me.lblAlternate1.Size = New System.Drawing.Size(35, 13)
        Me.lblAlternate1.TabIndex = 31
        Me.lblAlternate1.Text = "XXXX"
        '
        'lblAlternate1_Descr
        '
        Me.lblAlternate1_Descr.AutoSize = True
        Me.lblAlternate1_Descr.Location = New System.Drawing.Point(267, 72)
        Me.lblAlternate1_Descr.Name = "lblAlternate1_Descr"
        Me.lblAlternate1_Descr.Size = New System.Drawing.Size(84, 13)
        Me.lblAlternate1_Descr.TabIndex = 30
        Me.lblAlternate1_Descr.Text = "Ausweichplatz 1"
        '
        'lblAlternate2_Descr
        '
        Me.lblAlternate2_Descr.AutoSize = True
        Me.lblAlternate2_Descr.Location = New System.Drawing.Point(267, 90)
        Me.lblAlternate2_Descr.Name = "lblAlternate2_Descr"
        Me.lblAlternate2_Descr.Size = New System.Drawing.Size(84, 13)
        Me.lblAlternate2_Descr.TabIndex = 29
        Me.lblAlternate2_Descr.Text = "Ausweichplatz 2"
        '
        'lblFlightRules_Info
        '
        Me.lblFlightRules_Info.AutoSize = True
        Me.lblFlightRules_Info.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblFlightRules_Info.Location = New System.Drawing.Point(218, 231)
        Me.lblFlightRules_Info.Name = "lblFlightRules_Info"
        Me.lblFlightRules_Info.Size = New System.Drawing.Size(48, 13)
        Me.lblFlightRules_Info.TabIndex = 28
        Me.lblFlightRules_Info.Text = "VFR-IFR"
        '
        'lblFlightRules
        '
        Me.lblFlightRules.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblFlightRules.Location = New System.Drawing.Point(158, 231)
        Me.lblFlightRules.Name = "lblFlightRules"
        Me.lblFlightRules.Size = New System.Drawing.Size(63, 13)
        Me.lblFlightRules.TabIndex = 27
        Me.lblFlightRules.Text = "Z"
        Me.lblFlightRules.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFlightRules_Descr
        '
        Me.lblFlightRules_Descr.AutoSize = True
        Me.lblFlightRules_Descr.Location = New System.Drawing.Point(6, 231)
        Me.lblFlightRules_Descr.Name = "lblFlightRules_Descr"
        Me.lblFlightRules_Descr.Size = New System.Drawing.Size(56, 13)
        Me.lblFlightRules_Descr.TabIndex = 26
        Me.lblFlightRules_Descr.Text = "Flugregeln"
        '
        'lblATA_Info
        '
        Me.lblATA_Info.AutoSize = True
        Me.lblATA_Info.Location = New System.Drawing.Point(407, 126)
        Me.lblATA_Info.Name = "lblATA_Info"
        Me.lblATA_Info.Size = New System.Drawing.Size(69, 13)
        Me.lblATA_Info.TabIndex = 25
        Me.lblATA_Info.Text = "in xx Minuten"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(218, 193)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(27, 13)
        Me.Label9.TabIndex = 24
        Me.Label9.Tag = ""
        Me.Label9.Text = "Min."
        '
        'lblDistance_NM
        '
        Me.lblDistance_NM.AutoSize = True
        Me.lblDistance_NM.Location = New System.Drawing.Point(218, 212)
        Me.lblDistance_NM.Name = "lblDistance_NM"
        Me.lblDistance_NM.Size = New System.Drawing.Size(24, 13)
        Me.lblDistance_NM.TabIndex = 23
        Me.lblDistance_NM.Text = "NM"
        '
        'lblDistance
        '
        Me.lblDistance.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblDistance.Location = New System.Drawing.Point(146, 212)
        Me.lblDistance.Name = "lblDistance"
        Me.lblDistance.Size = New System.Drawing.Size(75, 13)
        Me.lblDistance.TabIndex = 22
        Me.lblDistance.Text = "000000"
        Me.lblDistance.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblEET
        '
        Me.lblEET.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblEET.Location = New System.Drawing.Point(174, 193)
        Me.lblEET.Name = "lblEET"
        Me.lblEET.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEET.Size = New System.Drawing.Size(47, 13)
        Me.lblEET.TabIndex = 21
        Me.lblEET.Text = "00:00"
        Me.lblEET.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblATA
        '
        Me.lblATA.AutoSize = True
        Me.lblATA.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblATA.Location = New System.Drawing.Point(366, 126)
        Me.lblATA.Name = "lblATA"
        Me.lblATA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblATA.Size = New System.Drawing.Size(34, 13)
        Me.lblATA.TabIndex = 20
        Me.lblATA.Text = "00:00"
        Me.lblATA.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblATOT
        '
        Me.lblATOT.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblATOT.Location = New System.Drawing.Point(159, 126)
        Me.lblATOT.Name = "lblATOT"
        Me.lblATOT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblATOT.Size = New System.Drawing.Size(62, 13)
        Me.lblATOT.TabIndex = 1
        Me.lblATOT.Text = "00:00"
        Me.lblATOT.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCTOT
        '
        Me.lblCTOT.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblCTOT.Location = New System.Drawing.Point(171, 108)
        Me.lblCTOT.Name = "lblCTOT"
        Me.lblCTOT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCTOT.Size = New System.Drawing.Size(50, 13)
        Me.lblCTOT.TabIndex = 2
        Me.lblCTOT.Text = "00:00"
        Me.lblCTOT.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblETOT
        '
        Me.lblETOT.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblETOT.Location = New System.Drawing.Point(171, 90)
        Me.lblETOT.Name = "lblETOT"
        Me.lblETOT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblETOT.Size = New System.Drawing.Size(50, 13)
        Me.lblETOT.TabIndex = 3
        Me.lblETOT.Text = "00:00"
        Me.lblETOT.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblEOBT
        '
        Me.lblEOBT.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblEOBT.Location = New System.Drawing.Point(168, 72)
        Me.lblEOBT.Name = "lblEOBT"
        Me.lblEOBT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEOBT.Size = New System.Drawing.Size(53, 13)
        Me.lblEOBT.TabIndex = 4
        Me.lblEOBT.Text = "00:00"
        Me.lblEOBT.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDistance_Descr
        '
        Me.lblDistance_Descr.AutoSize = True
        Me.lblDistance_Descr.Location = New System.Drawing.Point(6, 212)
        Me.lblDistance_Descr.Name = "lblDistance_Descr"
        Me.lblDistance_Descr.Size = New System.Drawing.Size(42, 13)
        Me.lblDistance_Descr.TabIndex = 18
        Me.lblDistance_Descr.Text = "Distanz"
        '
        'lblADES_Land
        '
        Me.lblADES_Land.AutoSize = True
        Me.lblADES_Land.Location = New System.Drawing.Point(267, 47)
        Me.lblADES_Land.Name = "lblADES_Land"
        Me.lblADES_Land.Size = New System.Drawing.Size(67, 13)
        Me.lblADES_Land.TabIndex = 17
        Me.lblADES_Land.Text = "Deutschland"
        '
        'lblADEP_Land
        '
        Me.lblADEP_Land.AutoSize = True
        Me.lblADEP_Land.Location = New System.Drawing.Point(6, 47)
        Me.lblADEP_Land.Name = "lblADEP_Land"
        Me.lblADEP_Land.Size = New System.Drawing.Size(67, 13)
        Me.lblADEP_Land.TabIndex = 16
        Me.lblADEP_Land.Text = "Deutschland"
        '
        'lblADES_Name
        '
        Me.lblADES_Name.AutoSize = True
        Me.lblADES_Name.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblADES_Name.Location = New System.Drawing.Point(308, 34)
        Me.lblADES_Name.Name = "lblADES_Name"
        Me.lblADES_Name.Size = New System.Drawing.Size(68, 13)
        Me.lblADES_Name.TabIndex = 15
        Me.lblADES_Name.Text = "Demo-Airport"
        '
        'lblADEP_Name
        '
        Me.lblADEP_Name.AutoSize = True
        Me.lblADEP_Name.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblADEP_Name.Location = New System.Drawing.Point(47, 34)
        Me.lblADEP_Name.Name = "lblADEP_Name"
        Me.lblADEP_Name.Size = New System.Drawing.Size(68, 13)
        Me.lblADEP_Name.TabIndex = 14
        Me.lblADEP_Name.Text = "Demo-Airport"
        '
        'lblADES
        '
        Me.lblADES.AutoSize = True
        Me.lblADES.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblADES.Location = New System.Drawing.Point(267, 34)
        Me.lblADES.Name = "lblADES"
        Me.lblADES.Size = New System.Drawing.Size(35, 13)
        Me.lblADES.TabIndex = 13
        Me.lblADES.Text = "XXXX"
        '
        'lblADEP
        '
        Me.lblADEP.AutoSize = True
        Me.lblADEP.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblADEP.Location = New System.Drawing.Point(6, 34)
        Me.lblADEP.Name = "lblADEP"
        Me.lblADEP.Size = New System.Drawing.Size(35, 13)
        Me.lblADEP.TabIndex = 12
        Me.lblADEP.Text = "XXXX"
        '
        'lblADES_Descr
        '
        Me.lblADES_Descr.AutoSize = True
        Me.lblADES_Descr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblADES_Descr.Location = New System.Drawing.Point(267, 12)
        Me.lblADES_Descr.Name = "lblADES_Descr"
        Me.lblADES_Descr.Size = New System.Drawing.Size(60, 13)
        Me.lblADES_Descr.TabIndex = 10
        Me.lblADES_Descr.Text = "Ziel-Platz"
        '
        'lblADEP_Descr
        '
        Me.lblADEP_Descr.AutoSize = True
        Me.lblADEP_Descr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblADEP_Descr.Location = New System.Drawing.Point(6, 12)
        Me.lblADEP_Descr.Name = "lblADEP_Descr"
        Me.lblADEP_Descr.Size = New System.Drawing.Size(75, 13)
        Me.lblADEP_Descr.TabIndex = 9
        Me.lblADEP_Descr.Text = "Abflug-Platz"
        '
        'lblRoute_Descr
        '
        Me.lblRoute_Descr.AutoSize = True
        Me.lblRoute_Descr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRoute_Descr.Location = New System.Drawing.Point(6, 171)
        Me.lblRoute_Descr.Name = "lblRoute_Descr"
        Me.lblRoute_Descr.Size = New System.Drawing.Size(41, 13)
        Me.lblRoute_Descr.TabIndex = 8
        Me.lblRoute_Descr.Text = "Route"
        '
        'lblEET_Descr
        '
        Me.lblEET_Descr.AutoSize = True
        Me.lblEET_Descr.Location = New System.Drawing.Point(6, 193)
        Me.lblEET_Descr.Name = "lblEET_Descr"
        Me.lblEET_Descr.Size = New System.Drawing.Size(165, 13)
        Me.lblEET_Descr.TabIndex = 7
        Me.lblEET_Descr.Text = "Voraussichtliche Gesamt-Flugzeit "
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(267, 126)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Ankunftszeit"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 126)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(147, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Tatsächliche Startzeit (ATOT)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 108)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Slot-Zeit (CTOT)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 90)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(129, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Geplante Startzeit (ETOT)"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(156, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Geplante Off-Block Zeit (EOBT)"
        '
        'tabSlot
        '
        Me.tabSlot.AutoScroll = True
        Me.tabSlot.Controls.Add(Me.lblRegReason)
        Me.tabSlot.Controls.Add(Me.lblReg)
        Me.tabSlot.Controls.Add(Me.lblDelay_Descr)
        Me.tabSlot.Controls.Add(Me.lblReg_Descr)
        Me.tabSlot.Controls.Add(Me.lblRegReason_Descr)
        Me.tabSlot.Controls.Add(Me.lblDelay)
        Me.tabSlot.Controls.Add(Me.Label6)
        Me.tabSlot.Controls.Add(Me.lblCTOT2)
        Me.tabSlot.Controls.Add(Me.lblCTOT2_Info)
        Me.tabSlot.Controls.Add(Me.lblCTOT2_Descr)
        Me.tabSlot.Location = New System.Drawing.Point(4, 22)
        Me.tabSlot.Name = "tabSlot"
        Me.tabSlot.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSlot.Size = New System.Drawing.Size(536, 342)
        Me.tabSlot.TabIndex = 3
        Me.tabSlot.Text = "Slot-Info"
        Me.tabSlot.UseVisualStyleBackColor = True
        '
        'lblRegReason
        '
        Me.lblRegReason.AutoSize = True
        Me.lblRegReason.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblRegReason.Location = New System.Drawing.Point(225, 118)
        Me.lblRegReason.Name = "lblRegReason"
        Me.lblRegReason.Size = New System.Drawing.Size(35, 13)
        Me.lblRegReason.TabIndex = 9
        Me.lblRegReason.Text = "XXXX"
        '
        'lblReg
        '
        Me.lblReg.AutoSize = True
        Me.lblReg.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblReg.Location = New System.Drawing.Point(225, 99)
        Me.lblReg.Name = "lblReg"
        Me.lblReg.Size = New System.Drawing.Size(35, 13)
        Me.lblReg.TabIndex = 8
        Me.lblReg.Text = "XXXX"
        '
        'lblDelay_Descr
        '
        Me.lblDelay_Descr.AutoSize = True
        Me.lblDelay_Descr.Location = New System.Drawing.Point(6, 80)
        Me.lblDelay_Descr.Name = "lblDelay_Descr"
        Me.lblDelay_Descr.Size = New System.Drawing.Size(112, 13)
        Me.lblDelay_Descr.TabIndex = 7
        Me.lblDelay_Descr.Text = "Verspätung durch Slot"
        '
        'lblReg_Descr
        '
        Me.lblReg_Descr.AutoSize = True
        Me.lblReg_Descr.Location = New System.Drawing.Point(6, 99)
        Me.lblReg_Descr.Name = "lblReg_Descr"
        Me.lblReg_Descr.Size = New System.Drawing.Size(148, 13)
        Me.lblReg_Descr.TabIndex = 6
        Me.lblReg_Descr.Text = "ID der strengsten Regulierung"
        '
        'lblRegReason_Descr
        '
        Me.lblRegReason_Descr.AutoSize = True
        Me.lblRegReason_Descr.Location = New System.Drawing.Point(6, 118)
        Me.lblRegReason_Descr.Name = "lblRegReason_Descr"
        Me.lblRegReason_Descr.Size = New System.Drawing.Size(166, 13)
        Me.lblRegReason_Descr.TabIndex = 5
        Me.lblRegReason_Descr.Text = "Grund der strengsten Regulierung"
        '
        'lblDelay
        '
        Me.lblDelay.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblDelay.Location = New System.Drawing.Point(164, 80)
        Me.lblDelay.Name = "lblDelay"
        Me.lblDelay.Size = New System.Drawing.Size(62, 14)
        Me.lblDelay.TabIndex = 4
        Me.lblDelay.Text = "0000"
        Me.lblDelay.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(225, 80)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(27, 13)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Min."
        '
        'lblCTOT2
        '
        Me.lblCTOT2.AutoSize = True
        Me.lblCTOT2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCTOT2.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblCTOT2.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCTOT2.Location = New System.Drawing.Point(131, 27)
        Me.lblCTOT2.Name = "lblCTOT2"
        Me.lblCTOT2.Size = New System.Drawing.Size(73, 27)
        Me.lblCTOT2.TabIndex = 2
        Me.lblCTOT2.Text = "17:33"
        '
        'lblCTOT2_Info
        '
        Me.lblCTOT2_Info.AutoSize = True
        Me.lblCTOT2_Info.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCTOT2_Info.Location = New System.Drawing.Point(223, 27)
        Me.lblCTOT2_Info.Name = "lblCTOT2_Info"
        Me.lblCTOT2_Info.Size = New System.Drawing.Size(155, 25)
        Me.lblCTOT2_Info.TabIndex = 1
        Me.lblCTOT2_Info.Text = "in 21 Minuten"
        '
        'lblCTOT2_Descr
        '
        Me.lblCTOT2_Descr.AutoSize = True
        Me.lblCTOT2_Descr.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCTOT2_Descr.Location = New System.Drawing.Point(6, 27)
        Me.lblCTOT2_Descr.Name = "lblCTOT2_Descr"
        Me.lblCTOT2_Descr.Size = New System.Drawing.Size(101, 25)
        Me.lblCTOT2_Descr.TabIndex = 0
        Me.lblCTOT2_Descr.Text = "Slot-Zeit"
        '
        'tabAircraft
        '
        Me.tabAircraft.AutoScroll = True
        Me.tabAircraft.Controls.Add(Me.lblRMK)
        Me.tabAircraft.Controls.Add(Me.lblRMK_Descr)
        Me.tabAircraft.Controls.Add(Me.lblCrewContact_Descr)
        Me.tabAircraft.Controls.Add(Me.lblCrewContact)
        Me.tabAircraft.Controls.Add(Me.lblAirline_Country)
        Me.tabAircraft.Controls.Add(Me.lblAirline)
        Me.tabAircraft.Controls.Add(Me.lblAirline_Name)
        Me.tabAircraft.Controls.Add(Me.lblExempt)
        Me.tabAircraft.Controls.Add(Me.lblExempt_Descr)
        Me.tabAircraft.Controls.Add(Me.lblEndurance_Min)
        Me.tabAircraft.Controls.Add(Me.lblFlightType_Name)
        Me.tabAircraft.Controls.Add(Me.lblFlightType)
        Me.tabAircraft.Controls.Add(Me.lblEndurance)
        Me.tabAircraft.Controls.Add(Me.lblPOB)
        Me.tabAircraft.Controls.Add(Me.lblPIC)
        Me.tabAircraft.Controls.Add(Me.lblPIC_Descr)
        Me.tabAircraft.Controls.Add(Me.lblEndurance_Descr)
        Me.tabAircraft.Controls.Add(Me.lblPOB_Descr)
        Me.tabAircraft.Controls.Add(Me.lblFlightType_Descr)
        Me.tabAircraft.Controls.Add(Me.lblSSR)
        Me.tabAircraft.Controls.Add(Me.lblAirline_Descr)
        Me.tabAircraft.Controls.Add(Me.lblSSR_Descr)
        Me.tabAircraft.Controls.Add(Me.lblATC)
        Me.tabAircraft.Controls.Add(Me.lblATC_Descr)
        Me.tabAircraft.Controls.Add(Me.lblWTC_Descr)
        Me.tabAircraft.Controls.Add(Me.lblWTC)
        Me.tabAircraft.Controls.Add(Me.lblGeneral_Descr)
        Me.tabAircraft.Controls.Add(Me.lblAircraft)
        Me.tabAircraft.Controls.Add(Me.lblAircraft_Name)
        Me.tabAircraft.Controls.Add(Me.lblAircraft_Descr)
        Me.tabAircraft.Location = New System.Drawing.Point(4, 22)
        Me.tabAircraft.Name = "tabAircraft"
        Me.tabAircraft.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAircraft.Size = New System.Drawing.Size(536, 342)
        Me.tabAircraft.TabIndex = 1
        Me.tabAircraft.Text = "Basisdaten"
        Me.tabAircraft.UseVisualStyleBackColor = True
        '
        'lblRMK
        '
        Me.lblRMK.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblRMK.Location = New System.Drawing.Point(221, 247)
        Me.lblRMK.Name = "lblRMK"
        Me.lblRMK.Size = New System.Drawing.Size(309, 33)
        Me.lblRMK.TabIndex = 29
        Me.lblRMK.Text = "XXX"
        '
        'lblRMK_Descr
        '
        Me.lblRMK_Descr.AutoSize = True
        Me.lblRMK_Descr.Location = New System.Drawing.Point(6, 247)
        Me.lblRMK_Descr.Name = "lblRMK_Descr"
        Me.lblRMK_Descr.Size = New System.Drawing.Size(73, 13)
        Me.lblRMK_Descr.TabIndex = 28
        Me.lblRMK_Descr.Text = "Bemerkungen"
        '
        'lblCrewContact_Descr
        '
        Me.lblCrewContact_Descr.AutoSize = True
        Me.lblCrewContact_Descr.Location = New System.Drawing.Point(6, 228)
        Me.lblCrewContact_Descr.Name = "lblCrewContact_Descr"
        Me.lblCrewContact_Descr.Size = New System.Drawing.Size(71, 13)
        Me.lblCrewContact_Descr.TabIndex = 27
        Me.lblCrewContact_Descr.Text = "Crew Kontakt"
        '
        'lblCrewContact
        '
        Me.lblCrewContact.AutoSize = True
        Me.lblCrewContact.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblCrewContact.Location = New System.Drawing.Point(221, 228)
        Me.lblCrewContact.Name = "lblCrewContact"
        Me.lblCrewContact.Size = New System.Drawing.Size(28, 13)
        Me.lblCrewContact.TabIndex = 26
        Me.lblCrewContact.Text = "XXX"
        '
        'lblAirline_Country
        '
        Me.lblAirline_Country.AutoSize = True
        Me.lblAirline_Country.Location = New System.Drawing.Point(6, 315)
        Me.lblAirline_Country.Name = "lblAirline_Country"
        Me.lblAirline_Country.Size = New System.Drawing.Size(88, 13)
        Me.lblAirline_Country.TabIndex = 25
        Me.lblAirline_Country.Text = "DEUTSCHLAND"
        '
        'lblAirline
        '
        Me.lblAirline.AutoSize = True
        Me.lblAirline.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblAirline.Location = New System.Drawing.Point(6, 302)
        Me.lblAirline.Name = "lblAirline"
        Me.lblAirline.Size = New System.Drawing.Size(35, 13)
        Me.lblAirline.TabIndex = 24
        Me.lblAirline.Text = "XXXX"
        '
        'lblAirline_Name
        '
        Me.lblAirline_Name.AutoSize = True
        Me.lblAirline_Name.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblAirline_Name.Location = New System.Drawing.Point(47, 302)
        Me.lblAirline_Name.Name = "lblAirline_Name"
        Me.lblAirline_Name.Size = New System.Drawing.Size(121, 13)
        Me.lblAirline_Name.TabIndex = 23
        Me.lblAirline_Name.Text = "Deutsche Lufthansa AG"
        '
        'lblExempt
        '
        Me.lblExempt.AutoSize = True
        Me.lblExempt.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblExempt.Location = New System.Drawing.Point(221, 152)
        Me.lblExempt.Name = "lblExempt"
        Me.lblExempt.Size = New System.Drawing.Size(29, 13)
        Me.lblExempt.TabIndex = 22
        Me.lblExempt.Text = "Nein"
        '
        'lblExempt_Descr
        '
        Me.lblExempt_Descr.AutoSize = True
        Me.lblExempt_Descr.Location = New System.Drawing.Point(6, 152)
        Me.lblExempt_Descr.Name = "lblExempt_Descr"
        Me.lblExempt_Descr.Size = New System.Drawing.Size(81, 13)
        Me.lblExempt_Descr.TabIndex = 21
        Me.lblExempt_Descr.Text = "Flug mit Priorität"
        '
        'lblEndurance_Min
        '
        Me.lblEndurance_Min.AutoSize = True
        Me.lblEndurance_Min.Location = New System.Drawing.Point(221, 171)
        Me.lblEndurance_Min.Name = "lblEndurance_Min"
        Me.lblEndurance_Min.Size = New System.Drawing.Size(27, 13)
        Me.lblEndurance_Min.TabIndex = 20
        Me.lblEndurance_Min.Text = "Min."
        '
        'lblFlightType_Name
        '
        Me.lblFlightType_Name.AutoSize = True
        Me.lblFlightType_Name.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblFlightType_Name.Location = New System.Drawing.Point(221, 133)
        Me.lblFlightType_Name.Name = "lblFlightType_Name"
        Me.lblFlightType_Name.Size = New System.Drawing.Size(44, 13)
        Me.lblFlightType_Name.TabIndex = 19
        Me.lblFlightType_Name.Text = "General"
        '
        'lblFlightType
        '
        Me.lblFlightType.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblFlightType.Location = New System.Drawing.Point(177, 133)
        Me.lblFlightType.Name = "lblFlightType"
        Me.lblFlightType.Size = New System.Drawing.Size(45, 13)
        Me.lblFlightType.TabIndex = 18
        Me.lblFlightType.Text = "G"
        Me.lblFlightType.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblEndurance
        '
        Me.lblEndurance.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblEndurance.Location = New System.Drawing.Point(177, 171)
        Me.lblEndurance.Name = "lblEndurance"
        Me.lblEndurance.Size = New System.Drawing.Size(45, 13)
        Me.lblEndurance.TabIndex = 17
        Me.lblEndurance.Text = "000"
        Me.lblEndurance.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPOB
        '
        Me.lblPOB.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblPOB.Location = New System.Drawing.Point(177, 190)
        Me.lblPOB.Name = "lblPOB"
        Me.lblPOB.Size = New System.Drawing.Size(45, 13)
        Me.lblPOB.TabIndex = 16
        Me.lblPOB.Text = "000"
        Me.lblPOB.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPIC
        '
        Me.lblPIC.AutoSize = True
        Me.lblPIC.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblPIC.Location = New System.Drawing.Point(221, 209)
        Me.lblPIC.Name = "lblPIC"
        Me.lblPIC.Size = New System.Drawing.Size(28, 13)
        Me.lblPIC.TabIndex = 15
        Me.lblPIC.Text = "XXX"
        '
        'lblPIC_Descr
        '
        Me.lblPIC_Descr.AutoSize = True
        Me.lblPIC_Descr.Location = New System.Drawing.Point(6, 209)
        Me.lblPIC_Descr.Name = "lblPIC_Descr"
        Me.lblPIC_Descr.Size = New System.Drawing.Size(156, 13)
        Me.lblPIC_Descr.TabIndex = 14
        Me.lblPIC_Descr.Text = "Verantwortlicher Flugzeugführer"
        '
        'lblEndurance_Descr
        '
        Me.lblEndurance_Descr.AutoSize = True
        Me.lblEndurance_Descr.Location = New System.Drawing.Point(6, 171)
        Me.lblEndurance_Descr.Name = "lblEndurance_Descr"
        Me.lblEndurance_Descr.Size = New System.Drawing.Size(132, 13)
        Me.lblEndurance_Descr.TabIndex = 13
        Me.lblEndurance_Descr.Text = "Maximale Höchstflugdauer"
        '
        'lblPOB_Descr
        '
        Me.lblPOB_Descr.AutoSize = True
        Me.lblPOB_Descr.Location = New System.Drawing.Point(6, 190)
        Me.lblPOB_Descr.Name = "lblPOB_Descr"
        Me.lblPOB_Descr.Size = New System.Drawing.Size(127, 13)
        Me.lblPOB_Descr.TabIndex = 12
        Me.lblPOB_Descr.Text = "Anzahl Personen an Bord"
        '
        'lblFlightType_Descr
        '
        Me.lblFlightType_Descr.AutoSize = True
        Me.lblFlightType_Descr.Location = New System.Drawing.Point(6, 133)
        Me.lblFlightType_Descr.Name = "lblFlightType_Descr"
        Me.lblFlightType_Descr.Size = New System.Drawing.Size(39, 13)
        Me.lblFlightType_Descr.TabIndex = 11
        Me.lblFlightType_Descr.Text = "Flugart"
        '
        'lblSSR
        '
        Me.lblSSR.AutoSize = True
        Me.lblSSR.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblSSR.Location = New System.Drawing.Point(418, 73)
        Me.lblSSR.Name = "lblSSR"
        Me.lblSSR.Size = New System.Drawing.Size(14, 13)
        Me.lblSSR.TabIndex = 10
        Me.lblSSR.Text = "S"
        '
        'lblAirline_Descr
        '
        Me.lblAirline_Descr.AutoSize = True
        Me.lblAirline_Descr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAirline_Descr.Location = New System.Drawing.Point(6, 279)
        Me.lblAirline_Descr.Name = "lblAirline_Descr"
        Me.lblAirline_Descr.Size = New System.Drawing.Size(128, 13)
        Me.lblAirline_Descr.TabIndex = 9
        Me.lblAirline_Descr.Text = "Luftfahrtunternehmen"
        '
        'lblSSR_Descr
        '
        Me.lblSSR_Descr.AutoSize = True
        Me.lblSSR_Descr.Location = New System.Drawing.Point(268, 73)
        Me.lblSSR_Descr.Name = "lblSSR_Descr"
        Me.lblSSR_Descr.Size = New System.Drawing.Size(85, 13)
        Me.lblSSR_Descr.TabIndex = 8
        Me.lblSSR_Descr.Text = "SSR Ausrüstung"
        '
        'lblATC
        '
        Me.lblATC.AutoSize = True
        Me.lblATC.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblATC.Location = New System.Drawing.Point(418, 54)
        Me.lblATC.Name = "lblATC"
        Me.lblATC.Size = New System.Drawing.Size(49, 13)
        Me.lblATC.TabIndex = 7
        Me.lblATC.Text = "ABCDEF"
        '
        'lblATC_Descr
        '
        Me.lblATC_Descr.AutoSize = True
        Me.lblATC_Descr.Location = New System.Drawing.Point(268, 54)
        Me.lblATC_Descr.Name = "lblATC_Descr"
        Me.lblATC_Descr.Size = New System.Drawing.Size(84, 13)
        Me.lblATC_Descr.TabIndex = 6
        Me.lblATC_Descr.Text = "ATC Ausrüstung"
        '
        'lblWTC_Descr
        '
        Me.lblWTC_Descr.AutoSize = True
        Me.lblWTC_Descr.Location = New System.Drawing.Point(268, 34)
        Me.lblWTC_Descr.Name = "lblWTC_Descr"
        Me.lblWTC_Descr.Size = New System.Drawing.Size(130, 13)
        Me.lblWTC_Descr.TabIndex = 5
        Me.lblWTC_Descr.Text = "Wirbelschleppenkategorie"
        '
        'lblWTC
        '
        Me.lblWTC.AutoSize = True
        Me.lblWTC.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblWTC.Location = New System.Drawing.Point(418, 34)
        Me.lblWTC.Name = "lblWTC"
        Me.lblWTC.Size = New System.Drawing.Size(13, 13)
        Me.lblWTC.TabIndex = 4
        Me.lblWTC.Text = "L"
        '
        'lblGeneral_Descr
        '
        Me.lblGeneral_Descr.AutoSize = True
        Me.lblGeneral_Descr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGeneral_Descr.Location = New System.Drawing.Point(6, 112)
        Me.lblGeneral_Descr.Name = "lblGeneral_Descr"
        Me.lblGeneral_Descr.Size = New System.Drawing.Size(74, 13)
        Me.lblGeneral_Descr.TabIndex = 3
        Me.lblGeneral_Descr.Text = "Allgemeines"
        '
        'lblAircraft
        '
        Me.lblAircraft.AutoSize = True
        Me.lblAircraft.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblAircraft.Location = New System.Drawing.Point(6, 34)
        Me.lblAircraft.Name = "lblAircraft"
        Me.lblAircraft.Size = New System.Drawing.Size(35, 13)
        Me.lblAircraft.TabIndex = 2
        Me.lblAircraft.Text = "XXXX"
        '
        'lblAircraft_Name
        '
        Me.lblAircraft_Name.AutoSize = True
        Me.lblAircraft_Name.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblAircraft_Name.Location = New System.Drawing.Point(47, 34)
        Me.lblAircraft_Name.Name = "lblAircraft_Name"
        Me.lblAircraft_Name.Size = New System.Drawing.Size(89, 13)
        Me.lblAircraft_Name.TabIndex = 1
        Me.lblAircraft_Name.Text = "Boeing B747-400"
        '
        'lblAircraft_Descr
        '
        Me.lblAircraft_Descr.AutoSize = True
        Me.lblAircraft_Descr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAircraft_Descr.Location = New System.Drawing.Point(6, 12)
        Me.lblAircraft_Descr.Name = "lblAircraft_Descr"
        Me.lblAircraft_Descr.Size = New System.Drawing.Size(58, 13)
        Me.lblAircraft_Descr.TabIndex = 0
        Me.lblAircraft_Descr.Text = "Flugzeug"
        '
        'tabFollowOn
        '
        Me.tabFollowOn.AutoScroll = True
        Me.tabFollowOn.Controls.Add(Me.grpOtherFollowOn)
        Me.tabFollowOn.Controls.Add(Me.grpDEPARR)
        Me.tabFollowOn.Location = New System.Drawing.Point(4, 22)
        Me.tabFollowOn.Name = "tabFollowOn"
        Me.tabFollowOn.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFollowOn.Size = New System.Drawing.Size(536, 342)
        Me.tabFollowOn.TabIndex = 2
        Me.tabFollowOn.Text = "Folgemeldungen"
        Me.tabFollowOn.UseVisualStyleBackColor = True
        '
        'grpOtherFollowOn
        '
        Me.grpOtherFollowOn.Controls.Add(Me.cmdDelayMsg_Send)
        Me.grpOtherFollowOn.Controls.Add(Me.txtDelayMsg_MM)
        Me.grpOtherFollowOn.Controls.Add(Me.txtDelayMsg_HH)
        Me.grpOtherFollowOn.Controls.Add(Me.txtDelayMsg_Min)
        Me.grpOtherFollowOn.Controls.Add(Me.lblDelayMsg_Uhr)
        Me.grpOtherFollowOn.Controls.Add(Me.Label11)
        Me.grpOtherFollowOn.Controls.Add(Me.lblDelayMsg_um)
        Me.grpOtherFollowOn.Controls.Add(Me.lblDelayMsg_MinDescr)
        Me.grpOtherFollowOn.Controls.Add(Me.cmdCancelMsg_Send)
        Me.grpOtherFollowOn.Controls.Add(Me.lblDelayMsg_Descr)
        Me.grpOtherFollowOn.Controls.Add(Me.lblCancelMsg_Descr)
        Me.grpOtherFollowOn.Location = New System.Drawing.Point(6, 90)
        Me.grpOtherFollowOn.Name = "grpOtherFollowOn"
        Me.grpOtherFollowOn.Size = New System.Drawing.Size(524, 98)
        Me.grpOtherFollowOn.TabIndex = 1
        Me.grpOtherFollowOn.TabStop = False
        Me.grpOtherFollowOn.Text = "Andere Folgemeldungen"
        '
        'cmdDelayMsg_Send
        '
        Me.cmdDelayMsg_Send.Location = New System.Drawing.Point(362, 61)
        Me.cmdDelayMsg_Send.Name = "cmdDelayMsg_Send"
        Me.cmdDelayMsg_Send.Size = New System.Drawing.Size(75, 23)
        Me.cmdDelayMsg_Send.TabIndex = 10
        Me.cmdDelayMsg_Send.Text = "Verspäten!"
        Me.cmdDelayMsg_Send.UseVisualStyleBackColor = True
        '
        'txtDelayMsg_MM
        '
        Me.txtDelayMsg_MM.Location = New System.Drawing.Point(301, 63)
        Me.txtDelayMsg_MM.MaxLength = 2
        Me.txtDelayMsg_MM.Name = "txtDelayMsg_MM"
        Me.txtDelayMsg_MM.Size = New System.Drawing.Size(25, 20)
        Me.txtDelayMsg_MM.TabIndex = 9
        '
        'txtDelayMsg_HH
        '
        Me.txtDelayMsg_HH.Location = New System.Drawing.Point(270, 63)
        Me.txtDelayMsg_HH.MaxLength = 2
        Me.txtDelayMsg_HH.Name = "txtDelayMsg_HH"
        Me.txtDelayMsg_HH.Size = New System.Drawing.Size(25, 20)
        Me.txtDelayMsg_HH.TabIndex = 8
        '
        'txtDelayMsg_Min
        '
        Me.txtDelayMsg_Min.Location = New System.Drawing.Point(158, 63)
        Me.txtDelayMsg_Min.MaxLength = 3
        Me.txtDelayMsg_Min.Name = "txtDelayMsg_Min"
        Me.txtDelayMsg_Min.Size = New System.Drawing.Size(34, 20)
        Me.txtDelayMsg_Min.TabIndex = 7
        '
        'lblDelayMsg_Uhr
        '
        Me.lblDelayMsg_Uhr.AutoSize = True
        Me.lblDelayMsg_Uhr.Location = New System.Drawing.Point(332, 66)
        Me.lblDelayMsg_Uhr.Name = "lblDelayMsg_Uhr"
        Me.lblDelayMsg_Uhr.Size = New System.Drawing.Size(24, 13)
        Me.lblDelayMsg_Uhr.TabIndex = 6
        Me.lblDelayMsg_Uhr.Text = "Uhr"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(294, 66)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(10, 13)
        Me.Label11.TabIndex = 5
        Me.Label11.Text = ":"
        '
        'lblDelayMsg_um
        '
        Me.lblDelayMsg_um.AutoSize = True
        Me.lblDelayMsg_um.Location = New System.Drawing.Point(131, 66)
        Me.lblDelayMsg_um.Name = "lblDelayMsg_um"
        Me.lblDelayMsg_um.Size = New System.Drawing.Size(21, 13)
        Me.lblDelayMsg_um.TabIndex = 4
        Me.lblDelayMsg_um.Text = "um"
        '
        'lblDelayMsg_MinDescr
        '
        Me.lblDelayMsg_MinDescr.AutoSize = True
        Me.lblDelayMsg_MinDescr.Location = New System.Drawing.Point(198, 66)
        Me.lblDelayMsg_MinDescr.Name = "lblDelayMsg_MinDescr"
        Me.lblDelayMsg_MinDescr.Size = New System.Drawing.Size(66, 13)
        Me.lblDelayMsg_MinDescr.TabIndex = 3
        Me.lblDelayMsg_MinDescr.Text = "Minuten, auf"
        '
        'cmdCancelMsg_Send
        '
        Me.cmdCancelMsg_Send.Location = New System.Drawing.Point(134, 23)
        Me.cmdCancelMsg_Send.Name = "cmdCancelMsg_Send"
        Me.cmdCancelMsg_Send.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancelMsg_Send.TabIndex = 2
        Me.cmdCancelMsg_Send.Text = "Streichen!"
        Me.cmdCancelMsg_Send.UseVisualStyleBackColor = True
        '
        'lblDelayMsg_Descr
        '
        Me.lblDelayMsg_Descr.AutoSize = True
        Me.lblDelayMsg_Descr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDelayMsg_Descr.Location = New System.Drawing.Point(6, 66)
        Me.lblDelayMsg_Descr.Name = "lblDelayMsg_Descr"
        Me.lblDelayMsg_Descr.Size = New System.Drawing.Size(115, 13)
        Me.lblDelayMsg_Descr.TabIndex = 1
        Me.lblDelayMsg_Descr.Text = "Flugplan verspäten"
        '
        'lblCancelMsg_Descr
        '
        Me.lblCancelMsg_Descr.AutoSize = True
        Me.lblCancelMsg_Descr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCancelMsg_Descr.Location = New System.Drawing.Point(6, 28)
        Me.lblCancelMsg_Descr.Name = "lblCancelMsg_Descr"
        Me.lblCancelMsg_Descr.Size = New System.Drawing.Size(111, 13)
        Me.lblCancelMsg_Descr.TabIndex = 0
        Me.lblCancelMsg_Descr.Text = "Flugplan streichen"
        '
        'grpDEPARR
        '
        Me.grpDEPARR.Controls.Add(Me.cmdDEPARR_Send)
        Me.grpDEPARR.Controls.Add(Me.lblDEPARR_Uhr)
        Me.grpDEPARR.Controls.Add(Me.txtDEPARR_MM)
        Me.grpDEPARR.Controls.Add(Me.txtDEPARR_HH)
        Me.grpDEPARR.Controls.Add(Me.lblDEPARR_Ort)
        Me.grpDEPARR.Controls.Add(Me.lblDEPARR_Typ)
        Me.grpDEPARR.Controls.Add(Me.Label12)
        Me.grpDEPARR.Location = New System.Drawing.Point(6, 18)
        Me.grpDEPARR.Name = "grpDEPARR"
        Me.grpDEPARR.Size = New System.Drawing.Size(524, 66)
        Me.grpDEPARR.TabIndex = 0
        Me.grpDEPARR.TabStop = False
        Me.grpDEPARR.Text = "Start-/Landemeldung"
        '
        'cmdDEPARR_Send
        '
        Me.cmdDEPARR_Send.Location = New System.Drawing.Point(337, 24)
        Me.cmdDEPARR_Send.Name = "cmdDEPARR_Send"
        Me.cmdDEPARR_Send.Size = New System.Drawing.Size(75, 23)
        Me.cmdDEPARR_Send.TabIndex = 13
        Me.cmdDEPARR_Send.Text = "Senden!"
        Me.cmdDEPARR_Send.UseVisualStyleBackColor = True
        '
        'lblDEPARR_Uhr
        '
        Me.lblDEPARR_Uhr.AutoSize = True
        Me.lblDEPARR_Uhr.Location = New System.Drawing.Point(307, 29)
        Me.lblDEPARR_Uhr.Name = "lblDEPARR_Uhr"
        Me.lblDEPARR_Uhr.Size = New System.Drawing.Size(24, 13)
        Me.lblDEPARR_Uhr.TabIndex = 12
        Me.lblDEPARR_Uhr.Text = "Uhr"
        '
        'txtDEPARR_MM
        '
        Me.txtDEPARR_MM.Location = New System.Drawing.Point(276, 26)
        Me.txtDEPARR_MM.MaxLength = 2
        Me.txtDEPARR_MM.Name = "txtDEPARR_MM"
        Me.txtDEPARR_MM.Size = New System.Drawing.Size(25, 20)
        Me.txtDEPARR_MM.TabIndex = 11
        '
        'txtDEPARR_HH
        '
        Me.txtDEPARR_HH.Location = New System.Drawing.Point(245, 26)
        Me.txtDEPARR_HH.MaxLength = 2
        Me.txtDEPARR_HH.Name = "txtDEPARR_HH"
        Me.txtDEPARR_HH.Size = New System.Drawing.Size(25, 20)
        Me.txtDEPARR_HH.TabIndex = 9
        '
        'lblDEPARR_Ort
        '
        Me.lblDEPARR_Ort.AutoSize = True
        Me.lblDEPARR_Ort.Location = New System.Drawing.Point(131, 29)
        Me.lblDEPARR_Ort.Name = "lblDEPARR_Ort"
        Me.lblDEPARR_Ort.Size = New System.Drawing.Size(108, 13)
        Me.lblDEPARR_Ort.TabIndex = 1
        Me.lblDEPARR_Ort.Text = "gestartet in EDXX um"
        '
        'lblDEPARR_Typ
        '
        Me.lblDEPARR_Typ.AutoSize = True
        Me.lblDEPARR_Typ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDEPARR_Typ.Location = New System.Drawing.Point(6, 29)
        Me.lblDEPARR_Typ.Name = "lblDEPARR_Typ"
        Me.lblDEPARR_Typ.Size = New System.Drawing.Size(106, 13)
        Me.lblDEPARR_Typ.TabIndex = 0
        Me.lblDEPARR_Typ.Text = "Ausweichlandung"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(269, 29)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(10, 13)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = ":"
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStatus.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(360, 7)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(195, 23)
        Me.lblStatus.TabIndex = 1
        Me.lblStatus.Text = "STATUS STATUS STATUS"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmFPLInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(564, 388)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFPLInfo"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "[Callsign]"
        Me.TabControl1.ResumeLayout(False)
        Me.tabTimes.ResumeLayout(False)
        Me.tabTimes.PerformLayout()
        Me.tabSlot.ResumeLayout(False)
        Me.tabSlot.PerformLayout()
        Me.tabAircraft.ResumeLayout(False)
        Me.tabAircraft.PerformLayout()
        Me.tabFollowOn.ResumeLayout(False)
        Me.grpOtherFollowOn.ResumeLayout(False)
        Me.grpOtherFollowOn.PerformLayout()
        Me.grpDEPARR.ResumeLayout(False)
        Me.grpDEPARR.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabTimes As System.Windows.Forms.TabPage
    Friend WithEvents tabAircraft As System.Windows.Forms.TabPage
    Friend WithEvents tabFollowOn As System.Windows.Forms.TabPage
    Friend WithEvents lblADES_Descr As System.Windows.Forms.Label
    Friend WithEvents lblADEP_Descr As System.Windows.Forms.Label
    Friend WithEvents lblRoute_Descr As System.Windows.Forms.Label
    Friend WithEvents lblEET_Descr As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblADES_Land As System.Windows.Forms.Label
    Friend WithEvents lblADEP_Land As System.Windows.Forms.Label
    Friend WithEvents lblADES_Name As System.Windows.Forms.Label
    Friend WithEvents lblADEP_Name As System.Windows.Forms.Label
    Friend WithEvents lblADES As System.Windows.Forms.Label
    Friend WithEvents lblADEP As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblDistance_NM As System.Windows.Forms.Label
    Friend WithEvents lblDistance As System.Windows.Forms.Label
    Friend WithEvents lblEET As System.Windows.Forms.Label
    Friend WithEvents lblATA As System.Windows.Forms.Label
    Friend WithEvents lblATOT As System.Windows.Forms.Label
    Friend WithEvents lblCTOT As System.Windows.Forms.Label
    Friend WithEvents lblETOT As System.Windows.Forms.Label
    Friend WithEvents lblEOBT As System.Windows.Forms.Label
    Friend WithEvents lblDistance_Descr As System.Windows.Forms.Label
    Friend WithEvents tabSlot As System.Windows.Forms.TabPage
    Friend WithEvents lblATA_Info As System.Windows.Forms.Label
    Friend WithEvents lblFlightRules_Info As System.Windows.Forms.Label
    Friend WithEvents lblFlightRules As System.Windows.Forms.Label
    Friend WithEvents lblFlightRules_Descr As System.Windows.Forms.Label
    Friend WithEvents lblWTC_Descr As System.Windows.Forms.Label
    Friend WithEvents lblWTC As System.Windows.Forms.Label
    Friend WithEvents lblGeneral_Descr As System.Windows.Forms.Label
    Friend WithEvents lblAircraft As System.Windows.Forms.Label
    Friend WithEvents lblAircraft_Name As System.Windows.Forms.Label
    Friend WithEvents lblAircraft_Descr As System.Windows.Forms.Label
    Friend WithEvents lblSSR As System.Windows.Forms.Label
    Friend WithEvents lblAirline_Descr As System.Windows.Forms.Label
    Friend WithEvents lblSSR_Descr As System.Windows.Forms.Label
    Friend WithEvents lblATC As System.Windows.Forms.Label
    Friend WithEvents lblATC_Descr As System.Windows.Forms.Label
    Friend WithEvents lblExempt As System.Windows.Forms.Label
    Friend WithEvents lblExempt_Descr As System.Windows.Forms.Label
    Friend WithEvents lblEndurance_Min As System.Windows.Forms.Label
    Friend WithEvents lblFlightType_Name As System.Windows.Forms.Label
    Friend WithEvents lblFlightType As System.Windows.Forms.Label
    Friend WithEvents lblEndurance As System.Windows.Forms.Label
    Friend WithEvents lblPOB As System.Windows.Forms.Label
    Friend WithEvents lblPIC As System.Windows.Forms.Label
    Friend WithEvents lblPIC_Descr As System.Windows.Forms.Label
    Friend WithEvents lblEndurance_Descr As System.Windows.Forms.Label
    Friend WithEvents lblPOB_Descr As System.Windows.Forms.Label
    Friend WithEvents lblFlightType_Descr As System.Windows.Forms.Label
    Friend WithEvents lblAirline_Country As System.Windows.Forms.Label
    Friend WithEvents lblAirline As System.Windows.Forms.Label
    Friend WithEvents lblAirline_Name As System.Windows.Forms.Label
    Friend WithEvents lblRMK As System.Windows.Forms.Label
    Friend WithEvents lblRMK_Descr As System.Windows.Forms.Label
    Friend WithEvents lblCrewContact_Descr As System.Windows.Forms.Label
    Friend WithEvents lblCrewContact As System.Windows.Forms.Label
    Friend WithEvents lblRegReason As System.Windows.Forms.Label
    Friend WithEvents lblReg As System.Windows.Forms.Label
    Friend WithEvents lblDelay_Descr As System.Windows.Forms.Label
    Friend WithEvents lblReg_Descr As System.Windows.Forms.Label
    Friend WithEvents lblRegReason_Descr As System.Windows.Forms.Label
    Friend WithEvents lblDelay As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblCTOT2 As System.Windows.Forms.Label
    Friend WithEvents lblCTOT2_Info As System.Windows.Forms.Label
    Friend WithEvents lblCTOT2_Descr As System.Windows.Forms.Label
    Friend WithEvents lblAlternate2_Name As System.Windows.Forms.Label
    Friend WithEvents lblAlternate1_Name As System.Windows.Forms.Label
    Friend WithEvents lblAlternate2 As System.Windows.Forms.Label
    Friend WithEvents lblAlternate1 As System.Windows.Forms.Label
    Friend WithEvents lblAlternate1_Descr As System.Windows.Forms.Label
    Friend WithEvents lblAlternate2_Descr As System.Windows.Forms.Label
    Friend WithEvents lblDivArr_Name As System.Windows.Forms.Label
    Friend WithEvents lblDivArr As System.Windows.Forms.Label
    Friend WithEvents lblDivArr_Descr As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents grpOtherFollowOn As System.Windows.Forms.GroupBox
    Friend WithEvents grpDEPARR As System.Windows.Forms.GroupBox
    Friend WithEvents cmdDelayMsg_Send As System.Windows.Forms.Button
    Friend WithEvents txtDelayMsg_MM As System.Windows.Forms.TextBox
    Friend WithEvents txtDelayMsg_HH As System.Windows.Forms.TextBox
    Friend WithEvents txtDelayMsg_Min As System.Windows.Forms.TextBox
    Friend WithEvents lblDelayMsg_Uhr As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblDelayMsg_um As System.Windows.Forms.Label
    Friend WithEvents lblDelayMsg_MinDescr As System.Windows.Forms.Label
    Friend WithEvents cmdCancelMsg_Send As System.Windows.Forms.Button
    Friend WithEvents lblDelayMsg_Descr As System.Windows.Forms.Label
    Friend WithEvents lblCancelMsg_Descr As System.Windows.Forms.Label
    Friend WithEvents cmdDEPARR_Send As System.Windows.Forms.Button
    Friend WithEvents lblDEPARR_Uhr As System.Windows.Forms.Label
    Friend WithEvents txtDEPARR_MM As System.Windows.Forms.TextBox
    Friend WithEvents txtDEPARR_HH As System.Windows.Forms.TextBox
    Friend WithEvents lblDEPARR_Ort As System.Windows.Forms.Label
    Friend WithEvents lblDEPARR_Typ As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblRoute As System.Windows.Forms.TextBox
End Class
