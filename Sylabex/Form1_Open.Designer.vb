<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1_Open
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

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1_Open))
        Me.Cmd_Next = New System.Windows.Forms.Button
        Me.grpSijyo = New System.Windows.Forms.GroupBox
        Me.Opt_File2 = New System.Windows.Forms.RadioButton
        Me.Opt_File1 = New System.Windows.Forms.RadioButton
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.Label_Siyo = New System.Windows.Forms.Label
        Me.Pic_Gazou = New System.Windows.Forms.PictureBox
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label_Version = New System.Windows.Forms.Label
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.grpSijyo.SuspendLayout()
        CType(Me.Pic_Gazou, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Cmd_Next
        '
        Me.Cmd_Next.Image = CType(resources.GetObject("Cmd_Next.Image"), System.Drawing.Image)
        Me.Cmd_Next.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Cmd_Next.Location = New System.Drawing.Point(523, 179)
        Me.Cmd_Next.Name = "Cmd_Next"
        Me.Cmd_Next.Size = New System.Drawing.Size(73, 41)
        Me.Cmd_Next.TabIndex = 1
        Me.Cmd_Next.Text = "次へ"
        Me.Cmd_Next.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.Cmd_Next, "選択したファイルを開きます")
        Me.Cmd_Next.UseVisualStyleBackColor = True
        '
        'grpSijyo
        '
        Me.grpSijyo.BackColor = System.Drawing.Color.White
        Me.grpSijyo.Controls.Add(Me.Opt_File2)
        Me.grpSijyo.Controls.Add(Me.Opt_File1)
        Me.grpSijyo.Location = New System.Drawing.Point(416, 29)
        Me.grpSijyo.Name = "grpSijyo"
        Me.grpSijyo.Size = New System.Drawing.Size(170, 70)
        Me.grpSijyo.TabIndex = 8
        Me.grpSijyo.TabStop = False
        '
        'Opt_File2
        '
        Me.Opt_File2.AutoSize = True
        Me.Opt_File2.Checked = True
        Me.Opt_File2.Location = New System.Drawing.Point(16, 40)
        Me.Opt_File2.Name = "Opt_File2"
        Me.Opt_File2.Size = New System.Drawing.Size(118, 16)
        Me.Opt_File2.TabIndex = 1
        Me.Opt_File2.TabStop = True
        Me.Opt_File2.Text = "既存のファイルを開く"
        Me.Opt_File2.UseVisualStyleBackColor = True
        '
        'Opt_File1
        '
        Me.Opt_File1.AutoSize = True
        Me.Opt_File1.Location = New System.Drawing.Point(16, 18)
        Me.Opt_File1.Name = "Opt_File1"
        Me.Opt_File1.Size = New System.Drawing.Size(140, 16)
        Me.Opt_File1.TabIndex = 0
        Me.Opt_File1.Text = "新しいファイルを作成する"
        Me.Opt_File1.UseVisualStyleBackColor = True
        '
        'ListView1
        '
        Me.ListView1.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.ListView1.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView1.HideSelection = False
        Me.ListView1.HoverSelection = True
        Me.ListView1.Location = New System.Drawing.Point(25, 134)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(472, 226)
        Me.ListView1.TabIndex = 0
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'Label_Siyo
        '
        Me.Label_Siyo.AutoSize = True
        Me.Label_Siyo.BackColor = System.Drawing.Color.Transparent
        Me.Label_Siyo.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label_Siyo.Location = New System.Drawing.Point(48, 96)
        Me.Label_Siyo.Name = "Label_Siyo"
        Me.Label_Siyo.Size = New System.Drawing.Size(44, 12)
        Me.Label_Siyo.TabIndex = 37
        Me.Label_Siyo.Text = "試用版"
        '
        'Pic_Gazou
        '
        Me.Pic_Gazou.BackColor = System.Drawing.Color.White
        Me.Pic_Gazou.Location = New System.Drawing.Point(290, 11)
        Me.Pic_Gazou.Name = "Pic_Gazou"
        Me.Pic_Gazou.Size = New System.Drawing.Size(110, 106)
        Me.Pic_Gazou.TabIndex = 39
        Me.Pic_Gazou.TabStop = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'Label_Version
        '
        Me.Label_Version.AutoSize = True
        Me.Label_Version.BackColor = System.Drawing.Color.Transparent
        Me.Label_Version.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label_Version.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label_Version.Location = New System.Drawing.Point(128, 65)
        Me.Label_Version.Name = "Label_Version"
        Me.Label_Version.Size = New System.Drawing.Size(62, 15)
        Me.Label_Version.TabIndex = 68
        Me.Label_Version.Text = "Version"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Form1_Open
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(633, 567)
        Me.Controls.Add(Me.Label_Version)
        Me.Controls.Add(Me.Pic_Gazou)
        Me.Controls.Add(Me.Label_Siyo)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.grpSijyo)
        Me.Controls.Add(Me.Cmd_Next)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1_Open"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "開く"
        Me.grpSijyo.ResumeLayout(False)
        Me.grpSijyo.PerformLayout()
        CType(Me.Pic_Gazou, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Cmd_Next As System.Windows.Forms.Button
    Friend WithEvents grpSijyo As System.Windows.Forms.GroupBox
    Friend WithEvents Opt_File2 As System.Windows.Forms.RadioButton
    Friend WithEvents Opt_File1 As System.Windows.Forms.RadioButton
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Label_Siyo As System.Windows.Forms.Label
    Friend WithEvents Pic_Gazou As System.Windows.Forms.PictureBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label_Version As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
