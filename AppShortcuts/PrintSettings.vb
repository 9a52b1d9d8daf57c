Option Strict Off
Option Explicit On

''' <summary>
''' 印刷処理の受け渡し情報（印刷選択 → ページ範囲・印刷・プレビュー）
''' </summary>
Module PrintSettings

	Public o1PrnT As PrnStr                 '印刷制御情報
	Public o1PrsT As LocalSettings.PrsStr   '印刷設定データ（印刷時点の写し）

	'印刷制御情報
	Public Structure PrnStr
		Dim bX31Pge As Boolean          'ページ指定（x31、決定で True）
		Dim nCpyS As Integer            '部数
		Dim nEnd As Integer             '印刷範囲（終了）
		Dim nKndDoc As Integer          '書類種類（-1 一覧、-2 明細）
		Dim nKndFlw As Integer          '流れ（11 印刷、12 プレビュー、13 メール、31 電子帳簿）
		Dim nStt As Integer             '印刷範囲（開始）
		Dim nX31PgeS As Integer         'ページ指定（ページ数）
		Dim nX31PgeStt As Integer       'ページ指定（開始ページ）
	End Structure

End Module
