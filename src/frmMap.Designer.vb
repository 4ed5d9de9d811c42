<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMap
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
        Me.pnl_Map = New System.Windows.Forms.Panel
        Me.pic_Map = New System.Windows.Forms.PictureBox
        Me.tt_Aircraft = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnl_Map.SuspendLayout()
        CType(Me.pic_Map, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnl_Map
        '
        Me.pnl_Map.AutoScroll = True
        Me.pnl_Map.Controls.Add(Me.pic_Map)
        Me.pnl_Map.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Map.Name = "pnl_Map"
        Me.pnl_Map.Size = New System.Drawing.Size(190, 89)
        Me.pnl_Map.TabIndex = 1
        '
        'pic_Map
        '
        Me.pic_Map.Location = New System.Drawing.Point(0, 0)
        Me.pic_Map.Name = "pic_Map"
        Me.pic_Map.Size = New System.Drawing.Size(57, 48)
        Me.pic_Map.TabIndex = 1
        Me.pic_Map.TabStop = False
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
        'frmMap
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(284, 264)
        Me.Controls.Add(Me.pnl_Map)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmMap"
        Me.Text = "frmMap"
        Me.pnl_Map.ResumeLayout(False)
        CType(Me.pic_Map, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnl_Map As System.Windows.Forms.Panel
    Friend WithEvents pic_Map As System.Windows.Forms.PictureBox
    Friend WithEvents tt_Aircraft As System.Windows.Forms.ToolTip

End Class
