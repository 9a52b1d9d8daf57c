Option Strict Off
Option Explicit On

''' <summary>
''' 計算部（題名だけの画面）。FormLauncher.ReportFormInstance として入力部（MainForm）の中に表示され、
''' 入力部が閉じた後に OpenMainForm が破棄する。
''' </summary>
Public Class ReportForm

End Class
