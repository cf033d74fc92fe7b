Partial Class frmLanneRo
    Inherits System.Windows.Forms.Form

    Friend WithEvents TimerTick As System.Windows.Forms.Timer
    Friend WithEvents TimTimer As System.Windows.Forms.Timer
    Friend WithEvents TimerMarquee As System.Windows.Forms.Timer
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents TimerKeepAliveAgent As System.Windows.Forms.Timer
    Private WithEvents label21 As System.Windows.Forms.Label
    Private WithEvents MicProgBar As System.Windows.Forms.ProgressBar
    Private WithEvents SpkProgBar As System.Windows.Forms.ProgressBar
    Friend WithEvents ProgressTimer As System.Windows.Forms.Timer
    Public WithEvents CheckSpkMute As System.Windows.Forms.CheckBox
    Friend WithEvents SliderSpkVol As System.Windows.Forms.TrackBar
    Friend WithEvents SliderMicVol As System.Windows.Forms.TrackBar
    Public WithEvents CheckMuteMic As System.Windows.Forms.CheckBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Public WithEvents ListIncomingCallIds As System.Windows.Forms.ListBox
    Friend WithEvents Panel12Lines As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Public WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ListViewLineStatus As System.Windows.Forms.ListView
    Friend WithEvents PanelIncomingCall As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Public WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents ListIncomingCall As System.Windows.Forms.ListBox
    Friend WithEvents TimerLogin As System.Windows.Forms.Timer
    Public WithEvents cboLineSel As System.Windows.Forms.ComboBox
    Friend WithEvents vsuao As AxVAXSIPUSERAGENTOCXLib.AxVaxSIPUserAgentOCX
    Friend WithEvents PanelCampaign As System.Windows.Forms.Panel
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents PanelScreen As System.Windows.Forms.Panel
    Friend WithEvents txtHInfo22LastLogNumberDialed As System.Windows.Forms.TextBox
    Friend WithEvents lblDisplayLine As System.Windows.Forms.Label
    Friend WithEvents lblScrDisplay As System.Windows.Forms.Label
    Friend WithEvents cmbNumberToDial As System.Windows.Forms.ComboBox
    Friend WithEvents cmdOnOffLine As System.Windows.Forms.Button
    Friend WithEvents cmdHangupCall As System.Windows.Forms.Button
End Class
