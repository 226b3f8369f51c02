<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.Button1 = New System.Windows.Forms.Button
        Me.btnHint = New System.Windows.Forms.Button
        Me.lstlayer = New System.Windows.Forms.ListBox
        Me.btnDXF2NCC = New System.Windows.Forms.Button
        Me.btnWT3NC = New System.Windows.Forms.Button
        Me.btnNCC2NCD = New System.Windows.Forms.Button
        Me.chkhalf = New System.Windows.Forms.CheckBox
        Me.txtUnit = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtZav = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtXYmillR = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtXYmill = New System.Windows.Forms.TextBox
        Me.txtXYmove = New System.Windows.Forms.TextBox
        Me.txtZto = New System.Windows.Forms.TextBox
        Me.txtZfm = New System.Windows.Forms.TextBox
        Me.txtZmill = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtZmove = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnHint)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lstlayer)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnDXF2NCC)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnWT3NC)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnNCC2NCD)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkhalf)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtUnit)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label9)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtZav)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label8)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtXYmillR)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label7)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtXYmill)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtXYmove)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtZto)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtZfm)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtZmill)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label6)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label5)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtZmove)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TextBox1)
        Me.SplitContainer1.Size = New System.Drawing.Size(345, 496)
        Me.SplitContainer1.SplitterDistance = 208
        Me.SplitContainer1.TabIndex = 25
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(263, 132)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(74, 28)
        Me.Button1.TabIndex = 92
        Me.Button1.Text = "WoodGear"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btnHint
        '
        Me.btnHint.Location = New System.Drawing.Point(197, 7)
        Me.btnHint.Name = "btnHint"
        Me.btnHint.Size = New System.Drawing.Size(44, 40)
        Me.btnHint.TabIndex = 91
        Me.btnHint.Text = "?"
        Me.btnHint.UseVisualStyleBackColor = True
        '
        'lstlayer
        '
        Me.lstlayer.FormattingEnabled = True
        Me.lstlayer.ItemHeight = 12
        Me.lstlayer.Location = New System.Drawing.Point(193, 58)
        Me.lstlayer.Name = "lstlayer"
        Me.lstlayer.Size = New System.Drawing.Size(144, 100)
        Me.lstlayer.TabIndex = 90
        '
        'btnDXF2NCC
        '
        Me.btnDXF2NCC.Location = New System.Drawing.Point(193, 166)
        Me.btnDXF2NCC.Name = "btnDXF2NCC"
        Me.btnDXF2NCC.Size = New System.Drawing.Size(144, 36)
        Me.btnDXF2NCC.TabIndex = 89
        Me.btnDXF2NCC.Text = "ＤＸＦからNCD出力"
        Me.btnDXF2NCC.UseVisualStyleBackColor = True
        '
        'btnWT3NC
        '
        Me.btnWT3NC.Location = New System.Drawing.Point(247, 28)
        Me.btnWT3NC.Name = "btnWT3NC"
        Me.btnWT3NC.Size = New System.Drawing.Size(90, 19)
        Me.btnWT3NC.TabIndex = 87
        Me.btnWT3NC.Text = "WT3NC→NCD"
        Me.btnWT3NC.UseVisualStyleBackColor = True
        '
        'btnNCC2NCD
        '
        Me.btnNCC2NCD.Location = New System.Drawing.Point(247, 7)
        Me.btnNCC2NCD.Name = "btnNCC2NCD"
        Me.btnNCC2NCD.Size = New System.Drawing.Size(90, 19)
        Me.btnNCC2NCD.TabIndex = 84
        Me.btnNCC2NCD.Text = "NCC→NCD"
        Me.btnNCC2NCD.UseVisualStyleBackColor = True
        '
        'chkhalf
        '
        Me.chkhalf.AutoSize = True
        Me.chkhalf.Checked = My.MySettings.Default.chkhalf
        Me.chkhalf.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "chkhalf", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkhalf.Location = New System.Drawing.Point(28, 132)
        Me.chkhalf.Name = "chkhalf"
        Me.chkhalf.Size = New System.Drawing.Size(96, 16)
        Me.chkhalf.TabIndex = 83
        Me.chkhalf.Text = "初層は1/2深さ"
        Me.chkhalf.UseVisualStyleBackColor = True
        '
        'txtUnit
        '
        Me.txtUnit.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "txtUnit", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtUnit.Location = New System.Drawing.Point(146, 114)
        Me.txtUnit.Name = "txtUnit"
        Me.txtUnit.Size = New System.Drawing.Size(34, 19)
        Me.txtUnit.TabIndex = 82
        Me.txtUnit.Text = My.MySettings.Default.txtUnit
        Me.txtUnit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(14, 117)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(99, 12)
        Me.Label9.TabIndex = 81
        Me.Label9.Text = "単位切込深さ(mm)"
        '
        'txtZav
        '
        Me.txtZav.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "txtZav", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtZav.Location = New System.Drawing.Point(146, 52)
        Me.txtZav.Name = "txtZav"
        Me.txtZav.Size = New System.Drawing.Size(34, 19)
        Me.txtZav.TabIndex = 80
        Me.txtZav.Text = My.MySettings.Default.txtZav
        Me.txtZav.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(14, 55)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(106, 12)
        Me.Label8.TabIndex = 79
        Me.Label8.Text = "Z浮上移動高さ(mm)"
        '
        'txtXYmillR
        '
        Me.txtXYmillR.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "txtXYmillR", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtXYmillR.Location = New System.Drawing.Point(146, 183)
        Me.txtXYmillR.Name = "txtXYmillR"
        Me.txtXYmillR.Size = New System.Drawing.Size(34, 19)
        Me.txtXYmillR.TabIndex = 78
        Me.txtXYmillR.Text = My.MySettings.Default.txtXYmillR
        Me.txtXYmillR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 186)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(130, 12)
        Me.Label7.TabIndex = 77
        Me.Label7.Text = "XY加工速度(mm/min) Ｒ"
        '
        'txtXYmill
        '
        Me.txtXYmill.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "txtXYmill", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtXYmill.Location = New System.Drawing.Point(146, 166)
        Me.txtXYmill.Name = "txtXYmill"
        Me.txtXYmill.Size = New System.Drawing.Size(34, 19)
        Me.txtXYmill.TabIndex = 76
        Me.txtXYmill.Text = My.MySettings.Default.txtXYmill
        Me.txtXYmill.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtXYmove
        '
        Me.txtXYmove.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "txtXYmove", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtXYmove.Location = New System.Drawing.Point(146, 149)
        Me.txtXYmove.Name = "txtXYmove"
        Me.txtXYmove.Size = New System.Drawing.Size(34, 19)
        Me.txtXYmove.TabIndex = 75
        Me.txtXYmove.Text = My.MySettings.Default.txtXYmove
        Me.txtXYmove.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtZto
        '
        Me.txtZto.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "txtZto", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtZto.Location = New System.Drawing.Point(146, 89)
        Me.txtZto.Name = "txtZto"
        Me.txtZto.Size = New System.Drawing.Size(34, 19)
        Me.txtZto.TabIndex = 74
        Me.txtZto.Text = My.MySettings.Default.txtZto
        Me.txtZto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtZfm
        '
        Me.txtZfm.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "txtZfm", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtZfm.Location = New System.Drawing.Point(146, 71)
        Me.txtZfm.Name = "txtZfm"
        Me.txtZfm.Size = New System.Drawing.Size(34, 19)
        Me.txtZfm.TabIndex = 73
        Me.txtZfm.Text = My.MySettings.Default.txtZfm
        Me.txtZfm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtZmill
        '
        Me.txtZmill.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "txtZmill", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtZmill.Location = New System.Drawing.Point(146, 25)
        Me.txtZmill.Name = "txtZmill"
        Me.txtZmill.Size = New System.Drawing.Size(34, 19)
        Me.txtZmill.TabIndex = 72
        Me.txtZmill.Text = My.MySettings.Default.txtZmill
        Me.txtZmill.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 169)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(133, 12)
        Me.Label6.TabIndex = 71
        Me.Label6.Text = "XY加工速度(mm/min) 直"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 152)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(117, 12)
        Me.Label5.TabIndex = 70
        Me.Label5.Text = "XY移動速度(mm/min)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 92)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(106, 12)
        Me.Label4.TabIndex = 69
        Me.Label4.Text = "Z加工終了深さ(mm)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(106, 12)
        Me.Label3.TabIndex = 68
        Me.Label3.Text = "Z加工開始深さ(mm)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 12)
        Me.Label2.TabIndex = 67
        Me.Label2.Text = "Z加工速度(mm/min)"
        '
        'txtZmove
        '
        Me.txtZmove.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "txtZmove", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtZmove.Location = New System.Drawing.Point(146, 7)
        Me.txtZmove.Name = "txtZmove"
        Me.txtZmove.Size = New System.Drawing.Size(34, 19)
        Me.txtZmove.TabIndex = 66
        Me.txtZmove.Text = My.MySettings.Default.txtZmove
        Me.txtZmove.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 12)
        Me.Label1.TabIndex = 65
        Me.Label1.Text = "Z移動速度(mm/min)"
        '
        'TextBox1
        '
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox1.Location = New System.Drawing.Point(0, 0)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(345, 284)
        Me.TextBox1.TabIndex = 27
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(345, 496)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "Form1"
        Me.Text = "DXF-NCDコンバータ"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents btnNCC2NCD As System.Windows.Forms.Button
    Friend WithEvents chkhalf As System.Windows.Forms.CheckBox
    Friend WithEvents txtUnit As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtZav As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtXYmillR As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtXYmill As System.Windows.Forms.TextBox
    Friend WithEvents txtXYmove As System.Windows.Forms.TextBox
    Friend WithEvents txtZto As System.Windows.Forms.TextBox
    Friend WithEvents txtZfm As System.Windows.Forms.TextBox
    Friend WithEvents txtZmill As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtZmove As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnWT3NC As System.Windows.Forms.Button
    Friend WithEvents btnDXF2NCC As System.Windows.Forms.Button
    Friend WithEvents lstlayer As System.Windows.Forms.ListBox
    Friend WithEvents btnHint As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button

End Class
