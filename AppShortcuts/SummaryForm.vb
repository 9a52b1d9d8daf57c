Option Strict Off
Option Explicit On

''' <summary>
''' 計算後処理部（FormLauncher.SummaryFormInstance）。XssAas1 は書類の一覧（z1ColAas* の列、一件一行）で、
''' その行数がグループ情報の画面項目数になる。
''' </summary>
Public Class SummaryForm

End Class
