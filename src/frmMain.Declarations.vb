' Declares shared members of the main form: menu and separator fields, a structure and flag set
' laid out for the Win32 FlashWindowEx call, and private delegate types taking menu items, labels,
' grids, strings or FPLM reply objects.
Imports System.ServiceModel

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents ExportToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HideColMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator

    ''' <summary>
    ''' Sequential layout keeps the fields in declared order, matching the native structure; cbSize
    ''' is meant to hold the structure's byte size.
    ''' </summary>
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential)>
    Structure FLASHWINFO
        Public cbSize As UInteger
        Public hwnd As IntPtr
        Public dwFlags As FlashWindowFlags
        Public uCount As UInteger
        Public dwTimeout As UInteger
    End Structure


    <Flags> _
    Enum FlashWindowFlags As UInteger
        FLASHW_STOP = 0
        FLASHW_CAPTION = 1
        FLASHW_TRAY = 2
        FLASHW_ALL = 3
        FLASHW_TIMER = 4
        ''' <summary>
        ''' FLASHW_ALL is CAPTION plus TRAY (1+2=3); FLASHW_TIMERNOFG, 12, is the TIMER bit 4 plus
        ''' bit 8.
        ''' </summary>
        FLASHW_TIMERNOFG = 12
    End Enum


    Private Delegate Sub MenuItemEnabled_Invoker( _
        ByRef xItem As ToolStripMenuItem, ByVal bEnabled As Boolean)

    Private Delegate Sub ShowSplash_Invoker( _
        ByVal cInitCommand As String)

    Private Delegate Sub InitForm_FinalInvoker( _
        ByVal xInitReply As FPLM.InitializeReply)

    Private Delegate Sub FlightRetrieval_FinalInvoker( _
         ByVal xFlightReply As FPLM.QueryResultFM)

    Private Delegate Sub SetLabel_Invoker( _
        ByVal xLabel As Label, ByVal cText As String)

    Private Delegate Sub SplashFunction_Invoker( _
        ByVal cCommand As String, ByVal cParam As String)

    Private Delegate Sub GridSort_Invoker( _
        ByVal cColumn As String)

    Private Delegate Sub GridDelete_Invoker( _
        ByRef xGrid As DataGridView)

End Class
