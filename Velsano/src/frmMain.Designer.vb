<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents Shadow As Guna.UI2.WinForms.Guna2ShadowForm
    Friend WithEvents Drag As Guna.UI2.WinForms.Guna2DragControl
    Friend WithEvents Label3 As Guna.UI2.WinForms.Guna2HtmlLabel
    Friend WithEvents ProgressTotal As Guna.UI2.WinForms.Guna2ProgressBar
    Friend WithEvents BtnClose As Guna.UI2.WinForms.Guna2ControlBox
    Friend WithEvents gunaBtnPlay As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents ProgMain As Guna.UI2.WinForms.Guna2ProgressBar
    Friend WithEvents gunaBtn6 As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents gunaBtn5 As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents gunaBtn4 As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents gunaBtn3 As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btnOneA As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents btnTwoA As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents lblSvrName As Label
    Friend WithEvents lblSvrStatus As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents WebBrowser1 As WebBrowser
    Friend WithEvents WebView21 As Microsoft.Web.WebView2.WinForms.WebView2
    Friend WithEvents BtnMin As Guna.UI2.WinForms.Guna2ControlBox
    Friend WithEvents ComboBox_WowServerSelector As Guna.UI2.WinForms.Guna2ComboBox
    Friend WithEvents TmrCheckUpdate As Timer
    Friend WithEvents bgUpdateWowVanilla As System.ComponentModel.BackgroundWorker
    Friend WithEvents TmrChecker As Timer
    Friend WithEvents bgUpdateWowClassic As System.ComponentModel.BackgroundWorker
    Friend WithEvents LblGameVersion As Label
    Friend WithEvents panelLanguage As Guna.UI2.WinForms.Guna2Panel
    Friend WithEvents flagMain As PictureBox
    Friend WithEvents picflagPOR As PictureBox
    Friend WithEvents picflagESN As PictureBox
    Friend WithEvents picflagUS As PictureBox
    Friend WithEvents status As Label
    Friend WithEvents bgInstall112EN As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgInstall112ES As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgInstall114 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BtnSettings As Guna.UI2.WinForms.Guna2Button
    Friend WithEvents status2 As Label
End Class
