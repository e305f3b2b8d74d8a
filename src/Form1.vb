' Runs three channels of one counter device that is opened when the form loads. Each channel has a
' Start button, three mode radio buttons, a cycle box and a timer that polls the device while that
' channel runs. The start handler stores the chosen mode in CntMode, sets the cycle for the two
' periodic modes and starts the counter, and only then enables the timer. The timer uses that mode
' to either show the counter value or move FIFO entries into a list. The button caption doubles as
' the run state, which the stop path, the 32767-entry limit and the close handler all depend on.
Option Strict Off
Option Explicit On
Imports System.Timers
Public Class Form1

	Public Sub New()
		MyBase.New()

		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()

		'InitializeComponent() 呼び出しの後で初期化を追加します。

	End Sub

	''' <summary>
	''' Passed as the device argument to every driver call here, from the open at load to the close
	''' when the form shuts.
	''' </summary>
	Const DevId As Short = 0	'デバイスＩＤ 0-3
	''' <summary>
	''' One entry per channel, index 0 to 2, set by that channel's start handler before its timer is
	''' enabled and read by the timer to choose 0 soft gate, 1 periodic load or 2 periodic logger.
	''' </summary>
	Dim CntMode(2) As Byte		'カウントＩＣ０の動作モード
	''' <summary>
	''' Each array has 513 elements, indices 0 to 512. The read loop takes FifoCnt entries starting
	''' at element 0.
	''' </summary>
	Dim FifoH(512), FifoL(512) As Integer	'FIFO内データ


	'カウンタレジスタ値読込タイマー処理(ｶｳﾝﾀ値表示)
	Private Sub Timer1_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer1.Elapsed
		Dim i As Integer
		Dim CntH, CntL As Integer
		Dim FifoCnt As Short
		Dim ErrCode As Short
		Dim Cnt As Decimal
		Dim Sts As Byte
		' A tick already queued when the timer was stopped does nothing, so that it neither reports
		' an error again nor starts the channel again through the button handler.
		If Not Timer1.Enabled Then Exit Sub
		' CntMode(0) cannot change during a run, since only the start branch sets it and the mode
		' controls stay disabled until the channel stops.
		Select Case CntMode(0)
			Case 0
				'ソフトゲートモード カウンタレジスタ値読込
				ErrCode = Tusbs03cn3_Counter_Read(DevId, 0, CntH, CntL)
				' Polling stops on a failed read, before its message shows, so the same error is not
				' reported again on every tick.
				If ErrCode <> 0 Then Timer1.Enabled = False : ErrMes(ErrCode) : Exit Sub
				' The 65536D literal makes the arithmetic Decimal, so a high word of 32768 or more
				' does not overflow Integer; for example CntH = 1 and CntL = 5 give 65541.
				Cnt = CntL + CntH * 65536D
				Count1.Text = CStr(Cnt)
			Case 1
				'定周期ロードモード レディーでｶｳﾝﾀﾚｼﾞｽﾀ値を読み込む
				ErrCode = Tusbs03cn3_Status_Read(DevId, 0, Sts)
				If ErrCode <> 0 Then Timer1.Enabled = False : ErrMes(ErrCode) : Exit Sub
				' When the status is zero no counter read happens, and Count1 keeps its last value
				' until a later tick sees a nonzero status.
				If Sts <> 0 Then
					ErrCode = Tusbs03cn3_Counter_Read(DevId, 0, CntH, CntL)
					If ErrCode <> 0 Then Timer1.Enabled = False : ErrMes(ErrCode) : Exit Sub
					Cnt = CntL + CntH * 65536D
					Count1.Text = CStr(Cnt)
				End If
			Case 2
				'定周期ロガーモード FIFO内データ数読込
				ErrCode = Tusbs03cn3_Fifo_Cnt(DevId, 0, FifoCnt)
				If ErrCode <> 0 Then Timer1.Enabled = False : ErrMes(ErrCode) : Exit Sub
				FifoLen1.Text = CStr(FifoCnt)
				' With Option Strict Off the Short count is tested as a Boolean, so any nonzero
				' count reads the FIFO and zero leaves the list untouched.
				If FifoCnt Then
					'FIFO内データあり、FIFOから読込
					ErrCode = Tusbs03cn3_Fifo_Read(DevId, 0, FifoCnt, FifoH(0), FifoL(0))
					If ErrCode <> 0 Then Timer1.Enabled = False : ErrMes(ErrCode) : Exit Sub
					For i = 0 To FifoCnt - 1
						Cnt = FifoL(i) + FifoH(i) * 65536D
						' The item count before the add is the new entry's zero-based index, so
						' the first entry reads "[0]" followed by three spaces and its value.
						CountLst1.Items.Add("[" + Format(CountLst1.Items.Count, "0") + "]   " + CStr(Cnt))
						If CountLst1.Items.Count >= 32767 Then
							' The caption is CntStop while running, so this call takes the stop
							' branch: it disables Timer1, stops channel 0 and re-enables the mode
							' controls; entries after this one from the same read are not listed.
							CmdStart1_Click(CmdStart1, New System.EventArgs)
							MsgBox("取り込み数が上限(32767個)になりました")
							CountLst1.TopIndex = 32766
							Exit Sub
						End If
					Next i
					' Scrolls so the newest entry is visible; the count test skips this when the
					' list is empty.
					If CountLst1.Items.Count Then CountLst1.TopIndex = CountLst1.Items.Count - 1
				End If
		End Select
	End Sub


	'カウンタレジスタ値読込タイマー処理(ｶｳﾝﾀ値表示)
	Private Sub Timer2_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer2.Elapsed
		' Same flow as Timer1_Elapsed, for channel 1 with CntMode(1), Count2, FifoLen2, CountLst2
		' and CmdStart2.
		Dim i As Integer
		Dim CntH, CntL As Integer
		Dim FifoCnt As Short
		Dim ErrCode As Short
		Dim Cnt As Decimal
		Dim Sts As Byte
		If Not Timer2.Enabled Then Exit Sub
		Select Case CntMode(1)
			Case 0
				'ソフトゲートモード カウンタレジスタ値読込
				ErrCode = Tusbs03cn3_Counter_Read(DevId, 1, CntH, CntL)
				If ErrCode <> 0 Then Timer2.Enabled = False : ErrMes(ErrCode) : Exit Sub
				Cnt = CntL + CntH * 65536D
				Count2.Text = CStr(Cnt)
			Case 1
				'定周期ロードモード レディーでｶｳﾝﾀﾚｼﾞｽﾀ値を読み込む
				ErrCode = Tusbs03cn3_Status_Read(DevId, 1, Sts)
				If ErrCode <> 0 Then Timer2.Enabled = False : ErrMes(ErrCode) : Exit Sub
				If Sts <> 0 Then
					ErrCode = Tusbs03cn3_Counter_Read(DevId, 1, CntH, CntL)
					If ErrCode <> 0 Then Timer2.Enabled = False : ErrMes(ErrCode) : Exit Sub
					Cnt = CntL + CntH * 65536D
					Count2.Text = CStr(Cnt)
				End If
			Case 2
				'定周期ロガーモード FIFO内データ数読込
				ErrCode = Tusbs03cn3_Fifo_Cnt(DevId, 1, FifoCnt)
				If ErrCode <> 0 Then Timer2.Enabled = False : ErrMes(ErrCode) : Exit Sub
				FifoLen2.Text = CStr(FifoCnt)
				If FifoCnt Then
					'FIFO内データあり、FIFOから読込
					ErrCode = Tusbs03cn3_Fifo_Read(DevId, 1, FifoCnt, FifoH(0), FifoL(0))
					If ErrCode <> 0 Then Timer2.Enabled = False : ErrMes(ErrCode) : Exit Sub
					For i = 0 To FifoCnt - 1
						Cnt = FifoL(i) + FifoH(i) * 65536D
						CountLst2.Items.Add("[" + Format(CountLst2.Items.Count, "0") + "]   " + CStr(Cnt))
						If CountLst2.Items.Count >= 32767 Then
							CmdStart2_Click(CmdStart2, New System.EventArgs)
							MsgBox("取り込み数が上限(32767個)になりました")
							CountLst2.TopIndex = 32766
							Exit Sub
						End If
					Next i
					If CountLst2.Items.Count Then CountLst2.TopIndex = CountLst2.Items.Count - 1
				End If

		End Select
	End Sub

	'カウンタレジスタ値読込タイマー処理(ｶｳﾝﾀ値表示)
	Private Sub Timer3_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer3.Elapsed
		' Same flow as Timer1_Elapsed, for channel 2 with CntMode(2), Count3, FifoLen3, CountLst3
		' and CmdStart3.
		Dim i As Integer
		Dim CntH, CntL As Integer
		Dim FifoCnt As Short
		Dim ErrCode As Short
		Dim Cnt As Decimal
		Dim Sts As Byte
		If Not Timer3.Enabled Then Exit Sub
		Select Case CntMode(2)
			Case 0
				'ソフトゲートモード カウンタレジスタ値読込
				ErrCode = Tusbs03cn3_Counter_Read(DevId, 2, CntH, CntL)
				If ErrCode <> 0 Then Timer3.Enabled = False : ErrMes(ErrCode) : Exit Sub
				Cnt = CntL + CntH * 65536D
				Count3.Text = CStr(Cnt)
			Case 1
				'定周期ロードモード レディーでｶｳﾝﾀﾚｼﾞｽﾀ値を読み込む
				ErrCode = Tusbs03cn3_Status_Read(DevId, 2, Sts)
				If ErrCode <> 0 Then Timer3.Enabled = False : ErrMes(ErrCode) : Exit Sub
				If Sts <> 0 Then
					ErrCode = Tusbs03cn3_Counter_Read(DevId, 2, CntH, CntL)
					If ErrCode <> 0 Then Timer3.Enabled = False : ErrMes(ErrCode) : Exit Sub
					Cnt = CntL + CntH * 65536D
					Count3.Text = CStr(Cnt)
				End If
			Case 2
				'定周期ロガーモード FIFO内データ数読込
				ErrCode = Tusbs03cn3_Fifo_Cnt(DevId, 2, FifoCnt)
				If ErrCode <> 0 Then Timer3.Enabled = False : ErrMes(ErrCode) : Exit Sub
				FifoLen3.Text = CStr(FifoCnt)
				If FifoCnt Then
					'FIFO内データあり、FIFOから読込
					ErrCode = Tusbs03cn3_Fifo_Read(DevId, 2, FifoCnt, FifoH(0), FifoL(0))
					If ErrCode <> 0 Then Timer3.Enabled = False : ErrMes(ErrCode) : Exit Sub
					For i = 0 To FifoCnt - 1
						Cnt = FifoL(i) + FifoH(i) * 65536D
						CountLst3.Items.Add("[" + Format(CountLst3.Items.Count, "0") + "]   " + CStr(Cnt))
						If CountLst3.Items.Count >= 32767 Then
							CmdStart3_Click(CmdStart3, New System.EventArgs)
							MsgBox("取り込み数が上限(32767個)になりました")
							CountLst3.TopIndex = 32766
							Exit Sub
						End If
					Next i
					If CountLst3.Items.Count Then CountLst3.TopIndex = CountLst3.Items.Count - 1
				End If

		End Select
	End Sub

	'フォームクローズ時の終了処理
	Private Sub Form1_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
		' The caption is the only record of whether a channel runs, so each running channel is
		' stopped through its own handler before the device is closed.
		If CmdStart1.Text = "CntStop" Then CmdStart1_Click(CmdStart1, New System.EventArgs) 'カウント中だったらカウント終了
		If CmdStart2.Text = "CntStop" Then CmdStart2_Click(CmdStart2, New System.EventArgs) 'カウント中だったらカウント終了
		If CmdStart3.Text = "CntStop" Then CmdStart3_Click(CmdStart3, New System.EventArgs) 'カウント中だったらカウント終了
		Tusbs03cn3_Device_Close(DevId)
	End Sub

	' スタートボタン1クリック処理
	Private Sub CmdStart1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdStart1.Click
		Dim ErrCode As Short
		Dim Cycle As Integer
		' The caption switches between CntStart and CntStop, so this one handler both starts and
		' stops channel 0.
		If CmdStart1.Text = "CntStart" Then
			'ボタンの文字列が"CntStart"時の処理（カウントスタート 周期設定有）
			If Mode1_1.Checked = True Then	'モード１選択ならソフトゲートモードに設定
				CntMode(0) = 0
			ElseIf Mode1_2.Checked = True Then	'モード２選択なら定周期ロードモードに設定
				CntMode(0) = 1
			Else
				CntMode(0) = 2	'モード３選択なら定周期ロガーモードに設定
				' The list is cleared only for logger mode, so entries from an earlier logger run
				' stay in place while another mode runs.
				CountLst1.Items.Clear()
			End If
			' Soft gate mode takes no cycle, so Cycle1 is neither parsed nor sent to the device.
			If CntMode(0) <> 0 Then
				'ソフトゲイトモード以外ならカウント周期を設定する
				' A cycle that is not a whole number gets the same parameter error as one the device refuses.
				If Not Integer.TryParse(Cycle1.Text, Cycle) Then ErrMes(8) : Exit Sub
				ErrCode = Tusbs03cn3_Cycle_Set(DevId, 0, Cycle)
				If ErrCode Then ErrMes(ErrCode) : Exit Sub
			End If
			'カウントスタート
			ErrCode = Tusbs03cn3_Counter_Start(DevId, 0, CntMode(0))
			If ErrCode Then ErrMes(ErrCode) : Exit Sub
			' The timer is enabled only after the device accepts the start, so a failure leaves
			' the button caption and controls in their idle state.
			Timer1.Enabled = True
			CmdStart1.Text = "CntStop"
			'各コントロール操作禁止
			Mode1_1.Enabled = False : Mode1_2.Enabled = False
			Mode1_3.Enabled = False : Cycle1.Enabled = False
		Else
			'ボタンの文字列が"CntStop"時の処理（カウントストップ）
			Timer1.Enabled = False
			ErrCode = Tusbs03cn3_Counter_Stop(DevId, 0)
			' A stop error is reported, but the caption and controls still return to their idle
			' state.
			If ErrCode Then ErrMes(ErrCode)
			CmdStart1.Text = "CntStart"
			'各コントロール操作許可
			Mode1_1.Enabled = True : Mode1_2.Enabled = True
			Mode1_3.Enabled = True : Cycle1.Enabled = True
		End If
	End Sub

	' スタートボタン2クリック処理
	Private Sub CmdStart2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdStart2.Click
		Dim ErrCode As Short
		Dim Cycle As Integer
		' Same start and stop flow as CmdStart1_Click, for channel 1 with CntMode(1), Timer2 and
		' the Mode2 and Cycle2 controls.
		If CmdStart2.Text = "CntStart" Then
			'ボタンの文字列が"CntStart"時の処理（カウントスタート 周期設定有）
			If Mode2_1.Checked = True Then	'モード１選択ならソフトゲートモードに設定
				CntMode(1) = 0
			ElseIf Mode2_2.Checked = True Then	'モード２選択なら定周期ロードモードに設定
				CntMode(1) = 1
			Else
				CntMode(1) = 2	'モード３選択なら定周期ロガーモードに設定
				CountLst2.Items.Clear()
			End If
			If CntMode(1) <> 0 Then
				'ソフトゲイトモード以外ならカウント周期を設定する
				If Not Integer.TryParse(Cycle2.Text, Cycle) Then ErrMes(8) : Exit Sub
				ErrCode = Tusbs03cn3_Cycle_Set(DevId, 1, Cycle)
				If ErrCode Then ErrMes(ErrCode) : Exit Sub
			End If
			'カウントスタート
			ErrCode = Tusbs03cn3_Counter_Start(DevId, 1, CntMode(1))
			If ErrCode Then ErrMes(ErrCode) : Exit Sub
			Timer2.Enabled = True
			CmdStart2.Text = "CntStop"
			'各コントロール操作禁止
			Mode2_1.Enabled = False : Mode2_2.Enabled = False
			Mode2_3.Enabled = False : Cycle2.Enabled = False
		Else
			'ボタンの文字列が"CntStop"時の処理（カウントストップ）
			Timer2.Enabled = False
			ErrCode = Tusbs03cn3_Counter_Stop(DevId, 1)
			If ErrCode Then ErrMes(ErrCode)
			CmdStart2.Text = "CntStart"
			'各コントロール操作許可
			Mode2_1.Enabled = True : Mode2_2.Enabled = True
			Mode2_3.Enabled = True : Cycle2.Enabled = True
		End If
	End Sub


	' スタートボタン3クリック処理
	Private Sub CmdStart3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdStart3.Click
		Dim ErrCode As Short
		Dim Cycle As Integer
		' Same start and stop flow as CmdStart1_Click, for channel 2 with CntMode(2), Timer3 and
		' the Mode3 and Cycle3 controls.
		If CmdStart3.Text = "CntStart" Then
			'ボタンの文字列が"CntStart"時の処理（カウントスタート 周期設定有）
			If Mode3_1.Checked = True Then	'モード１選択ならソフトゲートモードに設定
				CntMode(2) = 0
			ElseIf Mode3_2.Checked = True Then	'モード２選択なら定周期ロードモードに設定
				CntMode(2) = 1
			Else
				CntMode(2) = 2	'モード３選択なら定周期ロガーモードに設定
				CountLst3.Items.Clear()
			End If
			If CntMode(2) <> 0 Then
				'ソフトゲイトモード以外ならカウント周期を設定する
				If Not Integer.TryParse(Cycle3.Text, Cycle) Then ErrMes(8) : Exit Sub
				ErrCode = Tusbs03cn3_Cycle_Set(DevId, 2, Cycle)
				If ErrCode Then ErrMes(ErrCode) : Exit Sub
			End If
			'カウントスタート
			ErrCode = Tusbs03cn3_Counter_Start(DevId, 2, CntMode(2))
			If ErrCode Then ErrMes(ErrCode) : Exit Sub
			Timer3.Enabled = True
			CmdStart3.Text = "CntStop"
			'各コントロール操作禁止
			Mode3_1.Enabled = False : Mode3_2.Enabled = False
			Mode3_3.Enabled = False : Cycle3.Enabled = False
		Else
			'ボタンの文字列が"CntStop"時の処理（カウントストップ）
			Timer3.Enabled = False
			ErrCode = Tusbs03cn3_Counter_Stop(DevId, 2)
			If ErrCode Then ErrMes(ErrCode)
			CmdStart3.Text = "CntStart"
			'各コントロール操作許可
			Mode3_1.Enabled = True : Mode3_2.Enabled = True
			Mode3_3.Enabled = True : Cycle3.Enabled = True
		End If
	End Sub

	''' <summary>
	''' If the open fails no mode radio is checked, so a later start on any channel falls to the
	''' Else branch and picks logger mode.
	''' </summary>
	Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Dim ErrCode As Short
		'デバイスドライバオープン
		ErrCode = Tusbs03cn3_Device_Open(DevId)
		If ErrCode Then
			'ドライバオープンエラー
			ErrMes(ErrCode)
		Else
			'オープン成功
			Mode1_1.Checked = True		'ソフトゲートモードを選択
			Mode2_1.Checked = True		'ソフトゲートモードを選択
			Mode3_1.Checked = True		'ソフトゲートモードを選択
		End If
	End Sub

	Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click

	End Sub

End Class
