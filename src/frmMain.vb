' Runs the main flight-plan window, which holds the flight list, the grid and the display and
' filter options, and starts the splash and InitForm threads that build the form. The filter,
' list-mode and time-zone handlers share one pattern: under FlightLOCK they reset dLastUpdate to
' the start value for the current list mode and empty both xFlightList and the grid rows, then
' under TimerLOCK they move dNextPoll. Settings go to SetParameter on a new background thread, and
' the related menu items are disabled first. When the licence starts with "DEMO-", those settings
' calls are skipped.
Imports System.Timers
Imports System.Threading.Thread
Imports Microsoft.Win32
Imports System.ServiceModel.Dispatcher
Imports System.ServiceModel
Imports System.Threading
Imports System.Runtime.Serialization.Formatters.Binary

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' xThread runs InitForm, xSplashThread shows the splash, and xOtherThread runs one
    ''' SetParameter call; each is replaced by a new thread whenever that step starts again.
    ''' </summary>
    Dim xThread As Threading.Thread
    Dim xSplashThread As Threading.Thread
    Dim xOtherThread As Threading.Thread
    ''' <summary>
    ''' Flights shown in the grid, keyed by string; it is cleared together with the FlightPlans rows
    ''' under FlightLOCK whenever a filter or list mode changes.
    ''' </summary>
    Dim xFlightList As Dictionary(Of String, FPLM.QueryResultFM_Flight)
    Dim xVFR As frmVFRPlan
    ''' <summary>
    ''' Licence key from the command line, or "DEMO-" followed by a new GUID in demo mode; handlers
    ''' test it with Like "DEMO-*" to skip sending settings.
    ''' </summary>
    Dim cLicense As String
    ''' <summary>
    ''' bDispUTC is True for UTC and False for local time, bDispECET is True for the BMCT/ECET item
    ''' and False for the SR/SS item, and bShowAllFPL is True for all flight plans of the day and
    ''' False for active ones only.
    ''' </summary>
    Dim bDispUTC, bDispECET, bShowAllFPL As Boolean
    ''' <summary>
    ''' Set to 0, 1, 2 or 3 by the NoCountry, IntCountry, NonEU and NonSch items, in that order.
    ''' </summary>
    Dim nCountryFilter As Integer
    Dim bALTNFilter As Boolean
    Dim cLoginPW As String
    Dim bPasswordOK As Boolean
    ''' <summary>
    ''' Compared with the layout string built when columns are saved; an equal string means nothing
    ''' is sent.
    ''' </summary>
    Dim cStartupColInfo As String
    Dim cStartupWindowPos As String
    Dim nErrorCounter As Integer
    Dim xAFTNClient As clsAFTNMsg

    Friend ReadOnly Property AFTNClient() As clsAFTNMsg
        Get
            Return xAFTNClient
        End Get
    End Property

    Friend ReadOnly Property LocalICAO() As String
        Get
            Return cLocalICAO
        End Get
    End Property

    Friend ReadOnly Property DispUTC() As Boolean
        Get
            Return bDispUTC
        End Get
    End Property

    Friend ReadOnly Property SystemDateTime() As Date
        Get
            Return dSystemDateTime
        End Get
    End Property

    ''' <summary>
    ''' Set by frmSettings with the new password hash; EinstellungenToolStripMenuItem_Click sends it.
    ''' </summary>
    Friend WriteOnly Property NewPW() As String
        Set(value As String)
            cNewPasswort = value
        End Set
    End Property

    ''' <summary>
    ''' Set by the splash once the password is right or the demo is started; polling waits for it.
    ''' </summary>
    Friend WriteOnly Property PasswortOK() As Boolean
        Set(value As Boolean)
            bPasswordOK = value
        End Set
    End Property


    ''' <summary>
    ''' Start value reset by the list handlers, guarded by FlightLOCK: 1999-12-30 while all flight
    ''' plans of the day are shown, 1899-12-30 while only active ones are.
    ''' </summary>
    Dim dLastUpdate As Date
    ''' <summary>
    ''' Time the next poll is due, written under TimerLOCK; Now.AddSeconds(0) makes it due at once.
    ''' </summary>
    Dim dNextPoll As Date
    ''' <summary>
    ''' Set True at start-up, on each restart and on each time-zone switch.
    ''' </summary>
    Dim bRequestFollowOn As Boolean
    Dim cNewPasswort As String
    ''' <summary>
    ''' FlightLOCK guards xFlightList, the grid rows, dLastUpdate and the list filters; TimerLOCK
    ''' guards dNextPoll.
    ''' </summary>
    Dim FlightLOCK As Object
    Dim TimerLOCK As Object
    ''' <summary>
    ''' Stopped at the start of each restart; per the note in frmMain_Load it is started again by
    ''' InitForm_Final.
    ''' </summary>
    Private WithEvents aTimer As Timers.Timer

    Friend WithEvents SpaltenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AktuelleSpaltenformatierungSpeichernToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents StandardWiederherstellenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ColHeaderMenu As ContextMenuStrip
    Friend WithEvents NoCountryToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents IntCountryToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NonEUToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NonSchToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ALTNMenuItem As ToolStripMenuItem
    Friend WithEvents NoALTNMenuItem As ToolStripMenuItem

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The lock objects must exist before any handler runs SyncLock, because SyncLock on
        ' Nothing throws.
        FlightLOCK = New Object : TimerLOCK = New Object : AftnLOCK = New Object
        xFlightList = New Dictionary(Of String, FPLM.QueryResultFM_Flight)
        ' Ticks every second for the clock label; InitForm_Final starts it. The ticks run on the
        ' UI thread, as the grid cells they write may only be touched there.
        aTimer = New Timers.Timer(1000) With {.SynchronizingObject = Me}
        ' Empty means no new password was chosen; EinstellungenToolStripMenuItem_Click tests its
        ' length.
        cNewPasswort = ""
        ' The same defaults as the checked menu items: Nur aktive FPL, Kein Länderfilter,
        ' Alternates einblenden.
        bShowAllFPL = False : bALTNFilter = True : nCountryFilter = 0
        ' Matches the default bShowAllFPL = False, so this is the active-only start value.
        dLastUpdate = DateSerial(1899, 12, 30)
        cLocalMAC = GetMacAddress()
        FPLQuery = GetFPLM_Client()
    End Sub

    ''' <summary>
    ''' The licence key is the first command-line argument; without one the program starts in demo
    ''' mode. The threads start once the window is shown, so their Invoke calls reach the UI thread.
    ''' </summary>
    Private Sub frmMain_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' With no argument there is no licence; the demo handler starts its own splash and
        ' InitForm threads, so none are started here.
        If My.Application.CommandLineArgs.Count = 0 Then
            DemoModusToolStripMenuItem_Click(DemoModusToolStripMenuItem, EventArgs.Empty)
            Exit Sub
        End If
        cLicense = My.Application.CommandLineArgs(0)
        bRequestFollowOn = True
        ' The splash and InitForm start at the same time on separate threads.
        xSplashThread = New Threading.Thread(Sub() ShowSplash(""))
        xSplashThread.Start()
        xThread = New Threading.Thread(Sub() InitForm())
        xThread.Start()
    End Sub

    ''' <summary>
    ''' The program ends with its main window. Under Mono, Application.Exit called inside a modal
    ''' dialog (the splash) ends only that dialog's message loop, and the main loop waits on for a
    ''' quit addressed to the window that is gone; once the UI thread is idle, this ends it.
    ''' </summary>
    Private Sub frmMain_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Dim xUIThread As Threading.Thread = Threading.Thread.CurrentThread
        My.Application.ApplicationContext.MainForm = Nothing
        ' The handler ends a message loop only when it is raised on the UI thread captured above.
        AddHandler Application.Idle, Sub() If Threading.Thread.CurrentThread Is xUIThread Then Application.ExitThread()
    End Sub

    Private Sub NoALTNMenuItem_Click(sender As Object, e As EventArgs) Handles NoALTNMenuItem.Click
        ' Only a click that leaves this item checked changes anything; unchecking it leaves the
        ' filter and the list as they are.
        If NoALTNMenuItem.CheckState = CheckState.Checked Then
            ALTNMenuItem.CheckState = CheckState.Unchecked
            SyncLock FlightLOCK
                If bShowAllFPL Then
                    ' dLastUpdate, the filter flag and the list are changed in one FlightLOCK
                    ' block, so no other holder of the lock sees a mix of old and new state.
                    dLastUpdate = DateSerial(1999, 12, 30)
                Else
                    dLastUpdate = DateSerial(1899, 12, 30)
                End If
                ' False while No-ALTN is checked; ALTNMenuItem_Click sets it True.
                bALTNFilter = False
                xFlightList.Clear()
                FlightPlans.Rows.Clear()
            End SyncLock
            If cLicense Like "DEMO-*" Then
                SyncLock TimerLOCK
                    dNextPoll = Now.AddSeconds(0)
                End SyncLock
            Else
                SyncLock TimerLOCK
                    dNextPoll = Now.AddSeconds(0)
                End SyncLock
            End If

        End If
    End Sub

    ''' <summary>
    ''' Mirrors NoALTNMenuItem_Click, with bALTNFilter set True.
    ''' </summary>
    Private Sub ALTNMenuItem_Click(sender As Object, e As EventArgs) Handles ALTNMenuItem.Click
        If ALTNMenuItem.CheckState = CheckState.Checked Then
            NoALTNMenuItem.CheckState = CheckState.Unchecked
            SyncLock FlightLOCK
                If bShowAllFPL Then
                    dLastUpdate = DateSerial(1999, 12, 30)
                Else
                    dLastUpdate = DateSerial(1899, 12, 30)
                End If
                bALTNFilter = True
                xFlightList.Clear()
                FlightPlans.Rows.Clear()
            End SyncLock
            SyncLock TimerLOCK
                dNextPoll = Now.AddSeconds(0)
            End SyncLock
        End If
    End Sub

    ''' <summary>
    ''' "Alle FPL des Tages" and "Nur aktive FPL" set bShowAllFPL; one of the two stays checked.
    ''' </summary>
    Private Sub AlleFPLDesTagesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AlleFPLDesTagesToolStripMenuItem.Click
        If AlleFPLDesTagesToolStripMenuItem.CheckState = CheckState.Checked Then
            NurAktiveFPLToolStripMenuItem.CheckState = CheckState.Unchecked
            SyncLock FlightLOCK
                bShowAllFPL = True
                ' 1999-12-30 marks the all-of-day mode; NurAktiveFPLToolStripMenuItem_Click uses
                ' 1899-12-30.
                dLastUpdate = DateSerial(1999, 12, 30)
                xFlightList.Clear()
                FlightPlans.Rows.Clear()
            End SyncLock
            SyncLock TimerLOCK
                dNextPoll = Now.AddSeconds(0)
            End SyncLock
        Else
            ' Clicking the checked item unchecks it, so it is checked again here and one of the
            ' two list modes stays checked.
            AlleFPLDesTagesToolStripMenuItem.CheckState = CheckState.Checked
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the all-of-day handler, setting bShowAllFPL False and the active-only start value.
    ''' </summary>
    Private Sub NurAktiveFPLToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NurAktiveFPLToolStripMenuItem.Click
        If NurAktiveFPLToolStripMenuItem.CheckState = CheckState.Checked Then
            AlleFPLDesTagesToolStripMenuItem.CheckState = CheckState.Unchecked
            SyncLock FlightLOCK
                bShowAllFPL = False
                dLastUpdate = DateSerial(1899, 12, 30)
                xFlightList.Clear()
                FlightPlans.Rows.Clear()
            End SyncLock
            SyncLock TimerLOCK
                dNextPoll = Now.AddSeconds(0)
            End SyncLock
        Else
            NurAktiveFPLToolStripMenuItem.CheckState = CheckState.Checked
        End If
    End Sub

    Private Sub NoCountryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NoCountryToolStripMenuItem.Click
        If NoCountryToolStripMenuItem.CheckState = CheckState.Checked Then
            IntCountryToolStripMenuItem.CheckState = CheckState.Unchecked
            NonEUToolStripMenuItem.CheckState = CheckState.Unchecked
            NonSchToolStripMenuItem.CheckState = CheckState.Unchecked
            SyncLock FlightLOCK
                If bShowAllFPL Then
                    dLastUpdate = DateSerial(1999, 12, 30)
                Else
                    dLastUpdate = DateSerial(1899, 12, 30)
                End If
                ' Each country item writes its own code: 0 here, then 1, 2 and 3 in the three
                ' handlers below.
                nCountryFilter = 0
                xFlightList.Clear()
                FlightPlans.Rows.Clear()
            End SyncLock
            If cLicense Like "DEMO-*" Then
                SyncLock TimerLOCK
                    dNextPoll = Now.AddSeconds(0)
                End SyncLock
            Else
                SyncLock TimerLOCK
                    dNextPoll = Now.AddSeconds(0)
                End SyncLock
            End If

        End If
    End Sub

    Private Sub IntCountryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IntCountryToolStripMenuItem.Click
        If IntCountryToolStripMenuItem.CheckState = CheckState.Checked Then
            NoCountryToolStripMenuItem.CheckState = CheckState.Unchecked
            NonEUToolStripMenuItem.CheckState = CheckState.Unchecked
            NonSchToolStripMenuItem.CheckState = CheckState.Unchecked
            SyncLock FlightLOCK
                If bShowAllFPL Then
                    dLastUpdate = DateSerial(1999, 12, 30)
                Else
                    dLastUpdate = DateSerial(1899, 12, 30)
                End If
                nCountryFilter = 1
                xFlightList.Clear()
                FlightPlans.Rows.Clear()
            End SyncLock
            If cLicense Like "DEMO-*" Then
                SyncLock TimerLOCK
                    dNextPoll = Now.AddSeconds(0)
                End SyncLock
            Else
                SyncLock TimerLOCK
                    dNextPoll = Now.AddSeconds(0)
                End SyncLock
            End If

        End If
    End Sub

    ''' <summary>
    ''' Same steps as NoCountry, with code 2; the other three items are unchecked, so at most one
    ''' country item stays checked.
    ''' </summary>
    Private Sub NonEUToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NonEUToolStripMenuItem.Click
        If NonEUToolStripMenuItem.CheckState = CheckState.Checked Then
            IntCountryToolStripMenuItem.CheckState = CheckState.Unchecked
            NoCountryToolStripMenuItem.CheckState = CheckState.Unchecked
            NonSchToolStripMenuItem.CheckState = CheckState.Unchecked
            SyncLock FlightLOCK
                If bShowAllFPL Then
                    dLastUpdate = DateSerial(1999, 12, 30)
                Else
                    dLastUpdate = DateSerial(1899, 12, 30)
                End If
                nCountryFilter = 2
                xFlightList.Clear()
                FlightPlans.Rows.Clear()
            End SyncLock
            If cLicense Like "DEMO-*" Then
                SyncLock TimerLOCK
                    dNextPoll = Now.AddSeconds(0)
                End SyncLock
            Else
                SyncLock TimerLOCK
                    dNextPoll = Now.AddSeconds(0)
                End SyncLock
            End If

        End If
    End Sub

    Private Sub NonSchToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NonSchToolStripMenuItem.Click
        If NonSchToolStripMenuItem.CheckState = CheckState.Checked Then
            IntCountryToolStripMenuItem.CheckState = CheckState.Unchecked
            NonEUToolStripMenuItem.CheckState = CheckState.Unchecked
            NoCountryToolStripMenuItem.CheckState = CheckState.Unchecked
            SyncLock FlightLOCK
                If bShowAllFPL Then
                    dLastUpdate = DateSerial(1999, 12, 30)
                Else
                    dLastUpdate = DateSerial(1899, 12, 30)
                End If
                nCountryFilter = 3
                xFlightList.Clear()
                FlightPlans.Rows.Clear()
            End SyncLock
            If cLicense Like "DEMO-*" Then
                SyncLock TimerLOCK
                    dNextPoll = Now.AddSeconds(0)
                End SyncLock
            Else
                SyncLock TimerLOCK
                    dNextPoll = Now.AddSeconds(0)
                End SyncLock
            End If

        End If
    End Sub

    Private Sub AnzeigeInLokalzeitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AnzeigeInLokalzeitToolStripMenuItem.Click
        If AnzeigeInLokalzeitToolStripMenuItem.CheckState = CheckState.Checked Then
            AnzeigeInUTCToolStripMenuItem.CheckState = CheckState.Unchecked
            ' An open xVFR window is closed before the time base changes; a window already
            ' disposed is left alone.
            If Not IsNothing(xVFR) Then
                If Not xVFR.IsDisposed Then
                    xVFR.Close()
                End If
            End If
            bDispUTC = False
            Set_SRSS()
            SyncLock FlightLOCK
                If bShowAllFPL Then
                    dLastUpdate = DateSerial(1999, 12, 30)
                Else
                    dLastUpdate = DateSerial(1899, 12, 30)
                End If
                ' A time-zone switch sets bRequestFollowOn, as start-up does.
                bRequestFollowOn = True
                xFlightList.Clear()
                FlightPlans.Rows.Clear()
            End SyncLock
            If cLicense Like "DEMO-*" Then
                SyncLock TimerLOCK
                    dNextPoll = Now.AddSeconds(0)
                End SyncLock
            Else
                ' These six items are disabled before SetParameter starts on its own thread, so no
                ' second settings call can be started from them meanwhile.
                AnzeigeInLokalzeitToolStripMenuItem.Enabled = False
                AnzeigeInUTCToolStripMenuItem.Enabled = False
                AnzeigeBMCTECETToolStripMenuItem.Enabled = False
                AnzeigeSRSSToolStripMenuItem.Enabled = False
                AktuelleSpaltenformatierungSpeichernToolStripMenuItem.Enabled = False
                StandardWiederherstellenToolStripMenuItem.Enabled = False
                ' The setting is sent as the text "False" or "True".
                xOtherThread = New Threading.Thread(Sub() SetParameter("DISPUTC", "False"))
                xOtherThread.Start()
                SyncLock TimerLOCK
                    ' With a real licence the next poll waits 20 seconds while the SetParameter
                    ' thread runs; in demo mode nothing is sent and the poll is due at once.
                    dNextPoll = Now.AddSeconds(20)
                End SyncLock
            End If

        ElseIf AnzeigeInLokalzeitToolStripMenuItem.CheckState = CheckState.Unchecked Then
            ' A click on the checked item unchecks it; checking it again keeps one time base
            ' selected.
            AnzeigeInLokalzeitToolStripMenuItem.CheckState = CheckState.Checked
        End If
    End Sub

    Private Sub AnzeigeInUTCToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AnzeigeInUTCToolStripMenuItem.Click
        If AnzeigeInUTCToolStripMenuItem.CheckState = CheckState.Checked Then
            AnzeigeInLokalzeitToolStripMenuItem.CheckState = CheckState.Unchecked
            If Not IsNothing(xVFR) Then
                If Not xVFR.IsDisposed Then
                    xVFR.Close()
                End If
            End If
            bDispUTC = True
            Set_SRSS()
            SyncLock FlightLOCK
                If bShowAllFPL Then
                    dLastUpdate = DateSerial(1999, 12, 30)
                Else
                    dLastUpdate = DateSerial(1899, 12, 30)
                End If
                bRequestFollowOn = True
                xFlightList.Clear()
                FlightPlans.Rows.Clear()
            End SyncLock
            If cLicense Like "DEMO-*" Then
                SyncLock TimerLOCK
                    dNextPoll = Now.AddSeconds(0)
                End SyncLock
            Else
                AnzeigeInLokalzeitToolStripMenuItem.Enabled = False
                AnzeigeInUTCToolStripMenuItem.Enabled = False
                AnzeigeBMCTECETToolStripMenuItem.Enabled = False
                AnzeigeSRSSToolStripMenuItem.Enabled = False
                AktuelleSpaltenformatierungSpeichernToolStripMenuItem.Enabled = False
                StandardWiederherstellenToolStripMenuItem.Enabled = False
                xOtherThread = New Threading.Thread(Sub() SetParameter("DISPUTC", "True"))
                xOtherThread.Start()
                SyncLock TimerLOCK
                    dNextPoll = Now.AddSeconds(20)
                End SyncLock
            End If

        ElseIf AnzeigeInUTCToolStripMenuItem.CheckState = CheckState.Unchecked Then
            AnzeigeInUTCToolStripMenuItem.CheckState = CheckState.Checked
        End If
    End Sub

    ''' <summary>
    ''' Sets bDispECET False and calls Set_SRSS; with a real licence the choice is also sent as
    ''' DISPECET.
    ''' </summary>
    Private Sub AnzeigeSRSSToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AnzeigeSRSSToolStripMenuItem.Click
        If AnzeigeSRSSToolStripMenuItem.CheckState = CheckState.Checked Then
            AnzeigeBMCTECETToolStripMenuItem.CheckState = CheckState.Unchecked
            bDispECET = False
            Set_SRSS()
            ' In demo mode the display changes locally only, and the menu items stay enabled.
            If cLicense Like "DEMO-*" Then Exit Sub
            AnzeigeInLokalzeitToolStripMenuItem.Enabled = False
            AnzeigeInUTCToolStripMenuItem.Enabled = False
            AnzeigeBMCTECETToolStripMenuItem.Enabled = False
            AnzeigeSRSSToolStripMenuItem.Enabled = False
            AktuelleSpaltenformatierungSpeichernToolStripMenuItem.Enabled = False
            StandardWiederherstellenToolStripMenuItem.Enabled = False
            xOtherThread = New Threading.Thread(Sub() SetParameter("DISPECET", "False"))
            xOtherThread.Start()
        ElseIf AnzeigeSRSSToolStripMenuItem.CheckState = CheckState.Unchecked Then
            AnzeigeSRSSToolStripMenuItem.CheckState = CheckState.Checked
        End If
    End Sub

    Private Sub AnzeigeBMCTECETToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AnzeigeBMCTECETToolStripMenuItem.Click
        If AnzeigeBMCTECETToolStripMenuItem.CheckState = CheckState.Checked Then
            AnzeigeSRSSToolStripMenuItem.CheckState = CheckState.Unchecked
            bDispECET = True
            Set_SRSS()
            If cLicense Like "DEMO-*" Then Exit Sub
            AnzeigeInLokalzeitToolStripMenuItem.Enabled = False
            AnzeigeInUTCToolStripMenuItem.Enabled = False
            AnzeigeBMCTECETToolStripMenuItem.Enabled = False
            AnzeigeSRSSToolStripMenuItem.Enabled = False
            AktuelleSpaltenformatierungSpeichernToolStripMenuItem.Enabled = False
            StandardWiederherstellenToolStripMenuItem.Enabled = False
            xOtherThread = New Threading.Thread(Sub() SetParameter("DISPECET", "True"))
            xOtherThread.Start()
        ElseIf AnzeigeBMCTECETToolStripMenuItem.CheckState = CheckState.Unchecked Then
            AnzeigeBMCTECETToolStripMenuItem.CheckState = CheckState.Checked
        End If
    End Sub

    ''' <summary>
    ''' Needs a real licence; in demo mode the click does nothing.
    ''' </summary>
    Private Sub StandardWiederherstellenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StandardWiederherstellenToolStripMenuItem.Click
        If cLicense Like "DEMO-*" Then Exit Sub
        aTimer.Stop()
        ' Unlike the other settings handlers, this SetParameter call runs on the UI thread and
        ' returns before the restart begins.
        SetParameter("COLUMNS", "STANDARD")
        ' Cleared so that, as at start-up, the restarted form waits for the splash to set
        ' PasswortOK again.
        bPasswordOK = False
        bRequestFollowOn = True
        SyncLock FlightLOCK
            If bShowAllFPL Then
                dLastUpdate = DateSerial(1999, 12, 30)
            Else
                dLastUpdate = DateSerial(1899, 12, 30)
            End If
            xFlightList.Clear()
            GridDelete(FlightPlans)
        End SyncLock
        ' The same splash and InitForm pair as frmMain_Shown, started again after the list and
        ' grid were emptied.
        xSplashThread = New Threading.Thread(Sub() ShowSplash(""))
        xSplashThread.Start()
        xThread = New Threading.Thread(Sub() InitForm())
        xThread.Start()
        SyncLock TimerLOCK
            dNextPoll = Now.AddSeconds(0)
        End SyncLock
    End Sub

    Private Sub AktuelleSpaltenformatierungSpeichernToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AktuelleSpaltenformatierungSpeichernToolStripMenuItem.Click
        If cLicense Like "DEMO-*" Then Exit Sub
        Dim cInfo As String = ""
        ' Builds Name/Width/DisplayIndex entries joined by "|", skipping SortCol, FPLInfo,
        ' SendDEPARR and any column with a negative DisplayIndex. For example, ColA at width 80
        ' and index 0 with ColB at width 60 and index 1 give "ColA/80/0|ColB/60/1".
        For Each xCol As DataGridViewColumn In FlightPlans.Columns
            If Not (xCol.Name = "SortCol") AndAlso Not (xCol.Name = "FPLInfo") AndAlso Not (xCol.Name = "SendDEPARR") AndAlso xCol.DisplayIndex >= 0 Then
                cInfo = cInfo & IIf(cInfo.Length > 0, "|", "") & xCol.Name & "/" & xCol.Width & "/" & xCol.DisplayIndex
            End If
        Next
        ' Nothing is sent for an empty layout or for one equal to cStartupColInfo.
        If cInfo.Length > 0 AndAlso Not (cInfo = cStartupColInfo) Then
            AnzeigeInLokalzeitToolStripMenuItem.Enabled = False
            AnzeigeInUTCToolStripMenuItem.Enabled = False
            AnzeigeBMCTECETToolStripMenuItem.Enabled = False
            AnzeigeSRSSToolStripMenuItem.Enabled = False
            AktuelleSpaltenformatierungSpeichernToolStripMenuItem.Enabled = False
            StandardWiederherstellenToolStripMenuItem.Enabled = False
            ' The lambda captures the local cInfo, which does not change after this point.
            xOtherThread = New Threading.Thread(Sub() SetParameter("COLUMNS", cInfo))
            xOtherThread.Start()
        End If
    End Sub

    Private Sub HideColMenuItem_Click(sender As Object, e As EventArgs) Handles HideColMenuItem.Click
        ' The column index comes from the Tag of the header menu's first item. A Tag of Nothing
        ' converts to 0 and removes the first column, and an index outside the columns throws.
        FlightPlans.Columns.Remove(FlightPlans.Columns.Item(CInt(ColHeaderMenu.Items.Item(0).Tag)))
    End Sub

    Private Sub StandardSortierungToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StandardSortierungToolStripMenuItem.Click
        GridSort("*STD")
    End Sub

    Private Sub HilfeToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles HilfeToolStripMenuItem1.Click
        Dim startInfo As New System.Diagnostics.ProcessStartInfo("https://www.vendor.example/flugplan-manager/online-doku/")
        OpenAddress(startInfo)
    End Sub

    Private Sub DemoModusToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DemoModusToolStripMenuItem.Click
        ' Stopped first; the restart below starts it again through InitForm.
        aTimer.Stop()
        ' A new GUID after "DEMO-" gives each demo session its own key, and the prefix makes every
        ' Like "DEMO-*" test true.
        cLicense = "DEMO-" & System.Guid.NewGuid.ToString
        ' In demo mode the demo, settings and column menus are disabled.
        DemoModusToolStripMenuItem.Enabled = False
        EinstellungenToolStripMenuItem.Enabled = False
        SpaltenToolStripMenuItem.Enabled = False
        bPasswordOK = False
        bRequestFollowOn = True
        SyncLock FlightLOCK
            If bShowAllFPL Then
                dLastUpdate = DateSerial(1999, 12, 30)
            Else
                dLastUpdate = DateSerial(1899, 12, 30)
            End If
            xFlightList.Clear()
            GridDelete(FlightPlans)
        End SyncLock
        xSplashThread = New Threading.Thread(Sub() ShowSplash(""))
        xSplashThread.Start()
        xThread = New Threading.Thread(Sub() InitForm())
        xThread.Start()
        SyncLock TimerLOCK
            dNextPoll = Now.AddSeconds(0)
        End SyncLock
    End Sub

    Private Sub BeendenToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles BeendenToolStripMenuItem1.Click
        Application.Exit()
    End Sub

    Private Sub EinstellungenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EinstellungenToolStripMenuItem.Click
        ' Cleared before the dialog so an old value isn't taken as a new password; frmSettings
        ' fills it through NewPW.
        cNewPasswort = ""
        Dim frmSet As New frmSettings
        With frmSet
            .SetParentForm = Me
            .OldPasswort = cLoginPW
            ' ShowDialog blocks until the settings window closes, so the check below sees any
            ' value it set.
            .ShowDialog(Me)
        End With
        If cNewPasswort.Length > 0 Then
            cLoginPW = cNewPasswort
            ' The lambda reads the field cNewPasswort when the thread runs, not a copy taken here.
            xOtherThread = New Threading.Thread(Sub() SetParameter("PASSWORD", cNewPasswort))
            xOtherThread.Start()
        End If
    End Sub

End Class
