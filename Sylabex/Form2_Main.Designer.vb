<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2_Main
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.Menu_File = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Print = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Exp = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Imp = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Excel = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Close = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Touroku = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Syo = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Dai = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Tin = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Slist = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Help = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Key = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_VL = New System.Windows.Forms.ToolStripMenuItem
        Me.Pnl_Canvas = New System.Windows.Forms.Panel
        Me.Pic_Zu = New System.Windows.Forms.PictureBox
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.MenuStrip1.SuspendLayout()
        Me.Pnl_Canvas.SuspendLayout()
        CType(Me.Pic_Zu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_File, Me.Menu_Touroku, Me.Menu_Help})
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'Menu_File
        '
        Me.Menu_File.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_Print, Me.Menu_Exp, Me.Menu_Imp, Me.Menu_Excel, Me.Menu_Close})
        Me.Menu_File.Name = "Menu_File"
        Me.Menu_File.Text = "ファイル(&F)"
        Me.Menu_Print.Name = "Menu_Print"
        Me.Menu_Print.Text = "印刷とﾌﾟﾚﾋﾞｭｰ"
        Me.Menu_Exp.Name = "Menu_Exp"
        Me.Menu_Exp.Text = "エクスポート"
        Me.Menu_Imp.Name = "Menu_Imp"
        Me.Menu_Imp.Text = "インポート"
        Me.Menu_Excel.Name = "Menu_Excel"
        Me.Menu_Excel.Text = "エクセル作成"
        Me.Menu_Close.Name = "Menu_Close"
        Me.Menu_Close.Text = "閉じる"
        '
        'Menu_Touroku
        '
        Me.Menu_Touroku.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_Syo, Me.Menu_Dai, Me.Menu_Tin, Me.Menu_Slist})
        Me.Menu_Touroku.Name = "Menu_Touroku"
        Me.Menu_Touroku.Text = "登録(&T)"
        Me.Menu_Syo.Name = "Menu_Syo"
        Me.Menu_Syo.Text = "品名登録"
        Me.Menu_Dai.Name = "Menu_Dai"
        Me.Menu_Dai.Text = "大分類登録"
        Me.Menu_Tin.Name = "Menu_Tin"
        Me.Menu_Tin.Text = "区画登録"
        Me.Menu_Slist.Name = "Menu_Slist"
        Me.Menu_Slist.Text = "野菜一覧表"
        '
        'Menu_Help
        '
        Me.Menu_Help.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_Key, Me.Menu_VL})
        Me.Menu_Help.Name = "Menu_Help"
        Me.Menu_Help.Text = "ヘルプ(&H)"
        Me.Menu_Key.Name = "Menu_Key"
        Me.Menu_Key.Text = "ﾕｰｻﾞｰ登録"
        Me.Menu_VL.Name = "Menu_VL"
        Me.Menu_VL.Text = "バージョン情報"
        '
        'Pnl_Canvas
        '
        Me.Pnl_Canvas.AutoScroll = True
        Me.Pnl_Canvas.BackColor = System.Drawing.Color.White
        Me.Pnl_Canvas.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pnl_Canvas.Controls.Add(Me.Pic_Zu)
        Me.Pnl_Canvas.Location = New System.Drawing.Point(8, 30)
        Me.Pnl_Canvas.Name = "Pnl_Canvas"
        Me.Pnl_Canvas.Size = New System.Drawing.Size(Saiencom.C_CAN_WIDTH1, Saiencom.C_CAN_HEIGHT1)
        Me.Pnl_Canvas.TabIndex = 0
        '
        'Pic_Zu
        '
        Me.Pic_Zu.Location = New System.Drawing.Point(0, 0)
        Me.Pic_Zu.Name = "Pic_Zu"
        Me.Pic_Zu.Size = New System.Drawing.Size(Saiencom.C_PIC_WIDTH1, Saiencom.C_PIC_HEIGHT1)
        Me.Pic_Zu.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Pic_Zu.TabIndex = 0
        Me.Pic_Zu.TabStop = False
        '
        'TreeView1
        '
        Me.TreeView1.Location = New System.Drawing.Point(Saiencom.C_TRE_LEFT1, Saiencom.C_TRE_TOP1)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(Saiencom.C_TRE_WIDTH1, Saiencom.C_TRE_HEIGHT1)
        Me.TreeView1.TabIndex = 1
        '
        'Form2_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(Saiencom.C_FRM_WIDTH1, Saiencom.C_FRM_HEIGHT1)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.Pnl_Canvas)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form2_Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "菜園プランナー"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Pnl_Canvas.ResumeLayout(False)
        Me.Pnl_Canvas.PerformLayout()
        CType(Me.Pic_Zu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents Menu_File As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Print As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Exp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Imp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Excel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Close As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Touroku As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Syo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Dai As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Tin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Slist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Help As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Key As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_VL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Pnl_Canvas As System.Windows.Forms.Panel
    Friend WithEvents Pic_Zu As System.Windows.Forms.PictureBox
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
End Class
