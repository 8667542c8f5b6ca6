' Handles the main form's menu commands and the FlightPlans grid: exporting the follow-on protocol
' grid to a semicolon-separated text file, opening the VFR plan form in DEP or ARR mode, showing
' an info splash on its own thread, and moving the next poll time kept in dNextPoll under
' TimerLOCK. Each FlightPlans row's Tag is the key used both to find an open frmFPLInfo and to
' fetch the flight from xFlightList. The SendDEPARR cell's Tag ("DEP", "ARR" or empty) decides
' both the click action and the painted icon.
Imports FPLM_Client.FPLM

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents SaveFileDlg As System.Windows.Forms.SaveFileDialog

    Private Sub ExportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportToolStripMenuItem.Click
        Dim cExport As String = ""
        ' An empty grid ends here, so no dialog appears and no file is written.
        If FollowOnProt.RowCount = 0 Then Exit Sub

        For Each col As DataGridViewColumn In FollowOnProt.Columns
            ' The IIf leaves out the separator before the first column, so headers A and B become
            ' "A";"B".
            cExport &= IIf(cExport.Length = 0, "", ";") & Chr(34) & col.HeaderText & Chr(34)
        Next
        cExport += vbNewLine

        For Each r As DataGridViewRow In FollowOnProt.Rows
            Dim cLine As String = ""
            For Each col As DataGridViewColumn In FollowOnProt.Columns
                ' Cells are looked up by column Name, while the header line uses HeaderText. A
                ' cell whose Value is Nothing concatenates as an empty string and is written as
                ' "".
                cLine &= IIf(cLine.Length = 0, "", ";") & Chr(34) & r.Cells(col.Name).Value & Chr(34)
            Next
            cExport += cLine & vbNewLine
        Next

        Try
            ' Only OK writes, replacing any existing file. An exception from the dialog or the
            ' write only shows a message, and the text is lost.
            If SaveFileDlg.ShowDialog(Me) = DialogResult.OK Then
                IO.File.WriteAllText(SaveFileDlg.FileName, cExport)
            End If
        Catch ex As Exception
            MsgBox("Beim Speichern des Protokolls ist ein Fehler aufgetreten!", MsgBoxStyle.Critical, "Flugplan-Manager")
        End Try
    End Sub

    Private Sub VFRFlugplanÖffnenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VFRFlugplanÖffnenToolStripMenuItem.Click
        'Wenn das Formular bereits erzeugt wurde und noch angezeigt wird
        'dann nichts tun und zum Formular wechseln
        'Ansonsten Formular neu erzeugen
        If xVFR Is Nothing OrElse xVFR.IsDisposed = True Then
            'Flugplan-Formular erzeugen
            xVFR = New frmVFRPlan

            ' The parent is set only when the form is created, so a reused form keeps its earlier
            ' parent.
            xVFR.SetParentForm = Me
        End If

        'Flugplan-Formular anzeigen
        xVFR.Meldungsart = "DEP"
        ' Meldungsart is assigned before every Show, so an open form that was last used for ARR
        ' switches to DEP.
        xVFR.Show()
        xVFR.Focus()
    End Sub

    Private Sub VFRFlugplanSchließenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VFRFlugplanSchließenToolStripMenuItem.Click
        'Wenn das Formular bereits erzeugt wurde und noch angezeigt wird
        'dann nichts tun und zum Formular wechseln
        'Ansonsten Formular neu erzeugen
        If xVFR Is Nothing OrElse xVFR.IsDisposed = True Then
            'Flugplan-Formular erzeugen
            xVFR = New frmVFRPlan

            xVFR.SetParentForm = Me
        End If

        'Flugplan-Formular anzeigen
        xVFR.Meldungsart = "ARR"
        ' This mirrors the DEP handler and differs only in setting Meldungsart to "ARR".
        xVFR.Show()
        xVFR.Focus()
    End Sub

    Private Sub InfoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles InfoToolStripMenuItem1.Click
        SyncLock TimerLOCK
            ' This delays the next poll by 60 seconds, taking the same TimerLOCK as the refresh
            ' command below.
            dNextPoll = Now.AddSeconds(60)
        End SyncLock

        ' The splash runs on a new thread, and xSplashThread is overwritten with it each time.
        xSplashThread = New Threading.Thread(Sub() ShowSplash("INFO2"))
        xSplashThread.Start()
    End Sub

    Private Sub AktualisiereProtokollToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AktualisiereProtokollToolStripMenuItem.Click
        ' The flag is set before the poll time becomes now, so the poll that comes due immediately
        ' sees the request.
        bRequestFollowOn = True
        SyncLock TimerLOCK
            dNextPoll = Now.AddSeconds(0)
        End SyncLock
    End Sub

    Private Sub FlightPlans_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles FlightPlans.CellClick
        'Flight-Form anzeigen, wenn bereits angezeigt, ansonsten anlegen
        ' und anzeigen
        If e.RowIndex <> -1 Then
            ' nAction 0 does nothing, 1 shows the flight info, and 2 also opens the
            ' departure/arrival part. Header clicks (RowIndex -1) never reach this point.
            Dim nAction As Integer
            If FlightPlans.Columns(e.ColumnIndex).Name = "FPLInfo" Then
                nAction = 1
            ElseIf FlightPlans.Columns(e.ColumnIndex).Name = "SendDEPARR" Then
                ' An empty Tag means no message can be sent for this row. The Tag must be
                ' non-Nothing, or ToString throws.
                If FlightPlans.Rows(e.RowIndex).Cells("SendDEPARR").Tag.ToString.Length > 0 Then
                    nAction = 2
                Else
                    MsgBox("Für diesen Flug kann momentan keine Start-/Landemeldung gesendet werden!", MsgBoxStyle.Information, "Flugplan-Manager")
                End If
            End If
            If nAction > 0 Then
                ' Reusing the form found by the row key keeps one info window per flight.
                Dim xForm As frmFPLInfo = FindFlightForm(FlightPlans.Rows(e.RowIndex).Tag)

                If xForm Is Nothing Then
                    xForm = New frmFPLInfo

                    xForm.SetParentForm = Me
                    ' xFlightList is read under FlightLOCK.
                    SyncLock FlightLOCK
                        xForm.Flight = xFlightList.Item(FlightPlans.Rows(e.RowIndex).Tag)
                    End SyncLock
                    xForm.DisplayFlightData()

                    xForm.Show()
                Else
                    ' An existing form is refreshed before it is focused.
                    xForm.DisplayFlightData()
                    xForm.Focus()
                End If

                ' This runs for both new and reused forms, after they are shown.
                If nAction = 2 Then
                    'Depart/Arrival-Tab aufrufen
                    xForm.PrepFollowOn()
                End If
            End If
        End If
    End Sub

    Private Sub FlightPlans_MouseDown(sender As Object, e As MouseEventArgs) Handles FlightPlans.MouseDown
        ' Licenses matching DEMO-* never get the column header menu. Only the right button is
        ' handled.
        If Not cLicense Like "DEMO-*" AndAlso e.Button = MouseButtons.Right Then
            Dim hti As DataGridView.HitTestInfo = FlightPlans.HitTest(e.X, e.Y)
            If hti.Type = DataGridViewHitTestType.ColumnHeader Then
                If FlightPlans.Columns(hti.ColumnIndex).Name <> "SortCol" AndAlso
                            FlightPlans.Columns(hti.ColumnIndex).Name <> "FPLInfo" AndAlso
                            FlightPlans.Columns(hti.ColumnIndex).Name <> "SendDEPARR" Then
                    FlightPlans.ContextMenuStrip = ColHeaderMenu
                    ' The column index is passed to the menu as a string in its first item's Tag.
                    ColHeaderMenu.Items(0).Tag = hti.ColumnIndex.ToString
                    FlightPlans.ContextMenuStrip.Show(FlightPlans, New Drawing.Point(e.X, e.Y))
                Else
                    ' Clearing the strip stops a menu from appearing on fixed columns or outside
                    ' headers.
                    FlightPlans.ContextMenuStrip = Nothing
                End If
            Else
                FlightPlans.ContextMenuStrip = Nothing
            End If
        End If
    End Sub

    Private Sub FlightPlans_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles FlightPlans.CellPainting
        If e.ColumnIndex <> -1 Then
            If FlightPlans.Columns(e.ColumnIndex).Name = "FPLInfo" AndAlso e.RowIndex >= 0 Then
                e.Paint(e.CellBounds, DataGridViewPaintParts.All)
                ' The icon is centred in the cell. For example, a cell 40 wide at X 100 with a
                ' 16-wide icon gives 40/2 - 16/2 + 100 = 112.
                e.Graphics.DrawIcon(My.Resources.icoQ, CInt(e.CellBounds.Width / 2 - My.Resources.icoQ.Width / 2) + e.CellBounds.X, CInt(e.CellBounds.Height / 2 - My.Resources.icoQ.Height / 2) + e.CellBounds.Y)
                e.Handled = True
            ElseIf FlightPlans.Columns(e.ColumnIndex).Name = "SendDEPARR" AndAlso e.RowIndex >= 0 Then
                e.Paint(e.CellBounds, DataGridViewPaintParts.All)
                ' A Tag that is neither "DEP" nor "ARR" paints only the cell, yet the cell is
                ' still marked Handled.
                If FlightPlans.Rows(e.RowIndex).Cells("SendDEPARR").Tag = "DEP" Then
                    e.Graphics.DrawIcon(My.Resources.icoDEP, CInt(e.CellBounds.Width / 2 - My.Resources.icoDEP.Width / 2) + e.CellBounds.X, CInt(e.CellBounds.Height / 2 - My.Resources.icoDEP.Height / 2) + e.CellBounds.Y)
                ElseIf FlightPlans.Rows(e.RowIndex).Cells("SendDEPARR").Tag = "ARR" Then
                    e.Graphics.DrawIcon(My.Resources.icoARR, CInt(e.CellBounds.Width / 2 - My.Resources.icoARR.Width / 2) + e.CellBounds.X, CInt(e.CellBounds.Height / 2 - My.Resources.icoARR.Height / 2) + e.CellBounds.Y)
                End If
                e.Handled = True
            End If
        End If
    End Sub
End Class
