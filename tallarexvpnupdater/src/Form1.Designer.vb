<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.tmrCheckUpdate = New System.Windows.Forms.Timer(Me.components)
        Me.bgDownloader = New System.ComponentModel.BackgroundWorker()
        Me.status = New System.Windows.Forms.Label()
        Me.progMain = New System.Windows.Forms.ProgressBar()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.webMain = New System.Windows.Forms.WebBrowser()
        Me.SuspendLayout()
        '
        'tmrCheckUpdate
        '
        '
        'bgDownloader
        '
        Me.bgDownloader.WorkerReportsProgress = True
        Me.bgDownloader.WorkerSupportsCancellation = True
        '
        'status
        '
        Me.status.BackColor = System.Drawing.Color.Transparent
        Me.status.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.status.Location = New System.Drawing.Point(2, 2)
        Me.status.Name = "status"
        Me.status.Size = New System.Drawing.Size(336, 15)
        Me.status.TabIndex = 0
        Me.status.Text = "Checking for updates..."
        '
        'progMain
        '
        Me.progMain.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.progMain.Location = New System.Drawing.Point(0, 18)
        Me.progMain.Name = "progMain"
        Me.progMain.Size = New System.Drawing.Size(357, 20)
        Me.progMain.TabIndex = 1
        '
        'btnEnd
        '
        Me.btnEnd.BackColor = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.btnEnd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEnd.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnEnd.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEnd.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnEnd.Location = New System.Drawing.Point(329, 2)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(20, 20)
        Me.btnEnd.TabIndex = 2
        Me.btnEnd.Text = "x"
        Me.btnEnd.UseVisualStyleBackColor = False
        Me.btnEnd.Visible = False
        '
        'webMain
        '
        Me.webMain.Location = New System.Drawing.Point(778, 123)
        Me.webMain.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webMain.Name = "webMain"
        Me.webMain.ScriptErrorsSuppressed = True
        Me.webMain.ScrollBarsEnabled = False
        Me.webMain.Size = New System.Drawing.Size(800, 287)
        Me.webMain.TabIndex = 3
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(357, 38)
        Me.Controls.Add(Me.webMain)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.progMain)
        Me.Controls.Add(Me.status)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Velsano Launcher"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tmrCheckUpdate As System.Windows.Forms.Timer
    Friend WithEvents bgDownloader As System.ComponentModel.BackgroundWorker
    Friend WithEvents status As System.Windows.Forms.Label
    Friend WithEvents progMain As System.Windows.Forms.ProgressBar
    Friend WithEvents btnEnd As System.Windows.Forms.Button
    Friend WithEvents webMain As System.Windows.Forms.WebBrowser
End Class
