Option Strict Off
Option Explicit On

''' <summary>
''' 入力受付部（FormLauncher.OptionFormInstance）。TabAao2 の選択位置が書類種類（0 見積書 … 8 その他）、
''' XssAao1 の１列目に宛先（z1RowAao* の行）、TxtPdf1 に PDF 出力先を持つ。
''' </summary>
Public Class OptionForm

End Class
