Imports Microsoft.Win32
Imports System.ComponentModel
Imports System.Management
Imports System.Security.AccessControl
Imports System.Threading


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.Shadow = New Guna.UI2.WinForms.Guna2ShadowForm(Me.components)
        Me.Drag = New Guna.UI2.WinForms.Guna2DragControl(Me.components)
        Me.Label3 = New Guna.UI2.WinForms.Guna2HtmlLabel()
        Me.ProgressTotal = New Guna.UI2.WinForms.Guna2ProgressBar()
        Me.BtnClose = New Guna.UI2.WinForms.Guna2ControlBox()
        Me.gunaBtnPlay = New Guna.UI2.WinForms.Guna2Button()
        Me.ProgMain = New Guna.UI2.WinForms.Guna2ProgressBar()
        Me.gunaBtn6 = New Guna.UI2.WinForms.Guna2Button()
        Me.gunaBtn5 = New Guna.UI2.WinForms.Guna2Button()
        Me.gunaBtn4 = New Guna.UI2.WinForms.Guna2Button()
        Me.gunaBtn3 = New Guna.UI2.WinForms.Guna2Button()
        Me.btnOneA = New Guna.UI2.WinForms.Guna2Button()
        Me.btnTwoA = New Guna.UI2.WinForms.Guna2Button()
        Me.lblSvrName = New System.Windows.Forms.Label()
        Me.lblSvrStatus = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.WebView21 = New Microsoft.Web.WebView2.WinForms.WebView2()
        Me.BtnMin = New Guna.UI2.WinForms.Guna2ControlBox()
        Me.ComboBox_WowServerSelector = New Guna.UI2.WinForms.Guna2ComboBox()
        Me.TmrCheckUpdate = New System.Windows.Forms.Timer(Me.components)
        Me.bgUpdateWowVanilla = New System.ComponentModel.BackgroundWorker()
        Me.TmrChecker = New System.Windows.Forms.Timer(Me.components)
        Me.bgUpdateWowClassic = New System.ComponentModel.BackgroundWorker()
        Me.LblGameVersion = New System.Windows.Forms.Label()
        Me.panelLanguage = New Guna.UI2.WinForms.Guna2Panel()
        Me.flagMain = New System.Windows.Forms.PictureBox()
        Me.picflagPOR = New System.Windows.Forms.PictureBox()
        Me.picflagESN = New System.Windows.Forms.PictureBox()
        Me.picflagUS = New System.Windows.Forms.PictureBox()
        Me.status = New System.Windows.Forms.Label()
        Me.bgInstall112EN = New System.ComponentModel.BackgroundWorker()
        Me.bgInstall112ES = New System.ComponentModel.BackgroundWorker()
        Me.bgInstall114 = New System.ComponentModel.BackgroundWorker()
        Me.BtnSettings = New Guna.UI2.WinForms.Guna2Button()
        Me.status2 = New System.Windows.Forms.Label()
        CType(Me.WebView21, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelLanguage.SuspendLayout()
        CType(Me.flagMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picflagPOR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picflagESN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picflagUS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Drag
        '
        Me.Drag.TargetControl = Me
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Gray
        Me.Label3.Location = New System.Drawing.Point(12, 558)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(143, 14)
        Me.Label3.TabIndex = 110
        Me.Label3.Text = "Copyright ©  Contoso Games 2024"
        Me.Label3.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit
        Me.Label3.UseGdiPlusTextRendering = True
        Me.Label3.Visible = False
        '
        'ProgressTotal
        '
        Me.ProgressTotal.BackColor = System.Drawing.Color.Transparent
        Me.ProgressTotal.BorderColor = System.Drawing.Color.Transparent
        Me.ProgressTotal.BorderRadius = 4
        Me.ProgressTotal.FillColor = System.Drawing.Color.Transparent
        Me.ProgressTotal.Font = New System.Drawing.Font("Segoe UI", 7.0!)
        Me.ProgressTotal.ForeColor = System.Drawing.Color.White
        Me.ProgressTotal.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.ProgressTotal.Location = New System.Drawing.Point(15, 546)
        Me.ProgressTotal.Name = "ProgressTotal"
        Me.ProgressTotal.ProgressColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ProgressTotal.ProgressColor2 = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ProgressTotal.ShadowDecoration.Parent = Me.ProgressTotal
        Me.ProgressTotal.ShowPercentage = True
        Me.ProgressTotal.Size = New System.Drawing.Size(683, 10)
        Me.ProgressTotal.TabIndex = 106
        Me.ProgressTotal.Tag = ""
        Me.ProgressTotal.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        '
        'BtnClose
        '
        Me.BtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnClose.BackColor = System.Drawing.Color.Transparent
        Me.BtnClose.BorderColor = System.Drawing.Color.Transparent
        Me.BtnClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnClose.FillColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnClose.HoverState.Parent = Me.BtnClose
        Me.BtnClose.IconColor = System.Drawing.Color.White
        Me.BtnClose.Location = New System.Drawing.Point(1005, 12)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.ShadowDecoration.Parent = Me.BtnClose
        Me.BtnClose.Size = New System.Drawing.Size(22, 22)
        Me.BtnClose.TabIndex = 104
        '
        'gunaBtnPlay
        '
        Me.gunaBtnPlay.BackColor = System.Drawing.Color.Transparent
        Me.gunaBtnPlay.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.gunaBtnPlay.BorderColor = System.Drawing.Color.Transparent
        Me.gunaBtnPlay.BorderRadius = 8
        Me.gunaBtnPlay.CheckedState.Parent = Me.gunaBtnPlay
        Me.gunaBtnPlay.Cursor = System.Windows.Forms.Cursors.Hand
        Me.gunaBtnPlay.CustomImages.ImageAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.gunaBtnPlay.CustomImages.ImageSize = New System.Drawing.Size(101, 54)
        Me.gunaBtnPlay.CustomImages.Parent = Me.gunaBtnPlay
        Me.gunaBtnPlay.Enabled = False
        Me.gunaBtnPlay.FillColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.gunaBtnPlay.Font = New System.Drawing.Font("Segoe UI", 22.0!)
        Me.gunaBtnPlay.ForeColor = System.Drawing.Color.Black
        Me.gunaBtnPlay.HoverState.FillColor = System.Drawing.Color.WhiteSmoke
        Me.gunaBtnPlay.HoverState.Parent = Me.gunaBtnPlay
        Me.gunaBtnPlay.ImageSize = New System.Drawing.Size(101, 54)
        Me.gunaBtnPlay.Location = New System.Drawing.Point(739, 498)
        Me.gunaBtnPlay.Name = "gunaBtnPlay"
        Me.gunaBtnPlay.PressedColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gunaBtnPlay.ShadowDecoration.Parent = Me.gunaBtnPlay
        Me.gunaBtnPlay.Size = New System.Drawing.Size(282, 63)
        Me.gunaBtnPlay.TabIndex = 102
        '
        'ProgMain
        '
        Me.ProgMain.BackColor = System.Drawing.Color.Transparent
        Me.ProgMain.BorderColor = System.Drawing.Color.Transparent
        Me.ProgMain.BorderRadius = 4
        Me.ProgMain.FillColor = System.Drawing.Color.Transparent
        Me.ProgMain.Font = New System.Drawing.Font("Segoe UI", 7.0!)
        Me.ProgMain.ForeColor = System.Drawing.Color.White
        Me.ProgMain.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.ProgMain.Location = New System.Drawing.Point(15, 515)
        Me.ProgMain.Name = "ProgMain"
        Me.ProgMain.ProgressColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ProgMain.ProgressColor2 = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ProgMain.ShadowDecoration.Parent = Me.ProgMain
        Me.ProgMain.ShowPercentage = True
        Me.ProgMain.Size = New System.Drawing.Size(683, 10)
        Me.ProgMain.TabIndex = 101
        Me.ProgMain.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        '
        'gunaBtn6
        '
        Me.gunaBtn6.BackColor = System.Drawing.Color.Transparent
        Me.gunaBtn6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.gunaBtn6.BorderColor = System.Drawing.Color.DimGray
        Me.gunaBtn6.CheckedState.Parent = Me.gunaBtn6
        Me.gunaBtn6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.gunaBtn6.CustomImages.Parent = Me.gunaBtn6
        Me.gunaBtn6.FillColor = System.Drawing.Color.Transparent
        Me.gunaBtn6.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(5, Byte), True)
        Me.gunaBtn6.ForeColor = System.Drawing.Color.White
        Me.gunaBtn6.HoverState.FillColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.gunaBtn6.HoverState.ForeColor = System.Drawing.Color.Black
        Me.gunaBtn6.HoverState.Parent = Me.gunaBtn6
        Me.gunaBtn6.Location = New System.Drawing.Point(738, 12)
        Me.gunaBtn6.Name = "gunaBtn6"
        Me.gunaBtn6.PressedColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gunaBtn6.ShadowDecoration.Parent = Me.gunaBtn6
        Me.gunaBtn6.Size = New System.Drawing.Size(98, 24)
        Me.gunaBtn6.Text = "Community"
        Me.gunaBtn6.TabIndex = 100
        '
        'gunaBtn5
        '
        Me.gunaBtn5.BackColor = System.Drawing.Color.Transparent
        Me.gunaBtn5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.gunaBtn5.BorderColor = System.Drawing.Color.DimGray
        Me.gunaBtn5.CheckedState.Parent = Me.gunaBtn5
        Me.gunaBtn5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.gunaBtn5.CustomImages.Parent = Me.gunaBtn5
        Me.gunaBtn5.FillColor = System.Drawing.Color.Transparent
        Me.gunaBtn5.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(5, Byte), True)
        Me.gunaBtn5.ForeColor = System.Drawing.Color.White
        Me.gunaBtn5.HoverState.FillColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.gunaBtn5.HoverState.ForeColor = System.Drawing.Color.Black
        Me.gunaBtn5.HoverState.Parent = Me.gunaBtn5
        Me.gunaBtn5.Location = New System.Drawing.Point(634, 12)
        Me.gunaBtn5.Name = "gunaBtn5"
        Me.gunaBtn5.PressedColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gunaBtn5.ShadowDecoration.Parent = Me.gunaBtn5
        Me.gunaBtn5.Size = New System.Drawing.Size(98, 24)
        Me.gunaBtn5.Text = "Vote"
        Me.gunaBtn5.TabIndex = 99
        '
        'gunaBtn4
        '
        Me.gunaBtn4.BackColor = System.Drawing.Color.Transparent
        Me.gunaBtn4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.gunaBtn4.BorderColor = System.Drawing.Color.DimGray
        Me.gunaBtn4.CheckedState.Parent = Me.gunaBtn4
        Me.gunaBtn4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.gunaBtn4.CustomImages.Parent = Me.gunaBtn4
        Me.gunaBtn4.FillColor = System.Drawing.Color.Transparent
        Me.gunaBtn4.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(5, Byte), True)
        Me.gunaBtn4.ForeColor = System.Drawing.Color.White
        Me.gunaBtn4.HoverState.FillColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.gunaBtn4.HoverState.ForeColor = System.Drawing.Color.Black
        Me.gunaBtn4.HoverState.Parent = Me.gunaBtn4
        Me.gunaBtn4.Location = New System.Drawing.Point(530, 12)
        Me.gunaBtn4.Name = "gunaBtn4"
        Me.gunaBtn4.PressedColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gunaBtn4.ShadowDecoration.Parent = Me.gunaBtn4
        Me.gunaBtn4.Size = New System.Drawing.Size(98, 24)
        Me.gunaBtn4.Text = "Forum"
        Me.gunaBtn4.TabIndex = 98
        '
        'gunaBtn3
        '
        Me.gunaBtn3.BackColor = System.Drawing.Color.Transparent
        Me.gunaBtn3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.gunaBtn3.BorderColor = System.Drawing.Color.DimGray
        Me.gunaBtn3.CheckedState.Parent = Me.gunaBtn3
        Me.gunaBtn3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.gunaBtn3.CustomImages.Parent = Me.gunaBtn3
        Me.gunaBtn3.FillColor = System.Drawing.Color.Transparent
        Me.gunaBtn3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(5, Byte), True)
        Me.gunaBtn3.ForeColor = System.Drawing.Color.White
        Me.gunaBtn3.HoverState.FillColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.gunaBtn3.HoverState.ForeColor = System.Drawing.Color.Black
        Me.gunaBtn3.HoverState.Parent = Me.gunaBtn3
        Me.gunaBtn3.Location = New System.Drawing.Point(426, 12)
        Me.gunaBtn3.Name = "gunaBtn3"
        Me.gunaBtn3.PressedColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gunaBtn3.ShadowDecoration.Parent = Me.gunaBtn3
        Me.gunaBtn3.Size = New System.Drawing.Size(98, 24)
        Me.gunaBtn3.Text = "Register"
        Me.gunaBtn3.TabIndex = 97
        '
        'btnOneA
        '
        Me.btnOneA.BackColor = System.Drawing.Color.Transparent
        Me.btnOneA.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnOneA.BorderColor = System.Drawing.Color.DimGray
        Me.btnOneA.CheckedState.Parent = Me.btnOneA
        Me.btnOneA.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOneA.CustomBorderColor = System.Drawing.Color.Transparent
        Me.btnOneA.CustomImages.Parent = Me.btnOneA
        Me.btnOneA.FillColor = System.Drawing.Color.Transparent
        Me.btnOneA.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.btnOneA.ForeColor = System.Drawing.Color.White
        Me.btnOneA.HoverState.FillColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnOneA.HoverState.ForeColor = System.Drawing.Color.Black
        Me.btnOneA.HoverState.Parent = Me.btnOneA
        Me.btnOneA.Location = New System.Drawing.Point(218, 12)
        Me.btnOneA.Name = "btnOneA"
        Me.btnOneA.PressedColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnOneA.ShadowDecoration.Parent = Me.btnOneA
        Me.btnOneA.Size = New System.Drawing.Size(98, 24)
        Me.btnOneA.Text = "Home"
        Me.btnOneA.TabIndex = 96
        '
        'btnTwoA
        '
        Me.btnTwoA.BackColor = System.Drawing.Color.Transparent
        Me.btnTwoA.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnTwoA.BorderColor = System.Drawing.Color.DimGray
        Me.btnTwoA.CheckedState.Parent = Me.btnTwoA
        Me.btnTwoA.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnTwoA.CustomImages.Parent = Me.btnTwoA
        Me.btnTwoA.FillColor = System.Drawing.Color.Transparent
        Me.btnTwoA.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(5, Byte), True)
        Me.btnTwoA.ForeColor = System.Drawing.Color.White
        Me.btnTwoA.HoverState.FillColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnTwoA.HoverState.ForeColor = System.Drawing.Color.Black
        Me.btnTwoA.HoverState.Parent = Me.btnTwoA
        Me.btnTwoA.Location = New System.Drawing.Point(322, 12)
        Me.btnTwoA.Name = "btnTwoA"
        Me.btnTwoA.PressedColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnTwoA.ShadowDecoration.Parent = Me.btnTwoA
        Me.btnTwoA.Size = New System.Drawing.Size(98, 24)
        Me.btnTwoA.Text = "News"
        Me.btnTwoA.TabIndex = 95
        '
        'lblSvrName
        '
        Me.lblSvrName.AutoSize = True
        Me.lblSvrName.BackColor = System.Drawing.Color.Transparent
        Me.lblSvrName.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSvrName.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblSvrName.Location = New System.Drawing.Point(12, 33)
        Me.lblSvrName.Name = "lblSvrName"
        Me.lblSvrName.Size = New System.Drawing.Size(233, 37)
        Me.lblSvrName.TabIndex = 94
        Me.lblSvrName.Text = "Contoso Launcher"
        Me.lblSvrName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSvrName.Visible = False
        '
        'lblSvrStatus
        '
        Me.lblSvrStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblSvrStatus.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSvrStatus.ForeColor = System.Drawing.Color.Gray
        Me.lblSvrStatus.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblSvrStatus.Location = New System.Drawing.Point(961, 57)
        Me.lblSvrStatus.Name = "lblSvrStatus"
        Me.lblSvrStatus.Size = New System.Drawing.Size(66, 13)
        Me.lblSvrStatus.TabIndex = 93
        Me.lblSvrStatus.Text = "Loading..."
        Me.lblSvrStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSvrStatus.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Gainsboro
        Me.Label2.Location = New System.Drawing.Point(919, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 13)
        Me.Label2.TabIndex = 92
        Me.Label2.Text = "Status:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label2.Visible = False
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(15, 77)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(690, 400)
        Me.WebBrowser1.TabIndex = 111
        '
        'WebView21
        '
        Me.WebView21.AllowExternalDrop = True
        Me.WebView21.CreationProperties = Nothing
        Me.WebView21.DefaultBackgroundColor = System.Drawing.Color.White
        Me.WebView21.Location = New System.Drawing.Point(15, 77)
        Me.WebView21.Name = "WebView21"
        Me.WebView21.Size = New System.Drawing.Size(690, 400)
        Me.WebView21.TabIndex = 113
        Me.WebView21.ZoomFactor = 1.0R
        '
        'BtnMin
        '
        Me.BtnMin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnMin.BackColor = System.Drawing.Color.Transparent
        Me.BtnMin.BorderColor = System.Drawing.Color.Transparent
        Me.BtnMin.ControlBoxType = Guna.UI2.WinForms.Enums.ControlBoxType.MinimizeBox
        Me.BtnMin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnMin.FillColor = System.Drawing.Color.Silver
        Me.BtnMin.HoverState.Parent = Me.BtnMin
        Me.BtnMin.IconColor = System.Drawing.Color.White
        Me.BtnMin.Location = New System.Drawing.Point(977, 12)
        Me.BtnMin.Name = "BtnMin"
        Me.BtnMin.ShadowDecoration.Parent = Me.BtnMin
        Me.BtnMin.Size = New System.Drawing.Size(22, 22)
        Me.BtnMin.TabIndex = 114
        '
        'ComboBox_WowServerSelector
        '
        Me.ComboBox_WowServerSelector.BackColor = System.Drawing.Color.Transparent
        Me.ComboBox_WowServerSelector.BorderRadius = 4
        Me.ComboBox_WowServerSelector.BorderStyle = System.Drawing.Drawing2D.DashStyle.Dot
        Me.ComboBox_WowServerSelector.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBox_WowServerSelector.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_WowServerSelector.FillColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.ComboBox_WowServerSelector.FocusedColor = System.Drawing.Color.Empty
        Me.ComboBox_WowServerSelector.FocusedState.FillColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.ComboBox_WowServerSelector.FocusedState.ForeColor = System.Drawing.Color.Yellow
        Me.ComboBox_WowServerSelector.FocusedState.Parent = Me.ComboBox_WowServerSelector
        Me.ComboBox_WowServerSelector.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.ComboBox_WowServerSelector.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ComboBox_WowServerSelector.FormattingEnabled = True
        Me.ComboBox_WowServerSelector.HoverState.FillColor = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.ComboBox_WowServerSelector.HoverState.Parent = Me.ComboBox_WowServerSelector
        Me.ComboBox_WowServerSelector.ItemHeight = 16
        Me.ComboBox_WowServerSelector.Items.AddRange(New Object() {"WoW Vanilla 1.12", "WoW Classic 1.14"})
        Me.ComboBox_WowServerSelector.ItemsAppearance.Parent = Me.ComboBox_WowServerSelector
        Me.ComboBox_WowServerSelector.Location = New System.Drawing.Point(739, 465)
        Me.ComboBox_WowServerSelector.Name = "ComboBox_WowServerSelector"
        Me.ComboBox_WowServerSelector.ShadowDecoration.Enabled = True
        Me.ComboBox_WowServerSelector.ShadowDecoration.Parent = Me.ComboBox_WowServerSelector
        Me.ComboBox_WowServerSelector.ShadowDecoration.Shadow = New System.Windows.Forms.Padding(2, 0, 0, 2)
        Me.ComboBox_WowServerSelector.Size = New System.Drawing.Size(282, 22)
        Me.ComboBox_WowServerSelector.TabIndex = 115
        '
        'TmrCheckUpdate
        '
        '
        'bgUpdateWowVanilla
        '
        Me.bgUpdateWowVanilla.WorkerReportsProgress = True
        Me.bgUpdateWowVanilla.WorkerSupportsCancellation = True
        '
        'TmrChecker
        '
        Me.TmrChecker.Enabled = True
        Me.TmrChecker.Interval = 5000
        '
        'bgUpdateWowClassic
        '
        Me.bgUpdateWowClassic.WorkerReportsProgress = True
        Me.bgUpdateWowClassic.WorkerSupportsCancellation = True
        '
        'LblGameVersion
        '
        Me.LblGameVersion.AutoSize = True
        Me.LblGameVersion.BackColor = System.Drawing.Color.Transparent
        Me.LblGameVersion.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.LblGameVersion.ForeColor = System.Drawing.Color.White
        Me.LblGameVersion.Location = New System.Drawing.Point(736, 444)
        Me.LblGameVersion.Name = "LblGameVersion"
        Me.LblGameVersion.Size = New System.Drawing.Size(122, 15)
        Me.LblGameVersion.TabIndex = 116
        Me.LblGameVersion.Text = "Select a game version"
        Me.LblGameVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'panelLanguage
        '
        Me.panelLanguage.BackColor = System.Drawing.Color.Transparent
        Me.panelLanguage.BorderColor = System.Drawing.Color.DimGray
        Me.panelLanguage.Controls.Add(Me.flagMain)
        Me.panelLanguage.Controls.Add(Me.picflagPOR)
        Me.panelLanguage.Controls.Add(Me.picflagESN)
        Me.panelLanguage.Controls.Add(Me.picflagUS)
        Me.panelLanguage.FillColor = System.Drawing.Color.Transparent
        Me.panelLanguage.Location = New System.Drawing.Point(911, 9)
        Me.panelLanguage.Name = "panelLanguage"
        Me.panelLanguage.ShadowDecoration.Parent = Me.panelLanguage
        Me.panelLanguage.Size = New System.Drawing.Size(32, 30)
        Me.panelLanguage.TabIndex = 117
        '
        'flagMain
        '
        Me.flagMain.BackgroundImage = My.Resources.Resources.en_us
        Me.flagMain.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.flagMain.Cursor = System.Windows.Forms.Cursors.Hand
        Me.flagMain.Location = New System.Drawing.Point(1, -1)
        Me.flagMain.Name = "flagMain"
        Me.flagMain.Size = New System.Drawing.Size(32, 32)
        Me.flagMain.TabIndex = 7
        Me.flagMain.TabStop = False
        '
        'picflagPOR
        '
        Me.picflagPOR.BackgroundImage = My.Resources.Resources.pt_br
        Me.picflagPOR.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picflagPOR.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picflagPOR.Location = New System.Drawing.Point(0, 92)
        Me.picflagPOR.Name = "picflagPOR"
        Me.picflagPOR.Size = New System.Drawing.Size(32, 32)
        Me.picflagPOR.TabIndex = 2
        Me.picflagPOR.TabStop = False
        '
        'picflagESN
        '
        Me.picflagESN.BackgroundImage = My.Resources.Resources.es
        Me.picflagESN.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picflagESN.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picflagESN.Location = New System.Drawing.Point(1, 63)
        Me.picflagESN.Name = "picflagESN"
        Me.picflagESN.Size = New System.Drawing.Size(32, 32)
        Me.picflagESN.TabIndex = 1
        Me.picflagESN.TabStop = False
        '
        'picflagUS
        '
        Me.picflagUS.BackgroundImage = My.Resources.Resources.en_us
        Me.picflagUS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picflagUS.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picflagUS.Location = New System.Drawing.Point(0, 32)
        Me.picflagUS.Name = "picflagUS"
        Me.picflagUS.Size = New System.Drawing.Size(32, 32)
        Me.picflagUS.TabIndex = 0
        Me.picflagUS.TabStop = False
        '
        'status
        '
        Me.status.BackColor = System.Drawing.Color.Transparent
        Me.status.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.status.ForeColor = System.Drawing.Color.White
        Me.status.Location = New System.Drawing.Point(16, 498)
        Me.status.Name = "status"
        Me.status.Size = New System.Drawing.Size(682, 15)
        Me.status.TabIndex = 118
        Me.status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'bgInstall112EN
        '
        Me.bgInstall112EN.WorkerReportsProgress = True
        Me.bgInstall112EN.WorkerSupportsCancellation = True
        '
        'bgInstall112ES
        '
        Me.bgInstall112ES.WorkerReportsProgress = True
        Me.bgInstall112ES.WorkerSupportsCancellation = True
        '
        'bgInstall114
        '
        Me.bgInstall114.WorkerReportsProgress = True
        Me.bgInstall114.WorkerSupportsCancellation = True
        '
        'BtnSettings
        '
        Me.BtnSettings.BackColor = System.Drawing.Color.Transparent
        Me.BtnSettings.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BtnSettings.CheckedState.Parent = Me.BtnSettings
        Me.BtnSettings.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnSettings.CustomImages.Parent = Me.BtnSettings
        Me.BtnSettings.FillColor = System.Drawing.Color.Transparent
        Me.BtnSettings.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BtnSettings.ForeColor = System.Drawing.Color.White
        Me.BtnSettings.HoverState.FillColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnSettings.HoverState.Image = My.Resources.Resources.options
        Me.BtnSettings.HoverState.Parent = Me.BtnSettings
        Me.BtnSettings.Image = My.Resources.Resources.options
        Me.BtnSettings.Location = New System.Drawing.Point(949, 12)
        Me.BtnSettings.Name = "BtnSettings"
        Me.BtnSettings.ShadowDecoration.Parent = Me.BtnSettings
        Me.BtnSettings.Size = New System.Drawing.Size(22, 22)
        Me.BtnSettings.TabIndex = 119
        '
        'status2
        '
        Me.status2.BackColor = System.Drawing.Color.Transparent
        Me.status2.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.status2.ForeColor = System.Drawing.Color.White
        Me.status2.Location = New System.Drawing.Point(16, 528)
        Me.status2.Name = "status2"
        Me.status2.Size = New System.Drawing.Size(682, 15)
        Me.status2.TabIndex = 120
        Me.status2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(24, Byte), Integer), CType(CType(24, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1033, 573)
        Me.Controls.Add(Me.status2)
        Me.Controls.Add(Me.BtnSettings)
        Me.Controls.Add(Me.status)
        Me.Controls.Add(Me.panelLanguage)
        Me.Controls.Add(Me.LblGameVersion)
        Me.Controls.Add(Me.ComboBox_WowServerSelector)
        Me.Controls.Add(Me.BtnMin)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ProgressTotal)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.gunaBtnPlay)
        Me.Controls.Add(Me.ProgMain)
        Me.Controls.Add(Me.gunaBtn6)
        Me.Controls.Add(Me.gunaBtn5)
        Me.Controls.Add(Me.gunaBtn4)
        Me.Controls.Add(Me.gunaBtn3)
        Me.Controls.Add(Me.btnOneA)
        Me.Controls.Add(Me.btnTwoA)
        Me.Controls.Add(Me.lblSvrName)
        Me.Controls.Add(Me.lblSvrStatus)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.WebView21)
        Me.Controls.Add(Me.WebBrowser1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Velsano Launcher"
        CType(Me.WebView21, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelLanguage.ResumeLayout(False)
        CType(Me.flagMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picflagPOR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picflagESN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picflagUS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub

End Class
