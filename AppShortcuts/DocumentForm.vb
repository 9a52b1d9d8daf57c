Option Strict Off
Option Explicit On

''' <summary>
''' 各種設定（FormLauncher.DocumentFormInstance）。XssAaf1 の１列目に書類の設定値を z1RowAaf* の行で持つ
''' （例：12 行目 SelPrf は印刷前画面が読む定型設定番号）。
''' </summary>
Public Class DocumentForm

End Class
