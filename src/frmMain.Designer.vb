<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.pic_FormButtonMinimize = New System.Windows.Forms.PictureBox
        Me.pic_FormButtonClose = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnl_Preview = New System.Windows.Forms.Panel
        Me.pic_Preview = New System.Windows.Forms.PictureBox
        Me.btn_LoadPreview = New System.Windows.Forms.Button
        Me.utiFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.tt_Aircraft = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label2 = New System.Windows.Forms.Label
        CType(Me.pic_FormButtonMinimize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_FormButtonClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Preview.SuspendLayout()
        CType(Me.pic_Preview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pic_FormButtonMinimize
        '
        Me.pic_FormButtonMinimize.BackgroundImage = My.Resources.Resources.MinimizeButton
        Me.pic_FormButtonMinimize.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pic_FormButtonMinimize.ErrorImage = Nothing
        Me.pic_FormButtonMinimize.InitialImage = Nothing
        Me.pic_FormButtonMinimize.Location = New System.Drawing.Point(747, 9)
        Me.pic_FormButtonMinimize.Name = "pic_FormButtonMinimize"
        Me.pic_FormButtonMinimize.Size = New System.Drawing.Size(21, 21)
        Me.pic_FormButtonMinimize.TabIndex = 23
        Me.pic_FormButtonMinimize.TabStop = False
        '
        'pic_FormButtonClose
        '
        Me.pic_FormButtonClose.BackgroundImage = My.Resources.Resources.FormButton
        Me.pic_FormButtonClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pic_FormButtonClose.Location = New System.Drawing.Point(770, 9)
        Me.pic_FormButtonClose.Name = "pic_FormButtonClose"
        Me.pic_FormButtonClose.Size = New System.Drawing.Size(21, 21)
        Me.pic_FormButtonClose.TabIndex = 22
        Me.pic_FormButtonClose.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DimGray
        Me.Label1.Location = New System.Drawing.Point(14, 66)
        Me.Label1.Margin = New System.Windows.Forms.Padding(5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(188, 156)
        Me.Label1.TabIndex = 37
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'pnl_Preview
        '
        Me.pnl_Preview.AutoScroll = True
        Me.pnl_Preview.BackColor = System.Drawing.Color.White
        Me.pnl_Preview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_Preview.Controls.Add(Me.pic_Preview)
        Me.pnl_Preview.Location = New System.Drawing.Point(228, 64)
        Me.pnl_Preview.Name = "pnl_Preview"
        Me.pnl_Preview.Size = New System.Drawing.Size(564, 527)
        Me.pnl_Preview.TabIndex = 38
        '
        'pic_Preview
        '
        Me.pic_Preview.Location = New System.Drawing.Point(0, 0)
        Me.pic_Preview.Name = "pic_Preview"
        Me.pic_Preview.Size = New System.Drawing.Size(100, 50)
        Me.pic_Preview.TabIndex = 0
        Me.pic_Preview.TabStop = False
        '
        'btn_LoadPreview
        '
        Me.btn_LoadPreview.Location = New System.Drawing.Point(17, 230)
        Me.btn_LoadPreview.Name = "btn_LoadPreview"
        Me.btn_LoadPreview.Size = New System.Drawing.Size(193, 31)
        Me.btn_LoadPreview.TabIndex = 39
        Me.btn_LoadPreview.Text = "Load Traffic Image"
        Me.btn_LoadPreview.UseVisualStyleBackColor = True
        '
        'utiFileDialog
        '
        Me.utiFileDialog.DefaultExt = "uti"
        Me.utiFileDialog.Title = "Select UT2 Traffic Preview Configuration File"
        '
        'tt_Aircraft
        '
        Me.tt_Aircraft.AutomaticDelay = 0
        Me.tt_Aircraft.AutoPopDelay = 10000
        Me.tt_Aircraft.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.tt_Aircraft.ForeColor = System.Drawing.Color.DimGray
        Me.tt_Aircraft.InitialDelay = 100
        Me.tt_Aircraft.IsBalloon = True
        Me.tt_Aircraft.ReshowDelay = 250
        Me.tt_Aircraft.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.DarkGray
        Me.Label2.Location = New System.Drawing.Point(14, 476)
        Me.Label2.Margin = New System.Windows.Forms.Padding(5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(195, 65)
        Me.Label2.TabIndex = 40
        Me.Label2.Text = "Ultimate Traffic is an advanced AI" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Traffic simulator for Mi" & _
            "crosoft's " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Flight Simulator X, " & _
            "and is developed by" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Northwind Labs" & _
            " in partnership with" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Bluepeak Stu" & _
            "dio."
        '
        'frmMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImage = My.Resources.Resources.MainInterface
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btn_LoadPreview)
        Me.Controls.Add(Me.pnl_Preview)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pic_FormButtonMinimize)
        Me.Controls.Add(Me.pic_FormButtonClose)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "UT2 Preview Viewer"
        Me.TransparencyKey = System.Drawing.Color.Red
        CType(Me.pic_FormButtonMinimize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_FormButtonClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Preview.ResumeLayout(False)
        CType(Me.pic_Preview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pic_FormButtonMinimize As System.Windows.Forms.PictureBox
    Friend WithEvents pic_FormButtonClose As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnl_Preview As System.Windows.Forms.Panel
    Friend WithEvents pic_Preview As System.Windows.Forms.PictureBox
    Friend WithEvents btn_LoadPreview As System.Windows.Forms.Button
    Friend WithEvents utiFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents tt_Aircraft As System.Windows.Forms.ToolTip
    Friend WithEvents Label2 As System.Windows.Forms.Label

End Class
