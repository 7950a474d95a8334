<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form21_Slist
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form21_Slist))
        Me.Cmd_Can = New System.Windows.Forms.Button
        Me.Cmd_OK = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.Pic3 = New System.Windows.Forms.PictureBox
        Me.Label_Shiyo = New System.Windows.Forms.Label
        Me.Txt_Sjan = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Cmd_Back = New System.Windows.Forms.Button
        Me.Cmd_Next = New System.Windows.Forms.Button
        Me.Cmd_Serch = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Cmd_Serch2 = New System.Windows.Forms.Button
        Me.Txt_Name = New System.Windows.Forms.TextBox
        CType(Me.Pic3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Cmd_Can
        '
        Me.Cmd_Can.Image = CType(resources.GetObject("Cmd_Can.Image"), System.Drawing.Image)
        Me.Cmd_Can.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Cmd_Can.Location = New System.Drawing.Point(482, 62)
        Me.Cmd_Can.Name = "Cmd_Can"
        Me.Cmd_Can.Size = New System.Drawing.Size(56, 40)
        Me.Cmd_Can.TabIndex = 4
        Me.Cmd_Can.Text = "戻る"
        Me.Cmd_Can.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Cmd_Can.UseVisualStyleBackColor = True
        '
        'Cmd_OK
        '
        Me.Cmd_OK.Image = CType(resources.GetObject("Cmd_OK.Image"), System.Drawing.Image)
        Me.Cmd_OK.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Cmd_OK.Location = New System.Drawing.Point(482, 15)
        Me.Cmd_OK.Name = "Cmd_OK"
        Me.Cmd_OK.Size = New System.Drawing.Size(56, 40)
        Me.Cmd_OK.TabIndex = 5
        Me.Cmd_OK.Text = "選択"
        Me.Cmd_OK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Cmd_OK.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ListView1
        '
        Me.ListView1.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.ListView1.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView1.HideSelection = False
        Me.ListView1.HoverSelection = True
        Me.ListView1.Location = New System.Drawing.Point(14, 46)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(412, 554)
        Me.ListView1.TabIndex = 0
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'Pic3
        '
        Me.Pic3.Location = New System.Drawing.Point(442, 343)
        Me.Pic3.Name = "Pic3"
        Me.Pic3.Size = New System.Drawing.Size(96, 124)
        Me.Pic3.TabIndex = 65
        Me.Pic3.TabStop = False
        '
        'Label_Shiyo
        '
        Me.Label_Shiyo.AutoSize = True
        Me.Label_Shiyo.ForeColor = System.Drawing.Color.MediumBlue
        Me.Label_Shiyo.Location = New System.Drawing.Point(3, 603)
        Me.Label_Shiyo.Name = "Label_Shiyo"
        Me.Label_Shiyo.Size = New System.Drawing.Size(191, 12)
        Me.Label_Shiyo.TabIndex = 66
        Me.Label_Shiyo.Text = "※試用版は表示件数に制限があります"
        '
        'Txt_Sjan
        '
        Me.Txt_Sjan.AcceptsTab = True
        Me.Txt_Sjan.Location = New System.Drawing.Point(98, 12)
        Me.Txt_Sjan.Name = "Txt_Sjan"
        Me.Txt_Sjan.Size = New System.Drawing.Size(91, 19)
        Me.Txt_Sjan.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.MediumBlue
        Me.Label2.Location = New System.Drawing.Point(12, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 12)
        Me.Label2.TabIndex = 68
        Me.Label2.Text = "表示開始コード"
        '
        'Cmd_Back
        '
        Me.Cmd_Back.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Cmd_Back.Location = New System.Drawing.Point(442, 190)
        Me.Cmd_Back.Name = "Cmd_Back"
        Me.Cmd_Back.Size = New System.Drawing.Size(56, 40)
        Me.Cmd_Back.TabIndex = 2
        Me.Cmd_Back.Text = "↑前頁"
        Me.Cmd_Back.UseVisualStyleBackColor = True
        '
        'Cmd_Next
        '
        Me.Cmd_Next.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Cmd_Next.Location = New System.Drawing.Point(442, 247)
        Me.Cmd_Next.Name = "Cmd_Next"
        Me.Cmd_Next.Size = New System.Drawing.Size(56, 40)
        Me.Cmd_Next.TabIndex = 3
        Me.Cmd_Next.Text = "↓次頁"
        Me.Cmd_Next.UseVisualStyleBackColor = True
        '
        'Cmd_Serch
        '
        Me.Cmd_Serch.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Cmd_Serch.Location = New System.Drawing.Point(195, 7)
        Me.Cmd_Serch.Name = "Cmd_Serch"
        Me.Cmd_Serch.Size = New System.Drawing.Size(56, 29)
        Me.Cmd_Serch.TabIndex = 69
        Me.Cmd_Serch.Text = "検索"
        Me.Cmd_Serch.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.MediumBlue
        Me.Label1.Location = New System.Drawing.Point(261, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 70
        Me.Label1.Text = "野菜名"
        '
        'Cmd_Serch2
        '
        Me.Cmd_Serch2.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Cmd_Serch2.Location = New System.Drawing.Point(402, 7)
        Me.Cmd_Serch2.Name = "Cmd_Serch2"
        Me.Cmd_Serch2.Size = New System.Drawing.Size(56, 29)
        Me.Cmd_Serch2.TabIndex = 71
        Me.Cmd_Serch2.Text = "検索"
        Me.Cmd_Serch2.UseVisualStyleBackColor = True
        '
        'Txt_Name
        '
        Me.Txt_Name.AcceptsTab = True
        Me.Txt_Name.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.Txt_Name.Location = New System.Drawing.Point(305, 12)
        Me.Txt_Name.Name = "Txt_Name"
        Me.Txt_Name.Size = New System.Drawing.Size(91, 19)
        Me.Txt_Name.TabIndex = 72
        '
        'Form21_Slist
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(573, 636)
        Me.Controls.Add(Me.Txt_Name)
        Me.Controls.Add(Me.Cmd_Serch2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Cmd_Serch)
        Me.Controls.Add(Me.Cmd_Next)
        Me.Controls.Add(Me.Cmd_Back)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Txt_Sjan)
        Me.Controls.Add(Me.Label_Shiyo)
        Me.Controls.Add(Me.Pic3)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.Cmd_OK)
        Me.Controls.Add(Me.Cmd_Can)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form21_Slist"
        Me.Text = "野菜一覧表"
        CType(Me.Pic3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Cmd_Can As System.Windows.Forms.Button
    Friend WithEvents Cmd_OK As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Pic3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Shiyo As System.Windows.Forms.Label
    Friend WithEvents Txt_Sjan As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Cmd_Back As System.Windows.Forms.Button
    Friend WithEvents Cmd_Next As System.Windows.Forms.Button
    Friend WithEvents Cmd_Serch As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Cmd_Serch2 As System.Windows.Forms.Button
    Friend WithEvents Txt_Name As System.Windows.Forms.TextBox
End Class
