Partial Public Class Form1
	Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)

    End Sub

	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer

	Friend WithEvents Timer3 As System.Timers.Timer
    Friend WithEvents Timer2 As System.Timers.Timer
	Friend WithEvents Timer1 As System.Timers.Timer
    Friend WithEvents Mode3_1 As System.Windows.Forms.RadioButton
    Friend WithEvents Mode3_2 As System.Windows.Forms.RadioButton
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して修正できます。  
	'コード エディタを使って修正しないでください。
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Mode3_3 As System.Windows.Forms.RadioButton
	Friend WithEvents Mode1_1 As System.Windows.Forms.RadioButton
	Friend WithEvents Mode1_2 As System.Windows.Forms.RadioButton
	Friend WithEvents CmdStart3 As System.Windows.Forms.Button
	Friend WithEvents Mode1_3 As System.Windows.Forms.RadioButton
    Friend WithEvents CmdStart1 As System.Windows.Forms.Button
	Friend WithEvents Cycle1 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
	Friend WithEvents FifoLen1 As System.Windows.Forms.Label
	Friend WithEvents Count1 As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents Cycle3 As System.Windows.Forms.TextBox
	Friend WithEvents FifoLen2 As System.Windows.Forms.Label
	Friend WithEvents CountLst1 As System.Windows.Forms.ListBox
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CountLst2 As System.Windows.Forms.ListBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Count2 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents FifoLen3 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Cycle2 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CmdStart2 As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Mode2_3 As System.Windows.Forms.RadioButton
    Friend WithEvents Mode2_2 As System.Windows.Forms.RadioButton
    Friend WithEvents Mode2_1 As System.Windows.Forms.RadioButton
    Friend WithEvents Count3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CountLst3 As System.Windows.Forms.ListBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CountLst1 = New System.Windows.Forms.ListBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Count1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.FifoLen1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Cycle1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmdStart1 = New System.Windows.Forms.Button()
        Me.Mode1_3 = New System.Windows.Forms.RadioButton()
        Me.Mode1_2 = New System.Windows.Forms.RadioButton()
        Me.Mode1_1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CountLst2 = New System.Windows.Forms.ListBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Count2 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.FifoLen2 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Cycle2 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CmdStart2 = New System.Windows.Forms.Button()
        Me.Mode2_3 = New System.Windows.Forms.RadioButton()
        Me.Mode2_2 = New System.Windows.Forms.RadioButton()
        Me.Mode2_1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.CountLst3 = New System.Windows.Forms.ListBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Count3 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.FifoLen3 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Cycle3 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.CmdStart3 = New System.Windows.Forms.Button()
        Me.Mode3_3 = New System.Windows.Forms.RadioButton()
        Me.Mode3_2 = New System.Windows.Forms.RadioButton()
        Me.Mode3_1 = New System.Windows.Forms.RadioButton()
        Me.Timer1 = New System.Timers.Timer()
        Me.Timer2 = New System.Timers.Timer()
        Me.Timer3 = New System.Timers.Timer()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Timer2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Timer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.CountLst1, Me.Label6, Me.Count1, Me.Label4, Me.FifoLen1, Me.Label2, Me.Cycle1, Me.Label1, Me.CmdStart1, Me.Mode1_3, Me.Mode1_2, Me.Mode1_1})
        Me.GroupBox1.Location = New System.Drawing.Point(8, 16)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(672, 168)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Ch1"
        '
        'CountLst1
        '
        Me.CountLst1.ItemHeight = 12
        Me.CountLst1.Location = New System.Drawing.Point(360, 72)
        Me.CountLst1.Name = "CountLst1"
        Me.CountLst1.Size = New System.Drawing.Size(296, 88)
        Me.CountLst1.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(360, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 16)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "カウントリスト"
        '
        'Count1
        '
        Me.Count1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Count1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Count1.Location = New System.Drawing.Point(360, 32)
        Me.Count1.Name = "Count1"
        Me.Count1.Size = New System.Drawing.Size(296, 23)
        Me.Count1.TabIndex = 9
        Me.Count1.Text = "0"
        Me.Count1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(360, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 16)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "カウント値"
        '
        'FifoLen1
        '
        Me.FifoLen1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FifoLen1.Location = New System.Drawing.Point(248, 120)
        Me.FifoLen1.Name = "FifoLen1"
        Me.FifoLen1.TabIndex = 7
        Me.FifoLen1.Text = "0"
        Me.FifoLen1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(248, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 16)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "FIFO内データ数"
        '
        'Cycle1
        '
        Me.Cycle1.Location = New System.Drawing.Point(128, 120)
        Me.Cycle1.Name = "Cycle1"
        Me.Cycle1.TabIndex = 5
        Me.Cycle1.Text = "1"
        Me.Cycle1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(128, 96)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 16)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "周期(1～65536mS)"
        '
        'CmdStart1
        '
        Me.CmdStart1.Location = New System.Drawing.Point(16, 120)
        Me.CmdStart1.Name = "CmdStart1"
        Me.CmdStart1.Size = New System.Drawing.Size(96, 24)
        Me.CmdStart1.TabIndex = 3
        Me.CmdStart1.Text = "CntStart"
        '
        'Mode1_3
        '
        Me.Mode1_3.Location = New System.Drawing.Point(16, 88)
        Me.Mode1_3.Name = "Mode1_3"
        Me.Mode1_3.TabIndex = 2
        Me.Mode1_3.Text = "定周期ロガー"
        '
        'Mode1_2
        '
        Me.Mode1_2.Location = New System.Drawing.Point(16, 56)
        Me.Mode1_2.Name = "Mode1_2"
        Me.Mode1_2.TabIndex = 1
        Me.Mode1_2.Text = "定周期ロード"
        '
        'Mode1_1
        '
        Me.Mode1_1.Location = New System.Drawing.Point(16, 24)
        Me.Mode1_1.Name = "Mode1_1"
        Me.Mode1_1.TabIndex = 0
        Me.Mode1_1.Text = "ソフトゲート"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.AddRange(New System.Windows.Forms.Control() {Me.CountLst2, Me.Label3, Me.Count2, Me.Label7, Me.FifoLen2, Me.Label9, Me.Cycle2, Me.Label10, Me.CmdStart2, Me.Mode2_3, Me.Mode2_2, Me.Mode2_1})
        Me.GroupBox2.Location = New System.Drawing.Point(8, 192)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(672, 168)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Ch2"
        '
        'CountLst2
        '
        Me.CountLst2.ItemHeight = 12
        Me.CountLst2.Location = New System.Drawing.Point(360, 72)
        Me.CountLst2.Name = "CountLst2"
        Me.CountLst2.Size = New System.Drawing.Size(296, 88)
        Me.CountLst2.TabIndex = 11
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(360, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 16)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "カウントリスト"
        '
        'Count2
        '
        Me.Count2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Count2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Count2.Location = New System.Drawing.Point(360, 32)
        Me.Count2.Name = "Count2"
        Me.Count2.Size = New System.Drawing.Size(296, 23)
        Me.Count2.TabIndex = 9
        Me.Count2.Text = "0"
        Me.Count2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(360, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 16)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "カウント値"
        '
        'FifoLen2
        '
        Me.FifoLen2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FifoLen2.Location = New System.Drawing.Point(248, 120)
        Me.FifoLen2.Name = "FifoLen2"
        Me.FifoLen2.TabIndex = 7
        Me.FifoLen2.Text = "0"
        Me.FifoLen2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(248, 96)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 16)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "FIFO内データ数"
        '
        'Cycle2
        '
        Me.Cycle2.Location = New System.Drawing.Point(128, 120)
        Me.Cycle2.Name = "Cycle2"
        Me.Cycle2.TabIndex = 5
        Me.Cycle2.Text = "1"
        Me.Cycle2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(128, 96)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(104, 16)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "周期(1～65536mS)"
        '
        'CmdStart2
        '
        Me.CmdStart2.Location = New System.Drawing.Point(16, 120)
        Me.CmdStart2.Name = "CmdStart2"
        Me.CmdStart2.Size = New System.Drawing.Size(96, 24)
        Me.CmdStart2.TabIndex = 3
        Me.CmdStart2.Text = "CntStart"
        '
        'Mode2_3
        '
        Me.Mode2_3.Location = New System.Drawing.Point(16, 88)
        Me.Mode2_3.Name = "Mode2_3"
        Me.Mode2_3.TabIndex = 2
        Me.Mode2_3.Text = "定周期ロガー"
        '
        'Mode2_2
        '
        Me.Mode2_2.Location = New System.Drawing.Point(16, 56)
        Me.Mode2_2.Name = "Mode2_2"
        Me.Mode2_2.TabIndex = 1
        Me.Mode2_2.Text = "定周期ロード"
        '
        'Mode2_1
        '
        Me.Mode2_1.Location = New System.Drawing.Point(16, 24)
        Me.Mode2_1.Name = "Mode2_1"
        Me.Mode2_1.TabIndex = 0
        Me.Mode2_1.Text = "ソフトゲート"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.AddRange(New System.Windows.Forms.Control() {Me.CountLst3, Me.Label11, Me.Count3, Me.Label13, Me.FifoLen3, Me.Label15, Me.Cycle3, Me.Label16, Me.CmdStart3, Me.Mode3_3, Me.Mode3_2, Me.Mode3_1})
        Me.GroupBox3.Location = New System.Drawing.Point(8, 368)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(672, 168)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Ch3"
        '
        'CountLst3
        '
        Me.CountLst3.ItemHeight = 12
        Me.CountLst3.Location = New System.Drawing.Point(360, 72)
        Me.CountLst3.Name = "CountLst3"
        Me.CountLst3.Size = New System.Drawing.Size(296, 88)
        Me.CountLst3.TabIndex = 11
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(360, 56)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(100, 16)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "カウントリスト"
        '
        'Count3
        '
        Me.Count3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Count3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Count3.Location = New System.Drawing.Point(360, 32)
        Me.Count3.Name = "Count3"
        Me.Count3.Size = New System.Drawing.Size(296, 23)
        Me.Count3.TabIndex = 9
        Me.Count3.Text = "0"
        Me.Count3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(360, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(100, 16)
        Me.Label13.TabIndex = 8
        Me.Label13.Text = "カウント値"
        '
        'FifoLen3
        '
        Me.FifoLen3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FifoLen3.Location = New System.Drawing.Point(248, 120)
        Me.FifoLen3.Name = "FifoLen3"
        Me.FifoLen3.TabIndex = 7
        Me.FifoLen3.Text = "0"
        Me.FifoLen3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(248, 96)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(100, 16)
        Me.Label15.TabIndex = 6
        Me.Label15.Text = "FIFO内データ数"
        '
        'Cycle3
        '
        Me.Cycle3.Location = New System.Drawing.Point(128, 120)
        Me.Cycle3.Name = "Cycle3"
        Me.Cycle3.TabIndex = 5
        Me.Cycle3.Text = "1"
        Me.Cycle3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(128, 96)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(104, 16)
        Me.Label16.TabIndex = 4
        Me.Label16.Text = "周期(1～65536mS)"
        '
        'CmdStart3
        '
        Me.CmdStart3.Location = New System.Drawing.Point(16, 120)
        Me.CmdStart3.Name = "CmdStart3"
        Me.CmdStart3.Size = New System.Drawing.Size(96, 24)
        Me.CmdStart3.TabIndex = 3
        Me.CmdStart3.Text = "CntStart"
        '
        'Mode3_3
        '
        Me.Mode3_3.Location = New System.Drawing.Point(16, 88)
        Me.Mode3_3.Name = "Mode3_3"
        Me.Mode3_3.TabIndex = 2
        Me.Mode3_3.Text = "定周期ロガー"
        '
        'Mode3_2
        '
        Me.Mode3_2.Location = New System.Drawing.Point(16, 56)
        Me.Mode3_2.Name = "Mode3_2"
        Me.Mode3_2.TabIndex = 1
        Me.Mode3_2.Text = "定周期ロード"
        '
        'Mode3_1
        '
        Me.Mode3_1.Location = New System.Drawing.Point(16, 24)
        Me.Mode3_1.Name = "Mode3_1"
        Me.Mode3_1.TabIndex = 0
        Me.Mode3_1.Text = "ソフトゲート"
        '
        'Timer1
        '
        Me.Timer1.SynchronizingObject = Me
        '
        'Timer2
        '
        Me.Timer2.SynchronizingObject = Me
        '
        'Timer3
        '
        Me.Timer3.SynchronizingObject = Me
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(688, 550)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.GroupBox3, Me.GroupBox2, Me.GroupBox1})
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Timer2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Timer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
