' Declares the entry points of TUSBSCN3.DLL and turns their error codes into messages. A device is
' opened by a Short id, which every other call also takes. Per-channel calls set a cycle, start
' and stop counting, read status, the counter value and FIFO contents, and the device is then
' closed. Each function returns a Short code that can be passed to ErrMes.
Option Strict Off
Option Explicit On
Module TUSBSCN3
	
    Declare Function Tusbs03cn3_Device_Open Lib "TUSBSCN3.DLL" (ByVal id As Short) As Short
    Declare Sub Tusbs03cn3_Device_Close Lib "TUSBSCN3.DLL" (ByVal id As Short)
    Declare Function Tusbs03cn3_Cycle_Set Lib "TUSBSCN3.DLL" (ByVal id As Short, ByVal ch As Byte, ByVal Time As Integer) As Short
    Declare Function Tusbs03cn3_Counter_Start Lib "TUSBSCN3.DLL" (ByVal id As Short, ByVal ch As Byte, ByVal Mode As Byte) As Short
    Declare Function Tusbs03cn3_Counter_Stop Lib "TUSBSCN3.DLL" (ByVal id As Short, ByVal ch As Byte) As Short
    Declare Function Tusbs03cn3_Status_Read Lib "TUSBSCN3.DLL" (ByVal id As Short, ByVal ch As Byte, ByRef UpdateChk As Byte) As Short
    ''' <summary>
    ''' The counter value comes back in two ByRef Integers, DataH and DataL, which the caller must
    ''' combine.
    ''' </summary>
    Declare Function Tusbs03cn3_Counter_Read Lib "TUSBSCN3.DLL" (ByVal id As Short, ByVal ch As Byte, ByRef DataH As Integer, ByRef DataL As Integer) As Short
    Declare Function Tusbs03cn3_Fifo_Cnt Lib "TUSBSCN3.DLL" (ByVal id As Short, ByVal ch As Byte, ByRef Cnt As Short) As Short
    Declare Function Tusbs03cn3_Fifo_Read Lib "TUSBSCN3.DLL" (ByVal id As Short, ByVal ch As Byte, ByRef Leng As Short, ByRef DataH As Integer, ByRef DataL As Integer) As Short
	
	''' <summary>
	''' Codes 1 to 9 show a Japanese message box. In order they mean: bad ID, driver not installed,
	''' already open, too many devices, open failed, device not found, not open, parameter error and
	''' USB communication error. Any other code, 0 included, shows nothing.
	''' </summary>
	Public Sub ErrMes(ByVal ErrCode As Short)
		Select Case ErrCode
			Case 1
				MsgBox("ID番号が不正です")
			Case 2
				MsgBox("ドライバが正しくインストールされていません")
			Case 3
				MsgBox("このデバイスはオープンされています")
			Case 4
				MsgBox("接続台数が多すぎます")
			Case 5
				MsgBox("オープンできませんでした")
			Case 6
				MsgBox("デバイスが見つかりません")
			Case 7
				MsgBox("デバイスはオープンされていません")
			Case 8
				MsgBox("パラメータエラーです")
			Case 9
				MsgBox("USB通信エラーです")
		End Select
	End Sub
End Module
